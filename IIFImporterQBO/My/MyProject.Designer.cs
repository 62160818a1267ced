#pragma warning disable 1591

namespace IIFImporterQBO.My {
    
    
    /// <summary>
    /// Module used to define the properties that are available in the My Namespace for consumption.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("MyTemplate", "10.0.0.0")]
    [global::Microsoft.VisualBasic.HideModuleNameAttribute()]
    [global::Microsoft.VisualBasic.CompilerServices.StandardModuleAttribute()]
    internal sealed class MyProject {
        private static readonly ThreadSafeObjectProvider<MyComputer> m_ComputerObjectProvider = new ThreadSafeObjectProvider<MyComputer>();
        private static readonly ThreadSafeObjectProvider<MyApplication> m_AppObjectProvider = new ThreadSafeObjectProvider<MyApplication>();
        private static readonly ThreadSafeObjectProvider<Microsoft.VisualBasic.ApplicationServices.User> m_UserObjectProvider = new ThreadSafeObjectProvider<Microsoft.VisualBasic.ApplicationServices.User>();

        [global::System.ComponentModel.Design.HelpKeywordAttribute("My.Computer")]
        internal static MyComputer Computer {
            [global::System.Diagnostics.DebuggerHiddenAttribute()]
            get {
                return m_ComputerObjectProvider.GetInstance;
            }
        }

        [global::System.ComponentModel.Design.HelpKeywordAttribute("My.Application")]
        internal static MyApplication Application {
            [global::System.Diagnostics.DebuggerHiddenAttribute()]
            get {
                return m_AppObjectProvider.GetInstance;
            }
        }
        
        [global::System.ComponentModel.Design.HelpKeywordAttribute("My.User")]
        internal static Microsoft.VisualBasic.ApplicationServices.User User {
            [global::System.Diagnostics.DebuggerHiddenAttribute()]
            get {
                return m_UserObjectProvider.GetInstance;
            }
        }
        
        [global::System.ComponentModel.Design.HelpKeywordAttribute("My.Forms")]
        internal static MyProject.MyForms Forms {
            [global::System.Diagnostics.DebuggerHiddenAttribute()]
            get {
                return m_MyFormsObjectProvider.GetInstance;
            }
        }
        
        private static ThreadSafeObjectProvider<MyProject.MyForms> m_MyFormsObjectProvider = new ThreadSafeObjectProvider<MyProject.MyForms>();
        
        private static readonly ThreadSafeObjectProvider<MyProject.MyWebServices> m_MyWebServicesObjectProvider = new ThreadSafeObjectProvider<MyProject.MyWebServices>();
        
        [global::System.ComponentModel.Design.HelpKeywordAttribute("My.WebServices")]
        internal static MyProject.MyWebServices WebServices {
            [global::System.Diagnostics.DebuggerHiddenAttribute()]
            get {
                return m_MyWebServicesObjectProvider.GetInstance;
            }
        }
        
        [global::Microsoft.VisualBasic.MyGroupCollectionAttribute("System.Windows.Forms.Form", "Create__Instance__", "Dispose__Instance__", "My.MyProject.Forms")]
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
        internal sealed class MyForms {
            
            public frmAbout m_frmAbout;
            public frmBox m_frmBox;
            public frmFTP m_frmFTP;
            public frmFTPSettings m_frmFTPSettings;
            public frmHTTPSettings m_frmHTTPSettings;
            public frmImportResults m_frmImportResults;
            public frmInternal m_frmInternal;
            public frmListMappings m_frmListMappings;
            public frmMain m_frmMain;
            public frmProductUpdate m_frmProductUpdate;
            public frmProfiles m_frmProfiles;
            public frmProgress m_frmProgress;
            public frmQBCompanyWhich m_frmQBCompanyWhich;
            public frmQBConnectDist m_frmQBConnectDist;
            public frmQBFiles m_frmQBFiles;
            public frmReadMe m_frmReadMe;
            public frmRegister m_frmRegister;
            public frmSettings m_frmSettings;
            public frmSettingsBase m_frmSettingsBase;
            public frmSplash m_frmSplash;
            
            [global::System.ThreadStaticAttribute()]
            private static global::System.Collections.Hashtable m_FormBeingCreated;
            
            public frmAbout frmAbout {
                get {
                    m_frmAbout = Create__Instance__<frmAbout>(m_frmAbout);
                    return m_frmAbout;
                }
                set {
                    if (object.ReferenceEquals(value, m_frmAbout)) {
                        return;
                    }
                    if (value != null) {
                        throw new global::System.ArgumentException("Property can only be set to Nothing");
                    }
                    this.Dispose__Instance__<frmAbout>(ref m_frmAbout);
                }
            }
            
