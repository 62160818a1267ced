/*
 * Part of the main form: the designer's control properties, the building of the form's control
 * lists, the check box rules, the company list, the QuickBooks open and close menus, and starting
 * and stopping folder monitoring. DesignerExtension runs PopulateListOFs, which gathers the
 * numbered controls into lists through CommonM.MakeCtlArray and then calls AddHanders, so handlers
 * attach only once the lists exist. CommonM.MainComplete is shared state: several handlers return
 * early while it is false, and code that sets check boxes itself clears it first and restores it
 * after. Opening, closing and switching companies go through qbCommon and set the caption and
 * lblMsg to match.
 */
using Microsoft.VisualBasic;
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using Microsoft.VisualBasic.CompilerServices;
namespace IIFImporterQBO
{
	partial class frmMain : System.Windows.Forms.Form
	{
		/// <summary>
		/// Each control property wraps a backing field. The setter's Synchronized attribute takes
		/// the form instance's lock, so two threads cannot assign it at once; the getter takes no
		/// lock.
		/// </summary>
		internal virtual System.Windows.Forms.PictureBox PictureBox1 {
			get {
				return _PictureBox1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_PictureBox1 = value;
			}
		}

		internal virtual System.Windows.Forms.Label Label19 {
			get {
				return _Label19;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_Label19 = value;
			}
		}
		/// <summary>
		/// Public, unlike the internal labels next to it, so code outside the assembly can also
		/// reach this check box.
		/// </summary>
		public virtual System.Windows.Forms.CheckBox chkInventoryStartDate {
			get {
				return _chkInventoryStartDate;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_chkInventoryStartDate = value;
			}
		}
		internal virtual System.Windows.Forms.DateTimePicker dtpInventoryStart {
			get {
				return _dtpInventoryStart;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_dtpInventoryStart = value;
			}
		}
		internal virtual System.Windows.Forms.Label Label20 {
			get {
				return _Label20;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_Label20 = value;
			}
		}
		public virtual System.Windows.Forms.CheckBox chkStepThru {
			get {
				return _chkStepThru;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_chkStepThru = value;
			}
		}
		/// <summary>
		/// Subscribes CheckStateChanged on every box in the four check box lists, each box passing
		/// through the shared CommonM.CHK, which afterwards holds the last box of
		/// chkCMInvRefNoInMemo. An empty list subscribes nothing, and a second call would subscribe
		/// each handler again, so it fires twice per change.
		/// </summary>
		public void AddHanders()
		{
			foreach (System.Windows.Forms.CheckBox CHK in chkRPInvRefNoInMemo) {
				CommonM.CHK = CHK;
				CommonM.CHK.CheckStateChanged += chkRPInvRefNoInMemo_CheckStateChanged;
			}
			foreach (System.Windows.Forms.CheckBox CHK in chkBillRefNoInMemo) {
				CommonM.CHK = CHK;
				CommonM.CHK.CheckStateChanged += chkBillRefNoInMemo_CheckStateChanged;
			}
			foreach (System.Windows.Forms.CheckBox CHK in chkIgnoreColumn) {
				CommonM.CHK = CHK;
				CommonM.CHK.CheckStateChanged += chkIgnoreColumn_CheckStateChanged;
			}
			foreach (System.Windows.Forms.CheckBox CHK in chkCMInvRefNoInMemo) {
				CommonM.CHK = CHK;
				CommonM.CHK.CheckStateChanged += chkCMInvRefNoInMemo_CheckStateChanged;
			}
		}
		/// <summary>
		/// For each numbered group, the designer's _0 control and its list go to MakeCtlArray with
		/// a count: 10 group boxes, 2 boxes for each memo option, 8 for each ignore column control.
		/// The Control and object locals exist because ref arguments must match the parameter types
		/// exactly; the results are cast back and throw InvalidCastException if another type comes
		/// back.
		/// </summary>
		public void PopulateListOFs()
		{
            System.Windows.Forms.Control _fraBase_1;
            object fraBase;
			_fraBase_1 = _fraBase_0;
			fraBase = this.fraBase;
			CommonM.MakeCtlArray(ref _fraBase_1, ref fraBase, 10, this);
			this.fraBase = (List<System.Windows.Forms.GroupBox>)fraBase;
			_fraBase_0 = (System.Windows.Forms.GroupBox)_fraBase_1;
            System.Windows.Forms.Control _chkCMInvRefNoInMemo_1;
            _chkCMInvRefNoInMemo_1 = _chkCMInvRefNoInMemo_0;
			// The same object local is reused to carry each later list through MakeCtlArray.
			fraBase = this.chkCMInvRefNoInMemo;
			CommonM.MakeCtlArray(ref _chkCMInvRefNoInMemo_1, ref fraBase, 2, this);
			this.chkCMInvRefNoInMemo = (List<System.Windows.Forms.CheckBox>)fraBase;
			_chkCMInvRefNoInMemo_0 = (System.Windows.Forms.CheckBox)_chkCMInvRefNoInMemo_1;
            System.Windows.Forms.Control _chkBillRefNoInMemo_1;
            _chkBillRefNoInMemo_1 = _chkBillRefNoInMemo_0;
			fraBase = this.chkBillRefNoInMemo;
			CommonM.MakeCtlArray(ref _chkBillRefNoInMemo_1, ref fraBase, 2, this);
			this.chkBillRefNoInMemo = (List<System.Windows.Forms.CheckBox>)fraBase;
			_chkBillRefNoInMemo_0 = (System.Windows.Forms.CheckBox)_chkBillRefNoInMemo_1;
            System.Windows.Forms.Control _chkRPInvRefNoInMemo_1;
            _chkRPInvRefNoInMemo_1 = _chkRPInvRefNoInMemo_0;
			fraBase = this.chkRPInvRefNoInMemo;
			CommonM.MakeCtlArray(ref _chkRPInvRefNoInMemo_1, ref fraBase, 2, this);
			this.chkRPInvRefNoInMemo = (List<System.Windows.Forms.CheckBox>)fraBase;
			_chkRPInvRefNoInMemo_0 = (System.Windows.Forms.CheckBox)_chkRPInvRefNoInMemo_1;
            System.Windows.Forms.Control _chkIgnoreColumn_1;
            _chkIgnoreColumn_1 = _chkIgnoreColumn_0;
			fraBase = this.chkIgnoreColumn;
			CommonM.MakeCtlArray(ref _chkIgnoreColumn_1, ref fraBase, 8, this);
			this.chkIgnoreColumn = (List<System.Windows.Forms.CheckBox>)fraBase;
			_chkIgnoreColumn_0 = (System.Windows.Forms.CheckBox)_chkIgnoreColumn_1;
            System.Windows.Forms.Control _cboIgnoreColumn_1;
            _cboIgnoreColumn_1 = _cboIgnoreColumn_0;
			fraBase = this.cboIgnoreColumn;
			CommonM.MakeCtlArray(ref _cboIgnoreColumn_1, ref fraBase, 8, this);
			this.cboIgnoreColumn = (List<System.Windows.Forms.ComboBox>)fraBase;
			_cboIgnoreColumn_0 = (System.Windows.Forms.ComboBox)_cboIgnoreColumn_1;
            System.Windows.Forms.Control _cboIgnoreColumnType_1;
            _cboIgnoreColumnType_1 = _cboIgnoreColumnType_0;
			fraBase = this.cboIgnoreColumnType;
			CommonM.MakeCtlArray(ref _cboIgnoreColumnType_1, ref fraBase, 8, this);
			this.cboIgnoreColumnType = (List<System.Windows.Forms.ComboBox>)fraBase;
			_cboIgnoreColumnType_0 = (System.Windows.Forms.ComboBox)_cboIgnoreColumnType_1;
			// Runs last so the handlers attach to the lists built above.
			AddHanders();
		}
		/// <summary>
		/// Builds the control lists, then shrinks the form to the primary screen, e.g. a 1400 pixel
		/// wide form on a 1280 screen becomes 1280, while smaller sizes stay as they are. LastSize
		/// is taken after the clamp. It returns the default false on every path.
		/// </summary>
		bool DesignerExtension()
		{
            bool DesignerExtensionRet = default;
			PopulateListOFs();
			if ((Width > Screen.PrimaryScreen.Bounds.Width))
				Width = Screen.PrimaryScreen.Bounds.Width;
			if ((Height > Screen.PrimaryScreen.Bounds.Height))
				Height = Screen.PrimaryScreen.Bounds.Height;
			LastSize = Size;
			{
				List<System.Windows.Forms.GroupBox> withBlock = fraBase;
                string xo = "";
				// The reason text from MakeFrameSameAs0 is dropped.
				CommonM.MakeFrameSameAs0(withBlock, ref xo);
				return DesignerExtensionRet;
			}
		}
		/// <summary>
		/// Ignored until MainComplete, when the text is empty, or when it equals the open company
		/// under a case-sensitive compare. DoMontiorMultiCompanies itself compares ignoring case
		/// and sets the success message, so only a failure reason is shown here.
		/// </summary>
		private void cboCompanyCurr_SelectedIndexChanged(object eventSender, System.EventArgs eventArgs)
		{
			string ReasonPassbackCurr = "";
			string NewQBDName = null;
			if (!CommonM.MainComplete)
				return;
			if (Operators.CompareString(cboCompanyCurr.Text, "", false) == 0)
				return;
			NewQBDName = cboCompanyCurr.Text;
			if (Operators.CompareString(NewQBDName, qbCommon.QBCompanyName, false) == 0)
				return;
			//Multi company?
			if (!DoMontiorMultiCompanies(ref NewQBDName, ref ReasonPassbackCurr))
				lblMsg.Text = ReasonPassbackCurr;
		}
		/// <summary>
		/// Checking Add Item also forces Items First on; unchecking leaves Items First alone.
		/// </summary>
		private void chkAddItem_CheckStateChanged(System.Object eventSender, System.EventArgs eventArgs)
		{
			if ((chkAddItem.Checked == true)) {
				chkItemsFirst.Checked = true;
			}
		}
		/// <summary>
		/// Conversion mode is shown as bold 12 point on red; unchecked, the box returns to regular
		/// 8 point and borrows chkOnlineEdition's back color.
		/// </summary>
		private void chkDoingConversion_CheckStateChanged(System.Object eventSender, System.EventArgs eventArgs)
		{
			if (chkDoingConversion.Checked) {
				chkDoingConversion.Font = Microsoft.VisualBasic.Compatibility.VB6.Support.FontChangeBold(chkDoingConversion.Font, true);
				chkDoingConversion.Font = Microsoft.VisualBasic.Compatibility.VB6.Support.FontChangeSize(chkDoingConversion.Font, 12);
				chkDoingConversion.BackColor = Color.Red;
			} else {
				chkDoingConversion.Font = Microsoft.VisualBasic.Compatibility.VB6.Support.FontChangeBold(chkDoingConversion.Font, false);
				chkDoingConversion.Font = Microsoft.VisualBasic.Compatibility.VB6.Support.FontChangeSize(chkDoingConversion.Font, 8);
				chkDoingConversion.BackColor = this.chkOnlineEdition.BackColor;
			}
		}
		/// <summary>
		/// This box and chkQBCalcsTaxUse exclude each other. Unchecking the other box raises its
		/// handler, which does nothing because that box is then unchecked, so the two never loop.
		/// </summary>
		private void chkQBCalcsTax_CheckStateChanged(System.Object eventSender, System.EventArgs eventArgs)
		{
			if (chkQBCalcsTax.Checked)
				chkQBCalcsTaxUse.Checked = false;
		}
		private void chkQBCalcsTaxUse_CheckStateChanged(System.Object eventSender, System.EventArgs eventArgs)
		{
			if (chkQBCalcsTaxUse.Checked)
				chkQBCalcsTax.Checked = false;
		}
		/// <summary>
		/// Checking simulation turns on the list and add-if-error options; unchecking it does not
		/// turn them back off.
		/// </summary>
		private void chkQBIIFSimulation_CheckStateChanged(System.Object eventSender, System.EventArgs eventArgs)
		{
			if (chkQBIIFSimulation.Checked) {
				chkAddItem.Checked = true;
				chkDynaAddShipMethod.Checked = true;
				chkDynaAddAccnts.Checked = true;
				chkDoAllLists.Checked = true;
				chkDoAllTrans.Checked = true;
				chkAddParents.Checked = true;
				chkAddVendorIfError.Checked = true;
				chkDynaAddPaymentMethod.Checked = true;
				optAddCustomersIfError.Checked = true;
			}
		}
		/// <summary>
		/// Only warns and leaves the box checked. The MainComplete guard keeps the message from
		/// appearing while settings are loaded.
		/// </summary>
		private void chkrpMulti_CheckStateChanged(System.Object eventSender, System.EventArgs eventArgs)
		{
			if (!CommonM.MainComplete)
				return;
			if ((chkRPMulti.Checked == true) & (optRPApplyByAmt.Checked == false)) {
				Interaction.MsgBox(chkRPMulti.Text + " only functions with Apply by Amt\r\n" + ToolTip1.GetToolTip(chkRPMulti), MsgBoxStyle.OkOnly);
			}
		}
		private void cmdCompanyFiles_Click()
		{
			this.mnuCompanyFiles_Click(this.mnuCompanyFiles, new System.EventArgs());
		}
		private void cmdDetails_Click(Object eventSender, System.EventArgs eventArgs)
		{
			LoadImportResults();
		}
		private void mnuSeeResults_Click()
		{
			LoadImportResults();
		}
		/// <summary>
		/// Uses the default frmImportResults instance and shows it only when Logical_Form_Load
		/// returns true; the reason is dropped. An open window is brought to the front rather than
		/// shown again.
		/// </summary>
		private void LoadImportResults()
		{
			frmImportResults argfrmp = My.MyProject.Forms.frmImportResults;
            string Reason = "";
			if (argfrmp.Logical_Form_Load(ref Reason)) {
				if (My.MyProject.Forms.frmImportResults.Visible) {
					My.MyProject.Forms.frmImportResults.BringToFront();
				} else {
					My.MyProject.Forms.frmImportResults.Show();
				}
			}
		}
		/// <summary>
		/// Only sets aIIFImporterM.bStop after a Yes; the run stops wherever that flag is read.
		/// </summary>
		private void cmdStop_Click(System.Object eventSender, System.EventArgs eventArgs)
		{
			CommonM.retB = (int)Interaction.MsgBox("Confirm Stop", MsgBoxStyle.YesNo);
			if (CommonM.retB == (int)MsgBoxResult.No)
				return;
			aIIFImporterM.bStop = true;
		}
		/// <summary>
		/// ProgressPercentage is divided by 100 because the "%" format multiplies by 100, e.g. 45
		/// becomes 0.45 and shows as "45.00%". Refresh repaints the label at once.
		/// </summary>
		private void client_DownloadProgressChanged(object eventSender, System.Net.DownloadProgressChangedEventArgs e)
		{
			CommonM.D = (double)e.BytesReceived / (double)e.TotalBytesToReceive;
			lblMsg.Text = "Downloading Progress " + Strings.Format((e.ProgressPercentage / 100.0), "00.00%");
			lblMsg.Refresh();
		}

