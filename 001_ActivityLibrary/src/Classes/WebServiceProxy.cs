using  System.Web.Services.Protocols;
using System.Collections.Generic; 
using System.Collections.Specialized; 
using System.Linq;
using System.CodeDom; 
using System.CodeDom.Compiler; 
using System.Reflection;
using System.IO;
using System;
using System.Web.Services.Description;
using System.Xml.Serialization;
using System.Text;
using System.Net;

namespace ActivityLibrary.Classes
{
    /// <summary>
    /// Builds a SOAP 1.2 client proxy at runtime from a service's WSDL and exposes reflection over
    /// the compiled assembly. Every query method returns null when no assembly was produced.
    /// </summary>
    public class WebServiceProxy
    {
        #region Member Fields 
        /// <summary>
        /// Holds the compiled proxy assembly. It stays null when the URL is empty, when the import
        /// reports any warning, or when the default constructor is used.
        /// </summary>
        private Assembly webServiceClass;

        #endregion

        #region Constructors
        /// <summary> 
        /// The WebServiceProxy class generates a proxy object to a webservice 
        /// using the specified service's WSDL description. The default constructor 
        /// sets the webServiceClass member to NULL. 
        /// </summary> 
        public WebServiceProxy() 
        { 
            this.webServiceClass = null; 
        }

        /// <summary> 
        /// Downloads the WSDL description of the specified webservice and compiles 
        /// a proxy assembly from it. 
        /// </summary>
        /// <param name="webServiceAsmxUrl"></param> 
        /// <param name="userName"></param> 
        /// <param name="password"></param> 
        [System.Security.Permissions.SecurityPermissionAttribute(System.Security.Permissions.SecurityAction.Demand, Unrestricted = true)] 
        public WebServiceProxy(string webServiceAsmxUrl, string userName, string password) 
        { 
            // An empty or null URL leaves the proxy without an assembly instead of throwing.
            if (!String.IsNullOrEmpty(webServiceAsmxUrl)) 
            {
            ServiceDescription serviceDescription;
            using (WebClient webClient = new WebClient())
            {
            // Credentials are attached only when a user name is given, so anonymous access is used
            // otherwise.
            if (!string.IsNullOrEmpty(userName))
                webClient.Credentials = new NetworkCredential(userName, password);
           
            //Setup a http/soap stream to the webservice web-page 
            using (Stream stream = webClient.OpenRead(webServiceAsmxUrl + "?wsdl"))
            {
            
                
            //Create and setup a service description importer to read the web page description 
            serviceDescription = ServiceDescription.Read(stream);
            }
            }
            ServiceDescriptionImporter serviceDescriptionImporter = new ServiceDescriptionImporter();
            // Only SOAP 1.2 bindings are imported. A WSDL that offers just SOAP 1.1 produces
            // warnings and therefore no assembly.
            serviceDescriptionImporter.ProtocolName = "Soap12"; 
            serviceDescriptionImporter.AddServiceDescription(serviceDescription, null, null); 
            // Client style generates callable proxy classes rather than server stubs.
            serviceDescriptionImporter.Style = ServiceDescriptionImportStyle.Client; 
            // Generates properties instead of public fields on the data types in the WSDL.
            serviceDescriptionImporter.CodeGenerationOptions = CodeGenerationOptions.GenerateProperties;
               
            //Create the namespace and compile unit that receive the imported proxy code 
            CodeNamespace codeNamespace = new CodeNamespace();
            CodeCompileUnit codeUnit = new CodeCompileUnit();
            codeUnit.Namespaces.Add(codeNamespace);
            // The importer writes the proxy types into codeNamespace, which must already be inside
            // codeUnit for the compile step to see them.
            ServiceDescriptionImportWarnings importWarning = serviceDescriptionImporter.Import(codeNamespace, codeUnit); 
               
            //Soap error checking 
            if (importWarning == 0)  
            {
                //Perform a compile checking of the proxy class 
                CodeDomProvider codeProvider = CodeDomProvider.CreateProvider("CSharp"); 
                // These are the framework assemblies the generated proxy code needs in order to
                // compile.
                string[] referencedAssemblies = new string[] { "System.dll", "System.Web.Services.dll", "System.Web.dll", "System.Xml.dll", "System.Data.dll" };
                CompilerParameters parameters = new CompilerParameters(referencedAssemblies); 
                // No output path is set, so the provider chooses where the compiled assembly goes.
                CompilerResults results = codeProvider.CompileAssemblyFromDom(parameters, codeUnit); 
               
                //Successful web service compilation ? 
                if (results.Errors.Count > 0) 
                { 
                    StringBuilder statusCompilation = new StringBuilder();
                    foreach (CompilerError error in results.Errors)
                    {
                        // Each compiler error is wrapped in its own line break pair so the message
                        // lists one error per block.
                        statusCompilation.AppendFormat("\n\r{0}\n\r", error.ErrorText); 
                    }
                    throw new Exception(string.Format("Compilation error occured while calling webservice.{0}", statusCompilation.ToString())); 
                }
                else
                {
                    // Only a clean compile stores the assembly, so a failed build never leaves a
                    // partial proxy behind.
                    webServiceClass = results.CompiledAssembly; 
                }
                }
            } 
        }
        #endregion