            public frmBox frmBox {
                get {
                    m_frmBox = Create__Instance__<frmBox>(m_frmBox);
                    return m_frmBox;
                }
                set {
                    if (object.ReferenceEquals(value, m_frmBox)) {
                        return;
                    }
                    if (value != null) {
                        throw new global::System.ArgumentException("Property can only be set to Nothing");
                    }
                    this.Dispose__Instance__<frmBox>(ref m_frmBox);
                }
            }
            
            public frmFTP frmFTP {
                get {
                    m_frmFTP = Create__Instance__<frmFTP>(m_frmFTP);
                    return m_frmFTP;
                }
                set {
                    if (object.ReferenceEquals(value, m_frmFTP)) {
                        return;
                    }
                    if (value != null) {
                        throw new global::System.ArgumentException("Property can only be set to Nothing");
                    }
                    this.Dispose__Instance__<frmFTP>(ref m_frmFTP);
                }
            }
            
            public frmFTPSettings frmFTPSettings {
                get {
                    m_frmFTPSettings = Create__Instance__<frmFTPSettings>(m_frmFTPSettings);
                    return m_frmFTPSettings;
                }
                set {
                    if (object.ReferenceEquals(value, m_frmFTPSettings)) {
                        return;
                    }
                    if (value != null) {
                        throw new global::System.ArgumentException("Property can only be set to Nothing");
                    }
                    this.Dispose__Instance__<frmFTPSettings>(ref m_frmFTPSettings);
                }
            }
            
            public frmHTTPSettings frmHTTPSettings {
                get {
                    m_frmHTTPSettings = Create__Instance__<frmHTTPSettings>(m_frmHTTPSettings);
                    return m_frmHTTPSettings;
                }
                set {
                    if (object.ReferenceEquals(value, m_frmHTTPSettings)) {
                        return;
                    }
                    if (value != null) {
                        throw new global::System.ArgumentException("Property can only be set to Nothing");
                    }
                    this.Dispose__Instance__<frmHTTPSettings>(ref m_frmHTTPSettings);
                }
            }
            
            public frmImportResults frmImportResults {
                get {
                    m_frmImportResults = Create__Instance__<frmImportResults>(m_frmImportResults);
                    return m_frmImportResults;
                }
                set {
                    if (object.ReferenceEquals(value, m_frmImportResults)) {
                        return;
                    }
                    if (value != null) {
                        throw new global::System.ArgumentException("Property can only be set to Nothing");
                    }
                    this.Dispose__Instance__<frmImportResults>(ref m_frmImportResults);
                }
            }
            
            public frmInternal frmInternal {
                get {
                    m_frmInternal = Create__Instance__<frmInternal>(m_frmInternal);
                    return m_frmInternal;
                }
                set {
                    if (object.ReferenceEquals(value, m_frmInternal)) {
                        return;
                    }
                    if (value != null) {
                        throw new global::System.ArgumentException("Property can only be set to Nothing");
                    }
                    this.Dispose__Instance__<frmInternal>(ref m_frmInternal);
                }
            }
            
            public frmListMappings frmListMappings {
                get {
                    m_frmListMappings = Create__Instance__<frmListMappings>(m_frmListMappings);
                    return m_frmListMappings;
                }
                set {
                    if (object.ReferenceEquals(value, m_frmListMappings)) {
                        return;
                    }
                    if (value != null) {
                        throw new global::System.ArgumentException("Property can only be set to Nothing");
                    }
                    this.Dispose__Instance__<frmListMappings>(ref m_frmListMappings);
                }
            }
            
            public frmMain frmMain {
                get {
                    m_frmMain = Create__Instance__<frmMain>(m_frmMain);
                    return m_frmMain;
                }
                set {
                    if (object.ReferenceEquals(value, m_frmMain)) {
                        return;
                    }
                    if (value != null) {
                        throw new global::System.ArgumentException("Property can only be set to Nothing");
                    }
                    this.Dispose__Instance__<frmMain>(ref m_frmMain);
                }
            }
            
            public frmProductUpdate frmProductUpdate {
                get {
                    m_frmProductUpdate = Create__Instance__<frmProductUpdate>(m_frmProductUpdate);
                    return m_frmProductUpdate;
                }
                set {
                    if (object.ReferenceEquals(value, m_frmProductUpdate)) {
                        return;
                    }
                    if (value != null) {
                        throw new global::System.ArgumentException("Property can only be set to Nothing");
                    }
                    this.Dispose__Instance__<frmProductUpdate>(ref m_frmProductUpdate);
                }
            }
            