		public string[] GetValueNames()
		{
            string[] GetValueNamesRet = default;
			return GetValueNamesRet;
		}



		public void DeleteAsync(List<Intuit.Ipp.Data.IEntity> xxx)
		{
		}

		//Tests that a detailed Txn with user defined Tax and user defind tax nos can be created ,does not output results to screen
		private bool TestCreateInvoiceWithTaxUSWorks([Optional, DefaultParameterValue(null)] string[] pCFAR, [Optional, DefaultParameterValue("")] ref string pOutReason)
		{
            bool TestCreateInvoiceWithTaxUSWorksRet = default;
			bool B = false;
			string AcctC = default;
			object AcctB = null;
			// Fixed test values: the customer name, item "0", a reference number and an empty line
			// list.
			aIIFImporterM.TheName = "Sample, Pat";
			qbCommon.Item = "0";
			string AcctA_r = default;

            string cost = "100";
			string qty = "1";
			qbCommon.DoingTrns = "INVOICE";
			aIIFImporterM.TheRefNo = "99999";
			qbCommon.IPPLineAR = null;

			QBOAPIV3VS2010.QBCommonCL withBlock = qbCommon.aQBCom;
			ref string argLCompanyName = ref aIIFImporterM.TheName;
			string AcctD = default, AcctA;
			string AcctB_r = "";
			string[] ErrorsAR = null;
			// InvoiceAddSub builds the header into qbCommon.InvoiceAdd; a line is added only when
			// it succeeds, otherwise the method returns false.
			if (withBlock.InvoiceAddSub(ref argLCompanyName, "09/30/2014", "", "", "", ref AcctB_r, "", "", "", "", "", "", "", "", "", aIIFImporterM.TheRefNo, false, false, false, "", "", null, null, ref qbCommon.InvoiceAdd, true, false, "", "", "", "", "Tax", "Tax", "", decimal.Zero, true, "", false, ref ErrorsAR, false, null, true, "", "", "", ref pOutReason)) {
                AcctA = "Tax";
				QBOAPIV3VS2010.QBCommonCL withBlock1 = qbCommon.aQBCom;
				ref string argLCompanyName1 = ref aIIFImporterM.TheName;
				ref List<Intuit.Ipp.Data.Line> argobjRefL = ref qbCommon.IPPLineAR;
				AcctB_r = "";
				string TaxCodeRef = "";
				string TxnRef = "";
				bool TxnFlag = false;
				B = withBlock1.InvoiceLineAddSub(ref argLCompanyName1, ref argobjRefL, aIIFImporterM.TheDate, "", "", "", qbCommon.Item, true, qty, cost, AcctA_r, qbCommon.Desc, "", true, "", "", "", "", "", "", "", AcctC, false, "", qbCommon.Memo, ref AcctB_r, false, aIIFImporterM.TheRefNo, null, ref AcctB, AcctA, ref TaxCodeRef, "", false, false, AcctD, "", ref TxnRef, ref TxnFlag, false, null, ref pOutReason);
				TestCreateInvoiceWithTaxUSWorksRet = B;
				if (B) {
					// After the line is added, the tax detail is set by hand: code ref value "3",
					// name "Tax6" and a total tax of 6. TotalTaxSpecified must be true or the
					// serializer leaves TotalTax out.
					qbCommon.InvoiceAdd.TxnTaxDetail.TxnTaxCodeRef.Value = Conversions.ToString(3);
					qbCommon.InvoiceAdd.TxnTaxDetail.TxnTaxCodeRef.name = "Tax6";
					qbCommon.InvoiceAdd.TxnTaxDetail.TotalTax = Conversions.ToDecimal("6");
					qbCommon.InvoiceAdd.TxnTaxDetail.TotalTaxSpecified = true;
					string LMsg = "Test Sub";
					bool LAdd = true;
					object retc = System.Runtime.CompilerServices.RuntimeHelpers.GetObjectValue(null);
					object ResponseSet = System.Runtime.CompilerServices.RuntimeHelpers.GetObjectValue(qbCommon.ResponseMsgSet);
					bool U = true;
					bool V = false;
					ref Microsoft.VisualBasic.Collection argRLC = ref qbCommon.OrLineCollection;
					bool TL = false;
					bool RCAN = false;
					bool RDel = false;
					TxnRef = "";
					ref string argTxnId = ref qbCommon.TxnId;
					TaxCodeRef = "";
					bool W = false;
					string AName = "";
					AcctB = null;
					// The request's result replaces the line result as the return value.
					TestCreateInvoiceWithTaxUSWorksRet = qbCommon.qbDoRequest(LMsg, LAdd, retc, ResponseSet, U, V, ref argRLC, TL, RCAN, RDel, ref TxnRef, ref argTxnId, ref TaxCodeRef, W, AName, ref AcctB, ref pOutReason);
				}
			}
			// The line list is cleared on every exit, so the next invoice does not start with the
			// test line.
			qbCommon.IPPLineAR = null;
			return TestCreateInvoiceWithTaxUSWorksRet;
		}

