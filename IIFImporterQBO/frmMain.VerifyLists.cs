/*
 * Checks each import row's list values against lists cached from the QuickBooks Online company,
 * and handles the main form's menu, company, folder-monitor and auto-numbering events.
 * VerifyAllListsInLists reads one field at a time into a shared buffer and collects any name not
 * found into CommonM.Msg. It can also create missing accounts when dynamic account adding is on.
 * The monitor timer counts down in aIIFImporterM.TimerRunningLng and calls DoFolderMonitor, which
 * selects every file in filIIF and passes them to PreDoIt with the monitoring stop-on option in
 * force. Many handlers share CommonM.retB and CommonM.Msg as scratch state for message-box results
 * and text.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

using System.Windows.Forms;

namespace IIFImporterQBO
{
	internal partial class frmMain : System.Windows.Forms.Form
	{
		/// <summary>
		/// Passed as the account type to every dynamic account add below, so AccountAddSubIIF gets
		/// no concrete type from this file and relies on its other arguments.
		/// </summary>
		private const Intuit.Ipp.Data.AccountTypeEnum UnspecifiedAccountType = (Intuit.Ipp.Data.AccountTypeEnum)(-4);

		/// <summary>
		/// Sends pMsg to CommonM.fnDebug at a fixed level of 5 with fixed flags. They are held in
		/// locals because fnDebug takes them by reference, so nothing it writes back reaches the
		/// caller.
		/// </summary>
		private static void FnDebugAll(string pMsg)
		{
			short debugLevel = 5;
			bool debugFlag1 = false;
			bool debugFlag2 = true;
			bool debugFlag3 = true;
			CommonM.fnDebug(ref pMsg, ref debugLevel, ref debugFlag1, ref debugFlag2, ref debugFlag3);
		}

		/// <summary>
		/// Single exit point for VerifyAllListsInLists: logs the result and reason, then returns
		/// pResult unchanged so callers can write return VerifyAllListsExit(...).
		/// </summary>
		private static bool VerifyAllListsExit(bool pResult, string pOutReason)
		{
			FnDebugAll("Verify All Lists In Lists Exit " + Conversions.ToString(pResult) + " " + pOutReason);
			return pResult;
		}

		/// <summary>
		/// Returns true at once when "verify all" is unchecked. Otherwise it clears CommonM.Msg and
		/// checks terms, sales rep, ship method, payment method and three account fields. Each
		/// unmatched value appends "Label (value) " to Msg. The result is true only if Msg is still
		/// empty at the end. It returns false early if an account add fails and CommonM.retB is
		/// Cancel. pType is not read here.
		/// </summary>
		public bool VerifyAllListsInLists([System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pType, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pOutReason)
		{
			bool functionReturnValue = false;
			int i = 0;
			short nByteCnt = 0;
			string StrVal = null;
			string strVal2 = null;
			bool getFlag = false;
			string getReason = "";
			string addParm1 = "";
			string addParm2 = "";
			Intuit.Ipp.Data.Account addAccount = null;
			string[] addAccountPath = null;

			// Starts as false so that any early return reports failure.
			functionReturnValue = false;

			if (!chkVerifyAll.Checked) {
				functionReturnValue = true;
			} else {
				FnDebugAll("Verify all Entered ");

				// Msg doubles as the list of missing names; its length decides the result.
				CommonM.Msg = "";

				getFlag = false;
				getReason = "";
				// StrVal is reused for every field, so each lookup overwrites the previous value
				// before it is tested.
				CommonM.GetIfThere(ref StrVal, CommonHeaderM.sNdxAR, CommonHeaderM.pgmFTERMS, CommonM.Flds, false, 0, ref getFlag, true, ref getReason);
				// An empty field is skipped, not reported.
				if (Strings.Len(StrVal) > 0) {
					// Case-insensitive linear search; on a match the loop breaks, leaving i below
					// TermNdx.
					for (i = 0; i <= QBOAPIV3VS2010.QBAPIV3Cl.TermNdx - 1; i++) {
						if (Operators.CompareString(Strings.UCase(StrVal), Strings.UCase(QBOAPIV3VS2010.QBAPIV3Cl.TermNameAR[i]), false) == 0)
							break;
					}

					// If the loop ran to the end, i equals TermNdx, so the name is missing. For
					// example, with TermNdx 3 and no match, i ends at 3. With an empty list,
					// TermNdx is 0 and any non-empty value is reported.
					if (i >= QBOAPIV3VS2010.QBAPIV3Cl.TermNdx)
						CommonM.Msg = CommonM.Msg + "Terms (" + StrVal + ") ";
				}

				getFlag = false;
				getReason = "";
				CommonM.GetIfThere(ref StrVal, CommonHeaderM.sNdxAR, CommonHeaderM.fREP, CommonM.Flds, false, 0, ref getFlag, true, ref getReason);
				if (Strings.Len(StrVal) > 0) {
					// The rep value is not compared directly; the string GetRepInits writes into
					// strVal2 is trimmed, upper-cased, then matched against SalesRepInitialsAR.
					qbCommon.GetRepInits(ref strVal2, ref StrVal);
					strVal2 = Strings.UCase(Strings.Trim(strVal2));
					for (i = 0; i <= qbCommon.SalesRepNdx - 1; i++) {
						if (Operators.CompareString(strVal2, Strings.UCase(Conversions.ToString(qbCommon.SalesRepInitialsAR[i])), false) == 0)
							break;
					}

					if (i >= qbCommon.SalesRepNdx)
						CommonM.Msg = CommonM.Msg + "salesrep (" + StrVal + ") ";
				}


				getFlag = false;
				getReason = "";
				CommonM.GetIfThere(ref StrVal, CommonHeaderM.sNdxAR, CommonHeaderM.pgmfSHIPVIA, CommonM.Flds, false, 0, ref getFlag, true, ref getReason);
				if (Strings.Len(StrVal) > 0) {
					for (i = 0; i <= qbCommon.aQBCom.ShipMethodNdx - 1; i++) {
						if (Operators.CompareString(Strings.UCase(StrVal), Strings.UCase(qbCommon.aQBCom.ShipMethodNamesAR[i]), false) == 0)
							break;
					}

					if (i >= qbCommon.aQBCom.ShipMethodNdx)
						CommonM.Msg = CommonM.Msg + "shipmethod (" + StrVal + ") ";
				}


				getFlag = false;
				getReason = "";
				CommonM.GetIfThere(ref StrVal, CommonHeaderM.sNdxAR, CommonHeaderM.pgmfPayMeth, CommonM.Flds, false, 0, ref getFlag, true, ref getReason);
				if (Strings.Len(StrVal) > 0) {
					for (i = 0; i <= QBOAPIV3VS2010.QBAPIV3Cl.PaymentMethodNdx - 1; i++) {
						if (Operators.CompareString(Strings.UCase(StrVal), Strings.UCase(QBOAPIV3VS2010.QBAPIV3Cl.PaymentMethodNameAR[i]), false) == 0)
							break;
					}

					if (i >= QBOAPIV3VS2010.QBAPIV3Cl.PaymentMethodNdx)
						CommonM.Msg = CommonM.Msg + "PaymentMethod (" + StrVal + ") ";
				}


				getFlag = false;
				getReason = "";
				CommonM.GetIfThere(ref StrVal, CommonHeaderM.sNdxAR, CommonHeaderM.pgmfACCNT, CommonM.Flds, false, 0, ref getFlag, true, ref getReason);
				if (Strings.Len(StrVal) > 0) {
					// strVal2 takes this account value and is later passed by reference to
					// GetAccntFnFrom for the asset and COGS fields.
					strVal2 = StrVal;
                    for (i = 0; i <= QBOAPIV3VS2010.QBAPIV3Cl.AccountNdx - 1; i++)
                    {
                        if (Operators.CompareString(Strings.UCase(StrVal), Strings.UCase(QBOAPIV3VS2010.QBAPIV3Cl.AccountFNAR[i]), false) == 0)
							break;
					}
					// A missing account is either created or reported, never both: which one
					// depends on chkDynaAddAccnts.
					if (i >= QBOAPIV3VS2010.QBAPIV3Cl.AccountNdx) {
						if (chkDynaAddAccnts.Checked) {
							addParm1 = "";
							addParm2 = "";
							addAccount = null;
							addAccountPath = null;
							// A failed add returns early only when CommonM.retB is Cancel. Any
							// other failure continues to the next field without adding to Msg, so
							// it does not by itself make the result false.
							if (!qbCommon.AccountAddSubIIF(ref CommonHeaderM.sNdxAR, StrVal, Conversions.ToString(10), UnspecifiedAccountType, "", "", "", ref addParm1, ref addParm2, ref addAccount, ref addAccountPath, "", ref pOutReason))
								if (CommonM.retB == (int)MsgBoxResult.Cancel)
									return VerifyAllListsExit(functionReturnValue, pOutReason);
						} else {
							CommonM.Msg = CommonM.Msg + "Account (" + StrVal + ") ";
						}
					}
				}


				getFlag = false;
				getReason = "";
				CommonM.GetIfThere(ref StrVal, CommonHeaderM.sNdxAR, CommonHeaderM.pgmfASSETACCNT, CommonM.Flds, false, 0, ref getFlag, true, ref getReason);
				// getReason is cleared again so GetAccntFnFrom starts with an empty reason, not
				// whatever GetIfThere left.
				getReason = "";
                // The raw field value is passed in and replaced by what GetAccntFnFrom returns,
                // and that is what gets looked up in AccountFNAR.
                StrVal = qbCommon.GetAccntFnFrom(ref strVal2, CommonHeaderM.sNdxAR, CommonHeaderM.pgmfASSETACCNT, CommonM.Flds, ref nByteCnt, StrVal, ref getReason);
				if (Strings.Len(StrVal) > 0) {
					for (i = 0; i <= QBOAPIV3VS2010.QBAPIV3Cl.AccountNdx - 1; i++) {
						if (Operators.CompareString(Strings.UCase(StrVal), Strings.UCase(QBOAPIV3VS2010.QBAPIV3Cl.AccountFNAR[i]), false) == 0)
							break;
					}
					if (i >= QBOAPIV3VS2010.QBAPIV3Cl.AccountNdx) {
						if (chkDynaAddAccnts.Checked) {
							addParm1 = "";
							addParm2 = "";
							addAccount = null;
							addAccountPath = null;
							// Same add path as the main account, but with a different second
							// argument.
							if (!qbCommon.AccountAddSubIIF(ref CommonHeaderM.sNdxAR, StrVal, Conversions.ToString(4), UnspecifiedAccountType, "", "", "", ref addParm1, ref addParm2, ref addAccount, ref addAccountPath, "", ref pOutReason))
								if (CommonM.retB == (int)MsgBoxResult.Cancel)
									return VerifyAllListsExit(functionReturnValue, pOutReason);
						} else {
							CommonM.Msg = CommonM.Msg + "Account (" + StrVal + ") ";
						}
					}
				}


				getFlag = false;
				getReason = "";
				CommonM.GetIfThere(ref StrVal, CommonHeaderM.sNdxAR, CommonHeaderM.pgmfCOGSACCNT, CommonM.Flds, false, 0, ref getFlag, true, ref getReason);
				getReason = "";
                // The same two-step read as the asset account, applied to the COGS field.
                StrVal = qbCommon.GetAccntFnFrom(ref strVal2, CommonHeaderM.sNdxAR, CommonHeaderM.pgmfCOGSACCNT, CommonM.Flds, ref nByteCnt, StrVal, ref getReason);

				if (Strings.Len(StrVal) > 0) {
                    for (i = 0; i <= QBOAPIV3VS2010.QBAPIV3Cl.AccountNdx - 1; i++) {
                        if (Operators.CompareString(Strings.UCase(StrVal), Strings.UCase(QBOAPIV3VS2010.QBAPIV3Cl.AccountFNAR[i]), false) == 0)
                            break;
                    }
                    if (i >= QBOAPIV3VS2010.QBAPIV3Cl.AccountNdx)
                    {
						if (chkDynaAddAccnts.Checked) {
							addParm1 = "";
							addParm2 = "";
							addAccount = null;
							addAccountPath = null;
							// Same add path again, with its own second argument; a Cancel here
							// also ends verification early with false.
							if (!qbCommon.AccountAddSubIIF(ref CommonHeaderM.sNdxAR, StrVal, Conversions.ToString(11), UnspecifiedAccountType, "", "", "", ref addParm1, ref addParm2, ref addAccount, ref addAccountPath, "", ref pOutReason))
								if (CommonM.retB == (int)MsgBoxResult.Cancel)
									return VerifyAllListsExit(functionReturnValue, pOutReason);
						} else {
							CommonM.Msg = CommonM.Msg + "Account (" + StrVal + ") ";
						}
					}
				}


				// Reaching here means no Cancel occurred; any missing name left in Msg keeps the
				// result false.
				if (Strings.Len(CommonM.Msg) == 0)
					functionReturnValue = true;
			}

			return VerifyAllListsExit(functionReturnValue, pOutReason);
		}

		/// <summary>
		/// lblMsg text goes into frmAbout.Logical_Form_Load by reference and is written back. The
		/// About box is shown modally only when that load reports success.
		/// </summary>
		public void mnuAbout_Click(System.Object eventSender, System.EventArgs eventArgs)
		{
			string aboutMsg = lblMsg.Text;
			bool aboutLoaded = IIFImporterQBO.My.MyProject.Forms.frmAbout.Logical_Form_Load(0, ref aboutMsg);
			lblMsg.Text = aboutMsg;
			if (aboutLoaded) {
				lblMsg.Text = "Display About " ;
				IIFImporterQBO.My.MyProject.Forms.frmAbout.ShowDialog();
			} else {
				CommonM.L = CommonM.L;
			}
		}

		/// <summary>
		/// Ignores the menu until CommonM.MainComplete is set, so Go cannot start a run before the
		/// main setup finishes.
		/// </summary>
		public void mnuGo_Click(System.Object eventSender, System.EventArgs eventArgs)
		{
			// go
			if (!CommonM.MainComplete)
				return;
			DoCmdGoClick();
		}


        /// <summary>
        /// Forgets a connected company only when CommonM.thisPV is at least 9, a company is
        /// selected, and the user answers Yes. It deletes that company's saved profile file,
        /// removes it from the combo and the in-memory list, and rewrites CompanyNames.Dat from the
        /// entries left. If it is the open company, the connection is closed.
        /// </summary>
        private void cmdDeleteCompany_Click(System.Object eventSender, System.EventArgs eventArgs)
        {
            string TheCompany = null;
            int theFFN = 0;

            int i = 0;
            if (CommonM.thisPV >= 9) {
                // Without this guard, SelectedIndex of -1 would make RemoveAt below throw.
                if (cboCompanyCurr.Items.Count == 0 || cboCompanyCurr.SelectedIndex < 0)
                    return;
                CommonM.retB = (int)Interaction.MsgBox("Are your sure you want to close and remove " + cboCompanyCurr.Text + " from the company list? It doesn't delete your QuickBooks data.", MsgBoxStyle.YesNo);
                if (CommonM.retB == (int)MsgBoxResult.Yes) {
                    // The name is captured before RemoveAt, since removing the item changes what
                    // cboCompanyCurr.Text returns.
                    TheCompany = cboCompanyCurr.Text;
                    // The profile file name is the company name with each of the listed
                    // filename-invalid characters replaced by "_", followed by "_" and
                    // OAuthProfileFn. For example, "A/B" becomes "A_B_" plus that suffix.
                    CommonM.TheFFN = OSCommon.ProdPath + CommonM.MakeCleanFileName(cboCompanyCurr.Text, "\\/:*?\"<>|", "_") + "_" + qbCommon.OAuthProfileFn;
                    if (IIFImporterQBO.My.MyProject.Computer.FileSystem.FileExists(CommonM.TheFFN))
                        FileSystem.Kill(CommonM.TheFFN);
                    cboCompanyCurr.Items.RemoveAt(cboCompanyCurr.SelectedIndex);

                    // Only the first exact, case-sensitive match is blanked; the array keeps its
                    // length, and blank slots are skipped when writing.
                    for (i = 0; i <= qbCommon.QBCompanySelectedFromFormAR.Length - 1; i++) {
                        if (Operators.CompareString(TheCompany, qbCommon.QBCompanySelectedFromFormAR[i], false) == 0) {
                            qbCommon.QBCompanySelectedFromFormAR[i] = "";
                            break;
                        }
                    }
                    CommonM.TheFFN = OSCommon.ProdPath + "CompanyNames.Dat";
                    theFFN = FileSystem.FreeFile();
                    // Output mode truncates the file, so it ends up holding exactly the non-blank
                    // names written below.
                    FileSystem.FileOpen(theFFN, CommonM.TheFFN, OpenMode.Output, OpenAccess.Default, OpenShare.Default, -1);
                    for (i = 0; i <= qbCommon.QBCompanySelectedFromFormAR.Length - 1; i++) {
                        if (Operators.CompareString(qbCommon.QBCompanySelectedFromFormAR[i], "", false) != 0) {
                            FileSystem.PrintLine(theFFN, qbCommon.QBCompanySelectedFromFormAR[i]);
                        }
                    }
                    FileSystem.FileClose(new[] { theFFN });

                    lblMsg.Text = "Company " + TheCompany + " removed from the list.  Re-connection will be required to access that company again.";
                    // This comparison is case-insensitive, unlike the array search above.
                    if (Operators.CompareString(Strings.UCase(TheCompany), Strings.UCase(qbCommon.QBCompanyName), false) == 0) {
                        if (qbCommon.QBClose(false))
                            qbCommon.QBClose(false);
                    }
                }
            }
        }


		public void mnuQBOERegDelete_Click(System.Object eventSender, System.EventArgs eventArgs)
		{
		}


		/// <summary>
		/// Opens Operations.pdf from the product folder via ShellExecute. If it is missing, it asks
		/// whether to open the copy on the vendor's web site instead. The result of ShellExecute is
		/// stored in CommonM.retB, not checked.
		/// </summary>
		public void mnuSeeDoc_Click(System.Object eventSender, System.EventArgs eventArgs)
		{
			// See doc

			string TheFFN = "Operations.pdf";
			string TheParms = OSCommon.ProdPath + TheFFN;
			string shellVerb = null;
			string shellArgs = null;

			if (IIFImporterQBO.My.MyProject.Computer.FileSystem.FileExists(TheParms)) {
				CommonM.retB = CommonM.ShellExecute(0, ref shellVerb, ref TheParms, ref shellArgs, ref OSCommon.AaaTeXEXEPath, CommonM.SW_SHOWNORMAL);
			} else {
				CommonM.retB = (int)Interaction.MsgBox(TheFFN + " not available. Try downloading from our web site?", MsgBoxStyle.YesNo);
				if (CommonM.retB == (int)MsgBoxResult.Yes) {
					TheParms = "http://www.docs-vendor.example" + "/doc/IIFImporterQBO/" + TheFFN;
					CommonM.retB = CommonM.ShellExecute(0, ref shellVerb, ref TheParms, ref shellArgs, ref OSCommon.AaaTeXEXEPath, CommonM.SW_SHOWNORMAL);
				}
			}
		}


		/// <summary>
		/// Same flow as mnuSeeDoc_Click but for Readme.pdf; here the web address is built in TheFFN
		/// instead of TheParms.
		/// </summary>
		public void mnuSeeReadMe_Click(System.Object eventSender, System.EventArgs eventArgs)
		{
			// See ReadMe

			string TheFFN = "Readme.pdf";
			string TheParms = OSCommon.ProdPath + TheFFN;
			string shellVerb = null;
			string shellArgs = null;

			if (IIFImporterQBO.My.MyProject.Computer.FileSystem.FileExists(TheParms)) {
				CommonM.retB = CommonM.ShellExecute(0, ref shellVerb, ref TheParms, ref shellArgs, ref OSCommon.AaaTeXEXEPath, CommonM.SW_SHOWNORMAL);
			} else {
				CommonM.retB = (int)Interaction.MsgBox(TheFFN + " not available. Try downloading from our web site?", MsgBoxStyle.YesNo);
				if (CommonM.retB == (int)MsgBoxResult.Yes) {
					TheFFN = "http://www.docs-vendor.example" + "/doc/IIFImporterQBO/" + TheFFN;
					CommonM.retB = CommonM.ShellExecute(0, ref shellVerb, ref TheFFN, ref shellArgs, ref OSCommon.AaaTeXEXEPath, CommonM.SW_SHOWNORMAL);
				}
			}
		}


		/// <summary>
		/// The settings form opens modeless, and only if its Logical_Form_Load succeeds.
		/// </summary>
		public void mnuSettingsBasic_Click(System.Object eventSender, System.EventArgs eventArgs)
		{
			if (!IIFImporterQBO.My.MyProject.Forms.frmSettingsBase.Logical_Form_Load())
				return;
			IIFImporterQBO.My.MyProject.Forms.frmSettingsBase.Show();
		}


		/// <summary>
		/// Unlike the basic settings, this form is shown modally, and only after a successful
		/// Logical_Form_Load.
		/// </summary>
		public void mnuViewSettings_Click(System.Object eventSender, System.EventArgs eventArgs)
		{

			if (IIFImporterQBO.My.MyProject.Forms.frmSettings.Logical_Form_Load()) {
				IIFImporterQBO.My.MyProject.Forms.frmSettings.ShowDialog();
			}
		}


		/// <summary>
		/// Runs on both check and uncheck. It acts only when the sender is now checked and setup is
		/// complete. It then validates the move-to folder, where "%qbn%" stands for the current
		/// company name.
		/// </summary>
		private void optDispMoveFile_CheckedChanged(System.Object eventSender, System.EventArgs eventArgs)
		{
			// Checked is read late-bound from the sender, so any control with a Checked property
			// can raise this handler.
			if (Conversions.ToBoolean(NewLateBinding.LateGet(eventSender, null, "Checked", new object[] { }, null, null, null)))
            {
				if (!CommonM.MainComplete)
					return;
				txtDispMoveToFolder.Text = Strings.Trim(txtDispMoveToFolder.Text);
				// FolderAddDefault normalises the trimmed text; its result, not the raw text, is
				// what gets tested.
				string TheDsn = CommonM.FolderAddDefault(txtDispMoveToFolder.Text);
				if (optDispMoveFile.Checked) {
					if (Operators.CompareString(TheDsn, "", false) == 0) {
						CommonM.Msg = "Move to folder cannot be blank ";
						CommonM.retB = (int)Interaction.MsgBox(CommonM.Msg, MsgBoxStyle.Information);
					} else {
						// With no company open or no placeholder, the path is taken literally and
						// must already exist. A missing folder only shows a message and leaves the
						// option checked.
						if (Operators.CompareString(qbCommon.QBCompanyName, "", false) == 0 || Strings.InStr(TheDsn, "%qbn%", CompareMethod.Binary) == 0) {
							if (!IIFImporterQBO.My.MyProject.Computer.FileSystem.DirectoryExists(TheDsn)) {
								CommonM.Msg = txtDispMoveToFolder.Text + " does not exists";
								CommonM.retB = (int)Interaction.MsgBox(CommonM.Msg, MsgBoxStyle.Information);
								return;
							}
						}
						// With a company open or a placeholder present, every "%qbn%" is replaced
						// by the company name and the user may create a missing folder. For
						// example, "C:\Out\%qbn%" with company "Shop" gives "C:\Out\Shop".
						if (Operators.CompareString(qbCommon.QBCompanyName, "", false) != 0 || Strings.InStr(TheDsn, "%qbn%", CompareMethod.Binary) > 0) {
							TheDsn = Strings.Replace(TheDsn, "%qbn%", qbCommon.QBCompanyName, 1, -1, CompareMethod.Binary);
							if (!IIFImporterQBO.My.MyProject.Computer.FileSystem.DirectoryExists(TheDsn)) {
								CommonM.Msg = TheDsn + " does not exists Create it?";
								CommonM.retB = (int)Interaction.MsgBox(CommonM.Msg, MsgBoxStyle.YesNo);
								if (CommonM.retB == (int)MsgBoxResult.Yes) {
									IIFImporterQBO.My.MyProject.Computer.FileSystem.CreateDirectory(TheDsn);
								}
							}
						}
					}
				}
			}
		}


		/// <summary>
		/// Counts down the folder-monitor interval in timer ticks and runs a monitor pass when the
		/// count reaches zero.
		/// </summary>
		private void Timer1_Tick(System.Object eventSender, System.EventArgs eventArgs)
		{
			string strVal = "";

			// Disabled first so no further tick can fire while this tick, or a long monitor run,
			// is still in progress.
			Timer1.Enabled = false;
			aIIFImporterM.TimerRunningLng = aIIFImporterM.TimerRunningLng - Timer1.Interval;
			// The countdown is in milliseconds. For example, 5000 left with a 1000 ms interval
			// takes five ticks to reach zero.
			if (aIIFImporterM.TimerRunningLng <= 0) {
				// If the monitor pass fails, the timer stays disabled and monitoring stops until
				// something re-enables it.
				if (!DoFolderMonitor(ref strVal))
					return;
				// Reloads from the seconds box, so "30" gives 30000. Non-numeric text gives 0
				// through Val, which makes the next tick run again.
				aIIFImporterM.TimerRunningLng = (int)System.Math.Round(Conversion.Val(txtFolderMonitoringSecs.Text) * 1000.0);
			}
			// Unticking the active box stops monitoring, because the timer is left disabled.
			if (chkFolderMonitoringActive.Checked)
            { 
		        lblMsg.Text =  "Folder Monitor Timer Running, To Go=" +
			        Microsoft.VisualBasic.Compatibility.VB6.Support.Format(aIIFImporterM.TimerRunningLng / 1000.0,  "#,##0") + " secs";
		        Timer1.Enabled = true;
	        }
        }


        /// <summary>
        /// Runs one monitor pass with the controls disabled. It selects every file listed in filIIF
        /// and hands them to PreDoIt under the monitoring stop-on option. Afterwards it restores
        /// the user's normal stop-on choice and re-enables the controls. It sets pOutReason to ""
        /// and returns true.
        /// </summary>
        public bool DoFolderMonitor([System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pOutReason)
        {
            bool functionReturnValue = false;

            CommonM.retB = 0;
            pOutReason = "";
            bool ctlsEnabled = false;
            // SetCtls takes the flag by reference, so a local variable is passed instead of a
            // literal.
            SetCtls(ref ctlsEnabled);
            // Refreshed first so files that arrived since the last pass appear in the list before
            // selection.
            filIIF.Refresh();
            aIIFImporterM.DoingMonitorRun = true;

            // Remembers which normal stop-on option was chosen so it can be put back after the
            // run.
            RadioButton Opt = null;
            if (optStopOnAll.Checked) {
                Opt = optStopOnAll;
            } else if (optStopOnError.Checked) {
                Opt = optStopOnError;
            } else if (optStopOnWarning.Checked) {
                Opt = optStopOnWarning;
            } else if (optStopOnNone.Checked) {
                Opt = optStopOnNone;
            }

            // Temporarily copies the monitoring stop-on choice onto the normal options, which
            // PreDoIt uses for this run.
            if (optStopOnNoneMonitoring.Checked) {
                optStopOnNone.Checked = true;
            } else if (optStopOnErrorMonitoring.Checked) {
                optStopOnError.Checked = true;
            } else if (optStopOnWarningMonitoring.Checked) {
                optStopOnWarning.Checked = true;
            } else if (optStopOnAlMonitoring.Checked) {
                optStopOnAll.Checked = true;
            }

            for (short i = 0; i <= ((short)(filIIF.Items.Count - 1)); i++) {
                filIIF.SetSelected(i, true);
            }

            // PreDoIt is called only when there is at least one file, so an empty folder just
            // re-enables controls and returns.
            if (filIIF.Items.Count > 0) {
                for (short i = 0; i <= ((short)(filIIF.Items.Count - 1)); i++) {
                    filIIF.SetSelected(i, true);
                }
                string preReason = "";
                PreDoIt(ref preReason);
            }
            // Restores the option remembered above. If none was checked, the monitoring choice
            // stays in place.
            if (Opt != null)
                Opt.Checked = true;

            functionReturnValue = false;
            ctlsEnabled = true;
            SetCtls(ref ctlsEnabled);

            // Monitoring may have been turned off during the run; the label is prefixed so the
            // user sees it.
            if (chkFolderMonitoringActive.Checked == false) {
                lblMsg.Text = "Monitoring has been deactivated " + lblMsg.Text;
            }
            functionReturnValue = true;
            return functionReturnValue;
        }

        /// <summary>
        /// Trims the starting invoice number and, when auto-increment is on, rejects a blank value.
        /// A non-numeric value is accepted if any character is a digit. For example, "INV-100"
        /// passes because the backward scan finds "0", while "ABC" ends with i at 0 and is
        /// rejected.
        /// </summary>
        private void txtAutoIncInvoices_Validating(System.Object eventSender, System.ComponentModel.CancelEventArgs eventArgs)
        {
            // Setting Cancel keeps focus in the text box until the value passes.
            bool Cancel = eventArgs.Cancel;
            txtAutoIncInvoices.Text = Strings.Trim(txtAutoIncInvoices.Text);
            if (chkAutoIncInvoices.Checked)
            {
                // A blank value cancels and sets CommonM.Msg but shows no message box, unlike the
                // invalid case below.
                if (Strings.Len(txtAutoIncInvoices.Text) == 0) {
                    CommonM.Msg = "Auto Increment start number is blank";
                    Cancel = true;
                } else {
                    if (!Information.IsNumeric(txtAutoIncInvoices.Text)) {

                        int i = 0;
                        for (i = Strings.Len(txtAutoIncInvoices.Text); i >= 1; i--) {
                            if (Information.IsNumeric(Strings.Mid(txtAutoIncInvoices.Text, i, 1)) == true)
                                break;
                        }
                        if (i == 0) {
                            Cancel = true;
                            CommonM.Msg = "Auto Increment start number is invalid";
                            Interaction.MsgBox(CommonM.Msg, MsgBoxStyle.Information, "IIFImporterQBO");
                        }
                    }
                }
            }

            eventArgs.Cancel = Cancel;
        }
        /// <summary>
        /// Same checks as the invoice start number, applied to the estimates text box.
        /// </summary>
        private void txtAutoIncEstimates_Validating(System.Object eventSender, System.ComponentModel.CancelEventArgs eventArgs)
        {

            bool Cancel = eventArgs.Cancel;
            txtAutoIncEstimates.Text = Strings.Trim(txtAutoIncEstimates.Text);
            if (chkAutoIncEstimates.Checked)
            {
                if (Strings.Len(txtAutoIncEstimates.Text) == 0) {
                    CommonM.Msg = "Auto Increment start number is blank";
                    Cancel = true;
                } else {
                    if (!Information.IsNumeric(txtAutoIncEstimates.Text)) {

                        int i = 0;
                        for (i = Strings.Len(txtAutoIncEstimates.Text); i >= 1; i--) {
                            if (Information.IsNumeric(Strings.Mid(txtAutoIncEstimates.Text, i, 1)) == true)
                                break;
                        }
                        if (i == 0) {
                            Cancel = true;
                            CommonM.Msg = "Auto Increment start number is invalid";
                            Interaction.MsgBox(CommonM.Msg, MsgBoxStyle.Information, "IIFImporterQBO");
                        }
                    }
                }
            }

            eventArgs.Cancel = Cancel;
        }
        /// <summary>
        /// Same checks as the invoice start number, applied to the sales receipts text box.
        /// </summary>
        private void txtAutoIncSalesReceipts_Validating(System.Object eventSender, System.ComponentModel.CancelEventArgs eventArgs)
        {

            bool Cancel = eventArgs.Cancel;
            txtAutoIncSalesReceipts.Text = Strings.Trim(txtAutoIncSalesReceipts.Text);
            if (chkAutoIncSalesReceipts.Checked)
            {
                if (Strings.Len(txtAutoIncSalesReceipts.Text) == 0) {
                    CommonM.Msg = "Auto Increment start number is blank";
                    Cancel = true;
                } else {
                    if (!Information.IsNumeric(txtAutoIncSalesReceipts.Text)) {

                        int i = 0;
                        for (i = Strings.Len(txtAutoIncSalesReceipts.Text); i >= 1; i--) {
                            if (Information.IsNumeric(Strings.Mid(txtAutoIncSalesReceipts.Text, i, 1)) == true)
                                break;
                        }
                        if (i == 0) {
                            Cancel = true;
                            CommonM.Msg = "Auto Increment start number is invalid";
                            Interaction.MsgBox(CommonM.Msg, MsgBoxStyle.Information, "IIFImporterQBO");
                        }
                    }
                }
            }

            eventArgs.Cancel = Cancel;
        }
        /// <summary>
        /// Same checks as the invoice start number, applied to the sales orders text box.
        /// </summary>
        private void txtAutoIncSalesOrders_Validating(System.Object eventSender, System.ComponentModel.CancelEventArgs eventArgs)
        {
            bool Cancel = eventArgs.Cancel;
            txtAutoIncSalesOrders.Text = Strings.Trim(txtAutoIncSalesOrders.Text);
            if (chkAutoIncSalesOrders.Checked)
            {
                if (Strings.Len(txtAutoIncSalesOrders.Text) == 0) {
                    CommonM.Msg = "Auto Increment start number is blank";
                    Cancel = true;
                } else {
                    if (!Information.IsNumeric(txtAutoIncSalesOrders.Text)) {

                        int i = 0;
                        for (i = Strings.Len(txtAutoIncSalesOrders.Text); i >= 1; i--) {
                            if (Information.IsNumeric(Strings.Mid(txtAutoIncSalesOrders.Text, i, 1)) == true)
                                break;
                        }
                        if (i == 0) {
                            Cancel = true;
                            CommonM.Msg = "Auto Increment start number is invalid";
                            Interaction.MsgBox(CommonM.Msg, MsgBoxStyle.Information, "IIFImporterQBO");
                        }
                    }
                }
            }
            eventArgs.Cancel = Cancel;
        }

	}
}
