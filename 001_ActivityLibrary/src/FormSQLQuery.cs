/*
 * Lets the user edit the query text and connection string of an SQL query activity. Callers set
 * selectedQuery and connectionString before the form loads, and the Load handler copies them into
 * the controls. On OK, the private Validate throws if either field is empty, and the message box
 * shows the reason. Otherwise the values go to the SQLQuery object, it is marked valid, and the
 * designer is redrawn before the form closes.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using ActivityLibrary.Interfaces;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer form for an SQL query activity
    /// </summary>
    public partial class FormSQLQuery : FormBase, IValidatble
    {
        SQLQuery _sender;
        SQLQueryDesigner _senderTheme;

        public FormSQLQuery()
        {
            InitializeComponent();
        }

        public FormSQLQuery(SQLQuery sender, SQLQueryDesigner senderTheme)
        {
            InitializeComponent();
            _sender = sender;
            _senderTheme = senderTheme;
        }

        public string selectedConnection;
        public string selectedQuery;

        public bool isEyeshareConnection = false;
        public string connectionString;


        private void btnOk_Click(object sender, EventArgs e)
        {
            bool _isValid = false;
            try
            {
                // This throws before any property is assigned, so invalid input leaves the
                // activity unchanged.
                _isValid = Validate();

                _sender.Query = ucSqlStatement1.SqlStatement;
                _sender.ConnectionString = UCconnectionString.Text;
                _sender.IsValid = _isValid;
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            finally
            {
                // The form closes only on success, so the user can correct the input after the
                // error box.
                if (_isValid)
                {
                    _senderTheme.Invalidate();
                    this.Close();
                }
            }
        }

        private void FormSQLQuery_Load(object sender, EventArgs e)
        {
            ucSqlStatement1.SqlStatement = selectedQuery;
            UCconnectionString.Text = connectionString;
        }

        private bool Validate()
        {
            if (string.IsNullOrEmpty(ucSqlStatement1.SqlStatement))
            {
                throw new Exception("SQL query cannot be empty");
            }

            else if (string.IsNullOrEmpty(UCconnectionString.Text))
            {
                throw new Exception("Connection string cannot be empty");
            }

            return true;
        }

        /// <summary>
        /// Callers through IValidatble get the base class Validate, not the private empty-field
        /// check above.
        /// </summary>
        bool IValidatble.Validate()
        {
            return base.Validate();
        }
    }
}
