using System;
using System.Data;

namespace eyeShareService.DataEntities
{
    /// <summary>The product's settings (Name, Value), as stp_TBL_Settings_SelectAll returns them.</summary>
    [Serializable]
    public class dsSettings : DataSet
    {
        public dsSettings()
        {
            DataSetName = "dsSettings";
            Tables.Add(new SettingsDataTable());
        }

        public SettingsDataTable Settings { get { return (SettingsDataTable)Tables["Settings"]; } }

        [Serializable]
        public class SettingsDataTable : TypedDataTable<SettingsRow>
        {
            public SettingsDataTable() : base("Settings", b => new SettingsRow(b))
            {
                AddColumn("Name", typeof(string));
                AddColumn("Value", typeof(string));
            }
        }

        public class SettingsRow : TypedDataRow
        {
            internal SettingsRow(DataRowBuilder builder) : base(builder) { }

            public string Name { get { return Get<string>("Name"); } set { Set("Name", value); } }
            public string Value { get { return Get<string>("Value"); } set { Set("Value", value); } }
        }
    }
}