        #region Methods
        /// <summary> 
        /// Invokes a method held within the webservice 
        /// </summary> 
        /// <param name="methodName">The method being called</param> 
        /// <param name="args">The args used in the method signature</param>         
        public object InvokeMethod(string methodName, params string[] args)
        { 
            object returnValue = null; 
            if (null != webServiceClass) 
            { 
                // The method is looked up on the first proxy type in the assembly that has it.
                Type proxyType = Array.Find(webServiceClass.GetTypes(), t => t.GetMethod(methodName) != null);
                MethodInfo methodInfo = proxyType.GetMethod(methodName); 
                // The arguments are passed as strings, so they must match the reflected method's
                // parameter types exactly.
                returnValue = methodInfo.Invoke(Activator.CreateInstance(proxyType), args); 
            } 
            return returnValue; 
        }
       
        /// <summary> 
        /// Retrieves a list of methods owned by the webservice 
        /// </summary> 
        /// <param name="serviceName">Specific webservice name</param> 
        public List<string> GetMethodList(string serviceName)
        { 
            List<string> methodList = null; 
            if (null != webServiceClass) 
            { 
                methodList = new List<string>();
                // serviceName must be a type name that GetType can resolve in the proxy assembly,
                // for example a namespace-qualified name.
                MethodInfo[] methods = this.webServiceClass.GetType(serviceName).GetMethods(); 
                foreach (MethodInfo method in methods)
                {
                    // Filters out inherited and helper methods so that only SOAP operations are
                    // listed.
                    if (isWebServiceMethod(method)) 
                    {
                        methodList.Add(method.Name);
                    } 
                }
            }
            return methodList; 
        }
        
        /// <summary> 
        /// Retrieves a list of services detected within the webservice 
        /// </summary> 
        public List<string> DiscoveredServices
        {
            get
            {
                List<string> serviceList = null; 
                if (null != webServiceClass)
                    { 
                        // Lists every compiled type by its short name, which includes the
                        // generated data classes as well as the service classes.
                        serviceList = WebServiceClass.GetTypes().Select(t => t.Name).ToList();
                    }
                    return serviceList; 
            }
        }
        
        /// <summary> 
        /// Retrieves a NameValueCollection container of the method parameters 
        /// held within the specified service method. 
        /// </summary>
        /// <param name="serviceName">Specific webservice name</param> 
        /// <param name="methodName">Specified method name</param> 
        public NameValueCollection GetMethodParameters(string serviceName, string methodName) 
        { 
            NameValueCollection paramList = null; 
            if (null != webServiceClass)
            { 
                paramList = new NameValueCollection();
                // If several overloads share methodName, GetMethod throws.
                MethodInfo method = webServiceClass.GetType(serviceName).GetMethod(methodName);
                ParameterInfo[] parameters = method.GetParameters();
                
                foreach (ParameterInfo parameter in parameters) 
                {
                    // When a parameter name repeats, the later entry overwrites the earlier one.
                    // Values are full type names, for example "System.String".
                    paramList[parameter.Name] = parameter.ParameterType.ToString();
                }
            }
            return paramList; 
        }
        #endregion

        #region Utilities 
        /// <summary> 
        /// Determines if the method inside webservice is a true webservice callable method. 
        /// Some methods contained in the actual asmx webservice class that are 
        /// not publicly exposed to the webservice must be weeded out... 
        /// </summary> 
        /// <param name="pMethodInfo">Reference to the MethodInfo struct containing the methodname</param> 
        private bool isWebServiceMethod(MemberInfo pMethodInfo) 
        { 
            // The generated proxy marks each operation with either a document-style or an
            // RPC-style SOAP attribute, so a method counts as an operation when either attribute
            // is present.
            return Attribute.GetCustomAttribute(pMethodInfo, typeof(SoapDocumentMethodAttribute), false) != null || Attribute.GetCustomAttribute(pMethodInfo, typeof(SoapRpcMethodAttribute), false) != null; 
        }

        /// <summary> 
        /// Retrieves a reference to the compiled webservice class 
        /// </summary> 
        public Assembly WebServiceClass
        { 
            get { return webServiceClass; } 
        }
        #endregion

    }
}
