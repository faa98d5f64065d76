/*
 * Edits a time span through four spinners for days, hours, minutes and seconds, exposing it as a
 * TimeSpan or as whole seconds.
 */
using System;
using System.Windows.Forms;

namespace ActivityLibraryUserControls
{
    public partial class UserControlTimeout : UserControl
    {
        public UserControlTimeout()
        {
            InitializeComponent();
        }

        public int DurationInSeconds
        {
            get { return (int) Duration.TotalSeconds; }
            set
            {
                // Negative values are ignored, leaving the spinners unchanged.
                if (value >= 0)
                    Duration = TimeSpan.FromSeconds(value);
            }
        }

        public TimeSpan Duration
        {
            get { return new TimeSpan((int) durationDays.Value, (int) durationHours.Value, (int) durationMinutes.Value, (int) durationSeconds.Value); }
            set
            {
                // For example, 90061 seconds becomes 1 day, 1 hour, 1 minute, 1 second.
                durationDays.Value = value.Days;
                durationHours.Value = value.Hours;
                durationMinutes.Value = value.Minutes;
                durationSeconds.Value = value.Seconds;
            }
        }
    }
}
