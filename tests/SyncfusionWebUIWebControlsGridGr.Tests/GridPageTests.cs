using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data.SqlClient;
using System.IO;
using System.Linq;
using System.Net.Http;
using System.Reflection;
using System.Web.Hosting;
using Syncfusion.Web.UI.WebControls.Grid.Grouping;
using Syncfusion.Web.UI.WebControls.Shared;
using Xunit;

/// <summary>
/// The grid's example page (052_SyncfusionWebUIWebControlsGridGr/example) served as stubs/WebServer serves it: the
/// product's settings from the SQL Server stand-in, grouped by value, ten records a page. The grid's licence check
/// always refuses, so the site runs its code partially trusted, which the grid's constructor allows.
/// </summary>
public class GridPageTests
{
    const string Connection = "Data Source=127.0.0.1;Initial Catalog=eyeShare;User ID=sa;Password=sa";
    const string Prefix = "http://127.0.0.1:18052/";
    static readonly Lazy<GridSite> Site = new Lazy<GridSite>(GridSite.Serve);

    public class GridSite : ApplicationServer
    {
        public void Start(string prefix)
        {
            Utilities.RunPartiallyTrusted();
            Listen(prefix);
        }

        public static GridSite Serve()
        {
            string example = Path.GetFullPath(Path.Combine(AppContext.BaseDirectory, "../../../../052_SyncfusionWebUIWebControlsGridGr/example"));
            string root = Path.Combine(AppContext.BaseDirectory, "site");
            Directory.CreateDirectory(Path.Combine(root, "bin"));
            File.Copy(Path.Combine(example, "Default.aspx"), Path.Combine(root, "Default.aspx"), true);
            foreach (string page in new[] { "Export.aspx", "Edit.aspx" })
                File.Copy(Path.Combine(AppContext.BaseDirectory, page), Path.Combine(root, page), true);
            foreach (string file in Directory.GetFiles(AppContext.BaseDirectory, "*.dll").Concat(Directory.GetFiles(AppContext.BaseDirectory, "*.exe")))
                File.Copy(file, Path.Combine(root, "bin", Path.GetFileName(file)), true);
            var site = (GridSite)ApplicationHost.CreateApplicationHost(typeof(GridSite), "/", root);
            site.Start(Prefix);
            return site;
        }
    }

    static string Get(string path)
    {
        GC.KeepAlive(Site.Value);
        using (var client = new HttpClient { Timeout = TimeSpan.FromMinutes(2) })
            return client.GetStringAsync(Prefix + path).Result;
    }

    /// <summary>The settings' names by value, in the order the table gives them.</summary>
    static List<KeyValuePair<string, string>> Settings()
    {
        var rows = new List<KeyValuePair<string, string>>();
        using (var connection = new SqlConnection(Connection))
        using (var command = new SqlCommand("SELECT [Name], [Value] FROM dbo.TBL_Settings", connection))
        {
            connection.Open();
            using (var reader = command.ExecuteReader())
                while (reader.Read())
                    rows.Add(new KeyValuePair<string, string>(reader.GetString(0), reader.IsDBNull(1) ? "" : reader.GetString(1)));
        }
        return rows;
    }

    /// <summary>Posts the page back as a click on a column header does: the grid's SORT event.</summary>
    static string PostBack(string page, string eventArgument) { return PostBack("Default.aspx", page, eventArgument, null); }

    static string PostBack(string path, string page, string eventArgument, string currentRow)
    {
        var fields = new Dictionary<string, string>();
        foreach (System.Text.RegularExpressions.Match m in System.Text.RegularExpressions.Regex.Matches(page, "<input type=\"hidden\" name=\"([^\"]*)\"[^>]*value=\"([^\"]*)\""))
            fields[m.Groups[1].Value] = System.Net.WebUtility.HtmlDecode(m.Groups[2].Value);
        fields["__EVENTTARGET"] = "Grid";
        fields["__EVENTARGUMENT"] = eventArgument;
        if (currentRow != null) fields["GridCurrentRow"] = currentRow;
        using (var client = new HttpClient { Timeout = TimeSpan.FromMinutes(2) })
        {
            var response = client.PostAsync(Prefix + path, new FormUrlEncodedContent(fields)).Result;
            return response.Content.ReadAsStringAsync().Result;
        }
    }

    static List<string> NamesShown(string html, IEnumerable<string> names)
    {
        return names.Where(n => html.Contains(">" + n + "<")).ToList();
    }

