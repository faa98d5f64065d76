/*
 * A two-choice radio-button control that maps its selection to an integer, 0 for Device and 1 for
 * Process, and raises IncidentTypeChanged when either button's checked state changes.
 */
using System;
using System.Windows.Forms;

namespace ActivityLibraryUserControls
{
	public partial class UCIncidentType : UserControl
	{
		public event EventHandler IncidentTypeChanged;

		public UCIncidentType()
		{
			InitializeComponent();
		}

		/// <summary>
		/// Switching the selection raises CheckedChanged on both buttons, so subscribers get two
		/// events per switch.
		/// </summary>
		private void rbProcess_CheckedChanged(object sender, EventArgs e)
		{
			this.Cursor = Cursors.WaitCursor;
            OnIncidentTypeChanged(e);
			this.Cursor = Cursors.Default;
		}

		private void rbDevice_CheckedChanged(object sender, EventArgs e)
		{
			this.Cursor = Cursors.WaitCursor;
            OnIncidentTypeChanged(e);
			this.Cursor = Cursors.Default;
		}

        private void OnIncidentTypeChanged(EventArgs e)
        {
            if (IncidentTypeChanged != null)
            {
                IncidentTypeChanged(this, e);
            }
        }

		#region Properties
		private int incidentType;
		private bool isEnabled;

		/// <summary>
		/// The getter reads the buttons, not the field, so anything but Device checked, including
		/// neither checked, reports 1; the setter leaves the buttons alone for values other than 0
		/// and 1.
		/// </summary>
		public int IncidentType
		{
			get
			{
				if (rbDevice.Checked)
				{
					incidentType = 0;
				}
				else
				{
					incidentType = 1;
				}
				return incidentType;
			}
			set
			{
				incidentType = value;
				switch (incidentType)
				{
					case 0:
						{
							rbDevice.Checked = true;
							break;
						}
					case 1:
						{
							rbProcess.Checked = true;
							break;
						}
					default:
						{
							break;
						}
				}
			}
		}

		public bool IsEnabled
		{
			get { return isEnabled; }
			set
			{
				isEnabled = value;
				groupBoxType.Enabled = isEnabled;
				rbDevice.Enabled = isEnabled;
				rbProcess.Enabled = isEnabled;
			}
		}
		#endregion
	}
}
