/*
 * A combo box for choosing a call session name. Callers bind a list of names, then read or write
 * the chosen text through SelectedCallSessionName. IsSelectedCallSessionFromList tells whether
 * that text matches a bound entry or was typed freely. The combo box holds the only copy of the
 * text.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;

namespace ActivityLibraryUserControls
{
    public partial class UCIVRCallSessionSelector : UserControl
    {
        public UCIVRCallSessionSelector()
        {
            InitializeComponent();
        }

        private void UCIVRCallSessionSelector_Load(object sender, EventArgs e)
        {

        }

        /// <summary>
        /// The list itself becomes the DataSource, and IsSelectedCallSessionFromList later reads it
        /// back as a List&lt;string&gt;.
        /// </summary>
        public void BindMakeCallsList(List<string> list)
        {
            this.cbMakeCallsNames.DataSource = list;
        }

        public string SelectedCallSessionName
        {
            get { return this.cbMakeCallsNames.Text; }
            set
            {
                // A null value falls back to the first item when there is one: with items
                // {"A","B"}, null selects "A". With no items, null is assigned as is.
                if (value ==null && this.cbMakeCallsNames.Items.Count>0)
                {
                    this.cbMakeCallsNames.Text = this.cbMakeCallsNames.Items[0].ToString();
                }else
                {
                    this.cbMakeCallsNames.Text = value;
                }
            }
        }

        /// <summary>
        /// return if the call session selected is from the list
        /// or custom callsession string
        /// </summary>
        public bool IsSelectedCallSessionFromList
        {
            get 
            {
                List<string> list = this.cbMakeCallsNames.DataSource as List<string>;

                // Null or empty text never counts as from the list, and List.Contains matches
                // exact, case-sensitive strings.
                if (list != null && (!string.IsNullOrEmpty(this.SelectedCallSessionName)) 
                    && list.Contains(this.SelectedCallSessionName))
                {
                    return true;
                }
               

                return false;
                
            }
        }



    }
}
