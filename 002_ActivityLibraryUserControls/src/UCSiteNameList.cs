/*
 * Shows a site picker: a fixed-width title label on the left of a split container and an
 * auto-completing combo on the right. The constructor builds the controls first and then fills the
 * combo from the data layer's site list, so the combo exists before it is bound. SiteId and
 * SiteName share state through m_SiteId and m_SiteName. Setting a non-negative SiteId selects that
 * site and makes later SiteName sets do nothing. A negative SiteId puts back the last name given
 * to SiteName, so the order of property sets matters.
 */
using System;
using System.Data;
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;
using System.ComponentModel;
using Infragistics.Win;
using Infragistics.Win.UltraWinEditors;


namespace ActivityLibraryUserControls
{
    public class UCSiteNameList : SplitContainer
    {
        public UCSiteNameList()
        {
            InitializeComponent();
            PopulateSiteNameList();
        }

        #region Data
        /// <summary>
        /// Last value given to SiteId, -1 until then; while it is non-negative the SiteName setter
        /// is ignored.
        /// </summary>
        private int m_SiteId = -1;
        /// <summary>
        /// Name last accepted by SiteName; the SiteId setter restores it into the combo when given
        /// a negative id.
        /// </summary>
        private string m_SiteName;
        private IContainer components;
        private Label lblTitle;
        private UltraComboEditor cmbSiteName;
        #endregion

        #region properties
        /// <value>The title.</value>
        public string Title
        {
            get
            {
                return lblTitle.Text;
            }
            set
            {
                lblTitle.Text = value;
            }
        }

        /// <value>The name of the site.</value>
        public string SiteName
        {
            get
            {
                return cmbSiteName.Text;
            }
            set
            {
                // A name is only applied when no site id is in force; otherwise the selection made
                // by SiteId wins.
                if (m_SiteId < 0)
                {
                    if (value != null)
                    {
                        cmbSiteName.Text = value;
                        m_SiteName = value;
                    }
                    else
                    {
                        // A null name falls back to the default site, and that item's display text
                        // is remembered as the name.
                        SetDefaultSite();
                        m_SiteName = cmbSiteName.SelectedItem.DisplayText; 
                    }
                }
            }
        }

        /// <value>The site id.</value>
        public int SiteId
        {
            get
            {
                // DataValue comes from the bound "Number" column, so typed text that matches no
                // item reports -1.
                if (cmbSiteName.SelectedItem != null)
                    return Convert.ToInt32(cmbSiteName.SelectedItem.DataValue);
                else
                    return -1;
            }
            set
            {
                m_SiteId = value;
                if (value > -1)
                {
                    // Only int DataValues can match; for example, SiteId = 5 selects the item
                    // whose Number is 5, and an id with no item selects the default site instead.
                    int index = IndexOfByType(cmbSiteName.Items, typeof(int), value);
                    if (index > -1)
                    {
                        cmbSiteName.SelectedIndex = index;
                    }
                    else
                        SetDefaultSite();
                }
                else
                    cmbSiteName.Text = m_SiteName;
            }
        }
        #endregion

        private void SetDefaultSite()
        {
            //there should be a default site in the list
            //just in case it isn't, insert it
            int index = IndexOfByType(cmbSiteName.Items, typeof(int), 0);
            // The default site is the item whose value is 0; if none exists, one titled "Default
            // Site" with value 0 is put at position 0.
            if (index < 0)
            {
                cmbSiteName.Items.Insert(0, 0, "Default Site");
                index = 0;
            }

            //select the item
            cmbSiteName.SelectedIndex = index;
        }

        /// <summary>
        /// Returns the ListIndex of the first item whose DataValue and obj are both of type t and
        /// equal, or -1 when none match or obj is not of type t.
        /// </summary>
        private int IndexOfByType(ValueListItemsCollection vals, Type t, object obj)
        {
            foreach (ValueListItem vli in vals)
            {
                if (t.IsInstanceOfType(vli.DataValue) &&
                    t.IsInstanceOfType(obj) &&
                    object.Equals(vli.DataValue, obj))
                {
                    return vli.ListIndex;
                }
            }

            return -1;
        }

        private void PopulateSiteNameList()
        {
            DataSet ds = null;
            using (DAL DataAcess = new DAL())
            {                
                ds = DataAcess.GetSitesList();
                //create a table for the site list because the data layer came back empty
                if (ds == null)
                {
                    ds = new DataSet();
                    DataTable dt = new DataTable();
                    dt.Columns.Add("Number", typeof(int));
                    dt.Columns.Add("Name", typeof(string));

                    ds.Tables.Add(dt);
                }
                cmbSiteName.DataSource = ds.Tables[0];
                cmbSiteName.DisplayMember = "Name";
                cmbSiteName.ValueMember = "Number";

            }
            //set site as the default site
            cmbSiteName.Value = 0;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.lblTitle = new Label();
            this.cmbSiteName = new UltraComboEditor();
            ((ISupportInitialize)(this.cmbSiteName)).BeginInit();
            this.Panel1.SuspendLayout();
            this.Panel2.SuspendLayout();
            this.SuspendLayout();
            // 
            // lblTitle
            // 
            this.lblTitle.Location = new Point(3, 4);
            this.lblTitle.Name = "lblTitle";
            this.lblTitle.Size = new Size(57, 13);
            this.lblTitle.TabIndex = 0;
            this.lblTitle.Text = "Site name:";
            // 
            // cmbSiteName
            // 
            this.cmbSiteName.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend;
            this.cmbSiteName.Dock = DockStyle.Fill;
            this.cmbSiteName.Location = new Point(0, 0);
            this.cmbSiteName.MinimumSize = new Size(100, 0);
            this.cmbSiteName.Name = "cmbSiteName";
            this.cmbSiteName.Size = new Size(300, 21);
            this.cmbSiteName.TabIndex = 0;
            this.cmbSiteName.TextRenderingMode = Infragistics.Win.TextRenderingMode.GDI;
            // 
            // UCSiteNameList
            // 
            this.FixedPanel = FixedPanel.Panel1;
            this.IsSplitterFixed = true;
            this.Panel1.Controls.Add(this.lblTitle);
            this.Panel2.Controls.Add(this.cmbSiteName);
            this.Size = new Size(420, 24);
            this.SplitterDistance = 116;
            this.TabIndex = 1;
            ((ISupportInitialize)(this.cmbSiteName)).EndInit();
            this.Panel1.ResumeLayout(false);
            this.Panel2.ResumeLayout(false);
            this.Panel2.PerformLayout();
            this.ResumeLayout(false);
        }
    }
}
