/*
 * Provides a VB.NET code editor that sets CodeType to "VB.NET" and loads saved VB.NET activities
 * through the data layer for its combo. Compile puts an "imports Memory" statement before the
 * user's Code and appends a generated BaseCodeExecuter class. It compiles the result with the VB
 * provider, using CompilerParams prepared by SetCompilerParameters. After a clean compile, the dll
 * is merged with every referenced assembly and the merged file's bytes are returned. Every
 * compiler error or exception message ends up in one thrown Exception. GenerateDefaultCode
 * supplies a starter class that inherits the base class.
 */
using System;
using System.Text;
using System.IO;
using System.Windows.Forms;
using System.Web.Services;
using System.Collections.Generic;
using System.Data;
using Infragistics.Win;
using Microsoft.CSharp;
using Microsoft.VisualBasic;
using System.CodeDom.Compiler;
using System.CodeDom;
using System.Reflection;

namespace ActivityLibraryUserControls
{
    public class UserControlVBNETCodeEditor : UserControlCodeEditor
    {
        private System.ComponentModel.IContainer components;

        public UserControlVBNETCodeEditor()
        {
            InitializeComponent();
            CodeType = "VB.NET";
        }
                
        /// <summary>
        /// Every read triggers a complete Compile, so it may throw and repeats the work on each
        /// access.
        /// </summary>
        public byte[] CompiledAssemblyAsBytes
        {
            get
            {             
                return Compile();
            }
        }

        /// <summary>
        /// This method compiles the code from the code editor into an assembly
        /// </summary>
        public override byte[] Compile()
        {            
            byte[] assemblyAsBytes = null;          

            // Holds error texts and exception messages; any content after compiling means failure.
            StringBuilder sbErrorMessages = new StringBuilder();
            StringBuilder sbCode = new StringBuilder();
            // Imports statements must come before declarations, so this one goes first, ahead of
            // the imports in the user's code. The base class appended after the user code needs
            // these imports to resolve Dictionary, WorkflowMemoryTreeNode and Parser.
            sbCode.AppendLine("imports Memory");
            sbCode.AppendLine(Code);
            sbCode.AppendLine(GenerateBaseCode());

            try
            {
                VBCodeProvider codeProvider = new VBCodeProvider();
                // Fills CompilerParams before compiling; the same object later supplies the
                // reference list for merging.
                SetCompilerParameters();
                CompilerResults result = codeProvider.CompileAssemblyFromSource(CompilerParams, new[] { sbCode.ToString() });
                // The Errors collection also holds warnings, so only real errors make Compile
                // throw.
                if (result.Errors.HasErrors)
                {
                    // When at least one real error exists, the loop reports every entry, warnings
                    // included.
                    for (int i = 0; i < result.Errors.Count; i++)
                    {

                        sbErrorMessages.AppendLine(result.Errors[i].ErrorText);

                    }
                }
                else
                {
                    Assembly assemblies = result.CompiledAssembly;
                    List<string> resultAssemblies = new List<string>();
                    // Reference paths are copied into a list because MergeAssemblies takes them
                    // together with the output path.
                    foreach (string str in CompilerParams.ReferencedAssemblies)
                    {
                        resultAssemblies.Add(str);
                    }
                    // The output dll is found at the temp-file base path with ".dll" appended; the
                    // merged file's path comes back from MergeAssemblies and is read fully into
                    // memory.
                    var pathToAssembly = string.Format("{0}.dll", result.TempFiles.BasePath);
                    var pathToMergedAssembly = MergeAssemblies(pathToAssembly, resultAssemblies);
                    assemblyAsBytes = File.ReadAllBytes(pathToMergedAssembly);
                    // Removes the compiler's temp files once the merged bytes have been read.
                    result.TempFiles.Delete();
                }
            }
            catch (Exception ex)
            {
                // Exceptions from compiling, merging or reading are folded into the message
                // instead of escaping directly.
                sbErrorMessages.AppendFormat("Exception was thrown while compiling the specified code:{0}", ex.Message);
            }

            // Any gathered text is raised as one Exception prefixed "Compilation Errors:".
            if (!string.IsNullOrEmpty(sbErrorMessages.ToString()))
            {
                throw new Exception(string.Format("Compilation Errors: \n\r{0}", sbErrorMessages.ToString()));
            }
            
            return assemblyAsBytes;
        } 

