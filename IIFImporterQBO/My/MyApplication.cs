/*
 * Starts the program through the Visual Basic application framework. Main sets the text rendering
 * default and runs the application. The framework then calls OnCreateSplashScreen and
 * OnCreateMainForm, which pick frmSplash and frmMain from the MyProject.Forms instances. The
 * constructor's settings allow several instances to run at once and save My.Settings on exit.
 */
namespace IIFImporterQBO.My
{
    using System;

    /// <summary>
    /// The application framework class that Visual Basic generates from the project settings: the
    /// entry point, the main form (frmMain) and the splash screen (frmSplash).
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("MyTemplate", "10.0.0.0")]
    [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
    internal partial class MyApplication : global::Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase
    {
        [global::System.Diagnostics.DebuggerStepThroughAttribute()]
        public MyApplication() : base(global::Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
        {
            this.IsSingleInstance = false;
            this.EnableVisualStyles = true;
            this.SaveMySettingsOnExit = true;
            // Closing frmMain ends the application even while other forms are open;
            // CommonM.DoReturn relies on this when it closes the main form.
            this.ShutdownStyle = global::Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses;
        }

        [global::System.STAThreadAttribute()]
        [global::System.Diagnostics.DebuggerHiddenAttribute()]
        internal static void Main(string[] Args)
        {
            try
            {
                // Must run before any window is created, or it throws, so it comes before Run.
                global::System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(UseCompatibleTextRendering);
            }
            finally
            {
            }
            MyProject.Application.Run(Args);
        }

        [global::System.Diagnostics.DebuggerStepThroughAttribute()]
        protected override void OnCreateMainForm()
        {
            // The default instance is used, so code reaching My.MyProject.Forms.frmMain, such as
            // WriteLog's message line, works on the form that is shown.
            this.MainForm = MyProject.Forms.frmMain;
        }

        [global::System.Diagnostics.DebuggerStepThroughAttribute()]
        protected override void OnCreateSplashScreen()
        {
            this.SplashScreen = MyProject.Forms.frmSplash;
        }
    }
}
