using System.Windows.Forms;

namespace ActivityLibraryUserControls
{
    /// <summary>
    /// The text of a SQL statement.
    /// </summary>
    public partial class UCSqlStatement : UserControl
    {
        private Label lblSqlStatement;
        private TextBox txtSqlStatement;

        public UCSqlStatement()
        {
            lblSqlStatement = new Label { AutoSize = true, Location = new System.Drawing.Point(0, 3), Text = "SQL statement:" };
            txtSqlStatement = new TextBox { Name = "txtSqlStatement", Multiline = true, ScrollBars = ScrollBars.Vertical, AcceptsReturn = true, Location = new System.Drawing.Point(0, 20), Size = new System.Drawing.Size(500, 100), Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right };
            Controls.AddRange(new Control[] { lblSqlStatement, txtSqlStatement });
            Size = new System.Drawing.Size(505, 125);
        }

        public string SqlStatement
        {
            get { return txtSqlStatement.Text; }
            set { txtSqlStatement.Text = value; }
        }
    }
}
