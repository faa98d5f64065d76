using System;
using System.Windows.Forms;
using ActivityLibraryUserControls;

namespace ActivityLibrary
{
    /// <summary>
    /// Settings of a SQL statement step: the statement and the connection string it runs on.
    /// </summary>
    public partial class FormSQLStatement : FormBase
    {
        private SQLStatement _sender;
        private SQLStatementDesigner _senderTheme;
        private UCSqlStatement ucSqlStatement1;
        private Label lblConnectionString;
        private TextBox txtConnectionString;
        public string selectedSqlStatement;
        public string connectionString;

        public FormSQLStatement(SQLStatement sender, SQLStatementDesigner senderTheme)
        {
            _sender = sender;
            _senderTheme = senderTheme;
            ucSqlStatement1 = new UCSqlStatement { Location = new System.Drawing.Point(4, 19) };
            lblConnectionString = new Label { AutoSize = true, Location = new System.Drawing.Point(6, 152), Text = "Connection string:" };
            txtConnectionString = new TextBox { Name = "txtConnectionString", Location = new System.Drawing.Point(110, 149), Size = new System.Drawing.Size(400, 20) };
            gbSettings.Controls.AddRange(new Control[] { ucSqlStatement1, lblConnectionString, txtConnectionString });
            ClientSize = new System.Drawing.Size(533, 330);
            Load += new EventHandler(FormSQLStatement_Load);
            btnOk.Click += new EventHandler(btnOk_Click);
        }

        private void FormSQLStatement_Load(object sender, EventArgs e)
        {
            ucSqlStatement1.SqlStatement = selectedSqlStatement;
            txtConnectionString.Text = connectionString;
        }

        private void btnOk_Click(object sender, EventArgs e)
        {
            try
            {
                if (string.IsNullOrEmpty(ucSqlStatement1.SqlStatement))
                    throw new Exception("SQL statement cannot be empty");
                if (string.IsNullOrEmpty(txtConnectionString.Text))
                    throw new Exception("Connection string cannot be empty");
                _sender.Query = ucSqlStatement1.SqlStatement;
                _sender.ConnectionString = txtConnectionString.Text;
                _sender.IsValid = true;
                _senderTheme.Invalidate();
                Close();
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }
    }
}
