/*
 * Checks settings persistence and list-header mapping on the shared main and list-mapping forms.
 * The constructor runs the common housekeeping, saves the INI path and product edition, and points
 * the INI path at a fresh temp folder; Dispose restores both. ReadBack wraps CommonM.ReadIni and
 * supplies the by-ref arguments for a single form. Tests set control values, save, clear the
 * controls, read back and compare. The last test instead feeds DoAccntHdr a header row through
 * CommonM.Flds.
 */
using System;
using System.IO;
using System.Windows.Forms;
using Xunit;

namespace IIFImporterQBO.Tests
{
    // Settings: SaveSettings writes the forms into the INI that ReadIni reads back; the list mappings replace list headers.
    public class SettingsTests : IDisposable
    {
        private readonly string iniFolder = Path.Combine(Path.GetTempPath(), "iif-ini-" + Guid.NewGuid().ToString("N"));
        private readonly string savedIniFFn;
        private readonly short savedPV;
        private readonly frmMain main = My.MyProject.Forms.frmMain;
        private readonly frmListMappings mappings = My.MyProject.Forms.frmListMappings;

        public SettingsTests()
        {
            aIIFImporterM.CommonHousekeeper();
            // Captured after the housekeeping, so Dispose restores the values the run was using.
            savedIniFFn = CommonM.iniFFn;
            savedPV = CommonM.thisPV;
            Directory.CreateDirectory(iniFolder);
            // Every save and read in these tests goes to this file.
            CommonM.iniFFn = Path.Combine(iniFolder, "IIFImporterQBO.ini");
        }

        public void Dispose()
        {
            CommonM.iniFFn = savedIniFFn;
            CommonM.thisPV = savedPV;
        }

        private static void ReadBack(Form pForm)
        {
            // ReadIni takes the form and its flags by reference, so they are held in locals here.
            bool first = true, apply = true;
            string[] lines = null;
            CommonM.ReadIni(ref pForm, ref first, ref apply, ref lines, false);
        }

        [Fact]
        public void SaveSettings_ThenReadIni_GivesBackMainOptionsAndListMappings()
        {
            // A section of a form never opened in this run is kept as saved.
            File.WriteAllText(CommonM.iniFFn, "[frmSettingsBase]\r\ntxtDebugLevel=7\r\n");
            // The main form's control collection is built and its saved section read before any
            // values are set.
            CommonM.CreateCtlCollection(main, -3);
            ReadBack(main);
            mappings.Logical_Form_Load();
            My.MyProject.Forms.frmFTPSettings.Logical_Form_Load();

            main.chkCheckAccnts.Checked = true;
            main.labIIFFolder.Text = @"C:\IIF\in\";
            main.txtDispMoveToFolder.Text = @"C:\Data\new\";
            // Slot 23 of the vendor mappings: the text box holds the header to replace and the
            // combo box the name it becomes.
            mappings.txtRepListVendor[23].Text = "VENDNAME";
            mappings.cboRepVendor[23].Text = "NAME";
            Form none = null;
            bool dump = false;
            string ffn = "", reason = "";
            // Saved while the controls hold the new values. They are cleared next, so the
            // read-back can only restore them from the file.
            CommonM.SaveSettings(ref none, ref dump, ref ffn, "", true, true, ref reason);

            main.chkCheckAccnts.Checked = false;
            main.labIIFFolder.Text = "";
            main.txtDispMoveToFolder.Text = "";
            mappings.txtRepListVendor[23].Text = "";
            mappings.cboRepVendor[23].Text = "";
            ReadBack(main);
            ReadBack(mappings);

            Assert.True(main.chkCheckAccnts.Checked);
            Assert.Equal(@"C:\IIF\in\", main.labIIFFolder.Text);
            Assert.Equal(@"C:\Data\new\", main.txtDispMoveToFolder.Text);
            Assert.Equal("VENDNAME", mappings.txtRepListVendor[23].Text);
            Assert.Equal("NAME", mappings.cboRepVendor[23].Text);
            string ini = File.ReadAllText(CommonM.iniFFn);
            // txtDebugLevel=7 was written before the save, so finding it shows that the unopened
            // form's section survived.
            Assert.Contains("txtDebugLevel=7", ini);
            // The trial edition saves no FTP settings (SaveSettings' Platinum gate).
            Assert.DoesNotContain("[frmFTPSettings]", ini);
        }

        [Fact]
        public void CountrySavedAsUK_IsTheLibrarysCountry_AfterARestart()
        {
            CommonM.CreateCtlCollection(main, -3);
            ReadBack(main);
            main.cboQBCountry.Text = "UK";
            Form none = null;
            bool dump = false;
            string ffn = "", reason = "";
            CommonM.SaveSettings(ref none, ref dump, ref ffn, "", true, true, ref reason);

            // The restart: the housekeeping gives the OS country (the registry stand-in's "United States"), then the settings are read.
            aIIFImporterM.CommonHousekeeper();
            Assert.Equal("US", qbCommon.qbCountry);
            // The housekeeping resets iniFFn, so it is pointed at this test's file again before
            // reading.
            CommonM.iniFFn = Path.Combine(iniFolder, "IIFImporterQBO.ini");
            main.cboQBCountry.Text = "";
            ReadBack(main);
            // Applies the country read back into the combo box to qbCountry.
            main.UseSavedCountry();

            Assert.Equal("UK", qbCommon.qbCountry);
            // Cleared so the shared form does not carry UK into later tests.
            main.cboQBCountry.Text = "";
        }

        [Fact]
        public void DoAccntHdr_ReplacesMappedAccountHeader_OnlyWhenReplacingIsOn()
        {
            mappings.Logical_Form_Load();
            mappings.txtRepListAccnt[11].Text = "ACCOUNT";
            mappings.cboRepAccnt[11].Text = "NAME";
            // The edition is set before DoAccntHdr runs; Dispose puts the saved edition back.
            CommonM.thisPV = CommonM.pvGold;

            mappings.chkRepActiveAccnt.Checked = false;
            // Flds holds the split header row; DoAccntHdr rewrites it in place.
            CommonM.Flds = new[] { "!ACCNT", "ACCOUNT", "ACCNTTYPE" };
            main.DoAccntHdr();
            // With replacing off, the mapping is ignored and the header is left as it was.
            Assert.Equal("ACCOUNT", CommonM.Flds[1]);

            mappings.chkRepActiveAccnt.Checked = true;
            main.DoAccntHdr();
            Assert.Equal(new[] { "!ACCNT", "NAME", "ACCNTTYPE" }, CommonM.Flds);
            // The column indexes are found in the rewritten header: NAME at 1 and ACCNTTYPE at 2.
            Assert.Equal(1, (int)main.afName);
            Assert.Equal(2, (int)main.afAccntType);
        }
    }
}
