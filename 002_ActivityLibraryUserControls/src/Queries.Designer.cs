namespace ActivityLibraryUserControls {
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    internal class Queries {
        
        private static global::System.Resources.ResourceManager resourceMan;
        
        private static global::System.Globalization.CultureInfo resourceCulture;
        
        internal Queries() {
        }
        
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (object.ReferenceEquals(resourceMan, null)) {
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("ActivityLibraryUserControls.Queries", typeof(Queries).Assembly);
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }
        
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Globalization.CultureInfo Culture {
            get {
                return resourceCulture;
            }
            set {
                resourceCulture = value;
            }
        }
        
        internal static string DeleteWebService {
            get {
                return ResourceManager.GetString("DeleteWebService", resourceCulture);
            }
        }
        
        internal static string GetClassificationListForObject {
            get {
                return ResourceManager.GetString("GetClassificationListForObject", resourceCulture);
            }
        }
        
        internal static string GetCodeActivityData {
            get {
                return ResourceManager.GetString("GetCodeActivityData", resourceCulture);
            }
        }
        
        internal static string GetCodeActivityData2 {
            get {
                return ResourceManager.GetString("GetCodeActivityData2", resourceCulture);
            }
        }
        
        internal static string GetCodeActivityList {
            get {
                return ResourceManager.GetString("GetCodeActivityList", resourceCulture);
            }
        }
        
        internal static string GetGroups {
            get {
                return ResourceManager.GetString("GetGroups", resourceCulture);
            }
        }
        
        internal static string GetHostList {
            get {
                return ResourceManager.GetString("GetHostList", resourceCulture);
            }
        }
        
        internal static string GetIncidentNumber {
            get {
                return ResourceManager.GetString("GetIncidentNumber", resourceCulture);
            }
        }
        
        internal static string GetIncidentTypedList {
            get {
                return ResourceManager.GetString("GetIncidentTypedList", resourceCulture);
            }
        }
        
        internal static string GetNumOfTemplates {
            get {
                return ResourceManager.GetString("GetNumOfTemplates", resourceCulture);
            }
        }
        
        internal static string GetProblems {
            get {
                return ResourceManager.GetString("GetProblems", resourceCulture);
            }
        }
        
        internal static string GetRegExLibrary {
            get {
                return ResourceManager.GetString("GetRegExLibrary", resourceCulture);
            }
        }
        
        internal static string GetShifts {
            get {
                return ResourceManager.GetString("GetShifts", resourceCulture);
            }
        }
        
        internal static string GetSitesList {
            get {
                return ResourceManager.GetString("GetSitesList", resourceCulture);
            }
        }
        
        internal static string GetStatusList {
            get {
                return ResourceManager.GetString("GetStatusList", resourceCulture);
            }
        }
        
        internal static string GetTemplates {
            get {
                return ResourceManager.GetString("GetTemplates", resourceCulture);
            }
        }
        
        internal static string GetUsers {
            get {
                return ResourceManager.GetString("GetUsers", resourceCulture);
            }
        }
        
        internal static string GetWavFileList {
            get {
                return ResourceManager.GetString("GetWavFileList", resourceCulture);
            }
        }
        
        internal static string GetWebService {
            get {
                return ResourceManager.GetString("GetWebService", resourceCulture);
            }
        }
        
        internal static string GetWebServiceID {
            get {
                return ResourceManager.GetString("GetWebServiceID", resourceCulture);
            }
        }

        internal static string GetWebServices {
            get {
                return ResourceManager.GetString("GetWebServices", resourceCulture);
            }
        }
        
        internal static string GetWorkflowNameWithCodeActivities {
            get {
                return ResourceManager.GetString("GetWorkflowNameWithCodeActivities", resourceCulture);
            }
        }
        
        internal static string InsertWebService {
            get {
                return ResourceManager.GetString("InsertWebService", resourceCulture);
            }
        }
        
        internal static string UpdateWebService {
            get {
                return ResourceManager.GetString("UpdateWebService", resourceCulture);
            }
        }
    }
}
