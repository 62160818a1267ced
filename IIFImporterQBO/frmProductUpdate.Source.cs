/*
 * Runs the program's update check through a hidden WebBrowser. A version-request URL is opened in
 * the browser, the version text is read back, and message boxes take the user through the choice
 * to launch the updater download and close the program. The Load handler sends the first request
 * once. Both check routines send the request again before reading the version, so
 * ProductUpdateRequestVer must come before ProductUpdateGetVer. The user's answers are passed
 * along in the shared CommonM.retB.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace IIFImporterQBO
{
	internal partial class frmProductUpdate : Form
	{
		/// <summary>
		/// Menu handler. Declining at any prompt returns without downloading anything, and each
		/// informational message ends the check.
		/// </summary>
		public void mnuCheckForUpdate_Click()
		{
			string text = "";
			short num = 0;
			string text3 = "";
			string text5 = "";
			if (!bc)
			{
				bc = true;
			}
			bool flag = true;
			if (true | WB.ReadyState == WebBrowserReadyState.Uninitialized)
			{
				text = "IIFImporterQBO";
				if (!ProductUpdateRequestVer(ref text))
				{
					flag = false;
				}
			}
			if (flag)
			{
				frmProductUpdate frmProductUpdate = this;
				string Cver = "";
				// A ref local bound to CommonM.Msg, so ProductUpdateGetVer writes straight into
				// the shared field rather than into a copy.
				ref string msg = ref CommonM.Msg;
				string text12 = "";
				bool Silent = false;
				text = frmProductUpdate.ProductUpdateGetVer(ref Cver, ref msg, ref text12, ref Silent);
				// An empty version result is treated as "no information", and the not-available
				// message is shown.
				if (Operators.CompareString(text, "", false) != 0)
				{
					// text5 is used afterwards as the version named in the update prompt.
					if (!ProductUpdateCheckIfThereIsUpdate(ref text5))
					{
						text3 = CommonM.AppVer;
						// InStr is 1-based and works on the upper-cased text, so any casing of
						// "beta" is cut off. For example, "2.1 Beta" gives 5, Left keeps "2.1 ",
						// and Trim leaves "2.1".
						num = (short)Strings.InStr(Strings.UCase(text3), "BETA", CompareMethod.Binary);
						if (num > 0)
						{
							text3 = Strings.Trim(Strings.Left(CommonM.AppVer, num - 1));
						}
						text12 = "There is no update available - this is the latest version " + text3;
						MsgBoxStyle Style = MsgBoxStyle.OkOnly;
						Cver = "";
						object objectValue = null;
						object objectValue2 = null;
						CommonM.retB = (int)CommonM.MyMsgBox(ref text12, ref Style, ref Cver, ref objectValue, ref objectValue2);
						return;
					}
					text12 = "There is an update availble (" + text5 + "). Do you want to download it?";
					MsgBoxStyle Style2 = MsgBoxStyle.YesNo;
					Cver = "";
					object objectValue3 = null;
					object objectValue4 = null;
					CommonM.retB = (int)CommonM.MyMsgBox(ref text12, ref Style2, ref Cver, ref objectValue3, ref objectValue4);
					if (CommonM.retB != (int)MsgBoxResult.Yes)
					{
						return;
					}
					text12 = "You must close down this program before running the update. Close now?\r\n\r\nRestart program after update is completely installed";
					MsgBoxStyle Style3 = MsgBoxStyle.YesNoCancel;
					Cver = "";
					object objectValue5 = null;
					object objectValue6 = null;
					CommonM.retB = (int)CommonM.MyMsgBox(ref text12, ref Style3, ref Cver, ref objectValue5, ref objectValue6);
					// Yes is recorded before Cancel is tested. Yes downloads and then closes, No
					// still downloads but keeps the program running, and Cancel does neither.
					bool flag2 = CommonM.retB == (int)MsgBoxResult.Yes;
					if (CommonM.retB == (int)MsgBoxResult.Cancel)
					{
						return;
					}
					frmProductUpdate frmProductUpdate2 = this;
					text12 = "";
					// The program closes only if the shell launch succeeded and the user chose
					// Yes. A failed launch leaves it running even after Yes.
					if (frmProductUpdate2.ProductUpdateGetUpdate(ref text12) && flag2)
					{
						CommonM.CloseEnd();
					}
				}
				else
				{
					text12 = "Update information is not available at this time";
					MsgBoxStyle Style4 = MsgBoxStyle.OkOnly;
					Cver = "";
					object objectValue7 = null;
					object objectValue8 = null;
					CommonM.retB = (int)CommonM.MyMsgBox(ref text12, ref Style4, ref Cver, ref objectValue7, ref objectValue8);
				}
			}
		}

		/// <summary>
		/// Follows the same steps as the menu handler, but shows the current version without
		/// trimming a beta suffix. Returns false only when the close prompt is cancelled. Every
		/// other outcome returns true, including a declined or unavailable update.
		/// </summary>
		public bool DoCheckForUpdate([Optional] [DefaultParameterValue("")] ref string pOutReason)
		{
			string text = "";
			string Cver = "";
			if (!bd)
			{
				bd = true;
			}
			bool flag = true;
			if (true | WB.ReadyState == WebBrowserReadyState.Uninitialized)
			{
				text = "IIFImporterQBO";
				if (!ProductUpdateRequestVer(ref text))
				{
					flag = false;
				}
			}
			if (flag)
			{
				frmProductUpdate frmProductUpdate = this;
				string Cver2 = "";
				ref string msg = ref CommonM.Msg;
				string text7 = "";
				bool Silent = false;
				text = frmProductUpdate.ProductUpdateGetVer(ref Cver2, ref msg, ref text7, ref Silent);
				if (Operators.CompareString(text, "", false) != 0)
				{
					if (!ProductUpdateCheckIfThereIsUpdate(ref Cver))
					{
						text7 = "There is no update available - this is the latest version " + CommonM.AppVer;
						MsgBoxStyle Style = MsgBoxStyle.OkOnly;
						Cver2 = "";
						object objectValue = null;
						object objectValue2 = null;
						CommonM.retB = (int)CommonM.MyMsgBox(ref text7, ref Style, ref Cver2, ref objectValue, ref objectValue2);
					}
					else
					{
						text7 = "There is an update available (" + Cver + "). Do you want to download it?";
						MsgBoxStyle Style2 = MsgBoxStyle.YesNo;
						Cver2 = "";
						object objectValue3 = null;
						object objectValue4 = null;
						CommonM.retB = (int)CommonM.MyMsgBox(ref text7, ref Style2, ref Cver2, ref objectValue3, ref objectValue4);
						if (CommonM.retB == (int)MsgBoxResult.Yes)
						{
							text7 = "You must close down this program before running the update. Close now?\r\n\r\nRestart program after update is completely installed";
							MsgBoxStyle Style3 = MsgBoxStyle.YesNoCancel;
							Cver2 = "";
							object objectValue5 = null;
							object objectValue6 = null;
							CommonM.retB = (int)CommonM.MyMsgBox(ref text7, ref Style3, ref Cver2, ref objectValue5, ref objectValue6);
							bool flag2 = CommonM.retB == (int)MsgBoxResult.Yes;
							if (CommonM.retB == (int)MsgBoxResult.Cancel)
							{
								return false;
							}
							frmProductUpdate frmProductUpdate2 = this;
							text7 = "";
							if (frmProductUpdate2.ProductUpdateGetUpdate(ref text7) && flag2)
							{
								CommonM.CloseEnd();
							}
						}
					}
				}
				else
				{
					text7 = "Update information is not available at this time";
					MsgBoxStyle Style4 = MsgBoxStyle.OkOnly;
					Cver2 = "";
					object objectValue7 = null;
					object objectValue8 = null;
					CommonM.retB = (int)CommonM.MyMsgBox(ref text7, ref Style4, ref Cver2, ref objectValue7, ref objectValue8);
				}
			}
			return true;
		}

		public bool Logical_Form_Load()
		{
			return true;
		}

		[MethodImpl(MethodImplOptions.NoInlining | MethodImplOptions.NoOptimization)]
		private void frmProductUpdate_Load(object eventSender, EventArgs eventArgs)
		{
			string text;
			// bb lets the setup run once per form instance. Later Load events only write a debug
			// line.
			if (bb)
			{
				text = "frmUp Form_Load Entered Been Here Before";
				short level = 5;
				bool flag = false;
				bool flag2 = true;
				bool flag3 = true;
				CommonM.fnDebug(ref text, ref level, ref flag, ref flag2, ref flag3);
				return;
			}
			bb = true;
			CommonM.CreateCtlCollection(this, -3);
			lblCopyRight.Text = My.MyProject.Application.Info.Copyright;
			text = "IIFImporterQBO";
			// Starts the first version request as soon as the form loads.
			ProductUpdateRequestVer(ref text);
		}

		/// <summary>
		/// Builds the version-request URL for pPgm, using the program name when pPgm is empty, and
		/// points the hidden browser at it. Returns true once navigation starts and does not wait
		/// for the page.
		/// </summary>
		public bool ProductUpdateRequestVer([Optional] [DefaultParameterValue("")] ref string pPgm)
		{
			short num = 0;
			short num2 = 0;
			short num3 = 0;
			string result = "IIFImporterQBO";
			if (Operators.CompareString(pPgm, "", false) != 0)
			{
				result = pPgm;
			}
			string Right = "http://www.LorveTor.example/ZenCart/LorveTorGetVerCtl.php?fn=" + result;
			CommonM.TheFFN = OSCommon.CTLPath + SecurityIncludeM.ActRegFn;
			// Registration details are added only for non-trial installs whose registration file
			// exists under the CTL path.
			if (!CommonM.pvTrial && My.MyProject.Computer.FileSystem.FileExists(CommonM.TheFFN))
			{
				string text = My.MyProject.Computer.FileSystem.ReadAllText(CommonM.TheFFN);
				// Strings.Mid is 1-based. The file must have "2" as its 6th character and numeric
				// text at positions 4-5, 7-11 and 10-11. Otherwise the bare URL is used unchanged.
				if (Operators.CompareString(Strings.Mid(text, 6, 1), "2", false) == 0 && Versioned.IsNumeric(Strings.Mid(text, 4, 2)) && Versioned.IsNumeric(Strings.Mid(text, 7, 5)) && Versioned.IsNumeric(Strings.Mid(text, 10, 2)))
				{
					// Reads field lengths from the header: two digits at position 4, three at
					// position 7 and two at position 10. For example, "12" at position 4 gives 12.
					num = checked((short)Math.Round(Conversion.Val(Strings.Mid(text, 4, 2))));
					num2 = checked((short)Math.Round(Conversion.Val(Strings.Mid(text, 7, 3))));
					num3 = checked((short)Math.Round(Conversion.Val(Strings.Mid(text, 10, 2))));
					string Mid = Strings.Mid(text, 12, num2);
					string Mid2 = Strings.Mid(text, checked(12 + num2), num);
					string Mid3 = Strings.Mid(text, checked(12 + num + num2), num3);
					// The whole registration text goes out as the ard parameter, along with
					// company, organisation, trial and sample-company values.
					Right = Right + "&basename=" + qbCommon.QBCompanyName + "&org=" + OSCommon.RegisteredOrg + "&tr=" + Conversions.ToString(CommonM.pvTrial) + "&prodid=IIFOE1&pv=" + Conversions.ToString((int)CommonM.thisPV) + "&issamp=" + Conversions.ToString(qbCommon.IsSampleCompany) + "&ard=" + text;
					// Only this extended URL is escaped. The bare URL is navigated to as built.
					Right = Uri.EscapeUriString(Right);
				}
			}
			WB.Navigate(new Uri(Right));
			return true;
		}

		/// <summary>
		/// Passes the updater download location to the shell, which opens it with its default
		/// handler.
		/// </summary>
		public bool ProductUpdateGetUpdate([Optional] [DefaultParameterValue("")] ref string pPgm)
		{
			string result = "IIFImporterQBO";
			if (Operators.CompareString(pPgm, "", false) != 0)
			{
				result = pPgm;
			}
			string Dir = "https://www.lorvetor.example/downloads/IIFImporterQBOUpdate.exe";
			int Hwnd = 0;
			string lpOperation = null;
			string lpParameters = null;
			// The working directory is OSCommon.AaaTeXEXEPath, and no verb or parameters are
			// given.
			CommonM.retB = CommonM.ShellExecute(Hwnd, ref lpOperation, ref Dir, ref lpParameters, ref OSCommon.AaaTeXEXEPath, CommonM.SW_SHOWNORMAL);
			// Win32 ShellExecute returns a value above 32 on success, so 32 or less reports
			// failure to the caller.
			return CommonM.retB > 32;
		}
	}
}
