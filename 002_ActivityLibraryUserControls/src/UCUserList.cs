/*
 * A labelled user picker that fills itself on Load from DAL.GetUsers. It binds the first table,
 * showing each row's Name and using its Number as the value, in ascending order. Title, UserName
 * and UserId expose the label text, the combo text and the selected value.
 */
using System;
using System.Windows.Forms;
using System.Data;

namespace ActivityLibraryUserControls
{
    public partial class UCUserList : UserControl
    {
        public UCUserList()
        {
            InitializeComponent();
        }

        private void UCUserList_Load(object sender, EventArgs e)
        {
            PopulateUserList();
        }

        private void PopulateUserList()
        {
            DataSet ds = null;
            // The DAL is disposed when the using block ends. A null result, no tables or an empty
            // first table leave the combo unbound.
            using (DAL idal = new DAL())
            {
                ds = idal.GetUsers();
                if (ds != null && ds.Tables.Count > 0)
                {
                    DataTable dt = ds.Tables[0];
                    if (dt != null && dt.Rows.Count > 0)
                    {
                        this.cbUser.DataSource = dt;
                        this.cbUser.ValueMember = "Number";
                        this.cbUser.DisplayMember = "Name";
                    }
                }
            }
        }

        public string Title
        {
            get { return this.lblTitle.Text; }
            set { this.lblTitle.Text = value; }
        }

        public string UserName
        {
            get { return this.cbUser.Text; }
            set { this.cbUser.Text = value; }
        }

        /// <summary>
        /// Typed as object because the value comes from the bound Number column, whose type depends
        /// on the data.
        /// </summary>
        public object UserId
        {
            get { return this.cbUser.Value; }
            set { this.cbUser.Value = value; }
        }


    }
}
