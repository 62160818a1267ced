using System;
using System.IO;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace IIFImporterQBO
{
public partial class frmHTTPSettings
{
	/// <summary>Reads the saved HTTP settings into the form once and selects tab pTabNo.</summary>
	public bool Logical_Form_Load(short pTabNo, ref string pOutReason)
	{
		if (!iniRead)
		{
			CommonM.CreateCtlCollection(this, -3);
			Form thisForm = this;
			bool first = true, apply = true;
			string[] lines = null;
			CommonM.ReadIni(ref thisForm, ref first, ref apply, ref lines, false);
			iniRead = true;
		}
		if (pTabNo < 0 || pTabNo >= ssTab1.TabCount)
		{
			pOutReason = "Invalid Tab No " + Conversions.ToString(pTabNo);
			return false;
		}
		ssTab1.SelectedIndex = pTabNo;
		return true;
	}

	/// <summary>
	/// Downloads pURL to pOutPath\pOutFn (default: the IIF folder of the main form and the URL's file name).
	/// %fromdate% and %todate% in the URL become the From and To dates in the date format to send.
	/// </summary>
	public bool HTTPDoDownload(string pURL, string pOutPath, string pOutFn, string pUser, string pPW, ref string pOutMsg)
	{
		string fmt = cboHTTPDateFormat.Text;
		// The formats listed are written the VB6 way (mm or m for the month, DD or D for the day).
		fmt = fmt == "" || fmt.StartsWith("---") ? "d" : fmt.Replace('m', 'M').Replace('D', 'd');
		DateTime fromDate = Information.IsDate(txtFromDate.Text) ? Conversions.ToDate(txtFromDate.Text) : dtpHTTPSourceSelectionFromDateLast.Value;
		DateTime toDate = Information.IsDate(txtToDate.Text) ? Conversions.ToDate(txtToDate.Text) : dtpHTTPSourceSelectionToDate.Value;
		string url = Strings.Replace(pURL, KWFromDate, Uri.EscapeDataString(fromDate.ToString(fmt)), 1, -1, CompareMethod.Text);
		url = Strings.Replace(url, KWToDate, Uri.EscapeDataString(toDate.ToString(fmt)), 1, -1, CompareMethod.Text);
		string path = pOutPath.Trim();
		if (path == "")
			path = My.MyProject.Forms.frmMain.filIIF.Path;
		string fn = pOutFn.Trim();
		if (fn == "")
		{
			Uri uri;
			fn = Uri.TryCreate(url, UriKind.Absolute, out uri) ? Path.GetFileName(uri.LocalPath) : "";
			if (fn == "")
				fn = "download.iif";
		}
		string reason = "";
		bool ok = WebCommon.GetWebFile(url, CommonM.SlashAdd(ref path) + fn, pUser, CommonM.DecodePSWD(pPW), chkHTTPAsync.Checked, ref reason);
		pOutMsg = ok ? "Downloaded " + url + " to " + path + fn : "Download failed " + reason;
		return ok;
	}

	private void frmHTTPSettings_FormClosed(System.Object sender, FormClosedEventArgs e)
	{
		// A dialog (ShowDialog) closed by Return, Close or its box is only hidden: its values stay for the next show.
		// Shown modeless, FormClosing hides the form instead, so this runs only when the program ends.
		if (!Modal)
			iniRead = false;
	}

	private void lblWorkingFolder_DoubleClick(System.Object sender, System.EventArgs e)
	{
		CommonM.OpenFolder(OSCommon.ProdPath);
	}
}
}
