/*
 * Checks the product update check, online registration and program exit without a network. Update
 * replies come from a file named by an environment variable, and registration goes through
 * GetWebRegistration to a server that refuses it. The registration tests record the trial fields
 * of CommonM first and compare them afterwards, so any change made by a refused attempt would
 * show. CloseEnd ends its process, so its test compiles a small driver, runs it under mono against
 * the built assembly and checks the results from outside.
 */
using System;
using System.CodeDom.Compiler;
using System.Diagnostics;
using System.IO;
using System.Reflection;
using Xunit;

namespace IIFImporterQBO.Tests
{
    // Exit, register and update check: the update server and the registration server are stood in (VendorServer).
    public class ExitHelpTests
    {
        private static string NewTempFolder()
        {
            string dir = Path.Combine(Path.GetTempPath(), "exithelp-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(dir);
            return dir;
        }

        [Fact]
        public void UpdateCheck_StoodInReply_NewerAndNotNewerThanThisVersion()
        {
            string reply = Path.Combine(NewTempFolder(), "reply.txt");
            // The finally block clears the variable so that later tests do not read this reply
            // file.
            Environment.SetEnvironmentVariable("IIF_UPDATE_REPLY", reply);
            try
            {
                var upd = new frmProductUpdate();
                string pgm = "IIFImporterQBO", cver = "", msg = "", text = "";
                bool silent = true;

                File.WriteAllText(reply, "Ver=99.0.0.0");
                Assert.True(upd.ProductUpdateRequestVer(ref pgm));
                Assert.Equal("99.0.0.0", upd.ProductUpdateGetVer(ref cver, ref msg, ref text, ref silent));
                string offered = "";
                Assert.True(upd.ProductUpdateCheckIfThereIsUpdate(ref offered));
                Assert.Equal("99.0.0.0", offered);

                // The reply now carries the running assembly's own version, so the check must
                // report no update.
                string mine = My.MyProject.Application.Info.Version.ToString();
                File.WriteAllText(reply, "Ver=" + mine);
                Assert.True(upd.ProductUpdateRequestVer(ref pgm));
                Assert.Equal(mine, upd.ProductUpdateGetVer(ref cver, ref msg, ref text, ref silent));
                offered = "";
                Assert.False(upd.ProductUpdateCheckIfThereIsUpdate(ref offered));
            }
            finally
            {
                Environment.SetEnvironmentVariable("IIF_UPDATE_REPLY", null);
            }
        }

        [Fact]
        public void OnlineRegistration_RefusedByServer_LeavesTheTrialState()
        {
            // These values are recorded before the attempt so that the asserts can show a refusal
            // left them as they were.
            bool trial = CommonM.pvTrial;
            short pv = CommonM.thisPV;
            int days = CommonM.iTrialDaysLeft;
            var reg = new frmRegister();
            reg.txtCompanyName.Text = "Acme Widgets";
            reg.txtCompanyPhone.Text = "555-0100";
            reg.txtCompanyPostalCode.Text = "12345";

            string path = "", appVer = "", msg = "", regMsg = "";
            // Fetching the registration succeeds; the refusal is reported by DoRegistration, in
            // regMsg.
            Assert.True(reg.GetWebRegistration("http://www.vendor.example/ZenCart/VendorRegister.php", "", ref path, ref appVer, ref msg));
            Assert.False(reg.DoRegistration(ref path, false, ref regMsg));

            Assert.StartsWith("Registration refused", regMsg);
            Assert.Equal(trial, CommonM.pvTrial);
            Assert.Equal(pv, CommonM.thisPV);
            Assert.Equal(days, CommonM.iTrialDaysLeft);
            Assert.Equal("", SecurityIncludeM.sKey62Coded);
        }

        [Fact]
        public void RegisterOK_InventedCode_IsRefusedAndChangesNothing()
        {
            short pv = CommonM.thisPV;
            int days = CommonM.iTrialDaysLeft;
            var reg = new frmRegister();
            // 20 characters, action R, permission 0, product IIFOE1 where the check reads it.
            reg.txtRegistrationCode.Text = "xx000R1T0VIIFOE100zz";
            bool silent = CommonM.RunSilent;
            // RunSilent is set only for the handler call and restored in finally, so other tests
            // see its earlier value even if the handler throws.
            CommonM.RunSilent = true;
            try
            {
                // cmdOK_Click is non-public, so it is reached by reflection with the arguments a
                // click passes. An exception inside it arrives wrapped in
                // TargetInvocationException.
                typeof(frmRegister).GetMethod("cmdOK_Click", BindingFlags.NonPublic | BindingFlags.Instance)
                    .Invoke(reg, new object[] { null, EventArgs.Empty });
            }
            finally
            {
                CommonM.RunSilent = silent;
            }

            Assert.Equal(pv, CommonM.thisPV);
            Assert.Equal(days, CommonM.iTrialDaysLeft);
            Assert.True(CommonM.pvTrial);
            // The form stays open after the code is refused.
            Assert.False(reg.IsDisposed);
        }

        // CloseEnd ends the process, so it runs in a child process that loads the program.
        [Fact]
        public void CloseEnd_EndsTheProgramAndLeavesTheIniUntouched()
        {
            string dir = NewTempFolder();
            string ini = Path.Combine(dir, "IIFImporterQBO.ini");
            File.WriteAllText(ini, "[frmMain]\r\nchkWriteErrsToLog=1\r\n");
            DateTime written = File.GetLastWriteTimeUtc(ini);

            // The driver points ProdPath and DebugPath at the temporary folder and iniFFn at the
            // test ini, marks the ini as changed, then calls CloseEnd. Exit code 3 is reached only
            // if CloseEnd returns, so the expected exit code of 0 shows CloseEnd ended the process
            // itself.
            string driverSrc = @"
using System; using System.Reflection;
static class Driver {
    static void Main(string[] a) {
        Assembly asm = Assembly.LoadFrom(a[0]);
        Type os = asm.GetType(""IIFImporterQBO.OSCommon""), cm = asm.GetType(""IIFImporterQBO.CommonM"");
        os.GetField(""ProdPath"").SetValue(null, a[1]);
        os.GetField(""DebugPath"").SetValue(null, a[1]);
        cm.GetField(""iniFFn"").SetValue(null, a[2]);
        cm.GetField(""iniChanged"").SetValue(null, true);
        cm.GetMethod(""CloseEnd"").Invoke(null, null);
        Environment.Exit(3);
    }
}";
            var options = new CompilerParameters { GenerateExecutable = true, OutputAssembly = Path.Combine(dir, "driver.exe") };
            // CodeDom compiles the driver into the temporary folder; any compile error fails the
            // test here.
            CompilerResults built = new Microsoft.CSharp.CSharpCodeProvider().CompileAssemblyFromSource(options, driverSrc);
            Assert.False(built.Errors.HasErrors);

            // CodeBase is a file URI, and LocalPath turns it into the path of the program
            // assembly.
            string exe = new Uri(typeof(CommonM).Assembly.CodeBase).LocalPath;
            // The folder is passed with a trailing '/', because ProdPath is joined to file names
            // by plain concatenation.
            var psi = new ProcessStartInfo("mono", "\"" + options.OutputAssembly + "\" \"" + exe + "\" \"" + dir + "/\" \"" + ini + "\"")
            {
                UseShellExecute = false,
                RedirectStandardOutput = true,
                RedirectStandardError = true,
            };
            // MONO_PATH lets the driver resolve the program's dependencies from the program's own
            // folder.
            psi.EnvironmentVariables["MONO_PATH"] = Path.GetDirectoryName(exe);
            using (Process p = Process.Start(psi))
            {
                // Standard error is read to its end before waiting, so a child that fills that
                // pipe cannot block, and the text becomes the failure message.
                string err = p.StandardError.ReadToEnd();
                Assert.True(p.WaitForExit(60000));
                Assert.True(p.ExitCode == 0, "exit " + p.ExitCode + " " + err);
            }

            // Both the content and the write time stay unchanged, although iniChanged was set to
            // true.
            Assert.Equal("[frmMain]\r\nchkWriteErrsToLog=1\r\n", File.ReadAllText(ini));
            Assert.Equal(written, File.GetLastWriteTimeUtc(ini));
            // The debug log named by aIIFImporterM.Deb is written into the same folder and records
            // the Close End step.
            Assert.Contains("Close End", File.ReadAllText(Path.Combine(dir, aIIFImporterM.Deb)));
        }
    }
}
