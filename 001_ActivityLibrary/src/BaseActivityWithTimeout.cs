/*
 * Adds a timeout to an activity. Callers can set it either directly as a TimeSpan or as a number
 * of seconds.
 */
using System;
using System.ComponentModel;

namespace ActivityLibrary
{
    public class BaseActivityWithTimeout : BaseActivity
    {
        private TimeSpan timeout;
        /// <summary>
        /// Holds the last value given to TimeInSeconds; it stays 0 after construction until that
        /// setter runs.
        /// </summary>
        private double timeInSeconds;

        #region "Constructor"

        public BaseActivityWithTimeout()
        {
            InitializeComponent();
            // Sets the Timeout property to its one-minute default.
            Timeout = TimeSpan.Parse("00:01:00");
        }

        #endregion

        #region "Properties"

        [Browsable(false)]
        public TimeSpan Timeout { get; set; }

        [Browsable(false)]
        public double TimeInSeconds
        {
            get { return timeInSeconds; }
            set 
            { 
                timeInSeconds = value;
                // Only this path keeps the two in step: for example, 90 gives 00:01:30. Setting
                // Timeout directly leaves timeInSeconds unchanged.
                Timeout = TimeSpan.FromSeconds(timeInSeconds);
            }
        }

        #endregion

        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
        }
    }
}
