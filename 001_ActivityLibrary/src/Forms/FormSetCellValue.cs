/*
 * Edits a SetCellValue activity through four text boxes exposed as string properties. OK runs
 * Validate, which throws on the first empty field. On success it copies the strings to the
 * activity and closes; any exception is shown in a message box and marks the activity invalid.
 */
using System;
using System.Windows.Forms;
using ActivityLibrary.BuilderResources;
using ActivityLibrary.Interfaces;

namespace ActivityLibrary.Forms
{
    public partial class FormSetCellValue : FormBase, IValidatble
    {
        private SetCellValue m_activity;

        public FormSetCellValue(SetCellValue activity)
        {
            InitializeComponent();
            m_activity = activity;
        }

        public string VariableName
        {
            get { return txtVarName.Text; }
            set { txtVarName.Text = value; }
        }

        public string ColNumber
        {
            get { return txtCol.Text; }
            set { txtCol.Text = value; }
        }

        public string RowNumber
        {
            get { return txtRow.Text; }
            set { txtRow.Text = value; }
        }

        public string NewValue
        {
            get { return txtValue.Text; }
            set { txtValue.Text = value; }
        }

        private void btnOk_Click(object sender, EventArgs e)
        {
            try
            {
                // Validate either returns true or throws, so a failed check arrives in the catch
                // below rather than as false.
                m_activity.IsValid = ((IValidatble)this).Validate();
                if (m_activity.IsValid)
                {
                    m_activity.VariableName = VariableName;
                    m_activity.ColNumber = ColNumber;
                    m_activity.RowNumber = RowNumber;
                    m_activity.NewValue = NewValue;
                    
                    Close();
                }
            }
            catch (Exception ex)
            {
                m_activity.IsValid = false;
                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Nothing is filled from the activity, so the boxes open with the text the designer gave
        /// them.
        /// </summary>
        private void FormSetCellValue_Load(object sender, EventArgs e)
        {
        }

        /// <summary>
        /// Fields are checked in on-screen order and only for being non-empty. Row and column are
        /// not parsed, so text such as "A" passes.
        /// </summary>
        bool IValidatble.Validate()
        {
            if (string.IsNullOrEmpty(VariableName))
            {
                throw new Exception("Please set a Variable Name");
            }

            if (string.IsNullOrEmpty(RowNumber))
            {
                throw new Exception("Please set a Row Number");
            }

            if (string.IsNullOrEmpty(ColNumber))
            {
                throw new Exception("Please set a Column Number");
            }

            if (string.IsNullOrEmpty(NewValue))
            {
                throw new Exception("Please insert a Value to be set");
            }
            return true;
        }
    }
}