		/// <summary>
		/// Stops in an attached debugger, then reads the customer and department terminology
		/// preferences into locals.
		/// </summary>
		private void cmdTest_Click(System.Object eventSender, System.EventArgs eventArgs)
		{
			Debugger.Break();
			string CustomerTerminology = QBOAPIV3VS2010.QBAPIV3Cl.ThePreferences.AccountingInfoPrefs.CustomerTerminology;
			string DepartmentTerminology = QBOAPIV3VS2010.QBAPIV3Cl.ThePreferences.AccountingInfoPrefs.DepartmentTerminology;
		}

        /// <summary>
        /// Splits the company file path at backslashes: "C:\Books\Co.qbw" gives parts C:, Books,
        /// Co.qbw and an upper bound of 2, so txtQBFn gets "Co.qbw"; the last part is blanked and
        /// the join gives "C:\Books\" with a trailing backslash. A path with no backslash has upper
        /// bound 0 and leaves both boxes unchanged.
        /// </summary>
        private void cmdUserQBCurr_Click(System.Object eventSender, System.EventArgs eventArgs)
		{
			if (qbCommon.QBOpened & (Operators.CompareString(qbCommon.QBCompanyName, "", false) != 0) & (Operators.CompareString(qbCommon.QBCompanyFileNameCurr, "", false) != 0)) {
				CommonM.sAR = Strings.Split(qbCommon.QBCompanyFileNameCurr, "\\", -1, CompareMethod.Binary);
				CommonM.sarCnt = Conversions.ToShort(Information.UBound(CommonM.sAR, 1));
				if (CommonM.sarCnt > 0) {
					txtQBFn.Text = CommonM.sAR[CommonM.sarCnt];
					CommonM.sAR[CommonM.sarCnt] = "";
					txtQBPth.Text = Strings.Join(CommonM.sAR, "\\");
				}
			} else {
				Interaction.MsgBox("QuickBooks File Name not available", MsgBoxStyle.OkOnly);
			}
		}
		/// <summary>
		/// Both this and FormClosed call CloseEnd.
		/// </summary>
		private void Form_Terminate_Renamed()
		{
			CommonM.CloseEnd();
		}
		private void frmMain_FormClosed(System.Object eventSender, System.Windows.Forms.FormClosedEventArgs eventArgs)
		{
			CommonM.CloseEnd();
		}

