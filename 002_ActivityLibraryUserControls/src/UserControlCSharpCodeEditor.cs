/*
 * Provides a C# code editor that sets CodeType to "C#" and loads saved C# activities through the
 * data layer for its combo. Compile builds one source text: a "using Memory;" directive, then the
 * user's Code, then the generated BaseCodeExecuter class. It compiles that text in memory with
 * CompilerParams prepared by SetCompilerParameters. On success it merges the output dll with every
 * referenced assembly through MergeAssemblies and returns the merged file's bytes. Compiler errors
 * and thrown exceptions are collected into one message and raised as a single Exception.
 */
using System;
using System.Text;
using System.Windows.Forms;
using System.Web.Services;
using System.Collections.Generic;
using System.IO;
using System.Data;
using Infragistics.Win;
using Microsoft.CSharp;
using Microsoft.VisualBasic;
using System.CodeDom.Compiler;
using System.CodeDom;
using System.Reflection;

namespace ActivityLibraryUserControls
{
    public class UserControlCSharpCodeEditor : UserControlCodeEditor
    {
        private System.ComponentModel.IContainer components;

        public UserControlCSharpCodeEditor()
        {
            InitializeComponent();
            CodeType = "C#";
        }
               
        /// <summary>
        /// Each read runs a full Compile, so it can throw and repeats all the work every time.
        /// </summary>
        public byte[] CompiledAssemblyAsBytes
        {
            get
            {               
                return this.Compile();                
            }
        }

        /// <summary>
        /// This method compiles the code from the code editor into an assembly
        /// </summary>
        public override byte[] Compile()
        {           
            byte[] assemblyAsBytes = null;

            // Collects compiler error texts and any exception message; non-empty text after the
            // try block means the compile failed.
            StringBuilder sbErrorMessages = new StringBuilder();           
            StringBuilder sbCode = new StringBuilder();
            // The generated base class uses Dictionary, WorkflowMemoryTreeNode and Parser without
            // qualification, so they resolve only through using directives at the top: this one
            // plus those the user's code declares, such as System.Collections.Generic in the
            // default template.
            sbCode.AppendLine("using Memory;");
            sbCode.AppendLine(Code);
            sbCode.AppendLine(GenerateBaseCode());           
           
            try
            {
                CSharpCodeProvider codeProvider = new CSharpCodeProvider();
                // Must run before compiling, because CompilerParams supplies both the compiler
                // settings and the reference list handed to MergeAssemblies below.
                SetCompilerParameters();

                CompilerResults result = codeProvider.CompileAssemblyFromSource(CompilerParams, new[] { sbCode.ToString() });
                // Warnings are counted in Errors too, so only real errors fail the compile.
                if (result.Errors.HasErrors)
                {
                    // Once any real error exists, every entry is reported, warnings included.
                    for (int i = 0; i < result.Errors.Count; i++)
                    {
                        
                        sbErrorMessages.AppendLine(result.Errors[i].ErrorText);

                    }
                }
                else
                {
                    Assembly assemblies = result.CompiledAssembly;
                    List<string> resultAssemblies = new List<string>();
                    // Copies the reference paths so they can be merged into the output assembly.
                    foreach (string str in CompilerParams.ReferencedAssemblies)
                    {
                        resultAssemblies.Add(str);
                    }
                    
                    // The compiled dll is located as the temp-file base path plus ".dll";
                    // MergeAssemblies returns the path of the merged file that is read.
                    var pathToAssembly = string.Format("{0}.dll", result.TempFiles.BasePath);
                    var pathToMergedAssembly = MergeAssemblies(pathToAssembly, resultAssemblies);
                    assemblyAsBytes = File.ReadAllBytes(pathToMergedAssembly);
                    // Only the compiler's temp files are deleted here, after the merged bytes are
                    // in memory.
                    result.TempFiles.Delete();
                }
            }
            catch (Exception ex)
            {
                // Exceptions from compiling, merging or reading are not rethrown directly; their
                // message joins the collected text and surfaces through the throw below.
                sbErrorMessages.AppendFormat("Exception was thrown while compiling the specified code:{0}", ex.Message);
            }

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
            // The data layer is disposed once the DataSet is returned; the DataSet itself is
            // handed to the caller.
            using (DAL DataAccessLayer = new DAL())
            {
                DataSet SavedActivities = DataAccessLayer.GetAvailableCodeActivitiesData("C#");

                return SavedActivities;
            }
        }

        /// <summary>
        /// This method generates the base code
        /// </summary>
        public override string GenerateBaseCode()
        {
            // The class keeps a root node set by InitMemoryCollection, which ignores null and
            // keeps the previous root. Both accessors call Parser.Init(root) before every get or
            // set, so they act on whichever root was last set.
            StringBuilder baseCode = new StringBuilder();            
            baseCode.AppendLine("public abstract class BaseCodeExecuter {");
            baseCode.AppendLine("WorkflowMemoryTreeNode root = null;");            
            baseCode.AppendLine("public abstract Dictionary<string, object> Execute();");            
                     
            baseCode.AppendLine("public object GetWorkflowMemoryNodeData(string key){");
            baseCode.AppendLine("Parser.Init(root);");
            baseCode.AppendLine("return Parser.GetWorkflowMemoryNodeData(key); }");

            baseCode.AppendLine("public void InitMemoryCollection(WorkflowMemoryTreeNode _root){");
            baseCode.AppendLine("if (_root != null)");
            baseCode.AppendLine("root = _root; }");

            baseCode.AppendLine("public void SetWorkflowMemoryNodeData(string key,object value){");
            baseCode.AppendLine("Parser.Init(root);");
            baseCode.AppendLine("Parser.SetWorkflowMemoryNodeData(key,value); }");
            
            baseCode.AppendLine("}");
            

            return baseCode.ToString();

        }

        /// <summary>
        /// This method generates the default code
        /// </summary>
        public override string GenerateDefaultCode()
        {
            // Starter code overrides Execute with a body that throws until the user replaces it.
            StringBuilder defaultCode = new StringBuilder();
            defaultCode.AppendLine("using ActivityLibrary.Classes;");
            defaultCode.AppendLine("using System.Collections.Generic;");
            defaultCode.AppendLine("using System.Collections.Specialized;");
            defaultCode.AppendLine();
            defaultCode.AppendLine("public class className : BaseCodeExecuter");
            defaultCode.AppendLine("{");
            defaultCode.AppendLine("	 public override Dictionary<string,object> Execute()");
            defaultCode.AppendLine("	 {");
            defaultCode.AppendLine("		 throw new System.NotImplementedException();");
            defaultCode.AppendLine("	 }");
            defaultCode.AppendLine("}");
            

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
