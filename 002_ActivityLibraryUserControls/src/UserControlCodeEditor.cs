using System;
using System.CodeDom.Compiler;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Infragistics.Win.UltraWinEditors;

namespace ActivityLibraryUserControls
{
    /// <summary>
    /// Base of the code editors: the code's name, description, referenced assemblies and text. A
    /// derived editor compiles the text in its language with the generated BaseCodeExecuter; the
    /// result is merged with the referenced assemblies that are not part of the framework.
    /// </summary>
    public abstract partial class UserControlCodeEditor : UserControl
    {
        private static readonly char[] AssemblySeparators = { ';', ',', '\r', '\n' };

        public UltraComboEditor cmbCodeName;
        private Label lblCodeName;
        private Label lblDescription;
        private Label lblAssemblies;
        private TextBox txtDescription;
        private TextBox txtAssemblies;
        private TextBox txtCode;

        protected UserControlCodeEditor()
        {
            lblCodeName = new Label { AutoSize = true, Location = new System.Drawing.Point(3, 6), Text = "Name:" };
            cmbCodeName = new UltraComboEditor { Name = "cmbCodeName", DropDownStyle = Infragistics.Win.DropDownStyle.DropDown, Location = new System.Drawing.Point(90, 3), Size = new System.Drawing.Size(250, 21) };
            lblDescription = new Label { AutoSize = true, Location = new System.Drawing.Point(3, 33), Text = "Description:" };
            txtDescription = new TextBox { Name = "txtDescription", Location = new System.Drawing.Point(90, 30), Size = new System.Drawing.Size(250, 20) };
            lblAssemblies = new Label { AutoSize = true, Location = new System.Drawing.Point(360, 6), Text = "Referenced assemblies:" };
            txtAssemblies = new TextBox { Name = "txtAssemblies", Multiline = true, ScrollBars = ScrollBars.Vertical, Location = new System.Drawing.Point(360, 22), Size = new System.Drawing.Size(350, 50), Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right };
            txtCode = new TextBox { Name = "txtCode", Multiline = true, AcceptsTab = true, AcceptsReturn = true, WordWrap = false, ScrollBars = ScrollBars.Both, Font = new System.Drawing.Font(System.Drawing.FontFamily.GenericMonospace, 9f), Location = new System.Drawing.Point(3, 80), Size = new System.Drawing.Size(707, 365), Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right };
            Controls.AddRange(new Control[] { lblCodeName, cmbCodeName, lblDescription, txtDescription, lblAssemblies, txtAssemblies, txtCode });
            Size = new System.Drawing.Size(720, 451);
        }

        /// <summary>"C#" or "VB.NET", the Type of the code's row in TBL_CompiledAssemblies.</summary>
        public string CodeType { get; set; }

        public string Code
        {
            get { return txtCode.Text; }
            set { txtCode.Text = value; }
        }

        public string CodeDescription
        {
            get { return txtDescription.Text; }
            set { txtDescription.Text = value; }
        }

        /// <summary>The referenced assemblies' file names, one a line.</summary>
        public string AssemblyList
        {
            get { return txtAssemblies.Text; }
            set { txtAssemblies.Text = value; }
        }

        protected CompilerParameters CompilerParams { get; set; }

        public abstract byte[] Compile();

        public abstract string GenerateBaseCode();

        public abstract string GenerateDefaultCode();

        protected abstract DataSet FillComboDataByCodeType();

        public virtual string GenerateDefaultAssemblies()
        {
            return string.Join(Environment.NewLine, new[] { "System.dll", "System.Data.dll", "System.Xml.dll", "Memory.dll", "ActivityLibrary.dll" });
        }

        /// <summary>
        /// Lists the saved codes of this type in the name box.
        /// </summary>
        protected override void OnLoad(EventArgs e)
        {
            base.OnLoad(e);
            DataSet savedCodes = FillComboDataByCodeType();
            if (savedCodes != null && savedCodes.Tables.Count > 0)
            {
                string name = cmbCodeName.Text;
                foreach (DataRow row in savedCodes.Tables[0].Rows)
                    cmbCodeName.Items.Add(row["CodeName"], Convert.ToString(row["CodeName"]));
                cmbCodeName.Text = name;
            }
        }

        /// <summary>
        /// Compiles to a library file (not in memory) against the listed assemblies and Memory, which
        /// the generated BaseCodeExecuter uses. An assembly found beside this library is taken from
        /// there; any other is looked up by the compiler.
        /// </summary>
        protected void SetCompilerParameters()
        {
            CompilerParams = new CompilerParameters { GenerateExecutable = false, GenerateInMemory = false };
            string memory = typeof(Memory.Parser).Assembly.Location;
            CompilerParams.ReferencedAssemblies.Add(memory);
            foreach (string name in AssemblyList.Split(AssemblySeparators, StringSplitOptions.RemoveEmptyEntries).Select(a => a.Trim()).Where(a => a.Length > 0))
            {
                string local = Path.Combine(Path.GetDirectoryName(typeof(UserControlCodeEditor).Assembly.Location), name);
                string reference = File.Exists(local) ? local : name;
                if (!string.Equals(Path.GetFileName(reference), Path.GetFileName(memory), StringComparison.OrdinalIgnoreCase))
                    CompilerParams.ReferencedAssemblies.Add(reference);
            }
        }

        /// <summary>
        /// Merges the compiled assembly with the referenced assemblies given as files (the
        /// framework's are left out), so that it loads on its own; returns the merged file's path.
        /// </summary>
        protected string MergeAssemblies(string pathToAssembly, List<string> assemblies)
        {
            List<string> inputs = new List<string> { pathToAssembly };
            inputs.AddRange(assemblies.Where(a => Path.IsPathRooted(a) && File.Exists(a)));
            string mergedPath = Path.Combine(Path.GetDirectoryName(pathToAssembly), Path.GetFileNameWithoutExtension(pathToAssembly) + ".merged.dll");
            ILRepacking.RepackOptions options = new ILRepacking.RepackOptions
            {
                InputAssemblies = inputs.ToArray(),
                SearchDirectories = inputs.Select(Path.GetDirectoryName).Distinct().ToArray(),
                OutputFile = mergedPath,
                DebugInfo = false
            };
            new ILRepacking.ILRepack(options).Repack();
            return mergedPath;
        }
    }
}