        /// <summary>
        /// Runs only when thisPV is at least 9 and the online edition is in use; QBOEAddCompany
        /// writes its own messages to lblMsg, so the report is dropped.
        /// </summary>
        public void mnuAddQBCompany_Click(System.Object eventSender, System.EventArgs eventArgs)
		{
			if (CommonM.thisPV < 9)
				return;

			if (qbCommon.DoingQBOE) {
                string Report = "";
				QBOEAddCompany(ref Report);
			}
		}
		public void mnuCacheControl_Click(System.Object eventSender, System.EventArgs eventArgs)
		{
		}

		public void mnuCheckForUpdate_Click(System.Object eventSender, System.EventArgs eventArgs)
		{
			My.MyProject.Forms.frmProductUpdate.mnuCheckForUpdate_Click();
		}
		/// <summary>
		/// Logical_Form_Load runs before Show so the form is filled before it appears.
		/// </summary>
		public void mnuInternalSettings_Click(System.Object eventSender, System.EventArgs eventArgs)
		{
			My.MyProject.Forms.frmInternal.Logical_Form_Load();
			My.MyProject.Forms.frmInternal.Show();
		}
		public void mnuFolderMonitorStart_Click(System.Object eventSender, System.EventArgs eventArgs)
		{
            string Reason = "";
			DoStartFolderMonitoring(ref Reason);
		}
		/// <summary>
		/// The seconds box picks the mode: any other non-empty text starts Timer1, "0" turns on the
		/// folder watcher instead, and empty text sends the user to tab 6. Declining activation
		/// returns false before the final check; every other path returns true, even when nothing
		/// was started, and pOutReason is not set.
		/// </summary>
		private bool DoStartFolderMonitoring([Optional, DefaultParameterValue("")] ref string pOutReason)
		{
            bool DoStartFolderMonitoringRet = default;
			if (Timer1.Enabled) {
				lblMsg.Text = ("Folder Monitoring already set to " + txtFolderMonitoringSecs.Text + " secs ");
			} else {
				if (!chkFolderMonitoringActive.Checked) {
					CommonM.retB = (int)Interaction.MsgBox("Folder Monitoring not set to active, Activate Now?", MsgBoxStyle.YesNo);
					if (CommonM.retB != (int)MsgBoxResult.Yes)
						return DoStartFolderMonitoringRet;
					// MainComplete is cleared while the box is set in code, so handlers that test
					// it, as several here do, ignore the change.
					CommonM.MainComplete = false;
					chkFolderMonitoringActive.Checked = true;
					CommonM.MainComplete = true;
				}
				if ((Operators.CompareString(txtFolderMonitoringSecs.Text, "", false) != 0) && (Operators.CompareString(txtFolderMonitoringSecs.Text, "0", false) != 0)) {
					//sec to milli
					aIIFImporterM.TimerRunningLng = (int)Math.Round(Conversion.Val(txtFolderMonitoringSecs.Text) * 1000);
					CommonM.retB = (int)Interaction.MsgBox("Start a cycle now?", MsgBoxStyle.YesNo);
					if (CommonM.retB == (int)MsgBoxResult.Yes) {
						// Answering Yes replaces the interval with 1 before the timer is enabled.
						aIIFImporterM.TimerRunningLng = 1;
					}
					Timer1.Enabled = true;
					lblMsg.Text = ("Time cycle set to " + txtFolderMonitoringSecs.Text + " secs ");
					short SLevel = 5;
					bool BReturnNeeded = false;
					bool BDoAsync = true;
					bool BDoEvents = true;
					string TEMPVB = lblMsg.Text;
					CommonM.fnDebug(ref TEMPVB, ref SLevel, ref BReturnNeeded, ref BDoAsync, ref BDoEvents);
					lblMsg.Text = TEMPVB;
					mnuFolderMonitorStart.Enabled = false;
					mnuFolderMonitorStop.Enabled = !mnuFolderMonitorStart.Enabled;
				} else {
					if (Operators.CompareString(txtFolderMonitoringSecs.Text, "0", false) == 0) {
						// The watcher uses the IIF folder and txtPattern, or "*.iif" when the
						// pattern is empty, and writes that default back to the box.
						FSW.Path = filIIF.Path;
						if (Operators.CompareString(txtPattern.Text, "", false) != 0) {
							FSW.Filter = txtPattern.Text;
						} else {
							FSW.Filter = "*.iif";
							txtPattern.Text = FSW.Filter;
						}
						FSW.EnableRaisingEvents = true;
						lblMsg.Text = "Instanst Monitoring on for folder " + FSW.Path;
					} else {
						lblMsg.Text = ("Time cycle is not set ");
						Interaction.MsgBox(lblMsg.Text, MsgBoxStyle.OkOnly);
						SSTab1.TabPages[6].Visible = true;
						SSTab1.SelectedIndex = 6;
						txtFolderMonitoringSecs.Focus();
					}
				}
			}

			CommonM.MainComplete = false;
			// The active box is synced to whether the timer or the watcher is now running.
			if (Timer1.Enabled == true || FSW.EnableRaisingEvents) {
				chkFolderMonitoringActive.Checked = true;
			} else {
				chkFolderMonitoringActive.Checked = false;
			}
			CommonM.MainComplete = true;
			DoStartFolderMonitoringRet = true;
			{
				string argDebugLine = "Do Start Folder Monitoring Exit " + Conversions.ToString(DoStartFolderMonitoringRet) + " " + pOutReason;
                short argLevel = 5;
				bool argReturnNeeded = false;
				bool argDoAsync = true;
				bool argDoEvents = true;
				CommonM.fnDebug(ref argDebugLine, ref argLevel, ref argReturnNeeded, ref argDoAsync, ref argDoEvents);
				return DoStartFolderMonitoringRet;
			}
		}
		public void mnuFolderMonitorStop_Click(System.Object eventSender, System.EventArgs eventArgs)
		{
            string Reason = "";
			DoFolderMontitorStop(ref Reason);
		}
		/// <summary>
		/// The watcher is always turned off and the timer stopped if running, and the menus are
		/// swapped back. The active box is synced only when the seconds box is not "0"; with "0" it
		/// keeps its state. lblMsg ends as fnDebug leaves the line.
		/// </summary>
		private bool DoFolderMontitorStop([Optional, DefaultParameterValue("")] ref string pOutReason)
		{
            bool DoFolderMontitorStopRet = default;
			FSW.EnableRaisingEvents = false;
			if (!Timer1.Enabled) {
				lblMsg.Text = "Folder Monitoring already stopped";
			} else {
				Timer1.Enabled = false;
				lblMsg.Text = ("Folder Monitoring Timer Stopped ");
			}
			mnuFolderMonitorStart.Enabled = true;
			mnuFolderMonitorStop.Enabled = !mnuFolderMonitorStart.Enabled;
			//not now running and not instant monitoring
			if (Operators.CompareString(txtFolderMonitoringSecs.Text, "0", false) != 0) {
				CommonM.MainComplete = false;
				if (Timer1.Enabled == true) {
					chkFolderMonitoringActive.Checked = true;
				} else {
					chkFolderMonitoringActive.Checked = false;
				}
				CommonM.MainComplete = true;
			}
			DoFolderMontitorStopRet = true;
            short Slevel = 5;
			string argDebugLine = lblMsg.Text;
			bool argReturnNeeded = false;
			bool argDoAsync = true;
			bool argDoEvents = true;
			CommonM.fnDebug(ref argDebugLine, ref Slevel, ref argReturnNeeded, ref argDoAsync, ref argDoEvents);
			lblMsg.Text = argDebugLine;
			return DoFolderMontitorStopRet;
		}