    [Fact]
    public void TheSettingsAreShownGroupedByValueTenRecordsAPage()
    {
        var settings = Settings();
        var byValue = settings.OrderBy(s => s.Value, StringComparer.CurrentCultureIgnoreCase).ToList();
        string first = Get("Default.aspx");
        string second = Get("Default.aspx?page=2");

        var firstNames = NamesShown(first, settings.Select(s => s.Key));
        var secondNames = NamesShown(second, settings.Select(s => s.Key));
        Assert.Equal(byValue.Take(10).Select(s => s.Key).OrderBy(n => n), firstNames.OrderBy(n => n));
        Assert.Equal(byValue.Skip(10).Take(10).Select(s => s.Key).OrderBy(n => n), secondNames.OrderBy(n => n));

        string firstValue = byValue[0].Value;
        Assert.Contains("Value: " + firstValue + " - " + settings.Count(s => s.Value == firstValue) + " Items", first);
        // The second page starts inside the group of its first record, whose caption it repeats.
        string continued = byValue[10].Value;
        Assert.Contains("Value: " + continued + " - " + settings.Count(s => s.Value == continued) + " Items", second);
    }

    [Fact]
    public void AHeaderClickSortsTheRecordsOfEachGroupByThatColumn()
    {
        var settings = Settings();
        string sorted = PostBack(Get("Default.aspx"), "SORT:CH:CH_DefaultView_Name:");

        var expected = settings.OrderBy(s => s.Value, StringComparer.CurrentCultureIgnoreCase)
            .ThenBy(s => s.Key, StringComparer.CurrentCultureIgnoreCase).Take(10).Select(s => s.Key).ToList();
        var shown = expected.Select(n => sorted.IndexOf(">" + n + "<", StringComparison.Ordinal)).ToList();
        Assert.DoesNotContain(-1, shown);
        Assert.Equal(shown.OrderBy(i => i), shown);
    }

    [Fact]
    public void DraggingTheGroupedColumnWithinTheGroupDropAreaKeepsItGrouped()
    {
        var settings = Settings();
        string first = settings.OrderBy(s => s.Value, StringComparer.CurrentCultureIgnoreCase).First().Value;
        string moved = PostBack(Get("Default.aspx"), "GROUP:CH:CH_DefaultView_Value:0");

        Assert.Contains("Value: " + first + " - " + settings.Count(s => s.Value == first) + " Items", moved);
    }

    [Fact]
    public void AFilterBarChoiceShowsOnlyTheRecordsOfThatValue()
    {
        var settings = Settings();
        string filtered = PostBack(Get("Default.aspx"), "FILTER:FB:CH_DefaultView_Value:60");

        Assert.Equal(settings.Where(s => s.Value == "60").Select(s => s.Key).OrderBy(n => n),
            NamesShown(filtered, settings.Select(s => s.Key)).OrderBy(n => n));
        Assert.Contains("Value: 60 - " + settings.Count(s => s.Value == "60") + " Items", filtered);
        Assert.DoesNotContain("Value: 0 - ", filtered);
    }

    static void Sql(string sql)
    {
        using (var connection = new SqlConnection(Connection))
        using (var command = new SqlCommand(sql, connection))
        {
            connection.Open();
            command.ExecuteNonQuery();
        }
    }

    [Fact]
    public void TheDeleteButtonDeletesTheCurrentRecordFromTheDataSource()
    {
        Sql("IF OBJECT_ID('dbo.GridEditTest') IS NOT NULL DROP TABLE dbo.GridEditTest");
        Sql("CREATE TABLE dbo.GridEditTest ([Name] nvarchar(50) NOT NULL PRIMARY KEY, [Kind] nvarchar(10) NULL)");
        Sql("INSERT INTO dbo.GridEditTest ([Name], [Kind]) VALUES ('alpha', 'x')");
        Sql("INSERT INTO dbo.GridEditTest ([Name], [Kind]) VALUES ('beta', 'y')");
        Sql("INSERT INTO dbo.GridEditTest ([Name], [Kind]) VALUES ('gamma', 'x')");
        try
        {
            // The current row is posted as its record's key, its index among the table's records.
            string after = PostBack("Edit.aspx", Get("Edit.aspx"), "DELETE:BB:Delete:", "1");

            Assert.DoesNotContain(">beta<", after);
            Assert.Contains(">alpha<", after);
            using (var connection = new SqlConnection(Connection))
            using (var command = new SqlCommand("SELECT COUNT(*) FROM dbo.GridEditTest WHERE [Name] = 'beta'", connection))
            {
                connection.Open();
                Assert.Equal(0, Convert.ToInt32(command.ExecuteScalar()));
            }
        }
        finally
        {
            Sql("DROP TABLE dbo.GridEditTest");
        }
    }