            public frmProfiles frmProfiles {
                get {
                    m_frmProfiles = Create__Instance__<frmProfiles>(m_frmProfiles);
                    return m_frmProfiles;
                }
                set {
                    if (object.ReferenceEquals(value, m_frmProfiles)) {
                        return;
                    }
                    if (value != null) {
                        throw new global::System.ArgumentException("Property can only be set to Nothing");
                    }
                    this.Dispose__Instance__<frmProfiles>(ref m_frmProfiles);
                }
            }
            
            public frmProgress frmProgress {
                get {
                    m_frmProgress = Create__Instance__<frmProgress>(m_frmProgress);
                    return m_frmProgress;
                }
                set {
                    if (object.ReferenceEquals(value, m_frmProgress)) {
                        return;
                    }
                    if (value != null) {
                        throw new global::System.ArgumentException("Property can only be set to Nothing");
                    }
                    this.Dispose__Instance__<frmProgress>(ref m_frmProgress);
                }
            }
            
            public frmQBCompanyWhich frmQBCompanyWhich {
                get {
                    m_frmQBCompanyWhich = Create__Instance__<frmQBCompanyWhich>(m_frmQBCompanyWhich);
                    return m_frmQBCompanyWhich;
                }
                set {
                    if (object.ReferenceEquals(value, m_frmQBCompanyWhich)) {
                        return;
                    }
                    if (value != null) {
                        throw new global::System.ArgumentException("Property can only be set to Nothing");
                    }
                    this.Dispose__Instance__<frmQBCompanyWhich>(ref m_frmQBCompanyWhich);
                }
            }
            
            public frmQBConnectDist frmQBConnectDist {
                get {
                    m_frmQBConnectDist = Create__Instance__<frmQBConnectDist>(m_frmQBConnectDist);
                    return m_frmQBConnectDist;
                }
                set {
                    if (object.ReferenceEquals(value, m_frmQBConnectDist)) {
                        return;
                    }
                    if (value != null) {
                        throw new global::System.ArgumentException("Property can only be set to Nothing");
                    }
                    this.Dispose__Instance__<frmQBConnectDist>(ref m_frmQBConnectDist);
                }
            }
            
            public frmQBFiles frmQBFiles {
                get {
                    m_frmQBFiles = Create__Instance__<frmQBFiles>(m_frmQBFiles);
                    return m_frmQBFiles;
                }
                set {
                    if (object.ReferenceEquals(value, m_frmQBFiles)) {
                        return;
                    }
                    if (value != null) {
                        throw new global::System.ArgumentException("Property can only be set to Nothing");
                    }
                    this.Dispose__Instance__<frmQBFiles>(ref m_frmQBFiles);
                }
            }
            
            public frmReadMe frmReadMe {
                get {
                    m_frmReadMe = Create__Instance__<frmReadMe>(m_frmReadMe);
                    return m_frmReadMe;
                }
                set {
                    if (object.ReferenceEquals(value, m_frmReadMe)) {
                        return;
                    }
                    if (value != null) {
                        throw new global::System.ArgumentException("Property can only be set to Nothing");
                    }
                    this.Dispose__Instance__<frmReadMe>(ref m_frmReadMe);
                }
            }
            
            public frmRegister frmRegister {
                get {
                    m_frmRegister = Create__Instance__<frmRegister>(m_frmRegister);
                    return m_frmRegister;
                }
                set {
                    if (object.ReferenceEquals(value, m_frmRegister)) {
                        return;
                    }
                    if (value != null) {
                        throw new global::System.ArgumentException("Property can only be set to Nothing");
                    }
                    this.Dispose__Instance__<frmRegister>(ref m_frmRegister);
                }
            }
            
            public frmSettings frmSettings {
                get {
                    m_frmSettings = Create__Instance__<frmSettings>(m_frmSettings);
                    return m_frmSettings;
                }
                set {
                    if (object.ReferenceEquals(value, m_frmSettings)) {
                        return;
                    }
                    if (value != null) {
                        throw new global::System.ArgumentException("Property can only be set to Nothing");
                    }
                    this.Dispose__Instance__<frmSettings>(ref m_frmSettings);
                }
            }
            
            public frmSettingsBase frmSettingsBase {
                get {
                    m_frmSettingsBase = Create__Instance__<frmSettingsBase>(m_frmSettingsBase);
                    return m_frmSettingsBase;
                }
                set {
                    if (object.ReferenceEquals(value, m_frmSettingsBase)) {
                        return;
                    }
                    if (value != null) {
                        throw new global::System.ArgumentException("Property can only be set to Nothing");
                    }
                    this.Dispose__Instance__<frmSettingsBase>(ref m_frmSettingsBase);
                }
            }
            
