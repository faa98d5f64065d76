/*
 * Lets the user pick a web service from a combo filled from DAL.GetWebServices, showing Name and
 * keeping ID as the value. The chosen service's details appear in the embedded
 * UserControlWebServiceDetails. Each committed selection, whether made by the user or through the
 * WebServiceId setter, passes the selected ID, or -1, to LoadWebServiceDetails. ParamsString is
 * forwarded unchanged to the details control.
 */
using System;
using System.Linq;
using System.Windows.Forms;
using Infragistics.Win.UltraWinEditors;
using Infragistics.Win;
using Infragistics.Win.Misc;
using System.Data;
using System.Web.Services.Description;
using System.Web.Services.Protocols;
namespace ActivityLibraryUserControls
{
    public partial class UserControlWebServiceInvoke : UserControl
    {
        public UserControlWebServiceInvoke()
        {
            InitializeComponent();
            // The DAL is disposed once binding ends; the combo keeps the DataView of table 0.
            using (DAL dalCtrl = new DAL())
            {
                DataSet dsWebServices = dalCtrl.GetWebServices();

                // On null the combo stays empty and shows the designer's "No Web Services
                // created!" text.
                if (dsWebServices != null)
                {
                    cmbWebServiceType.DataSource = dsWebServices.Tables[0].AsDataView();
                    cmbWebServiceType.DisplayMember = "Name";
                    cmbWebServiceType.ValueMember = "ID";
                    cmbWebServiceType.DataBind();
                }

                // The prompt replaces the empty-list text only when at least one row was bound.
                if (cmbWebServiceType.Items.All.Count() > 0)
                    cmbWebServiceType.NullText = "Select a Web Service";
            }
        }

        private void cmbWebServiceType_SelectionChangeCommitted(object sender, EventArgs e)
        {
            // Stays -1 when nothing is selected or the DataValue is not a boxed int.
            int id = -1;

            if (cmbWebServiceType.SelectedItem != null && cmbWebServiceType.SelectedItem.DataValue is int)
            {
                id = (int)cmbWebServiceType.SelectedItem.DataValue;
            }

            userControlWebServiceDetails1.LoadWebServiceDetails(id);
        }

        private void UserControlWebServiceInvoke_Load(object sender, EventArgs e)
        {
        }

        public int WebServiceId
        {
            get
            {
                // Unlike the handler, this converts any convertible DataValue rather than
                // requiring an int.
                if (cmbWebServiceType.SelectedItem == null)
                {
                    return -1;
                }
                return Convert.ToInt32(cmbWebServiceType.SelectedItem.DataValue);
            }
            set
            {
                // Matches on the ID column, not the displayed name.
                ValueListItem item = cmbWebServiceType.Items.ValueList.FindByDataValue(value);

                if (item == null)
                {
                    // Clears the selection without reloading details, so the details panel keeps
                    // its previous content.
                    cmbWebServiceType.SelectedIndex = -1;
                    return;
                }
                else
                {
                    cmbWebServiceType.SelectedItem = item;
                    // Called directly so that a selection made in code also loads the details.
                    cmbWebServiceType_SelectionChangeCommitted(this, EventArgs.Empty);
                }
            }
        }

        /// <summary>
        /// Pass-through with no state held here; the details control owns the parameter text.
        /// </summary>
        public string ParamsString
        {
            get { return userControlWebServiceDetails1.ParamsString; }
            set { userControlWebServiceDetails1.ParamsString = value; }
        }
    }
}