		/// <summary>
		/// Resets the caption, then, when the stored profile has a nonzero realmId, offers to
		/// disconnect through the connect form and reports whether the realm is still set
		/// afterwards. Controls are disabled while closing and enabled again at the end on every
		/// path.
		/// </summary>
		public void mnuCloseQB_Click(System.Object eventSender, System.EventArgs eventArgs)
		{
			string Reason = "";
			bool bEnable;
			if (qbCommon.QBOpened) {
			} else {
				lblMsg.Text = "QuickBooks Already Closed";
			}
			Text = aIIFImporterM.OrigCaption + " " + PVLevelName() + " Edition ";
			if (qbCommon._ippRealmOAuthProfile != null) {
				if ((qbCommon._ippRealmOAuthProfile.realmId != null) && (Conversions.ToDouble(qbCommon._ippRealmOAuthProfile.realmId) != 0)) {
					CommonM.retB = (int)Interaction.MsgBox("Disconnect from " + CommonM.AccntAP + " also?\r\nRequires re-connection/re-authorization either from the File, Open/Connect QuickBooks menu,\r\nor the QuickBooks Connect screen when the program is started. ", MsgBoxStyle.YesNo);
					if (CommonM.retB == (int)MsgBoxResult.Yes) {
						aIIFImporterM.FormQBConnectDist.Logical_Form_Load(false, false, true, ref Reason);
						if ((qbCommon._ippRealmOAuthProfile != null) && (qbCommon._ippRealmOAuthProfile.realmId != null) && (Conversions.ToDouble(qbCommon._ippRealmOAuthProfile.realmId) != 0)) {
							lblMsg.Text = "Still Connected ";
						} else {
							lblMsg.Text += "Disconnected ";
						}
						bEnable = false;
						SetCtls(ref bEnable);
						qbCommon.QBClose(false);
						lblMsg.Text += " QuickBooks Closed ";
						Text = aIIFImporterM.OrigCaption + " " + PVLevelName() + " Edition ";
					}
				}
			}
			if (qbCommon.QBOpened)
				qbCommon.QBClose(false);
			bEnable = true;
			SetCtls(ref bEnable);
        }