        /// <summary>
        /// This method Fills the combo data by code type.
        /// </summary>
        protected override DataSet FillComboDataByCodeType()
        {
            // The DataSet is returned out of the using block; only the data layer is disposed.
            using (DAL DataAccessLayer = new DAL())
            {
                DataSet SavedActivities = DataAccessLayer.GetAvailableCodeActivitiesData("VB.NET");

                return SavedActivities;
            }
        }

        /// <summary>
        /// This method generates the base code
        /// </summary>
        public override string GenerateBaseCode()
        {
            // The root field is declared with Dim and so stays private to the generated class.
            // InitMemoryCollection replaces root only when the argument is not Nothing. Both
            // accessors call Parser.Init(root) before each get or set, so they use whatever root
            // was last assigned.
            StringBuilder baseCode = new StringBuilder();
            baseCode.AppendLine("Public MustInherit Class BaseCodeExecuter");
            baseCode.AppendLine("Dim root As WorkflowMemoryTreeNode");
            baseCode.AppendLine("Public MustOverride Function Execute() As Dictionary(Of String, Object)");

            baseCode.AppendLine("Public Function GetWorkflowMemoryNodeData(ByVal key As String) As Object");
            baseCode.AppendLine("Parser.Init(root)");
            baseCode.AppendLine("Return Parser.GetWorkflowMemoryNodeData(key)");
            baseCode.AppendLine("End Function");

            baseCode.AppendLine("Public Sub InitMemoryCollection(ByRef _root As WorkflowMemoryTreeNode)");
            baseCode.AppendLine("If _root IsNot Nothing Then");
            baseCode.AppendLine("Me.root = _root ");
            baseCode.AppendLine("End If");
            baseCode.AppendLine("End Sub");

            // value is passed ByRef into the generated method and then on to Parser.
            baseCode.AppendLine("Public Sub SetWorkflowMemoryNodeData(ByVal key As String, ByRef value As Object)");
            baseCode.AppendLine("Parser.Init(root)");
            baseCode.AppendLine("Parser.SetWorkflowMemoryNodeData(key,value)");
            baseCode.AppendLine("End Sub");
            
            baseCode.AppendLine("End Class");           

            return baseCode.ToString();

        }

        /// <summary>
        /// This method generates the default code
        /// </summary>
        public override string GenerateDefaultCode()
        {
            // The template imports the namespaces the base class relies on, including
            // System.Collections.Generic for Dictionary; dropping them breaks the combined
            // compile.
            StringBuilder defaultCode = new StringBuilder();
            defaultCode.AppendLine("imports ActivityLibrary.Classes");
            defaultCode.AppendLine("imports System.Collections.Generic");
            defaultCode.AppendLine("imports System.Collections.Specialized");
            defaultCode.AppendLine("imports Microsoft.VisualBasic");
            defaultCode.AppendLine();
            defaultCode.AppendLine("Class className");
            defaultCode.AppendLine(" Inherits BaseCodeExecuter");
            defaultCode.AppendLine("	 Public Overrides Function Execute() As Dictionary(of String,Object)");
            // The starter Execute throws until the user writes a real body.
            defaultCode.AppendLine("		 Dim ex As New System.NotImplementedException()");
            defaultCode.AppendLine("		 Throw ex");
            defaultCode.AppendLine(" End Function");
            defaultCode.AppendLine(" End Class");

            return defaultCode.ToString();     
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
            components = new System.ComponentModel.Container();
            this.AutoScaleMode = AutoScaleMode.Font;
        }
    }  
}
