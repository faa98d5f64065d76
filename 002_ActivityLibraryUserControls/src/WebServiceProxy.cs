/*
 * Downloads a web service description from a URL, turns it into client proxy source code with
 * ServiceDescriptionImporter, and compiles that code in memory into an assembly. It then answers
 * questions about that assembly by reflection: its type names, the SOAP methods of a type, their
 * parameters and their return types. Every query method reads the one shared assembly field and
 * returns null or an empty string while it is unset. The parameterless constructor leaves the
 * field null, so a caller must assign the WebServiceClass property before querying.
 */
using System;
using System.Text;
using System.CodeDom.Compiler;
using System.CodeDom;
using System.Collections.Generic;
using System.Web.Services.Description;
using System.Reflection;
using System.Net;
using System.IO;
using System.Xml.Serialization;
using System.Linq;
using renvelin.WebServices.Commons;

namespace ActivityLibraryUserControls
{
    public class WebServiceProxy
    {
        /// <summary>
        /// Holds the compiled proxy assembly. It stays null until a constructor compiles one or the
        /// WebServiceClass setter assigns one.
        /// </summary>
        private Assembly webServiceClass;

        public WebServiceProxy()
        {
            webServiceClass = null;
        }

        /// <summary>
        /// Code access security demands unrestricted permission from every caller before this
        /// constructor runs.
        /// </summary>
        [System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.Demand, Unrestricted = true)]
        public WebServiceProxy(string webServiceAsmxUrl, string userName, string password)
        {
            if (!string.IsNullOrEmpty(webServiceAsmxUrl))
            {
                using (WebClient client = new WebClient())
                {
                if (!string.IsNullOrEmpty(userName))
                {
                    client.UseDefaultCredentials = false;
                    client.Credentials = new NetworkCredential(userName, password);
                }

                // Allows up to three attempts, counted as i = 2, 1, 0. If the first attempt throws
                // an ordinary exception, "?WSDL" is appended to the URL before the next try. A
                // failure on the second attempt (i == 1) is rethrown.
                for (int i = 2; i >= 0; i--)
                {
                    try
                    {
                        ServiceDescription sd;
                        using (Stream stream = client.OpenRead(webServiceAsmxUrl))
                        {
                            sd = ServiceDescription.Read(stream);
                        }

                        ServiceDescriptionImporter converter = new ServiceDescriptionImporter();
                        converter.AddServiceDescription(sd, null, null);
                        converter.Style = ServiceDescriptionImportStyle.Client;
                        converter.CodeGenerationOptions = CodeGenerationOptions.GenerateProperties;

                        CodeNamespace ns = new CodeNamespace();
                        CodeCompileUnit cu = new CodeCompileUnit();
                        cu.Namespaces.Add(ns);
                        // Nonzero warnings skip compilation and do not break the loop. The next
                        // attempt then reads the same URL again, and the field stays null if no
                        // attempt imports without warnings.
                        ServiceDescriptionImportWarnings generationWarnings = converter.Import(ns, cu);
                        if (generationWarnings == 0)
                        {
                            CodeDomProvider codeDomProvider = CodeDomProvider.CreateProvider("CSharp");
                            // These are the framework assemblies that the generated proxy code
                            // needs in order to compile.
                            string[] assemblyReferences = new string[5] { "System.dll", "System.Web.Services.dll", "System.Web.dll", "System.Xml.dll", "System.Data.dll" };
                            CompilerParameters parameters = new CompilerParameters(assemblyReferences);
                            CompilerResults compilerResults = codeDomProvider.CompileAssemblyFromDom(parameters, cu);
                            if (compilerResults.Errors.Count > 0)
                            {
                                StringBuilder strError = new StringBuilder();
                                foreach (CompilerError compilerError in compilerResults.Errors)
                                {
                                    strError.AppendFormat("\n\r{0}\n\r", compilerError.ErrorText);
                                }

                                // Collects every compiler error text into one message.
                                throw new WebServiceProxyException(string.Format("Compilation error occured while generating webservice proxy.{0}", strError.ToString()));
                            }

                            webServiceClass = compilerResults.CompiledAssembly;
                            break;
                        }
                    }
                    catch (WebServiceProxyException ex)
                    {
                        throw ex;
                    }
                    catch (Exception ex)
                    {
                        if (i == 1)
                        {
                            throw ex;
                        }
                        webServiceAsmxUrl += "?WSDL";
                    }
                }
                }
            }
        }

        /// <summary>
        /// Returns null when no assembly is loaded. Otherwise it returns only the public methods of
        /// the named type that carry a SOAP method attribute, which leaves out methods inherited
        /// from base classes.
        /// </summary>
        public List<String> GetMethodList(String serviceName)
        {
            List<string> methodNames = null;
            if (webServiceClass != null)
            {
                methodNames = new List<string>();

                MethodInfo[] methods = webServiceClass.GetType(serviceName).GetMethods();
                foreach (MethodInfo method in methods)
                {
                    if (isWebServiceMethod(method))
                    {
                        methodNames.Add(method.Name);
                    }
                }
            }
            return methodNames;
        }

        /// <summary>
        /// Lists every type name in the assembly. This includes data classes generated from the
        /// description as well as service classes.
        /// </summary>
        public List<string> DiscoveredServices
        {
            get
            {
                List<string> discovered = null;
                if (webServiceClass != null)
                {
                    discovered = (from t in WebServiceClass.GetTypes() select t.Name).ToList<string>();
                }
                return discovered;
            }
        }

        /// <summary>
        /// Returns each parameter as its name and full type name, in declaration order. It returns
        /// null when no assembly is loaded or when the type has no public method with that name.
        /// </summary>
        public List<RunTimeParam> GetMethodParameters(String serviceName, String methodName)
        {
            if (webServiceClass != null)
            {
                MethodInfo method = webServiceClass.GetType(serviceName).GetMethod(methodName);
                if (method != null)
                {
                    ParameterInfo[] parameters = method.GetParameters();
                    List<RunTimeParam> retValue = new List<RunTimeParam>();
                    foreach (ParameterInfo param in parameters)
                        retValue.Add(new RunTimeParam(param.Name, param.ParameterType.FullName));
                    return retValue;
                }
            }
            return null;
        }

        /// <summary>
        /// Unlike the other queries, this returns an empty string rather than null when the
        /// assembly or the method is missing.
        /// </summary>
        public string GetMethodReturnType(String serviceName, String methodName)
        {
            if (webServiceClass != null)
            {
                MethodInfo method = webServiceClass.GetType(serviceName).GetMethod(methodName);
                if (method != null)
                {
                    return method.ReturnType.FullName;
                }
            }
            return string.Empty;
        }

        /// <summary>
        /// Checks only attributes declared on the member itself, not inherited ones. Both
        /// document-style and RPC-style SOAP methods count.
        /// </summary>
        private bool isWebServiceMethod(MemberInfo pMethodInfo)
        {
            return Attribute.GetCustomAttribute(pMethodInfo, typeof(System.Web.Services.Protocols.SoapDocumentMethodAttribute), false) != null || Attribute.GetCustomAttribute(pMethodInfo, typeof(System.Web.Services.Protocols.SoapRpcMethodAttribute), false) != null;
        }

        public Assembly WebServiceClass
        {
            get
            {
                return webServiceClass;
            }
            set
            {
                webServiceClass = value;
            }
        }
    }
}
