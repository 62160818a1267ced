/*
 * Two xunit facts. The first checks that building frmMain through My.Forms and then running
 * CommonHousekeeper leaves the product folder, the INI file and trial state in place. The second
 * checks how GetIfThere reads a value through a column map.
 */
using System.IO;
using Xunit;

namespace IIFImporterQBO.Tests
{
    // The program's start path: the main form from My.Forms, then CommonHousekeeper's folders, INI path and trial state.
    public class StartPathTests
    {
        [Fact]
        public void MainForm_AndHousekeeper_SetUpFoldersIniAndTrialState()
        {
            var main = My.MyProject.Forms.frmMain;
            Assert.NotNull(main.filIIF);

            // The housekeeper runs after frmMain is created, following the order of program start.
            aIIFImporterM.CommonHousekeeper();

            Assert.True(Directory.Exists(OSCommon.ProdPath));
            string from = "test";
            bool newFolder = true;
            string ini = CommonM.GetINIFFN(ref from, ref newFolder);
            Assert.EndsWith("IIFImporterQBO.ini", ini);
            Assert.True(File.Exists(ini));
            Assert.True(CommonM.pvTrial);
            Assert.Equal(-9292, (int)CommonM.thisPV);
        }

        [Fact]
        public void GetIfThere_UnmappedOrMissingColumn_BlanksTheValue()
        {
            string to = "kept", reason = "";
            bool found = false;
            // map[0] = 1 points at fields[1], so index 0 yields "b". map[1] = -1 marks column 1 as
            // unmapped.
            short[] map = { 1, -1 };
            string[] fields = { "a", "b" };

            Assert.True(CommonM.GetIfThere(ref to, map, 0, fields, false, 0, ref found, true, ref reason));
            Assert.Equal("b", to);
            Assert.False(CommonM.GetIfThere(ref to, map, 1, fields, false, 0, ref found, true, ref reason));
            Assert.Equal("", to);
            // The value is reset so the call with index 5, which lies past the map, shows that it
            // blanks the value and does not just leave the earlier one.
            to = "kept";
            Assert.False(CommonM.GetIfThere(ref to, map, 5, fields, false, 0, ref found, true, ref reason));
            Assert.Equal("", to);
        }
    }
}
