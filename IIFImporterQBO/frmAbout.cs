/*
 * Runs the About dialog's tabs. Logical_Form_Load checks a requested tab index and stores it in
 * TabNo. The support-file lists in filErrDebug are driven by index: the Select All/Clear buttons
 * pick a list through their own index, Open Selected launches each selected file, and the date
 * checkbox rewrites list patterns through DoShowFilesByDate. GetKeyValue reads registry values
 * through advapi32. Several handlers overwrite the shared CommonM scratch fields (sAR, sarCnt,
 * sAR2, B, retB), so their values only hold until the next call.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Diagnostics;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using System.Runtime.InteropServices;
using IIFImporterQBO.My;
using System.IO;
using Microsoft.VisualBasic.Compatibility.VB6;

namespace IIFImporterQBO
{
    internal partial class frmAbout : System.Windows.Forms.Form
	{
		/// <summary>
		/// Set only by Logical_Form_Load, after the index has passed its check.
		/// </summary>
		public int TabNo;
		
		#region INIT
		public frmAbout()
		{
			Load += frmAbout_Load;
			InitializeComponent();
		}
		
		public bool Logical_Form_Load([Optional, DefaultParameterValue(0)] int pTabNo, [Optional, DefaultParameterValue("")] ref string pOutReason)
		{
			// The highest valid index is TabCount - 1. With the three designer tabs, pTabNo 3
			// fails and sets pOutReason to "Invalid Tab No 3 max is 2".
			if (pTabNo <= SSTab1.TabCount - 1) {
				TabNo = pTabNo;
				return true;
			} else {
				pOutReason = "Invalid Tab No " + Conversions.ToString(pTabNo) + " max is " + Conversions.ToString(SSTab1.TabCount - 1);
				return false;
			}
		}
		#endregion INIT
		
		#region CONSTANTS, API for GetKeyValue()
		/// <summary>
		/// Access-right flags that GetKeyValue ORs together when it opens a key with read-only
		/// rights.
		/// </summary>
		const int READ_CONTROL = 0x20000;
		const short KEY_QUERYValue = 0x1;
		const short KEY_SETValue = 0x2;
		const short KEY_CREATE_SUB_KEY = 0x4;
		const short KEY_ENUMERATE_SUB_KEYS = 0x8;
		const short KEY_NOTIFY = 0x10;
		const short KEY_CREATE_LINK = 0x20;
		const double KEY_ALL_ACCESS = 0x2003f;
		
		/// <summary>
		/// 0x80000002 is above int.MaxValue, so unchecked stores the handle as the negative int
		/// that the API signature expects.
		/// </summary>
		const int HKEY_LOCAL_MACHINE = unchecked((int)0x80000002);
		const short ERROR_SUCCESS = 0;
		const short REG_SZ = 1;
		const short REG_DWORD = 4;
		const string gREGKEYSYSINFOLOC = "SOFTWARE\\Microsoft\\Shared Tools Location";
		const string gREGVALSYSINFOLOC = "MSINFO";
		const string gREGKEYSYSINFO = "SOFTWARE\\Microsoft\\Shared Tools\\MSINFO";
		const string gREGVALSYSINFO = "PATH";
		
		/// <summary>
		/// The ANSI entry points with VBByRefStr let the API write into the passed string buffer
		/// and hand it back through ref.
		/// </summary>
		[DllImport("advapi32", EntryPoint = "RegOpenKeyExA", CharSet = CharSet.Ansi, SetLastError = true, ExactSpelling = true)]
		static extern int RegOpenKeyEx(int hKey, [MarshalAs(UnmanagedType.VBByRefStr)] ref string lpSubKey, int ulOptions, int samDesired, ref int phkResult);
		[DllImport("advapi32", EntryPoint = "RegQueryValueExA", CharSet = CharSet.Ansi, SetLastError = true, ExactSpelling = true)]
		static extern int RegQueryValueEx(int hKey, [MarshalAs(UnmanagedType.VBByRefStr)] ref string lpValueName, int lpReserved, ref int lpType, [MarshalAs(UnmanagedType.VBByRefStr)] ref string lpData, ref int lpcbData);
		[DllImport("advapi32", EntryPoint = "RegCloseKey", CharSet = CharSet.Ansi, SetLastError = true, ExactSpelling = true)]
		static extern int RegCloseKey(int hKey);
		#endregion CONSTANTS, API for GetKeyValue()
		
		private void cmdOpen_Click(Object eventSender, EventArgs eventArgs)
		{
			FileListBox currFLB = default;
			var withArr = filErrDebug;
			
			foreach (FileListBox currFLB_loopVariable in withArr) {
				currFLB = currFLB_loopVariable;
				short i = default;
				string fileToOpen, cpDest;
				{
					var withBlock = currFLB;
					// Walks every row of the current list and acts only on the selected ones, so
					// multi-select opens several files.
					var loopTo = unchecked((short)(withBlock.Items.Count - 1));
					for (i = 0; i <= loopTo; i++) {
						if (withBlock.GetSelected(i)) {
							string folderPath = withBlock.Path;
							fileToOpen = CommonM.SlashAdd(ref folderPath) + withBlock.get_Items(i);
							cpDest = fileToOpen;
							// sarCnt is the last index of the split path, so sAR[sarCnt] is the
							// bare file name.
							CommonM.sAR = fileToOpen.Split('\\');
							CommonM.sarCnt = (short)(Information.UBound(CommonM.sAR, 1));
							if (CommonM.sarCnt > -1) {
								cpDest = string.Join("\\", CommonM.sAR);
								//Open error file for Appending
								if (Operators.CompareString(CommonM.sAR[CommonM.sarCnt], "", false) != 0 & CommonM.sAR[CommonM.sarCnt].StartsWith("~") == false & withBlock.Pattern.Contains("Err")) {
									//copy the file to a name that begins with "~"
									CommonM.sAR[CommonM.sarCnt] = "~" + CommonM.sAR[CommonM.sarCnt];
									cpDest = string.Join("\\", CommonM.sAR);
									// The error log is closed before the copy and reopened in
									// APPEND mode afterwards.
									ErrLogHandling.CloseErrLog();
									MyProject.Computer.FileSystem.CopyFile(fileToOpen, cpDest, true);
									string logMode = "APPEND";
									bool logFlag1 = true, logFlag2 = true;
									ErrLogHandling.OpenErrLog(ref logMode, ref logFlag1, ref logFlag2, "");
								} else {
									//note the copy file has "~" at beginning
									CommonM.L = CommonM.L;
								}
							}
							string operation = null, parameters = null;
							// cpDest holds the "~" copy in the Err case and the original path
							// otherwise. The result goes to CommonM.retB.
							CommonM.retB = CommonM.ShellExecute(0, ref operation, ref cpDest, ref parameters, ref OSCommon.AaaTeXEXEPath, CommonM.SW_SHOWNORMAL);
						}
					}
				}
			}
		}
		
		private void cmdHelpSupport_Click(Object eventSender, EventArgs eventArgs)
		{
			string whereHM;
			// With thisPV = -1 the query becomes
			// "?prod=IIFImporterQBO&ver=Trial&extra=39A-1203BE". Otherwise ver is taken from
			// pvLevelsAR.
			whereHM = "?prod=IIFImporterQBO&ver=" + (CommonM.thisPV >= 0 ? CommonM.pvLevelsAR[CommonM.thisPV] : "Trial") + "&extra=39A" + Conversions.ToString((int)CommonM.thisPV) + "203BE";
			string operation = null, parameters = null;
			string supportUrl = "http://www.LorveTor.example/Support.php/" + whereHM;
			CommonM.retB = CommonM.ShellExecute(0, ref operation, ref supportUrl, ref parameters, ref OSCommon.AaaTeXEXEPath, CommonM.SW_SHOWNORMAL);
		}
		
		private void cmdShowDate_CheckStateChanged(Object eventSender, EventArgs eventArgs)
		{
			string rightQ = default;
			// Checked filters Debug lists 0 and 1 by the picker's date. Unchecked puts back fixed
			// patterns without dates.
			if (cmdShowDate.CheckState == CheckState.Checked) {
				FileListBox currFLB = filErrDebug[0];
				CommonM.B = DoShowFilesByDate(ref currFLB, Conversions.ToString(dtpSelect.Value), rightQ);
				currFLB = filErrDebug[1];
				CommonM.B = DoShowFilesByDate(ref currFLB, Conversions.ToString(dtpSelect.Value), rightQ);
			} else {
				filErrDebug[0].Pattern = "Debug*.log";
				filErrDebug[1].Pattern = "Err*.log;Tr*.Log";
			}
		}
		
		private void cmdSysInfo_Click(Object eventSender, EventArgs eventArgs)
		{
			StartSysInfo();
		}
		
		private void cmdOK_Click(Object eventSender, EventArgs eventArgs)
		{
			Close();
		}
		
		public bool GetKeyValue(ref int KeyRoot, ref string KeyName, ref string SubKeyRef, ref string KeyVal)
		{
			int i = default, lDataBufSize = default, lValueType = default;

			// Returns true only when both the open and the query succeed. KeyVal is set to "" on
			// either failure, and RegCloseKey runs on every path.
			int lRetVal = RegOpenKeyEx(KeyRoot, ref KeyName, 0, READ_CONTROL | KEY_QUERYValue | KEY_ENUMERATE_SUB_KEYS | KEY_NOTIFY, ref i);
			if (lRetVal == 0) {
				//did we open the key
				string sDataBuf = new string('\0', 1024);
				// lDataBufSize goes in as the buffer capacity and comes back as the byte count
				// written, which is why the trimming below uses it.
				lDataBufSize = 1024;
				lRetVal = RegQueryValueEx(i, ref SubKeyRef, 0, ref lValueType, ref sDataBuf, ref lDataBufSize);
				if (lRetVal == 0) {
					//did we read the key
					if (Strings.Asc(Strings.Mid(sDataBuf, lDataBufSize, 1)) == 0) {
						sDataBuf = Strings.Left(sDataBuf, lDataBufSize - 1);
					} else {
						sDataBuf = Strings.Left(sDataBuf, lDataBufSize);
					}
					switch (lValueType) {
						case REG_SZ:
							KeyVal = sDataBuf;
							break;
						case REG_DWORD:
							var loopTo = Strings.Len(sDataBuf);
							// Reads characters last to first, so the little-endian DWORD bytes
							// come out most significant first before the "&h" prefix is added.
							for (int n = loopTo; n >= 1; n += -1) {
								KeyVal += Conversion.Hex(Strings.Asc(Strings.Mid(sDataBuf, n, 1)));
							}
							KeyVal = Support.Format("&h" + KeyVal);
							break;
					}
					//the return value
					bool argresult = true;
					lRetVal = RegCloseKey(i);
					return argresult;
				} else {
					KeyVal = "";
					bool argresult = false;
					lRetVal = RegCloseKey(i);
					return argresult;
				}
			} else {
				KeyVal = "";
				bool argresult = false;
				lRetVal = RegCloseKey(i);
				return argresult;
			}
		}
		
		private void cmdSelClear_Click(Object eventSender, EventArgs eventArgs)
		{
			short iArg = cmdSelClear.GetIndex((Button)eventSender);
			// Even button indexes select and odd ones clear, and index / 2 picks the list. Button
			// 5 clears list 2 (*.map), and button 0 selects all of list 0.
			bool doSelect = (iArg % 2) == 0;
			short j = (short)(iArg / 2);
			short i = default;
			var loopTo = unchecked((short)(filErrDebug[j].Items.Count - 1));
			for (i = 0; i <= loopTo; i++)
				filErrDebug[j].SetSelected(i, doSelect);
		}
		
		private void cmdTest2_Click(Object eventSender, EventArgs eventArgs)
		{
			// Records the current Enabled states, breaks into an attached debugger, then enables
			// the support-files group, which the designer creates disabled.
			CommonM.B = this.cmdTest.Enabled;
			CommonM.B2 = this.fraBase[1].Enabled;
			Debugger.Break();
			this.fraBase[1].Enabled = true;
		}
		
		/// <summary>
		/// Same logic as cmdShowDate_CheckStateChanged, but it also covers list 6.
		/// </summary>
		private void DoCheckDates()
		{
			string rightQ = default;
			if (cmdShowDate.CheckState == CheckState.Checked) {
				FileListBox currFLB = filErrDebug[0];
				CommonM.B = this.DoShowFilesByDate(ref currFLB, Conversions.ToString(dtpSelect.Value), rightQ);
				currFLB = filErrDebug[1];
				CommonM.B = this.DoShowFilesByDate(ref currFLB, Conversions.ToString(dtpSelect.Value), rightQ);
				currFLB = filErrDebug[6];
				CommonM.B = this.DoShowFilesByDate(ref currFLB, Conversions.ToString(dtpSelect.Value), rightQ);
			} else {
				filErrDebug[0].Pattern = "Debug*.log";
				filErrDebug[1].Pattern = "Err*.log;Tr*.Log";
				filErrDebug[6].Pattern = "LorveTorDownload*.txt*.log;LorveTorDownload*.tdt";
			}
		}

        private void filErrDebug_SelectedIndexChanged(Object eventSender, EventArgs eventArgs)
		{
			short Index = filErrDebug.GetIndex((FileListBox)eventSender);
			cmdOpen.Enabled = true;
			// 0xff00 read as an OLE (BGR) colour is pure green, which marks Open Selected as
			// ready.
			cmdOpen.BackColor = ColorTranslator.FromOle(0xff00);
		}
		
		/// <summary>
		/// Each ';'-separated part gets the text before its first "_" (or "*" if there is none),
		/// then "_" plus the date's first segment, then "*". "Debug*.log" becomes
		/// "Debug_&lt;date&gt;*.log". Because "_" is searched first, running it again on that
		/// result replaces the date instead of adding a second one.
		/// </summary>
		private bool DoShowFilesByDate(ref FileListBox pFLB, string pDateStr = "", string pOutReason = "")
		{
			bool DoShowFilesByDate_ = default;
			short k, j;
			FileListBox Fname = MyProject.Forms.frmMain.filFind;
			string pat;
			pat = pFLB.Pattern;
			CommonM.sAR2 = pat.Split(';');
			CommonM.sar2Cnt = (short)(Information.UBound(CommonM.sAR2, 1));
			if (CommonM.sar2Cnt > -1) {
				var loopTo = CommonM.sar2Cnt;
				for (short jj = 0; jj <= loopTo; jj++) {
					string q = CommonM.sAR2[jj];
					CommonM.sAR = Strings.Split(q, ".", -1, CompareMethod.Binary);
					CommonM.sarCnt = (short)(Information.UBound(CommonM.sAR, 1));
					k = (short)(Strings.InStr(q, "_", CompareMethod.Binary));
					if (k == 0)
						k = (short)(Strings.InStr(q, "*", CompareMethod.Binary));
					if (k > 0) {
						// GetDateTimeString takes its arguments by ref, so pDateStr is refreshed
						// from dateArg after the call.
						object dateArg = pDateStr;
						object formatArg = null;
						string textArg = "";
						object extraArg = null;
						string temp = "_" + CommonM.GetDateTimeString(ref dateArg, ref formatArg, ref textArg, ref extraArg);
						pDateStr = Conversions.ToString(dateArg);
						// The search starts at position 2, past the leading "_", so only the text
						// before the date string's next "_" is kept.
						j = (short)(Strings.InStr(2, temp, "_", CompareMethod.Binary));
						if (j > 0) {
							temp = Strings.Trim(Strings.Left(temp, j - 1));
						}
						pat = Strings.Left(q, k - 1);
						CommonM.sAR[0] = pat + temp + "*";
						CommonM.sAR2[jj] = string.Join(".", CommonM.sAR);
						// The result is true if at least one part was rewritten, and false when no
						// part contains "_" or "*".
						DoShowFilesByDate_ = true;
					}
				}
				pat = string.Join(";", CommonM.sAR2);
				if (Operators.CompareString(Strings.Right(pat, 1), ";", false) == 0)
					pat = Strings.Left(pat, Strings.Len(pat) - 1);
				// Setting Pattern is what changes which files the list shows.
				pFLB.Pattern = pat;
			}
			return DoShowFilesByDate_;
		}
		
		/// <summary>
		/// Applies the date filter to lists 0 and 1 whatever the state of the checkbox.
		/// </summary>
		private void cmdTest_Click(Object eventSender, EventArgs eventArgs)
		{
			FileListBox currFLB = filErrDebug[0];
			CommonM.B = this.DoShowFilesByDate(ref currFLB, Conversions.ToString(dtpSelect.Value), "");
			currFLB = filErrDebug[1];
			CommonM.B = this.DoShowFilesByDate(ref currFLB, Conversions.ToString(dtpSelect.Value), "");
		}
	}
}
