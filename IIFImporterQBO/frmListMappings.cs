/*
 * Provides a settings form that pairs vendor-list text boxes with combo boxes holding a fixed list
 * of header names, and also lists account and account-type boxes. Load fills the vendor combos.
 * The first load, or a call to Logical_Form_Load, builds the control lists, wires text handlers,
 * reads the ini and sets the iniRead flag so this happens once per instance. Save and Close write
 * settings through CommonM. Loops hand each control through the shared CommonM.txt and CommonM.CBO
 * fields.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Collections.Generic;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using static IIFImporterQBO.CommonM;

namespace IIFImporterQBO
{
	internal partial class frmListMappings : System.Windows.Forms.Form
	{

		/// <summary>
		/// Attaches the TextChanged handler to every box in txtRepListVendor, so it needs that list
		/// built first; both callers reach it only while iniRead is false, so each box gets one
		/// handler.
		/// </summary>
		private void AddHandlers()
		{
			foreach (TextBox txt in txtRepListVendor)
			{
				// The shared module field is set before use, so after the loop it still refers to
				// the last box.
				CommonM.txt = txt;
				CommonM.txt.TextChanged += txtRepListVendor_TextChanged;
			}
		}

		private void PopulateListOFs()
		{
			// Clamps the form to the primary screen, e.g. a 1400-pixel-wide form on a 1280-pixel
			// screen becomes 1280 wide.
			if (Width > System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width) Width = (int)System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width;
			if (Height > System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height) Height = (int)System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height;

			// Each control field and its list go to MakeCtlArray by ref as Control and object. The
			// results are then cast back into the typed list and the first-control field.
			Control argCtl1 = _cboRepAccntType_0; object argobjC1 = cboRepAccntType;
			CommonM.MakeCtlArray(ref argCtl1, ref argobjC1, 20, this); cboRepAccntType = (List<ComboBox>)argobjC1; _cboRepAccntType_0 = (ComboBox)argCtl1;
			Control argCtl2 = _cboRepVendor_0; object argobjC2 = cboRepVendor;
			CommonM.MakeCtlArray(ref argCtl2, ref argobjC2, 24, this); cboRepVendor = (List<ComboBox>)argobjC2; _cboRepVendor_0 = (ComboBox)argCtl2;
			Control argCtl3 = _cboRepAccnt_0; object argobjC3 = cboRepAccnt;
			CommonM.MakeCtlArray(ref argCtl3, ref argobjC3, 12, this); cboRepAccnt = (List<ComboBox>)argobjC3; _cboRepAccnt_0 = (ComboBox)argCtl3;

			Control argCtl4 = _txtRepListAccnt_0; object argobjC4 = txtRepListAccnt;
			CommonM.MakeCtlArray(ref argCtl4, ref argobjC4, 12, this); txtRepListAccnt = (List<TextBox>)argobjC4; _txtRepListAccnt_0 = (TextBox)argCtl4;
			Control argCtl5 = _txtRepListAccntType_0; object argobjC5 = txtRepListAccntType;
			CommonM.MakeCtlArray(ref argCtl5, ref argobjC5, 12, this); txtRepListAccntType = (List<TextBox>)argobjC5; _txtRepListAccntType_0 = (TextBox)argCtl5;
			Control argCtl6 = _txtRepListVendor_0; object argobjC6 = txtRepListVendor;
			CommonM.MakeCtlArray(ref argCtl6, ref argobjC6, 24, this); txtRepListVendor = (List<TextBox>)argobjC6; _txtRepListVendor_0 = (TextBox)argCtl6;

			// Runs after all six lists are built, since AddHandlers walks txtRepListVendor.
			AddHandlers();
		}

		private void cmdClearAll_Click(System.Object eventSender, System.EventArgs eventArgs)
		{
			// Reuses the two clear handlers and passes each one its own button as the sender.
			cmdClearText_Click(cmdClearText, new System.EventArgs());
			cmdClearDrops_Click(cmdClearDrops, new System.EventArgs());
		}

		private void cmdClearDrops_Click(System.Object eventSender, System.EventArgs eventArgs)
		{
			// Clears only the vendor combos; the account and account-type combos keep their text.
			foreach (ComboBox CBO in cboRepVendor)
			{
				CommonM.CBO = CBO;
				CommonM.CBO.Text = "";
			}
		}

		private void cmdClearText_Click(System.Object eventSender, System.EventArgs eventArgs)
		{
			foreach (TextBox txt in txtRepListVendor)
			{
				CommonM.txt = txt;
				CommonM.txt.Text = "";
			}
		}

		private void cmdClose_Click(System.Object eventSender, System.EventArgs eventArgs)
		{
			// The changed flag is set before SaveSettings, which gets a null form, empty strings
			// and two true options.
			CommonM.iniChanged = true;
			Form argfrm = null; bool argbOption = false; string argsIni = ""; string argsEntireSectionToSave = ""; string argsResult = "";
			CommonM.SaveSettings(ref argfrm, ref argbOption, ref argsIni, argsEntireSectionToSave, true, true, ref argsResult);
			// The form is hidden rather than closed, so this instance and its iniRead flag stay
			// alive for the next show. Shown with ShowDialog, the dialog result ends the dialog
			// (under Mono Hide alone leaves the main window disabled).
			if (Modal) DialogResult = DialogResult.Cancel; else this.Hide();
		}

		private void cmdQuit_Click(System.Object eventSender, System.EventArgs eventArgs)
		{
			// Leaves without saving anything, unlike Close.
			if (Modal) DialogResult = DialogResult.Cancel; else this.Hide();
		}

		private void cmdSaveSettings_Click(System.Object eventSender, System.EventArgs eventArgs)
		{
			CommonM.iniChanged = true;
			Form argfrm = null; bool argbOption = false; string argsIni = ""; string argsEntireSectionToSave = ""; string argsResult = "";
			CommonM.SaveSettings(ref argfrm, ref argbOption, ref argsIni, argsEntireSectionToSave, true, true, ref argsResult);
			// Unlike Close, saving keeps the form open and reports success in the message label.
			lblMsg.Text = "Settings Saved";
		}

		[MethodImpl(MethodImplOptions.NoInlining | MethodImplOptions.NoOptimization)]
		private void frmListMappings_Load(System.Object eventSender, System.EventArgs eventArgs)
		{

			CommonM.CreateCtlCollection(this, -3);

			// The comma list becomes a zero-based array of 35 names.
			CommonM.sAR = Strings.Split("NAME,PRINTAS,ADDR1,ADDR2,ADDR3,ADDR4,ADDR5,CITY,STATE,POSTALCODE,COUNTRY,VTYPE,CONT1,CONT2,PHONE1,PHONE2,FAXNUM,EMAIL,NOTE,TAXID,LIMIT,TERMS,NOTEPAD,SALUTATION,COMPANYNAME,FIRSTNAME,MIDINIT,LASTNAME,CUSTFLD1,CUSTFLD2,CUSTFLD3,CUSTFLD4,CUSTFLD5,1099,HIDDEN", ",");
			// UBound gives the last index rather than a count, so sarCnt is 34 here.
			CommonM.sarCnt = (short)Information.UBound(CommonM.sAR);

			foreach (ComboBox CBO in cboRepVendor)
			{
				CommonM.CBO = CBO;
				CommonM.CBO.Items.Clear();
				// A blank first item lets a combo show no mapping, which shifts each name's item
				// index one above its array index, e.g. sAR[0] is item 1.
				CommonM.CBO.Items.Add("");
				for (short n = 0; n <= Information.UBound(CommonM.sAR); n++)
				{
					CommonM.CBO.Items.Add(CommonM.sAR[n]);
				}
			}
			
			lblCopyRight.Text = IIFImporterQBO.My.MyProject.Application.Info.Copyright;
			
			// Guarded by iniRead so that a later load of a hidden instance does not rebuild lists,
			// add handlers again or overwrite values with a fresh ini read.
			if (!iniRead)
			{
				PopulateListOFs();
                Form argfrmX = this; bool argbFirst = true; bool argbSecond = true; string[] argsIniArray = null;
				CommonM.ReadIni(ref argfrmX, ref argbFirst, ref argbSecond, ref argsIniArray, false);
				iniRead = true;
                Form argfrm = this; string argsProgName = "for testing"; bool argbFirstPV = true; bool argbSecondPV = false; bool argbThirdPV = false; string argsPVNotes = "internal use";
				CommonM.SetPVEnables(ref argfrm, ToolTip1, ref argsProgName, ref argbFirstPV, ref argbSecondPV, ref argbThirdPV, ref argsPVNotes);
            }

            // Outside testing mode, RemoveTabPages is called on SSTab1 with false.
            if (!CommonM.MyTesting)
			{
				CommonM.RemoveTabPages(SSTab1, false);
			}
		}

		/// <summary>
		/// Runs the same one-time setup as Load's guarded block, without filling the combos or
		/// touching tabs, so a caller can prepare the form without showing it. It always returns
		/// true.
		/// </summary>
		public bool Logical_Form_Load()
		{
			bool result = false;
			if (!iniRead)
			{
				PopulateListOFs();
                Form argfrmX = this; bool argbFirst = true; bool argbSecond = true; string[] argsIniArray = null;
                CommonM.ReadIni(ref argfrmX, ref argbFirst, ref argbSecond, ref argsIniArray, false);
				iniRead = true;
                Form argfrm = this; string argsProgName = "for testing"; bool argbFirstPV = true; bool argbSecondPV = false; bool argbThirdPV = false; string argsPVNotes = "internal use";
                CommonM.SetPVEnables(ref argfrm, ToolTip1, ref argsProgName, ref argbFirstPV, ref argbSecondPV, ref argbThirdPV, ref argsPVNotes);
            }
			result = true;
			return result;
		}

		private void frmListMappings_FormClosing(System.Object eventSender, System.Windows.Forms.FormClosingEventArgs eventArgs)
		{
			CloseReason UnloadMode = eventArgs.CloseReason;
			bool Cancel = eventArgs.Cancel;
			// The close reason is passed as a short and the cancel flag as -1 or 0, the Visual
			// Basic true and false values.
			Form argfrmReference = this; short argiKeyCode = (short) UnloadMode; short argiShift = Convert.ToInt16((Cancel)?-1:0);
			// Any nonzero value that FormQueryUnload leaves in the shift argument cancels the
			// close.
			CommonM.FormQueryUnload(ref argfrmReference, ref argiKeyCode, ref argiShift); Cancel = argiShift != 0; UnloadMode = (CloseReason)argiKeyCode;
			eventArgs.Cancel = Cancel;
		}

		private void txtRepListVendor_TextChanged(System.Object eventSender, System.EventArgs eventArgs)
		{
			short ndx = CommonM.GetIndex(RuntimeHelpers.GetObjectValue(eventSender));
			
			// Any edit in a vendor text box replaces the four header arrays with new one-element
			// arrays, dropping whatever they held.
			aIIFImporterM.ListRepVendorHeadersAR = new string[1];
			aIIFImporterM.ListRepVendorHeadersCntAR = new short[1];
			aIIFImporterM.ListRepVendorHeadersUniqueAR = new string[1];
			aIIFImporterM.ListRepVendorHeaders1stPtrAR = new short[1];
        }
	}
}