    [Fact]
    public void TheSearchBoxShowsTheRecordsThatContainItsTextQuotesIncluded()
    {
        Sql("IF OBJECT_ID('dbo.GridEditTest') IS NOT NULL DROP TABLE dbo.GridEditTest");
        Sql("CREATE TABLE dbo.GridEditTest ([Name] nvarchar(50) NOT NULL PRIMARY KEY, [Kind] nvarchar(10) NULL)");
        Sql("INSERT INTO dbo.GridEditTest ([Name], [Kind]) VALUES ('O''Brien', 'x')");
        Sql("INSERT INTO dbo.GridEditTest ([Name], [Kind]) VALUES ('Brien', 'y')");
        try
        {
            string found = PostBack("Edit.aspx", Get("Edit.aspx"), "SEARCH:SB:SearchBox:O'Brien", null);

            Assert.Contains(">O&#39;Brien<", found);
            Assert.DoesNotContain(">Brien<", found);

            string filtered = PostBack("Edit.aspx", Get("Edit.aspx"), "{\"SourceType\":\"FilterText\",\"FilterType\":\"ActiveFilter\",\"ColumnName\":\"Name\",\"FilterString\":\"O'B\"}", null);

            Assert.Contains(">O&#39;Brien<", filtered);
            Assert.DoesNotContain(">Brien<", filtered);
        }
        finally
        {
            Sql("DROP TABLE dbo.GridEditTest");
        }
    }

    // The cell texts of Export.aspx's grid exported as kind: "xls" read as an Excel sheet, "doc" as Word tables.
    static List<string> ExportedTexts(string kind, string query = "")
    {
        byte[] file;
        GC.KeepAlive(Site.Value);
        using (var client = new HttpClient { Timeout = TimeSpan.FromMinutes(2) })
            file = client.GetByteArrayAsync(Prefix + "Export.aspx?" + query + "as=" + kind).Result;
        var texts = new List<string>();
        if (kind == "xls")
        {
            var sheet = new NPOI.HSSF.UserModel.HSSFWorkbook(new MemoryStream(file)).GetSheetAt(0);
            for (int r = sheet.FirstRowNum; r <= sheet.LastRowNum; r++)
                if (sheet.GetRow(r) != null)
                    foreach (var cell in sheet.GetRow(r).Cells) texts.Add(cell.ToString());
        }
        else
            texts.AddRange(new NPOI.XWPF.UserModel.XWPFDocument(new MemoryStream(file)).Tables.SelectMany(t => t.Rows).SelectMany(r => r.GetTableCells()).Select(c => c.GetText()));
        return texts;
    }

    [Fact]
    public void TheGroupedGridIsExportedToExcelWithItsCaptionsAndRecords()
    {
        var settings = Settings();
        var texts = ExportedTexts("xls");

        Assert.All(settings, s => Assert.Contains(s.Key, texts));
        string value = settings[0].Value;
        Assert.Contains(texts, t => t.Contains("Value: " + value + " - " + settings.Count(s => s.Value == value) + " Items"));
    }

    [Fact]
    public void TheGroupedGridIsExportedToWordWithItsCaptionsAndRecords()
    {
        var settings = Settings();
        var texts = ExportedTexts("doc");

        Assert.All(settings, s => Assert.Contains(s.Key, texts));
        string value = settings[0].Value;
        Assert.Contains(texts, t => t.Contains("Value: " + value + " - " + settings.Count(s => s.Value == value) + " Items"));
    }

    [Fact]
    public void EachGroupsSummaryRowIsExportedOnARowOfItsOwnBelowItsRecords()
    {
        var settings = Settings();
        foreach (string kind in new[] { "xls", "doc" })
        {
            var texts = ExportedTexts(kind, "summary=1&");

            // The last record of each group keeps its cells, and the summary's title starts a cell of its own.
            Assert.All(settings, s => Assert.Contains(s.Key, texts));
            Assert.Contains(texts, t => t.StartsWith("Names"));
        }
    }

    [Fact]
    public void TheLicenceCheckRefusesAGridMadeWithFullRights()
    {
        Assert.Throws<LicenseException>(() => new GridGroupingControl());
    }
}
