/*
 * Holds the settings of a file-copy workflow activity: a host, credentials and path for both the
 * source and the destination, plus a 120-second default timeout. Each host is stored both as an id
 * and as a name, and setting one looks up the other through DAL, so the two stay in step. The id
 * -1 stands for the %hostname% placeholder and -2 for a name the lookup could not resolve; neither
 * id is looked up again. The properties are hidden from the property grid and are filled in by
 * FormFileCopy.
 */
using System;
using System.ComponentModel;
using ActivityLibrary.Forms;
using ActivityLibrary.Designers;
using System.ComponentModel.Design;
using System.Drawing;
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Design;

namespace ActivityLibrary
{
    /// <summary>
    /// FileCopy activity class
    /// </summary>
    [ToolboxBitmap(typeof(FileCopy), "Resources.file.png")]
    [Designer(typeof(FileCopyTheme), typeof(IDesigner))]
    public class FileCopy : BaseActivityWithTimeout
    {
        #region Fields

        /// <summary>
        /// Backing fields for the two host pairs. The setters below keep each id and name
        /// consistent, so write them only through the properties.
        /// </summary>
        private int srcHostId;
        private string srcHostName;
        private int dstHostId;
        private string dstHostName;

        #endregion

        /// <summary>
        /// Class initialization
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Name = "FileCopy";
            this.TypeName = GetType().Name;
            this.Description = "Copy a file from a source location to a destination location";
        }

        /// <summary>
        /// Class Ctor
        /// </summary>
        public FileCopy()
        {
            InitializeComponent();

            // Sets a 120-second default; the form later replaces it with the timeout the user
            // chose.
            TimeInSeconds = 120;
        }

        #region Properties

        /// <summary>
        /// Source host id
        /// </summary>
        [Browsable(false)]
        public int SrcHostId
        {
            get
            {
                return srcHostId;
            }
            set
            {
                srcHostId = value;

                using (DAL dal = new DAL(1))
                {
                    // -1 and -2 are markers with no host row, so they skip the name lookup and
                    // leave srcHostName unchanged.
                    if (srcHostId != -1 &&
                        srcHostId != -2)
                    {
                        srcHostName = dal.GetHostName(srcHostId);                        
                    }
                }
            }
        }

        /// <summary>
        /// Source host name
        /// </summary>
        [Browsable(false)]
        public string SrcHostName
        {
            get
            {
                return srcHostName;
            }
            set
            {
                srcHostName = value;

                // Compared in lower case, so the form's default %Hostname% and also %HOSTNAME%
                // both match the placeholder and get id -1 without a lookup; a null name throws
                // here.
                switch (srcHostName.ToLower())
                {
                    case "%hostname%":

                        srcHostId = -1;
                        break;

                    default:

                        using (DAL dal = new DAL(1))
                        {
                            // A -1 from the lookup is turned into -2, so an unknown name is never
                            // mistaken for the placeholder. For example, a name absent from the
                            // database ends with srcHostId = -2.
                            srcHostId = dal.GetHostId(srcHostName);
                            if (srcHostId == -1)
                            {
                                srcHostId = -2;
                            }
                        }
                        break;
                }                                
            }
        }

        /// <summary>
        /// Destination host id
        /// </summary>
        [Browsable(false)]
        public int DstHostId
        {
            get
            {
                return dstHostId;
            }
            set
            {
                dstHostId = value;

                using (DAL dal = new DAL(1))
                {
                    if (dstHostId != -1 &&
                        dstHostId != -2)
                    {
                        // Assigns through the DstHostName property rather than the field, so that
                        // setter runs and sets dstHostId again from the name it just fetched.
                        DstHostName = dal.GetHostName(dstHostId);                        
                    }
                }
            }
        }

        /// <summary>
        /// Destination host name
        /// </summary>
        [Browsable(false)]
        public string DstHostName
        {
            get
            {
                return dstHostName;
            }
            set
            {
                dstHostName = value;

                switch (dstHostName.ToLower())
                {
                    case "%hostname%":

                        dstHostId = -1;
                        break;

                    default:

                        using (DAL dal = new DAL(1))
                        {
                            dstHostId = dal.GetHostId(dstHostName);
                            if (dstHostId == -1)
                            {
                                dstHostId = -2;
                            }
                        }
                        break;
                }                
            }
        }

        /// <summary>
        /// Source user name
        /// </summary>
        [Browsable(false)]
        public string SrcUserName { get; set; }

        /// <summary>
        /// Source password
        /// </summary>
        [Browsable(false)]
        public string SrcPassword { get; set; }

        /// <summary>
        /// Destination user name
        /// </summary>
        [Browsable(false)]
        public string DstUserName { get; set; }

        /// <summary>
        /// Destination password 
        /// </summary>
        [Browsable(false)]
        public string DstPassword { get; set; }

        /// <summary>
        /// Source fath
        /// </summary>
        [Browsable(false)]
        public string SrcPath { get; set; }

        /// <summary>
        /// Destination path
        /// </summary>
        [Browsable(false)]
        public string DstPath { get; set; }

        #endregion
    }
}
