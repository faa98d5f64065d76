/*
 * A TabControl that can hide its tab strip. When ShowTabs is false, DisplayRectangle covers the
 * whole control, so the pages fill it.
 */
using System.ComponentModel;
using System.Windows.Forms;
using System.Drawing;

namespace ActivityLibrary.Forms
{
    public class MyTabControl : TabControl
    {
        private bool showTabs = true;
        public override Rectangle DisplayRectangle 
        { 
            get 
            {
                if (showTabs) 
                { 
                    return base.DisplayRectangle; 
                }
                else
                {
                    return new Rectangle(0, 0, this.Width, this.Height);
                }
            } 
        }

        [DefaultValue(true), Category("Apparence")]
        public bool ShowTabs
        {
            get { return showTabs; }
            set
            {
                showTabs = value;
                // The handle is recreated so the new display rectangle takes effect.
                this.RecreateHandle();
            }
        }
    }
}