		/// <summary>
		/// The mappings form opens modally only when its load succeeds.
		/// </summary>
		public void mnuListMappings_Click(System.Object eventSender, System.EventArgs eventArgs)
		{
			if (My.MyProject.Forms.frmListMappings.Logical_Form_Load()) {
				My.MyProject.Forms.frmListMappings.ShowDialog();
			}
		}
        /// <summary>
        /// Controls are disabled while opening, the connect screen is offered first, and the
        /// controls are enabled again whether or not QBOpen succeeds.
        /// </summary>
        public void mnuOpenQB_Click(System.Object eventSender, System.EventArgs eventArgs)
		{
            string Reason = "";
			bool bEnable;

			if (!qbCommon.QBOpened) {
				bEnable = false;
				SetCtls(ref bEnable);
				lblMsg.Text = "Opening " + CommonM.AccntAP;
				lblMsg.Refresh();
				CommonM.retB = (int)Interaction.MsgBox("Show the " + CommonM.AccntAP + " Connect screen?", MsgBoxStyle.YesNo);
				if (CommonM.retB == (int)MsgBoxResult.Yes) {
					My.MyProject.Forms.frmQBConnectDist.ShowDialog();
				}
				string QBFileName = "";
                bool bForceNewCompanyInstance = true;
				bool bOption = false;
				string sOption = "";
				bool bOption2 = false;
				string sOption2 = "";
				if (qbCommon.QBOpen(QBFileName, ref Reason, ref bForceNewCompanyInstance, ref bOption, ref sOption, ref bOption2, true, ref sOption2)) {
					lblMsg.Text = "QuickBooks Opened " + qbCommon.QBCompanyName;
				} else {
					lblMsg.Text = "Could not open QuickBooks";
				}
			} else {
				lblMsg.Text = "QuickBooks Already opened " + qbCommon.QBCompanyName;
			}
			// thisPV is clamped so it can index pvLevelsAR, e.g. -1 becomes 0.
			if (CommonM.thisPV < 0)
				CommonM.thisPV = 0;
			Text = aIIFImporterM.OrigCaption + " " + CommonM.pvLevelsAR[CommonM.thisPV] + " Edition " + qbCommon.QBCompanyName;
			bEnable = true;
			SetCtls(ref bEnable);
		}


		public void mnuRegister_Click(System.Object eventSender, System.EventArgs eventArgs)
		{
			My.MyProject.Forms.frmRegister.ShowDialog();
		}

		/// <summary>
		/// Both this and the selection handler call CheckCountryChange once MainComplete is set;
		/// picking from the list can raise both events, so it may run twice for one change.
		/// </summary>
		private void cboQBCountry_TextChanged(System.Object eventSender, System.EventArgs eventArgs)
		{
			if (!CommonM.MainComplete)
				return;
			CheckCountryChange();
		}
		private void cboQBCountry_SelectedIndexChanged(System.Object eventSender, System.EventArgs eventArgs)
		{
			if (!CommonM.MainComplete)
				return;
			CheckCountryChange();
		}
	}
}