            public frmSplash frmSplash {
                get {
                    m_frmSplash = Create__Instance__<frmSplash>(m_frmSplash);
                    return m_frmSplash;
                }
                set {
                    if (object.ReferenceEquals(value, m_frmSplash)) {
                        return;
                    }
                    if (value != null) {
                        throw new global::System.ArgumentException("Property can only be set to Nothing");
                    }
                    this.Dispose__Instance__<frmSplash>(ref m_frmSplash);
                }
            }
            
            [global::System.Diagnostics.DebuggerHiddenAttribute()]
            private static T Create__Instance__<T>(T Instance) where T : global::System.Windows.Forms.Form, new() {
                if (Instance == null || Instance.IsDisposed) {
                    if (m_FormBeingCreated != null) {
                        if (m_FormBeingCreated.ContainsKey(typeof(T))) {
                            throw new global::System.InvalidOperationException(global::Microsoft.VisualBasic.CompilerServices.Utils.GetResourceString("WinForms_RecursiveFormCreate", new string[0]));
                        }
                    }
                    else {
                        m_FormBeingCreated = new global::System.Collections.Hashtable();
                    }
                    m_FormBeingCreated.Add(typeof(T), null);
                    try {
                        return new T();
                    }
                    catch (global::System.Reflection.TargetInvocationException ex) when (ex.InnerException != null) {
                        string message = global::Microsoft.VisualBasic.CompilerServices.Utils.GetResourceString("WinForms_SeeInnerException", new string[] { ex.InnerException.Message });
                        throw new global::System.InvalidOperationException(message, ex.InnerException);
                    }
                    finally {
                        m_FormBeingCreated.Remove(typeof(T));
                    }
                }
                return Instance;
            }
            
            [global::System.Diagnostics.DebuggerHiddenAttribute()]
            private void Dispose__Instance__<T>(ref T instance) where T : global::System.Windows.Forms.Form {
                instance.Dispose();
                instance = default(T);
            }
            
            [global::System.Diagnostics.DebuggerHiddenAttribute()]
            [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
            public MyForms() {
            }
            
            [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
            public override bool Equals(object o) {
                return base.Equals(o);
            }
            
            [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
            public override int GetHashCode() {
                return base.GetHashCode();
            }
            
            [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
            internal new System.Type GetType() {
                return typeof(MyProject.MyForms);
            }
            
            [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
            public override string ToString() {
                return base.ToString();
            }
        }
        
        [global::Microsoft.VisualBasic.MyGroupCollectionAttribute("System.Web.Services.Protocols.SoapHttpClientProtocol", "Create__Instance__", "Dispose__Instance__", "")]
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
        internal sealed class MyWebServices {
            
            [global::System.Diagnostics.DebuggerHiddenAttribute()]
            [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
            public override bool Equals(object o) {
                return base.Equals(o);
            }
            
            [global::System.Diagnostics.DebuggerHiddenAttribute()]
            [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
            public override int GetHashCode() {
                return base.GetHashCode();
            }
            
            [global::System.Diagnostics.DebuggerHiddenAttribute()]
            [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
            internal new System.Type GetType() {
                return typeof(MyProject.MyWebServices);
            }
            
            [global::System.Diagnostics.DebuggerHiddenAttribute()]
            [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
            public override string ToString() {
                return base.ToString();
            }
            
            [global::System.Diagnostics.DebuggerHiddenAttribute()]
            private static T Create__Instance__<T>(T instance) where T : new() {
                if ((instance == null)) {
                    return new T();
                }
                else {
                    return instance;
                }
            }
            
            [global::System.Diagnostics.DebuggerHiddenAttribute()]
            private void Dispose__Instance__<T>(ref T instance) {
                instance = default(T);
            }
            
            [global::System.Diagnostics.DebuggerHiddenAttribute()]
            [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
            public MyWebServices() {
            }
        }
        
        [global::System.Runtime.InteropServices.ComVisibleAttribute(false)]
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
        internal sealed class ThreadSafeObjectProvider<T>
            where T : new() {
            
            [global::System.ThreadStaticAttribute()]
            private static T m_ThreadStaticValue;
            
            internal T GetInstance {
                [global::System.Diagnostics.DebuggerHiddenAttribute()]
                get {
                    if ((MyProject.ThreadSafeObjectProvider<T>.m_ThreadStaticValue == null)) {
                        MyProject.ThreadSafeObjectProvider<T>.m_ThreadStaticValue = new T();
                    }
                    return MyProject.ThreadSafeObjectProvider<T>.m_ThreadStaticValue;
                }
            }
            
            [global::System.Diagnostics.DebuggerHiddenAttribute()]
            [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
            public ThreadSafeObjectProvider() {
            }
        }
    }
}

#pragma warning restore 1591
