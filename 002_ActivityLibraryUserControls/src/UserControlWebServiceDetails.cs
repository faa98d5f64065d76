/*
 * Shows the stored definition of a web service, with its name, description, service class and
 * method, and a grid of its method parameters. A tab control switches between a placeholder page
 * and the details page. LoadWebServiceDetails reads one row through DAL and fills the grid with
 * parameter names and types taken from the row's JSON. ParamsString then reads and writes the
 * values column as JSON. Setting ParamsString has to come after loading, because it only assigns
 * values to rows already in the grid.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Linq;
using System.Windows.Forms;
using Infragistics.Win;
using System.Data.SqlClient;
using renvelin.WebServices.Commons;

namespace ActivityLibraryUserControls {
    public partial class UserControlWebServiceDetails : System.Windows.Forms.UserControl {
        public UserControlWebServiceDetails() {
            InitializeComponent();
        }

        /// <summary>
        /// Loads the web service details to all aspects
        /// </summary>
        /// <param name="webSericeId"></param>
        public void LoadWebServiceDetails(int webSericeId) {
            // A negative id means there is no selection: the placeholder page is shown, and the
            // labels and grid keep whatever they held before.
            if (webSericeId < 0) {
                tcMainDisplay.SelectedTab = tabNoDetails;
                return;
            }
            
            using (DAL dal = new DAL()) {
                DataRow row = dal.GetWebService(webSericeId); 
                
                // When no row is found, the labels and grid stay unchanged, yet the details page
                // is still selected below.
                if (row != null) {
                    
                    lblWebServiceNameVal.Text = row["Name"].ToString();
                    lblDescriptionVal.Text = row["Description"].ToString();
                    lblServiceNameVal.Text = row["ServiceClassName"].ToString();
                    lblWebMethodNameVal.Text = row["ServiceMethodName"].ToString();

                    string paramsNameTypeString = row["ParamsString"].ToString();
                    FillParamsNameType(paramsNameTypeString);
                }
            }
            
            tcMainDisplay.SelectedTab = tabDetailsView;
        }

        private void FillParamsNameType(string paramsNameTypeString) {
            gvMethodParametersDetails.Rows.Clear();
            // Each deserialized RunTimeParam becomes one grid row through ToParamNameAndType. A
            // null result leaves the grid empty after the Clear above.
            List<RunTimeParam> paramsNameType = renvelin.Helpers.JSONHelper.Deserialize<List<RunTimeParam>>(paramsNameTypeString);
            if (paramsNameType != null) {
                foreach (RunTimeParam row in paramsNameType) {
                    gvMethodParametersDetails.Rows.Add(row.ToParamNameAndType());
                }
            }
        }

        /// <summary>
        /// Holds set/get of activity's params name, type and value in a json string format
        /// </summary>
        public string ParamsString {
            get {
                List<RunTimeParam> paramsNameTypeValue = new List<RunTimeParam>();
                foreach (DataGridViewRow row in gvMethodParametersDetails.Rows) {
                    string paramName = string.Empty;
                    string paramType = string.Empty;
                    string paramValue = string.Empty;
                    // Only rows with exactly three cells are read. A row is kept only when both
                    // name and type are non-empty. A null value becomes an empty string, so a row
                    // named "id" of type "int" with a blank value is still passed on with an empty
                    // value.
                    if (row.Cells.Count == 3) {
                        if (row.Cells[0].Value != null)
                            paramName = row.Cells[0].Value.ToString();
                        if (row.Cells[1].Value != null)
                            paramType = row.Cells[1].Value.ToString();
                        if (row.Cells[2].Value != null)
                            paramValue = row.Cells[2].Value.ToString();

                        if (!string.IsNullOrEmpty(paramName) && !string.IsNullOrEmpty(paramType))
                            paramsNameTypeValue.Add(new RunTimeParam(paramName, paramType, paramValue));
                    }
                }

                return renvelin.Helpers.JSONHelper.Serialize<List<RunTimeParam>>(paramsNameTypeValue);
            }
            set {
                gvMethodParametersDetails.SuspendLayout();
                int matches = 0;    //Holds number of matched params fro args/db

                List<RunTimeParam> paramsNameTypeValue = renvelin.Helpers.JSONHelper.Deserialize<List<RunTimeParam>>(value);
                //Backup current param values to keep it in case no match has been found
                DataGridViewRow[] dgvCopy = null;
                // The current rows are copied into an array, which is added back to the grid below
                // if matching fails.
                if (gvMethodParametersDetails.Rows != null && gvMethodParametersDetails.Rows.Count > 0) {
                    dgvCopy = new DataGridViewRow[gvMethodParametersDetails.Rows.Count];
                    gvMethodParametersDetails.Rows.CopyTo(dgvCopy, 0);
                }

                foreach (DataGridViewRow row in gvMethodParametersDetails.Rows) {
                    string rowName = string.Empty;
                    string rowType = string.Empty;
                    if (row.Cells[0] != null && row.Cells[0].Value != null) {
                        rowName = row.Cells[0].Value.ToString();
                    }
                    if (row.Cells[1] != null && row.Cells[1].Value != null) {
                        rowType = row.Cells[1].Value.ToString();
                    }
                    if (!string.IsNullOrEmpty(rowName) && !string.IsNullOrEmpty(rowType)) {
                        // Each row is matched by exact name and type. With no match,
                        // FirstOrDefault yields null and the value cell is cleared. For example, a
                        // row ("id", "int") checked against stored [{id, int, 5}] gets 5 and adds
                        // one match.
                        string paramValue = paramsNameTypeValue.Where(p => p.Name == rowName && p.TypeName == rowType).Select(p => p.Value).FirstOrDefault();
                        row.Cells[2].Value = paramValue;
                        if (paramsNameTypeValue.Any(p => p.Name == rowName && p.TypeName == rowType)) matches++;
                    }
                }

                //Check if no match were found, than reset param values
                if (matches != gvMethodParametersDetails.Rows.Count) {
                    MessageBox.Show("Activity parameter names and/or types do not match Web Service definition.\nPlease re-enter parameter values according to the updated Web Service type", "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1);
                    if (dgvCopy != null) {
                        gvMethodParametersDetails.Rows.Clear();
                        gvMethodParametersDetails.Rows.AddRange(dgvCopy);
                    }
                }
                // This pairs with the SuspendLayout at the start of the setter.
                gvMethodParametersDetails.ResumeLayout(true);
            }
        }
    }
}
