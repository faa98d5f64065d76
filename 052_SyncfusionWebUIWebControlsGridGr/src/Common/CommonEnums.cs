namespace Syncfusion.Web.UI.WebControls.Grid.Grouping.Common
{
    /// <summary>
    /// Specifies where the data source is cached between requests.
    /// </summary>
    public enum DataSourceCachingMode
    {
        /// <summary/>
        ViewState = 0,
        /// <summary/>
        Session = 1,
        /// <summary/>
        None = 2
    }

    /// <summary>
    /// Specifies the kind of the data source.
    /// </summary>
    public enum DataSourceType
    {
        /// <summary/>
        DataSet = 0,
        /// <summary/>
        DataTable = 1,
        /// <summary/>
        Other = 2
    }
}
