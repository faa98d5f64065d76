using System;
using System.Data.SqlClient;
using System.Windows.Forms;
using ActivityLibraryUserControls;
using Infragistics.Win.UltraWinEditors;
using Xunit;

// Mono's WinForms crashes natively when the picker and code editor tests build controls on two threads at once.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

// The site and user pickers of the activity dialogs (FormNewIncident, FormAssignSite) over the SQL Server stand-in:
// an item is picked by the name it shows and gives its number.
public class PickerTests
{
    const string Connection = "Data Source=127.0.0.1;Initial Catalog=eyeShare;User ID=sa;Password=sa";

    static int Insert(string sql, string name)
    {
        using (var connection = new SqlConnection(Connection))
        using (var command = new SqlCommand(sql + "; SELECT CAST(SCOPE_IDENTITY() AS int)", connection))
        {
            command.Parameters.AddWithValue("@name", name);
            connection.Open();
            return (int)command.ExecuteScalar();
        }
    }

    static void Delete(string sql, int number)
    {
        using (var connection = new SqlConnection(Connection))
        using (var command = new SqlCommand(sql, connection))
        {
            command.Parameters.AddWithValue("@n", number);
            connection.Open();
            command.ExecuteNonQuery();
        }
    }

    // As the user does: the item whose shown text is the name is selected in the picker's combo.
    static void PickByName(Control picker, string combo, string name)
    {
        var box = (UltraComboEditor)picker.Controls.Find(combo, true)[0];
        box.SelectedIndex = box.FindStringExact(name);
    }

    [Fact]
    public void ASiteIsPickedByItsName()
    {
        DAL.ConnectionString = Connection;
        string name = "site " + Guid.NewGuid().ToString("N");
        int number = Insert("INSERT INTO Sites (Name, Description, Status, TimeZone) VALUES (@name, '', 0, 'UTC')", name);
        try
        {
            var sites = new UCSiteNameList();
            PickByName(sites, "cmbSiteName", name);
            Assert.Equal(number, sites.SiteId);
            Assert.Equal(name, sites.SiteName);
        }
        finally { Delete("DELETE FROM Sites WHERE Number = @n", number); }
    }

    [Fact]
    public void AUserIsPickedByItsName()
    {
        DAL.ConnectionString = Connection;
        string last = Guid.NewGuid().ToString("N");
        int number = Insert("INSERT INTO Accounts (Uname, FName, LName, Deleted) VALUES (@name, 'Pat', @name, 0)", last);
        var form = new Form();
        try
        {
            var users = new UCUserList();
            form.Controls.Add(users);
            form.Show();
            PickByName(users, "cbUser", "Pat " + last);
            Assert.Equal(number, users.UserId);
            Assert.Equal("Pat " + last, users.UserName);
        }
        finally
        {
            form.Dispose();
            Delete("DELETE FROM Accounts WHERE Unumber = @n", number);
        }
    }
}
