/*
 * Shows a window of internal and test options, and loads and saves their checkbox, radio button
 * and text box values through CommonM's ini routines. The first Load, or a call to
 * Logical_Form_Load that does not show the window, builds CommonM's control collection, groups the
 * two chkBPAutoLUAlpha boxes into a list with a shared handler, and reads the ini into the
 * controls; iniRead limits this to once per instance. The Save and Close Save Settings buttons
 * call CommonM.SaveSettings with the same arguments, and the Return button just hides the window.
 * Closing passes through CommonM.FormQueryUnload, which can cancel it, and Dispose runs a one-time
 * terminate step that hides the form.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using Microsoft.VisualBasic.CompilerServices;
namespace IIFImporterQBO
{
    /// <summary>
    /// A WinForms form whose controls sit on three tab pages, each exposed as a virtual property;
    /// the cmdQuit, cmdSaveSettings and cmdEnd setters also attach Click handlers, so those
    /// handlers are wired by InitializeComponent's assignments.
    /// </summary>
    [DesignerGenerated()]
    internal class frmInternal : System.Windows.Forms.Form
    {
        /// <summary>
        /// Becomes true after the first ini read. Both load paths check it so the read and the
        /// handler wiring happen once per instance.
        /// </summary>
        private bool iniRead;
        /// <summary>
        /// Starts as null and is filled by PopulateListOFs. Index 0 is _chkBPAutoLUAlpha_0 (alpha
        /// lookup) and index 1 is _chkBPAutoLUAlpha_1 (lookup by date).
        /// </summary>
        public List<CheckBox> chkBPAutoLUAlpha;
        /// <summary>
        /// False until the first Dispose(true) sets it; nothing in this class resets it.
        /// </summary>
        private bool m_vb6FormDefInstance;

        /// <summary>
        /// The Load and FormClosing subscriptions come first, then InitializeComponent creates
        /// every control and, through the property setters, attaches the three button Click
        /// handlers.
        /// </summary>
        [DebuggerNonUserCode()]
        public frmInternal()
        {
            FormClosing += frmInternal_FormClosing;
            Load += frmInternal_Load;
            // Must finish before the form is shown, because frmInternal_Load and PopulateListOFs
            // use controls that are null until this call has assigned them.
            InitializeComponent();
        }

        //Form overrides dispose to clean up the component list.
        [DebuggerNonUserCode()]
        protected override void Dispose(bool Disposing)
        {
            // With Disposing false, which is the finalizer path, neither the terminate step nor
            // components is touched.
            if (Disposing)
            {
                // The flag makes the terminate step run at most once, even if Dispose(true) is
                // called again.
                if (!m_vb6FormDefInstance)
                {
                    // Form_Terminate_Renamed calls Hide, so the form is hidden before its
                    // components container is disposed.
                    Form_Terminate_Renamed();
                    m_vb6FormDefInstance = true;
                }
                // ToolTip1 and Timer1 were created with components as their container, so
                // disposing the container disposes them as well.
                if (components != null)
                {
                    components.Dispose();
                }
            }
            // The base call runs whether Disposing is true or false.
            base.Dispose(Disposing);
        }

        //Required by the Windows Form Designer

        private System.ComponentModel.IContainer components;
        /// <summary>
        /// Created inside components; InitializeComponent uses it to attach hint text such as "(For
        /// Testing Only)" to many of the controls.
        /// </summary>
        public ToolTip ToolTip1;
        private Button _cmdQuit;

        /// <summary>
        /// Like every control property in this class, the setter is marked Synchronized, so it
        /// locks on the form instance while it runs.
        /// </summary>
        public virtual Button cmdQuit
        {
            get { return _cmdQuit; }
            // Whenever the designer or other code replaces the button, the setter moves the Click
            // handler from the old button to the new one. Assigning null just detaches the
            // handler.
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                // A delegate made from the same method on the same instance compares equal to the
                // one added earlier, so the removal below detaches the handler that a previous set
                // attached.
                EventHandler eventHandler = cmdQuit_Click;
                if (_cmdQuit != null)
                {
                    _cmdQuit.Click -= eventHandler;
                }

                _cmdQuit = value;
                if (_cmdQuit != null)
                {
                    _cmdQuit.Click += eventHandler;
                }
            }
        }

        private Button _cmdSaveSettings;

        public virtual Button cmdSaveSettings
        {
            get { return _cmdSaveSettings; }
            // Same handler move as cmdQuit, for the Save button's Click.
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler eventHandler = cmdSaveSettings_Click;
                if (_cmdSaveSettings != null)
                {
                    _cmdSaveSettings.Click -= eventHandler;
                }

                _cmdSaveSettings = value;
                if (_cmdSaveSettings != null)
                {
                    _cmdSaveSettings.Click += eventHandler;
                }
            }
        }

        private Button _cmdEnd;

        /// <summary>
        /// cmdEnd is labelled "Close Save Settings"; its Click runs cmdClose_Click.
        /// </summary>
        public virtual Button cmdEnd
        {
            get { return _cmdEnd; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _cmdEnd = value;
                if (_cmdEnd != null)
                {
                    // The lambda drops sender and event arguments because cmdClose_Click takes no
                    // parameters.
                    _cmdEnd.Click += (sender, e) => cmdClose_Click();
                }
            }
        }

        private CheckBox _chkInuitAsked;

        public virtual CheckBox chkInuitAsked
        {
            get { return _chkInuitAsked; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _chkInuitAsked = value;
            }
        }

        /// <summary>
        /// Starts checked, and it is the only checkbox in _fraBase_0 that InitializeComponent gives
        /// no Tag.
        /// </summary>
        private CheckBox _chkClearFlagIgnore;

        public virtual CheckBox chkClearFlagIgnore
        {
            get { return _chkClearFlagIgnore; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _chkClearFlagIgnore = value;
            }
        }

        /// <summary>
        /// One of three radio buttons in fraTransIDTypes, a group InitializeComponent hides;
        /// optTrnsNumeric is the one that starts checked.
        /// </summary>
        private RadioButton _optTrnsBoth;

        public virtual RadioButton optTrnsBoth
        {
            get { return _optTrnsBoth; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _optTrnsBoth = value;
            }
        }

        private RadioButton _optTrnsAlpha;

        public virtual RadioButton optTrnsAlpha
        {
            get { return _optTrnsAlpha; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _optTrnsAlpha = value;
            }
        }

        private RadioButton _optTrnsNumeric;

        public virtual RadioButton optTrnsNumeric
        {
            get { return _optTrnsNumeric; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _optTrnsNumeric = value;
            }
        }

        private GroupBox _fraTransIDTypes;

        public virtual GroupBox fraTransIDTypes
        {
            get { return _fraTransIDTypes; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _fraTransIDTypes = value;
            }
        }

        /// <summary>
        /// This and the other vendor credit and bill buttons carry a "(For Testing Only)" tooltip
        /// and sit on Tab 0.
        /// </summary>
        private Button _cmdVendorCreditLoadFile;

        public virtual Button cmdVendorCreditLoadFile
        {
            get { return _cmdVendorCreditLoadFile; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _cmdVendorCreditLoadFile = value;
            }
        }

        private Button _cmdVendorCreditBuild;

        public virtual Button cmdVendorCreditBuild
        {
            get { return _cmdVendorCreditBuild; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _cmdVendorCreditBuild = value;
            }
        }

        private Button _cmdBillBuild;

        public virtual Button cmdBillBuild
        {
            get { return _cmdBillBuild; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _cmdBillBuild = value;
            }
        }

        private Button _cmdBillLoadFile;

        public virtual Button cmdBillLoadFile
        {
            get { return _cmdBillLoadFile; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _cmdBillLoadFile = value;
            }
        }

        private Button _cmdFixDueDate;

        public virtual Button cmdFixDueDate
        {
            get { return _cmdFixDueDate; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _cmdFixDueDate = value;
            }
        }

        private Button _cmdTest;

        public virtual Button cmdTest
        {
            get { return _cmdTest; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _cmdTest = value;
            }
        }

        /// <summary>
        /// A hidden combo box with Sorted set and the starting text "Combo1".
        /// </summary>
        private ComboBox _cboSort;

        public virtual ComboBox cboSort
        {
            get { return _cboSort; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _cboSort = value;
            }
        }

        /// <summary>
        /// InitializeComponent places it in components with an Interval of 1000 milliseconds.
        /// </summary>
        private Timer _Timer1;

        public virtual Timer Timer1
        {
            get { return _Timer1; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _Timer1 = value;
            }
        }

        /// <summary>
        /// A VB6-compatibility FileListBox from Microsoft.VisualBasic.Compatibility;
        /// InitializeComponent sets its Pattern to "*.*".
        /// </summary>
        private Microsoft.VisualBasic.Compatibility.VB6.FileListBox _filFind;

        public virtual Microsoft.VisualBasic.Compatibility.VB6.FileListBox filFind
        {
            get { return _filFind; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _filFind = value;
            }
        }

        private CheckBox _chkSysFileObjDontNew;

        public virtual CheckBox chkSysFileObjDontNew
        {
            get { return _chkSysFileObjDontNew; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _chkSysFileObjDontNew = value;
            }
        }

        /// <summary>
        /// The group that fills Tab 0, holding the test buttons, cboSort, filFind, fraTransIDTypes
        /// and four checkboxes.
        /// </summary>
        private GroupBox __fraBase_0;

        public virtual GroupBox _fraBase_0
        {
            get { return __fraBase_0; }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                __fraBase_0 = value;
            }
        }

        private TabPage __SSTab1_TabPage0;

        public virtual TabPage _SSTab1_TabPage0
        {
            get { return __SSTab1_TabPage0; }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                __SSTab1_TabPage0 = value;
            }
        }

        /// <summary>
        /// Starts checked in InitializeComponent; the saved ini value, if any, is applied later by
        /// ReadIni on first load.
        /// </summary>
        private CheckBox _chkDynamicDLM;

        public virtual CheckBox chkDynamicDLM
        {
            get { return _chkDynamicDLM; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _chkDynamicDLM = value;
            }
        }

        /// <summary>
        /// Starts checked and hidden, placed directly in _fraBase_1 rather than inside a group.
        /// </summary>
        private CheckBox _chkRPAutoLUAlpha;

        public virtual CheckBox chkRPAutoLUAlpha
        {
            get { return _chkRPAutoLUAlpha; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _chkRPAutoLUAlpha = value;
            }
        }

        private CheckBox _chkRPAAifErr;

        public virtual CheckBox chkRPAAifErr
        {
            get { return _chkRPAAifErr; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _chkRPAAifErr = value;
            }
        }

        /// <summary>
        /// One of three radio buttons in the hidden Frame1; optCustLookUP is the one that starts
        /// checked.
        /// </summary>
        private RadioButton _optDoAutoApply;

        public virtual RadioButton optDoAutoApply
        {
            get { return _optDoAutoApply; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _optDoAutoApply = value;
            }
        }

        private RadioButton _optCustLookUP;

        public virtual RadioButton optCustLookUP
        {
            get { return _optCustLookUP; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _optCustLookUP = value;
            }
        }

        private RadioButton _optAlphaLookUp;

        public virtual RadioButton optAlphaLookUp
        {
            get { return _optAlphaLookUp; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _optAlphaLookUp = value;
            }
        }

        private GroupBox _Frame1;

        public virtual GroupBox Frame1
        {
            get { return _Frame1; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _Frame1 = value;
            }
        }

        /// <summary>
        /// Starts checked, paired with optBPUseRefNo in Frame11; Logical_Form_Load copies its
        /// Checked value into CommonM.B after the ini is read.
        /// </summary>
        private RadioButton _optVendLookUP;

        public virtual RadioButton optVendLookUP
        {
            get { return _optVendLookUP; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _optVendLookUP = value;
            }
        }

        private RadioButton _optBPUseRefNo;

        public virtual RadioButton optBPUseRefNo
        {
            get { return _optBPUseRefNo; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _optBPUseRefNo = value;
            }
        }

        private GroupBox _Frame11;

        public virtual GroupBox Frame11
        {
            get { return _Frame11; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _Frame11 = value;
            }
        }

        private CheckBox _chkBPMakeJEforUnApplied;

        public virtual CheckBox chkBPMakeJEforUnApplied
        {
            get { return _chkBPMakeJEforUnApplied; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _chkBPMakeJEforUnApplied = value;
            }
        }

        /// <summary>
        /// Box index 1 of the chkBPAutoLUAlpha list. Both boxes start Checked in
        /// InitializeComponent, before AddHandlers attaches the pairing handler, so both can stay
        /// checked until ReadIni or a click changes one.
        /// </summary>
        private CheckBox __chkBPAutoLUAlpha_1;

        public virtual CheckBox _chkBPAutoLUAlpha_1
        {
            get { return __chkBPAutoLUAlpha_1; }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                __chkBPAutoLUAlpha_1 = value;
            }
        }

        private CheckBox __chkBPAutoLUAlpha_0;

        public virtual CheckBox _chkBPAutoLUAlpha_0
        {
            get { return __chkBPAutoLUAlpha_0; }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                __chkBPAutoLUAlpha_0 = value;
            }
        }

        private CheckBox _chkBPNegPayWriteAndIgnore;

        public virtual CheckBox chkBPNegPayWriteAndIgnore
        {
            get { return _chkBPNegPayWriteAndIgnore; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _chkBPNegPayWriteAndIgnore = value;
            }
        }

        /// <summary>
        /// A hidden group on Tab 1 holding the journal-entry box, the two chkBPAutoLUAlpha boxes
        /// and the negative-payment box.
        /// </summary>
        private GroupBox _fraBPApply;

        public virtual GroupBox fraBPApply
        {
            get { return _fraBPApply; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _fraBPApply = value;
            }
        }

        private CheckBox _chkTaxesUseOldLine;

        public virtual CheckBox chkTaxesUseOldLine
        {
            get { return _chkTaxesUseOldLine; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _chkTaxesUseOldLine = value;
            }
        }

        /// <summary>
        /// InitializeComponent hides this box, so its value comes only from the ini or from code.
        /// </summary>
        private CheckBox _chkDontAskAgainAccountQueryWarning;

        public virtual CheckBox chkDontAskAgainAccountQueryWarning
        {
            get { return _chkDontAskAgainAccountQueryWarning; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _chkDontAskAgainAccountQueryWarning = value;
            }
        }

        private CheckBox _chkDontUseIncludedElements;

        public virtual CheckBox chkDontUseIncludedElements
        {
            get { return _chkDontUseIncludedElements; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _chkDontUseIncludedElements = value;
            }
        }

        /// <summary>
        /// Starts checked, like chkDynamicNdxARs and chkDynamicDLM on the same tab.
        /// </summary>
        private CheckBox _chkDontUseParseCSV;

        public virtual CheckBox chkDontUseParseCSV
        {
            get { return _chkDontUseParseCSV; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _chkDontUseParseCSV = value;
            }
        }

        private CheckBox _chkDynamicNdxARs;

        public virtual CheckBox chkDynamicNdxARs
        {
            get { return _chkDynamicNdxARs; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _chkDynamicNdxARs = value;
            }
        }

        private CheckBox _chkIgnoreNoMatchInvoiceBill;

        public virtual CheckBox chkIgnoreNoMatchInvoiceBill
        {
            get { return _chkIgnoreNoMatchInvoiceBill; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _chkIgnoreNoMatchInvoiceBill = value;
            }
        }

        private CheckBox _chkTryOtherSPLsIf;

        public virtual CheckBox chkTryOtherSPLsIf
        {
            get { return _chkTryOtherSPLsIf; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _chkTryOtherSPLsIf = value;
            }
        }

        private CheckBox _chkDisplayInQB;

        public virtual CheckBox chkDisplayInQB
        {
            get { return _chkDisplayInQB; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _chkDisplayInQB = value;
            }
        }

        private GroupBox __fraBase_1;

        public virtual GroupBox _fraBase_1
        {
            get { return __fraBase_1; }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                __fraBase_1 = value;
            }
        }

        private TabPage __SSTab1_TabPage1;

        public virtual TabPage _SSTab1_TabPage1
        {
            get { return __SSTab1_TabPage1; }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                __SSTab1_TabPage1 = value;
            }
        }

        private GroupBox __fraBase_2;

        public virtual GroupBox _fraBase_2
        {
            get { return __fraBase_2; }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                __fraBase_2 = value;
            }
        }

        private TabPage __SSTab1_TabPage2;

        public virtual TabPage _SSTab1_TabPage2
        {
            get { return __SSTab1_TabPage2; }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                __SSTab1_TabPage2 = value;
            }
        }

        /// <summary>
        /// Holds three pages labelled Tab 0, Tab 1 and Tab 2; InitializeComponent adds no controls
        /// to the group on the third page.
        /// </summary>
        private TabControl _SSTab1;

        public virtual TabControl SSTab1
        {
            get { return _SSTab1; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _SSTab1 = value;
            }
        }

        /// <summary>
        /// Starts with no text; cmdSaveSettings_Click writes "Settings Saved" into it.
        /// </summary>
        private Label _lblMsg;

        public virtual Label lblMsg
        {
            get { return _lblMsg; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblMsg = value;
            }
        }

        private Label _lblCopyRight;

        public virtual Label lblCopyRight
        {
            get { return _lblCopyRight; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblCopyRight = value;
            }
        }

        // NOTE: The following procedure is required by the Windows Form Designer
        // It can be modified using the Windows Form Designer.  
        // Do not modify it using the code editor.
        [DebuggerStepThrough()]
        private void InitializeComponent()
        {
            components = new System.ComponentModel.Container();
            ToolTip1 = new System.Windows.Forms.ToolTip(components);
            fraTransIDTypes = new System.Windows.Forms.GroupBox();
            optTrnsBoth = new System.Windows.Forms.RadioButton();
            optTrnsAlpha = new System.Windows.Forms.RadioButton();
            optTrnsNumeric = new System.Windows.Forms.RadioButton();
            cmdVendorCreditLoadFile = new System.Windows.Forms.Button();
            cmdVendorCreditBuild = new System.Windows.Forms.Button();
            cmdBillBuild = new System.Windows.Forms.Button();
            cmdBillLoadFile = new System.Windows.Forms.Button();
            cmdFixDueDate = new System.Windows.Forms.Button();
            chkRPAutoLUAlpha = new System.Windows.Forms.CheckBox();
            chkRPAAifErr = new System.Windows.Forms.CheckBox();
            Frame1 = new System.Windows.Forms.GroupBox();
            optDoAutoApply = new System.Windows.Forms.RadioButton();
            optCustLookUP = new System.Windows.Forms.RadioButton();
            optAlphaLookUp = new System.Windows.Forms.RadioButton();
            fraBPApply = new System.Windows.Forms.GroupBox();
            chkBPMakeJEforUnApplied = new System.Windows.Forms.CheckBox();
            _chkBPAutoLUAlpha_1 = new System.Windows.Forms.CheckBox();
            _chkBPAutoLUAlpha_0 = new System.Windows.Forms.CheckBox();
            chkBPNegPayWriteAndIgnore = new System.Windows.Forms.CheckBox();
            chkDontUseIncludedElements = new System.Windows.Forms.CheckBox();
            chkDynamicNdxARs = new System.Windows.Forms.CheckBox();
            chkDisplayInQB = new System.Windows.Forms.CheckBox();
            chkBPBillNoAfter = new System.Windows.Forms.CheckBox();
            txtBPBillAfter = new System.Windows.Forms.TextBox();
            cmdQuit = new System.Windows.Forms.Button();
            cmdSaveSettings = new System.Windows.Forms.Button();
            cmdEnd = new System.Windows.Forms.Button();
            SSTab1 = new System.Windows.Forms.TabControl();
            _SSTab1_TabPage0 = new System.Windows.Forms.TabPage();
            _fraBase_0 = new System.Windows.Forms.GroupBox();
            chkDontUseQBEnglishMsg = new System.Windows.Forms.CheckBox();
            chkInuitAsked = new System.Windows.Forms.CheckBox();
            chkClearFlagIgnore = new System.Windows.Forms.CheckBox();
            cmdTest = new System.Windows.Forms.Button();
            cboSort = new System.Windows.Forms.ComboBox();
            filFind = new Microsoft.VisualBasic.Compatibility.VB6.FileListBox();
            chkSysFileObjDontNew = new System.Windows.Forms.CheckBox();
            _SSTab1_TabPage1 = new System.Windows.Forms.TabPage();
            _fraBase_1 = new System.Windows.Forms.GroupBox();
            chkDynamicDLM = new System.Windows.Forms.CheckBox();
            Frame11 = new System.Windows.Forms.GroupBox();
            optVendLookUP = new System.Windows.Forms.RadioButton();
            optBPUseRefNo = new System.Windows.Forms.RadioButton();
            chkTaxesUseOldLine = new System.Windows.Forms.CheckBox();
            chkDontAskAgainAccountQueryWarning = new System.Windows.Forms.CheckBox();
            chkDontUseParseCSV = new System.Windows.Forms.CheckBox();
            chkIgnoreNoMatchInvoiceBill = new System.Windows.Forms.CheckBox();
            chkTryOtherSPLsIf = new System.Windows.Forms.CheckBox();
            _SSTab1_TabPage2 = new System.Windows.Forms.TabPage();
            _fraBase_2 = new System.Windows.Forms.GroupBox();
            Timer1 = new System.Windows.Forms.Timer(components);
            lblMsg = new System.Windows.Forms.Label();
            lblCopyRight = new System.Windows.Forms.Label();
            fraTransIDTypes.SuspendLayout();
            Frame1.SuspendLayout();
            fraBPApply.SuspendLayout();
            SSTab1.SuspendLayout();
            _SSTab1_TabPage0.SuspendLayout();
            _fraBase_0.SuspendLayout();
            _SSTab1_TabPage1.SuspendLayout();
            _fraBase_1.SuspendLayout();
            Frame11.SuspendLayout();
            _SSTab1_TabPage2.SuspendLayout();
            SuspendLayout();
            // 
            // fraTransIDTypes
            // 
            fraTransIDTypes.BackColor = System.Drawing.SystemColors.Control;
            fraTransIDTypes.Controls.Add(optTrnsBoth);
            fraTransIDTypes.Controls.Add(optTrnsAlpha);
            fraTransIDTypes.Controls.Add(optTrnsNumeric);
            fraTransIDTypes.Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            fraTransIDTypes.ForeColor = System.Drawing.SystemColors.ControlText;
            fraTransIDTypes.Location = new System.Drawing.Point(32, 72);
            fraTransIDTypes.Name = "fraTransIDTypes";
            fraTransIDTypes.RightToLeft = System.Windows.Forms.RightToLeft.No;
            fraTransIDTypes.Size = new System.Drawing.Size(161, 81);
            fraTransIDTypes.TabIndex = 44;
            fraTransIDTypes.TabStop = false;
            fraTransIDTypes.Text = "ID Types to do (Not used)";
            ToolTip1.SetToolTip(fraTransIDTypes, "for testing");
            fraTransIDTypes.Visible = false;
            // 
            // optTrnsBoth
            // 
            optTrnsBoth.BackColor = System.Drawing.SystemColors.Control;
            optTrnsBoth.Cursor = System.Windows.Forms.Cursors.Default;
            optTrnsBoth.Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            optTrnsBoth.ForeColor = System.Drawing.SystemColors.ControlText;
            optTrnsBoth.Location = new System.Drawing.Point(8, 80);
            optTrnsBoth.Name = "optTrnsBoth";
            optTrnsBoth.RightToLeft = System.Windows.Forms.RightToLeft.No;
            optTrnsBoth.Size = new System.Drawing.Size(57, 17);
            optTrnsBoth.TabIndex = 47;
            optTrnsBoth.TabStop = true;
            optTrnsBoth.Tag = "optTrnsBoth";
            optTrnsBoth.Text = "Both";
            optTrnsBoth.UseVisualStyleBackColor = false;
            // 
            // optTrnsAlpha
            // 
            optTrnsAlpha.BackColor = System.Drawing.SystemColors.Control;
            optTrnsAlpha.Cursor = System.Windows.Forms.Cursors.Default;
            optTrnsAlpha.Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            optTrnsAlpha.ForeColor = System.Drawing.SystemColors.ControlText;
            optTrnsAlpha.Location = new System.Drawing.Point(8, 32);
            optTrnsAlpha.Name = "optTrnsAlpha";
            optTrnsAlpha.RightToLeft = System.Windows.Forms.RightToLeft.No;
            optTrnsAlpha.Size = new System.Drawing.Size(65, 17);
            optTrnsAlpha.TabIndex = 46;
            optTrnsAlpha.TabStop = true;
            optTrnsAlpha.Tag = "optTrnsAlpha";
            optTrnsAlpha.Text = "Alpha";
            optTrnsAlpha.UseVisualStyleBackColor = false;
            // 
            // optTrnsNumeric
            // 
            optTrnsNumeric.BackColor = System.Drawing.SystemColors.Control;
            optTrnsNumeric.Checked = true;
            optTrnsNumeric.Cursor = System.Windows.Forms.Cursors.Default;
            optTrnsNumeric.Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            optTrnsNumeric.ForeColor = System.Drawing.SystemColors.ControlText;
            optTrnsNumeric.Location = new System.Drawing.Point(8, 16);
            optTrnsNumeric.Name = "optTrnsNumeric";
            optTrnsNumeric.RightToLeft = System.Windows.Forms.RightToLeft.No;
            optTrnsNumeric.Size = new System.Drawing.Size(57, 17);
            optTrnsNumeric.TabIndex = 45;
            optTrnsNumeric.TabStop = true;
            optTrnsNumeric.Tag = "optTrnsNumeric";
            optTrnsNumeric.Text = "Nums";
            optTrnsNumeric.UseVisualStyleBackColor = false;
            // 
            // cmdVendorCreditLoadFile
            // 
            cmdVendorCreditLoadFile.BackColor = System.Drawing.SystemColors.Control;
            cmdVendorCreditLoadFile.Cursor = System.Windows.Forms.Cursors.Default;
            cmdVendorCreditLoadFile.Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            cmdVendorCreditLoadFile.ForeColor = System.Drawing.SystemColors.ControlText;
            cmdVendorCreditLoadFile.Location = new System.Drawing.Point(216, 176);
            cmdVendorCreditLoadFile.Name = "cmdVendorCreditLoadFile";
            cmdVendorCreditLoadFile.RightToLeft = System.Windows.Forms.RightToLeft.No;
            cmdVendorCreditLoadFile.Size = new System.Drawing.Size(57, 41);
            cmdVendorCreditLoadFile.TabIndex = 43;
            cmdVendorCreditLoadFile.Text = "Load Vendor Credit File";
            ToolTip1.SetToolTip(cmdVendorCreditLoadFile, "(For Testing Only)");
            cmdVendorCreditLoadFile.UseVisualStyleBackColor = false;
            // 
            // cmdVendorCreditBuild
            // 
            cmdVendorCreditBuild.BackColor = System.Drawing.SystemColors.Control;
            cmdVendorCreditBuild.Cursor = System.Windows.Forms.Cursors.Default;
            cmdVendorCreditBuild.Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            cmdVendorCreditBuild.ForeColor = System.Drawing.SystemColors.ControlText;
            cmdVendorCreditBuild.Location = new System.Drawing.Point(216, 120);
            cmdVendorCreditBuild.Name = "cmdVendorCreditBuild";
            cmdVendorCreditBuild.RightToLeft = System.Windows.Forms.RightToLeft.No;
            cmdVendorCreditBuild.Size = new System.Drawing.Size(57, 41);
            cmdVendorCreditBuild.TabIndex = 42;
            cmdVendorCreditBuild.Text = "Create Vendor Creditl File";
            ToolTip1.SetToolTip(cmdVendorCreditBuild, "(For Testing Only)");
            cmdVendorCreditBuild.UseVisualStyleBackColor = false;
            // 
            // cmdBillBuild
            // 
            cmdBillBuild.BackColor = System.Drawing.SystemColors.Control;
            cmdBillBuild.Cursor = System.Windows.Forms.Cursors.Default;
            cmdBillBuild.Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            cmdBillBuild.ForeColor = System.Drawing.SystemColors.ControlText;
            cmdBillBuild.Location = new System.Drawing.Point(216, 32);
            cmdBillBuild.Name = "cmdBillBuild";
            cmdBillBuild.RightToLeft = System.Windows.Forms.RightToLeft.No;
            cmdBillBuild.Size = new System.Drawing.Size(65, 57);
            cmdBillBuild.TabIndex = 41;
            cmdBillBuild.Text = "Create Bill AND Vendor Credit File";
            ToolTip1.SetToolTip(cmdBillBuild, "(For Testing Only)");
            cmdBillBuild.UseVisualStyleBackColor = false;
            // 
            // cmdBillLoadFile
            // 
            cmdBillLoadFile.BackColor = System.Drawing.SystemColors.Control;
            cmdBillLoadFile.Cursor = System.Windows.Forms.Cursors.Default;
            cmdBillLoadFile.Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            cmdBillLoadFile.ForeColor = System.Drawing.SystemColors.ControlText;
            cmdBillLoadFile.Location = new System.Drawing.Point(408, 48);
            cmdBillLoadFile.Name = "cmdBillLoadFile";
            cmdBillLoadFile.RightToLeft = System.Windows.Forms.RightToLeft.No;
            cmdBillLoadFile.Size = new System.Drawing.Size(57, 33);
            cmdBillLoadFile.TabIndex = 40;
            cmdBillLoadFile.Text = "Load Bill File";
            ToolTip1.SetToolTip(cmdBillLoadFile, "(For Testing Only)");
            cmdBillLoadFile.UseVisualStyleBackColor = false;
            // 
            // cmdFixDueDate
            // 
            cmdFixDueDate.BackColor = System.Drawing.SystemColors.Control;
            cmdFixDueDate.Cursor = System.Windows.Forms.Cursors.Default;
            cmdFixDueDate.Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            cmdFixDueDate.ForeColor = System.Drawing.SystemColors.ControlText;
            cmdFixDueDate.Location = new System.Drawing.Point(400, 136);
            cmdFixDueDate.Name = "cmdFixDueDate";
            cmdFixDueDate.RightToLeft = System.Windows.Forms.RightToLeft.No;
            cmdFixDueDate.Size = new System.Drawing.Size(73, 33);
            cmdFixDueDate.TabIndex = 39;
            cmdFixDueDate.Text = "Test Fix Due Date";
            ToolTip1.SetToolTip(cmdFixDueDate, "(For Testing Only)");
            cmdFixDueDate.UseVisualStyleBackColor = false;
            cmdFixDueDate.Visible = false;
            // 
            // chkRPAutoLUAlpha
            // 
            chkRPAutoLUAlpha.BackColor = System.Drawing.SystemColors.Control;
            chkRPAutoLUAlpha.Checked = true;
            chkRPAutoLUAlpha.CheckState = System.Windows.Forms.CheckState.Checked;
            chkRPAutoLUAlpha.Cursor = System.Windows.Forms.Cursors.Default;
            chkRPAutoLUAlpha.Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            chkRPAutoLUAlpha.ForeColor = System.Drawing.SystemColors.ControlText;
            chkRPAutoLUAlpha.Location = new System.Drawing.Point(16, 40);
            chkRPAutoLUAlpha.Name = "chkRPAutoLUAlpha";
            chkRPAutoLUAlpha.RightToLeft = System.Windows.Forms.RightToLeft.No;
            chkRPAutoLUAlpha.Size = new System.Drawing.Size(113, 25);
            chkRPAutoLUAlpha.TabIndex = 25;
            chkRPAutoLUAlpha.Tag = "chkRPAutoLUAlpha";
            chkRPAutoLUAlpha.Text = "RP Auto LU Alpha";
            ToolTip1.SetToolTip(chkRPAutoLUAlpha, "(For Testing Only)");
            chkRPAutoLUAlpha.UseVisualStyleBackColor = false;
            chkRPAutoLUAlpha.Visible = false;
            // 
            // chkRPAAifErr
            // 
            chkRPAAifErr.BackColor = System.Drawing.SystemColors.Control;
            chkRPAAifErr.Cursor = System.Windows.Forms.Cursors.Default;
            chkRPAAifErr.Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            chkRPAAifErr.ForeColor = System.Drawing.SystemColors.ControlText;
            chkRPAAifErr.Location = new System.Drawing.Point(16, 64);
            chkRPAAifErr.Name = "chkRPAAifErr";
            chkRPAAifErr.RightToLeft = System.Windows.Forms.RightToLeft.No;
            chkRPAAifErr.Size = new System.Drawing.Size(113, 25);
            chkRPAAifErr.TabIndex = 24;
            chkRPAAifErr.Tag = "chkRPAAifErr";
            chkRPAAifErr.Text = "RP Auto Apply If Err";
            ToolTip1.SetToolTip(chkRPAAifErr, "for testing");
            chkRPAAifErr.UseVisualStyleBackColor = false;
            chkRPAAifErr.Visible = false;
            // 
            // Frame1
            // 
            Frame1.BackColor = System.Drawing.SystemColors.Control;
            Frame1.Controls.Add(optDoAutoApply);
            Frame1.Controls.Add(optCustLookUP);
            Frame1.Controls.Add(optAlphaLookUp);
            Frame1.Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            Frame1.ForeColor = System.Drawing.SystemColors.ControlText;
            Frame1.Location = new System.Drawing.Point(8, 128);
            Frame1.Name = "Frame1";
            Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No;
            Frame1.Size = new System.Drawing.Size(193, 129);
            Frame1.TabIndex = 20;
            Frame1.TabStop = false;
            Frame1.Text = "Payments";
            ToolTip1.SetToolTip(Frame1, "(For Testing Only)");
            Frame1.Visible = false;
            // 
            // optDoAutoApply
            // 
            optDoAutoApply.BackColor = System.Drawing.SystemColors.Control;
            optDoAutoApply.Cursor = System.Windows.Forms.Cursors.Default;
            optDoAutoApply.Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            optDoAutoApply.ForeColor = System.Drawing.SystemColors.ControlText;
            optDoAutoApply.Location = new System.Drawing.Point(8, 56);
            optDoAutoApply.Name = "optDoAutoApply";
            optDoAutoApply.RightToLeft = System.Windows.Forms.RightToLeft.No;
            optDoAutoApply.Size = new System.Drawing.Size(161, 17);
            optDoAutoApply.TabIndex = 23;
            optDoAutoApply.TabStop = true;
            optDoAutoApply.Tag = "optDoAutoApply";
            optDoAutoApply.Text = "DoAutoApply (use but is dup)";
            optDoAutoApply.UseVisualStyleBackColor = false;
            // 
            // optCustLookUP
            // 
            optCustLookUP.BackColor = System.Drawing.SystemColors.Control;
            optCustLookUP.Checked = true;
            optCustLookUP.Cursor = System.Windows.Forms.Cursors.Default;
            optCustLookUP.Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            optCustLookUP.ForeColor = System.Drawing.SystemColors.ControlText;
            optCustLookUP.Location = new System.Drawing.Point(8, 40);
            optCustLookUP.Name = "optCustLookUP";
            optCustLookUP.RightToLeft = System.Windows.Forms.RightToLeft.No;
            optCustLookUP.Size = new System.Drawing.Size(113, 13);
            optCustLookUP.TabIndex = 22;
            optCustLookUP.TabStop = true;
            optCustLookUP.Tag = "optCustLookUP";
            optCustLookUP.Text = "Cust Look UP";
            optCustLookUP.UseVisualStyleBackColor = false;
            // 
            // optAlphaLookUp
            // 
            optAlphaLookUp.BackColor = System.Drawing.SystemColors.Control;
            optAlphaLookUp.Cursor = System.Windows.Forms.Cursors.Default;
            optAlphaLookUp.Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            optAlphaLookUp.ForeColor = System.Drawing.SystemColors.ControlText;
            optAlphaLookUp.Location = new System.Drawing.Point(8, 16);
            optAlphaLookUp.Name = "optAlphaLookUp";
            optAlphaLookUp.RightToLeft = System.Windows.Forms.RightToLeft.No;
            optAlphaLookUp.Size = new System.Drawing.Size(145, 21);
            optAlphaLookUp.TabIndex = 21;
            optAlphaLookUp.TabStop = true;
            optAlphaLookUp.Tag = "optAlphaLookUp";
            optAlphaLookUp.Text = "Alpha Look Up Ref num (not used)";
            optAlphaLookUp.UseVisualStyleBackColor = false;
            // 
            // fraBPApply
            // 
            fraBPApply.BackColor = System.Drawing.SystemColors.Control;
            fraBPApply.Controls.Add(chkBPMakeJEforUnApplied);
            fraBPApply.Controls.Add(_chkBPAutoLUAlpha_1);
            fraBPApply.Controls.Add(_chkBPAutoLUAlpha_0);
            fraBPApply.Controls.Add(chkBPNegPayWriteAndIgnore);
            fraBPApply.Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            fraBPApply.ForeColor = System.Drawing.SystemColors.ControlText;
            fraBPApply.Location = new System.Drawing.Point(344, 24);
            fraBPApply.Name = "fraBPApply";
            fraBPApply.RightToLeft = System.Windows.Forms.RightToLeft.No;
            fraBPApply.Size = new System.Drawing.Size(297, 185);
            fraBPApply.TabIndex = 12;
            fraBPApply.TabStop = false;
            fraBPApply.Text = "Bill Payments Apply";
            ToolTip1.SetToolTip(fraBPApply, "for testing");
            fraBPApply.Visible = false;
            // 
            // chkBPMakeJEforUnApplied
            // 
            chkBPMakeJEforUnApplied.BackColor = System.Drawing.SystemColors.Control;
            chkBPMakeJEforUnApplied.Cursor = System.Windows.Forms.Cursors.Default;
            chkBPMakeJEforUnApplied.Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            chkBPMakeJEforUnApplied.ForeColor = System.Drawing.SystemColors.ControlText;
            chkBPMakeJEforUnApplied.Location = new System.Drawing.Point(8, 120);
            chkBPMakeJEforUnApplied.Name = "chkBPMakeJEforUnApplied";
            chkBPMakeJEforUnApplied.RightToLeft = System.Windows.Forms.RightToLeft.No;
            chkBPMakeJEforUnApplied.Size = new System.Drawing.Size(137, 25);
            chkBPMakeJEforUnApplied.TabIndex = 16;
            chkBPMakeJEforUnApplied.Tag = "chkBPMakeJEforUnApplied";
            chkBPMakeJEforUnApplied.Text = "Make a Journal Entry if no match or left over";
            ToolTip1.SetToolTip(chkBPMakeJEforUnApplied, "If payment left over make a journal entry");
            chkBPMakeJEforUnApplied.UseVisualStyleBackColor = false;
            // 
            // _chkBPAutoLUAlpha_1
            // 
            _chkBPAutoLUAlpha_1.BackColor = System.Drawing.SystemColors.Control;
            _chkBPAutoLUAlpha_1.Checked = true;
            _chkBPAutoLUAlpha_1.CheckState = System.Windows.Forms.CheckState.Checked;
            _chkBPAutoLUAlpha_1.Cursor = System.Windows.Forms.Cursors.Default;
            _chkBPAutoLUAlpha_1.Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            _chkBPAutoLUAlpha_1.ForeColor = System.Drawing.SystemColors.ControlText;
            _chkBPAutoLUAlpha_1.Location = new System.Drawing.Point(8, 56);
            _chkBPAutoLUAlpha_1.Name = "_chkBPAutoLUAlpha_1";
            _chkBPAutoLUAlpha_1.RightToLeft = System.Windows.Forms.RightToLeft.No;
            _chkBPAutoLUAlpha_1.Size = new System.Drawing.Size(137, 17);
            _chkBPAutoLUAlpha_1.TabIndex = 15;
            _chkBPAutoLUAlpha_1.Tag = "chkBPAutoLUAlpha";
            _chkBPAutoLUAlpha_1.Text = "Do Lookup By Date";
            ToolTip1.SetToolTip(_chkBPAutoLUAlpha_1, "(For Testing Only)");
            _chkBPAutoLUAlpha_1.UseVisualStyleBackColor = false;
            _chkBPAutoLUAlpha_1.Visible = false;
            // 
            // _chkBPAutoLUAlpha_0
            // 
            _chkBPAutoLUAlpha_0.BackColor = System.Drawing.SystemColors.Control;
            _chkBPAutoLUAlpha_0.Checked = true;
            _chkBPAutoLUAlpha_0.CheckState = System.Windows.Forms.CheckState.Checked;
            _chkBPAutoLUAlpha_0.Cursor = System.Windows.Forms.Cursors.Default;
            _chkBPAutoLUAlpha_0.Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            _chkBPAutoLUAlpha_0.ForeColor = System.Drawing.SystemColors.ControlText;
            _chkBPAutoLUAlpha_0.Location = new System.Drawing.Point(8, 40);
            _chkBPAutoLUAlpha_0.Name = "_chkBPAutoLUAlpha_0";
            _chkBPAutoLUAlpha_0.RightToLeft = System.Windows.Forms.RightToLeft.No;
            _chkBPAutoLUAlpha_0.Size = new System.Drawing.Size(137, 17);
            _chkBPAutoLUAlpha_0.TabIndex = 14;
            _chkBPAutoLUAlpha_0.Tag = "chkBPAutoLUAlpha";
            _chkBPAutoLUAlpha_0.Text = "Do Lookup with Alpha";
            ToolTip1.SetToolTip(_chkBPAutoLUAlpha_0, "(For Testing Only)");
            _chkBPAutoLUAlpha_0.UseVisualStyleBackColor = false;
            _chkBPAutoLUAlpha_0.Visible = false;
            // 
            // chkBPNegPayWriteAndIgnore
            // 
            chkBPNegPayWriteAndIgnore.BackColor = System.Drawing.SystemColors.Control;
            chkBPNegPayWriteAndIgnore.Cursor = System.Windows.Forms.Cursors.Default;
            chkBPNegPayWriteAndIgnore.Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            chkBPNegPayWriteAndIgnore.ForeColor = System.Drawing.SystemColors.ControlText;
            chkBPNegPayWriteAndIgnore.Location = new System.Drawing.Point(8, 152);
            chkBPNegPayWriteAndIgnore.Name = "chkBPNegPayWriteAndIgnore";
            chkBPNegPayWriteAndIgnore.RightToLeft = System.Windows.Forms.RightToLeft.No;
            chkBPNegPayWriteAndIgnore.Size = new System.Drawing.Size(169, 25);
            chkBPNegPayWriteAndIgnore.TabIndex = 13;
            chkBPNegPayWriteAndIgnore.Tag = "chkBPNegPayWriteAndIgnore";
            chkBPNegPayWriteAndIgnore.Text = "Neg Pay Write to log And Ignore";
            ToolTip1.SetToolTip(chkBPNegPayWriteAndIgnore, "IF negative payment, write to log then ignore (For Testing Only)");
            chkBPNegPayWriteAndIgnore.UseVisualStyleBackColor = false;
            // 
            // chkDontUseIncludedElements
            // 
            chkDontUseIncludedElements.BackColor = System.Drawing.SystemColors.Control;
            chkDontUseIncludedElements.Cursor = System.Windows.Forms.Cursors.Default;
            chkDontUseIncludedElements.Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            chkDontUseIncludedElements.ForeColor = System.Drawing.SystemColors.ControlText;
            chkDontUseIncludedElements.Location = new System.Drawing.Point(80, 296);
            chkDontUseIncludedElements.Name = "chkDontUseIncludedElements";
            chkDontUseIncludedElements.RightToLeft = System.Windows.Forms.RightToLeft.No;
            chkDontUseIncludedElements.Size = new System.Drawing.Size(185, 17);
            chkDontUseIncludedElements.TabIndex = 8;
            chkDontUseIncludedElements.Tag = "chkDontUseIncludedElements";
            chkDontUseIncludedElements.Text = "Don't use included Elements";
            ToolTip1.SetToolTip(chkDontUseIncludedElements, "Don't use Included Elements (Internal)");
            chkDontUseIncludedElements.UseVisualStyleBackColor = false;
            // 
            // chkDynamicNdxARs
            // 
            chkDynamicNdxARs.BackColor = System.Drawing.SystemColors.Control;
            chkDynamicNdxARs.Checked = true;
            chkDynamicNdxARs.CheckState = System.Windows.Forms.CheckState.Checked;
            chkDynamicNdxARs.Cursor = System.Windows.Forms.Cursors.Default;
            chkDynamicNdxARs.Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            chkDynamicNdxARs.ForeColor = System.Drawing.SystemColors.ControlText;
            chkDynamicNdxARs.Location = new System.Drawing.Point(216, 152);
            chkDynamicNdxARs.Name = "chkDynamicNdxARs";
            chkDynamicNdxARs.RightToLeft = System.Windows.Forms.RightToLeft.No;
            chkDynamicNdxARs.Size = new System.Drawing.Size(121, 17);
            chkDynamicNdxARs.TabIndex = 6;
            chkDynamicNdxARs.Tag = "chkDynamicNdxARs";
            chkDynamicNdxARs.Text = "Dynamic NdxARs";
            ToolTip1.SetToolTip(chkDynamicNdxARs, "(For Testing Only)");
            chkDynamicNdxARs.UseVisualStyleBackColor = false;
            // 
            // chkDisplayInQB
            // 
            chkDisplayInQB.BackColor = System.Drawing.SystemColors.Control;
            chkDisplayInQB.Cursor = System.Windows.Forms.Cursors.Default;
            chkDisplayInQB.Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            chkDisplayInQB.ForeColor = System.Drawing.SystemColors.ControlText;
            chkDisplayInQB.Location = new System.Drawing.Point(344, 8);
            chkDisplayInQB.Name = "chkDisplayInQB";
            chkDisplayInQB.RightToLeft = System.Windows.Forms.RightToLeft.No;
            chkDisplayInQB.Size = new System.Drawing.Size(169, 17);
            chkDisplayInQB.TabIndex = 3;
            chkDisplayInQB.Tag = "chkDisplayInQB";
            chkDisplayInQB.Text = "Display In QuickBooks";
            ToolTip1.SetToolTip(chkDisplayInQB, "(for testing only)");
            chkDisplayInQB.UseVisualStyleBackColor = false;
            // 
            // chkBPBillNoAfter
            // 
            chkBPBillNoAfter.AutoSize = true;
            chkBPBillNoAfter.BackColor = System.Drawing.SystemColors.Control;
            chkBPBillNoAfter.Cursor = System.Windows.Forms.Cursors.Default;
            chkBPBillNoAfter.Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            chkBPBillNoAfter.ForeColor = System.Drawing.SystemColors.ControlText;
            chkBPBillNoAfter.Location = new System.Drawing.Point(16, 64);
            chkBPBillNoAfter.Name = "chkBPBillNoAfter";
            chkBPBillNoAfter.RightToLeft = System.Windows.Forms.RightToLeft.No;
            chkBPBillNoAfter.Size = new System.Drawing.Size(133, 32);
            chkBPBillNoAfter.TabIndex = 271;
            chkBPBillNoAfter.Tag = "chkBPBillNoAfter";
            chkBPBillNoAfter.Text = "Bill # is after the \r\ncharacters to the right";
            ToolTip1.SetToolTip(chkBPBillNoAfter, "Skip Characters to the right to get Bill #.  (Silver Edition or Better)");
            chkBPBillNoAfter.UseVisualStyleBackColor = false;
            // 
            // txtBPBillAfter
            // 
            txtBPBillAfter.AcceptsReturn = true;
            txtBPBillAfter.BackColor = System.Drawing.SystemColors.Window;
            txtBPBillAfter.Cursor = System.Windows.Forms.Cursors.IBeam;
            txtBPBillAfter.Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            txtBPBillAfter.ForeColor = System.Drawing.SystemColors.WindowText;
            txtBPBillAfter.Location = new System.Drawing.Point(182, 64);
            txtBPBillAfter.MaxLength = 0;
            txtBPBillAfter.Name = "txtBPBillAfter";
            txtBPBillAfter.RightToLeft = System.Windows.Forms.RightToLeft.No;
            txtBPBillAfter.Size = new System.Drawing.Size(93, 20);
            txtBPBillAfter.TabIndex = 270;
            txtBPBillAfter.Tag = "txtBPInvAfter";
            ToolTip1.SetToolTip(txtBPBillAfter, "Bill # is after these characters (Silver Edition or Better)");
            // 
            // cmdQuit
            // 
            cmdQuit.BackColor = System.Drawing.SystemColors.ActiveBorder;
            cmdQuit.CausesValidation = false;
            cmdQuit.Cursor = System.Windows.Forms.Cursors.Default;
            cmdQuit.Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            cmdQuit.ForeColor = System.Drawing.SystemColors.ControlText;
            cmdQuit.Location = new System.Drawing.Point(792, 232);
            cmdQuit.Name = "cmdQuit";
            cmdQuit.RightToLeft = System.Windows.Forms.RightToLeft.No;
            cmdQuit.Size = new System.Drawing.Size(97, 49);
            cmdQuit.TabIndex = 29;
            cmdQuit.Text = "Return, Do NOT save Setting";
            cmdQuit.UseVisualStyleBackColor = false;
            // 
            // cmdSaveSettings
            // 
            cmdSaveSettings.BackColor = System.Drawing.SystemColors.ActiveBorder;
            cmdSaveSettings.Cursor = System.Windows.Forms.Cursors.Default;
            cmdSaveSettings.Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            cmdSaveSettings.ForeColor = System.Drawing.SystemColors.ControlText;
            cmdSaveSettings.Location = new System.Drawing.Point(792, 296);
            cmdSaveSettings.Name = "cmdSaveSettings";
            cmdSaveSettings.RightToLeft = System.Windows.Forms.RightToLeft.No;
            cmdSaveSettings.Size = new System.Drawing.Size(97, 41);
            cmdSaveSettings.TabIndex = 28;
            cmdSaveSettings.Text = "&Save Settings";
            cmdSaveSettings.UseVisualStyleBackColor = false;
            // 
            // cmdEnd
            // 
            cmdEnd.BackColor = System.Drawing.SystemColors.ActiveBorder;
            cmdEnd.Cursor = System.Windows.Forms.Cursors.Default;
            cmdEnd.Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            cmdEnd.ForeColor = System.Drawing.SystemColors.ControlText;
            cmdEnd.Location = new System.Drawing.Point(792, 16);
            cmdEnd.Name = "cmdEnd";
            cmdEnd.RightToLeft = System.Windows.Forms.RightToLeft.No;
            cmdEnd.Size = new System.Drawing.Size(97, 49);
            cmdEnd.TabIndex = 27;
            cmdEnd.Text = "Close Save Settings";
            cmdEnd.UseVisualStyleBackColor = false;
            // 
            // SSTab1
            // 
            SSTab1.Controls.Add(_SSTab1_TabPage0);
            SSTab1.Controls.Add(_SSTab1_TabPage1);
            SSTab1.Controls.Add(_SSTab1_TabPage2);
            SSTab1.Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            SSTab1.ItemSize = new System.Drawing.Size(42, 18);
            SSTab1.Location = new System.Drawing.Point(16, 16);
            SSTab1.Name = "SSTab1";
            SSTab1.SelectedIndex = 0;
            SSTab1.Size = new System.Drawing.Size(737, 457);
            SSTab1.TabIndex = 0;
            // 
            // _SSTab1_TabPage0
            // 
            _SSTab1_TabPage0.Controls.Add(_fraBase_0);
            _SSTab1_TabPage0.Location = new System.Drawing.Point(4, 22);
            _SSTab1_TabPage0.Name = "_SSTab1_TabPage0";
            _SSTab1_TabPage0.Size = new System.Drawing.Size(729, 431);
            _SSTab1_TabPage0.TabIndex = 0;
            _SSTab1_TabPage0.Text = "Tab 0";
            // 
            // _fraBase_0
            // 
            _fraBase_0.BackColor = System.Drawing.SystemColors.Control;
            _fraBase_0.Controls.Add(chkDontUseQBEnglishMsg);
            _fraBase_0.Controls.Add(chkInuitAsked);
            _fraBase_0.Controls.Add(chkClearFlagIgnore);
            _fraBase_0.Controls.Add(fraTransIDTypes);
            _fraBase_0.Controls.Add(cmdVendorCreditLoadFile);
            _fraBase_0.Controls.Add(cmdVendorCreditBuild);
            _fraBase_0.Controls.Add(cmdBillBuild);
            _fraBase_0.Controls.Add(cmdBillLoadFile);
            _fraBase_0.Controls.Add(cmdFixDueDate);
            _fraBase_0.Controls.Add(cmdTest);
            _fraBase_0.Controls.Add(cboSort);
            _fraBase_0.Controls.Add(filFind);
            _fraBase_0.Controls.Add(chkSysFileObjDontNew);
            _fraBase_0.Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            _fraBase_0.ForeColor = System.Drawing.SystemColors.ControlText;
            _fraBase_0.Location = new System.Drawing.Point(32, 32);
            _fraBase_0.Name = "_fraBase_0";
            _fraBase_0.RightToLeft = System.Windows.Forms.RightToLeft.No;
            _fraBase_0.Size = new System.Drawing.Size(585, 401);
            _fraBase_0.TabIndex = 34;
            _fraBase_0.TabStop = false;
            _fraBase_0.Text = "Frame2";
            // 
            // chkDontUseQBEnglishMsg
            // 
            chkDontUseQBEnglishMsg.BackColor = System.Drawing.SystemColors.Control;
            chkDontUseQBEnglishMsg.Cursor = System.Windows.Forms.Cursors.Default;
            chkDontUseQBEnglishMsg.Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            chkDontUseQBEnglishMsg.ForeColor = System.Drawing.SystemColors.ControlText;
            chkDontUseQBEnglishMsg.Location = new System.Drawing.Point(339, 328);
            chkDontUseQBEnglishMsg.Name = "chkDontUseQBEnglishMsg";
            chkDontUseQBEnglishMsg.RightToLeft = System.Windows.Forms.RightToLeft.No;
            chkDontUseQBEnglishMsg.Size = new System.Drawing.Size(153, 17);
            chkDontUseQBEnglishMsg.TabIndex = 152;
            chkDontUseQBEnglishMsg.Tag = "chkDontUseQBEnglishMsg";
            chkDontUseQBEnglishMsg.Text = "chkDontUseQBEnglishMsg";
            chkDontUseQBEnglishMsg.UseVisualStyleBackColor = false;
            // 
            // chkInuitAsked
            // 
            chkInuitAsked.BackColor = System.Drawing.SystemColors.Control;
            chkInuitAsked.Cursor = System.Windows.Forms.Cursors.Default;
            chkInuitAsked.Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            chkInuitAsked.ForeColor = System.Drawing.SystemColors.ControlText;
            chkInuitAsked.Location = new System.Drawing.Point(24, 328);
            chkInuitAsked.Name = "chkInuitAsked";
            chkInuitAsked.RightToLeft = System.Windows.Forms.RightToLeft.No;
            chkInuitAsked.Size = new System.Drawing.Size(153, 17);
            chkInuitAsked.TabIndex = 49;
            chkInuitAsked.Tag = "chkInuitAsked";
            chkInuitAsked.Text = "IntuitAsked";
            chkInuitAsked.UseVisualStyleBackColor = false;
            // 
            // chkClearFlagIgnore
            // 
            chkClearFlagIgnore.BackColor = System.Drawing.SystemColors.Control;
            chkClearFlagIgnore.Checked = true;
            chkClearFlagIgnore.CheckState = System.Windows.Forms.CheckState.Checked;
            chkClearFlagIgnore.Cursor = System.Windows.Forms.Cursors.Default;
            chkClearFlagIgnore.Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            chkClearFlagIgnore.ForeColor = System.Drawing.SystemColors.ControlText;
            chkClearFlagIgnore.Location = new System.Drawing.Point(32, 280);
            chkClearFlagIgnore.Name = "chkClearFlagIgnore";
            chkClearFlagIgnore.RightToLeft = System.Windows.Forms.RightToLeft.No;
            chkClearFlagIgnore.Size = new System.Drawing.Size(121, 17);
            chkClearFlagIgnore.TabIndex = 48;
            chkClearFlagIgnore.Text = "Ignore Clear Flag";
            chkClearFlagIgnore.UseVisualStyleBackColor = false;
            // 
            // cmdTest
            // 
            cmdTest.BackColor = System.Drawing.SystemColors.Control;
            cmdTest.Cursor = System.Windows.Forms.Cursors.Default;
            cmdTest.Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            cmdTest.ForeColor = System.Drawing.SystemColors.ControlText;
            cmdTest.Location = new System.Drawing.Point(408, 96);
            cmdTest.Name = "cmdTest";
            cmdTest.RightToLeft = System.Windows.Forms.RightToLeft.No;
            cmdTest.Size = new System.Drawing.Size(65, 33);
            cmdTest.TabIndex = 38;
            cmdTest.Text = "Inventory Adj";
            cmdTest.UseVisualStyleBackColor = false;
            cmdTest.Visible = false;
            // 
            // cboSort
            // 
            cboSort.BackColor = System.Drawing.SystemColors.Window;
            cboSort.Cursor = System.Windows.Forms.Cursors.Default;
            cboSort.Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            cboSort.ForeColor = System.Drawing.SystemColors.WindowText;
            cboSort.Location = new System.Drawing.Point(592, 96);
            cboSort.Name = "cboSort";
            cboSort.RightToLeft = System.Windows.Forms.RightToLeft.No;
            cboSort.Size = new System.Drawing.Size(49, 22);
            cboSort.Sorted = true;
            cboSort.TabIndex = 37;
            cboSort.Text = "Combo1";
            cboSort.Visible = false;
            // 
            // filFind
            // 
            filFind.BackColor = System.Drawing.SystemColors.Window;
            filFind.Cursor = System.Windows.Forms.Cursors.Default;
            filFind.Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            filFind.ForeColor = System.Drawing.SystemColors.WindowText;
            filFind.FormattingEnabled = true;
            filFind.Location = new System.Drawing.Point(400, 224);
            filFind.Name = "filFind";
            filFind.Pattern = "*.*";
            filFind.Size = new System.Drawing.Size(41, 18);
            filFind.TabIndex = 36;
            // 
            // chkSysFileObjDontNew
            // 
            chkSysFileObjDontNew.BackColor = System.Drawing.SystemColors.Control;
            chkSysFileObjDontNew.Cursor = System.Windows.Forms.Cursors.Default;
            chkSysFileObjDontNew.Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            chkSysFileObjDontNew.ForeColor = System.Drawing.SystemColors.ControlText;
            chkSysFileObjDontNew.Location = new System.Drawing.Point(32, 240);
            chkSysFileObjDontNew.Name = "chkSysFileObjDontNew";
            chkSysFileObjDontNew.RightToLeft = System.Windows.Forms.RightToLeft.No;
            chkSysFileObjDontNew.Size = new System.Drawing.Size(161, 17);
            chkSysFileObjDontNew.TabIndex = 35;
            chkSysFileObjDontNew.Tag = "chkSysFileObjDontNew";
            chkSysFileObjDontNew.Text = "Don't use Text Stream";
            chkSysFileObjDontNew.UseVisualStyleBackColor = false;
            // 
            // _SSTab1_TabPage1
            // 
            _SSTab1_TabPage1.Controls.Add(_fraBase_1);
            _SSTab1_TabPage1.Location = new System.Drawing.Point(4, 22);
            _SSTab1_TabPage1.Name = "_SSTab1_TabPage1";
            _SSTab1_TabPage1.Size = new System.Drawing.Size(729, 431);
            _SSTab1_TabPage1.TabIndex = 1;
            _SSTab1_TabPage1.Text = "Tab 1";
            // 
            // _fraBase_1
            // 
            _fraBase_1.BackColor = System.Drawing.SystemColors.Control;
            _fraBase_1.Controls.Add(chkDynamicDLM);
            _fraBase_1.Controls.Add(chkRPAutoLUAlpha);
            _fraBase_1.Controls.Add(chkRPAAifErr);
            _fraBase_1.Controls.Add(Frame1);
            _fraBase_1.Controls.Add(Frame11);
            _fraBase_1.Controls.Add(fraBPApply);
            _fraBase_1.Controls.Add(chkTaxesUseOldLine);
            _fraBase_1.Controls.Add(chkDontAskAgainAccountQueryWarning);
            _fraBase_1.Controls.Add(chkDontUseIncludedElements);
            _fraBase_1.Controls.Add(chkDontUseParseCSV);
            _fraBase_1.Controls.Add(chkDynamicNdxARs);
            _fraBase_1.Controls.Add(chkIgnoreNoMatchInvoiceBill);
            _fraBase_1.Controls.Add(chkTryOtherSPLsIf);
            _fraBase_1.Controls.Add(chkDisplayInQB);
            _fraBase_1.Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            _fraBase_1.ForeColor = System.Drawing.SystemColors.ControlText;
            _fraBase_1.Location = new System.Drawing.Point(16, 24);
            _fraBase_1.Name = "_fraBase_1";
            _fraBase_1.RightToLeft = System.Windows.Forms.RightToLeft.No;
            _fraBase_1.Size = new System.Drawing.Size(657, 361);
            _fraBase_1.TabIndex = 1;
            _fraBase_1.TabStop = false;
            _fraBase_1.Text = "Frame10";
            // 
            // chkDynamicDLM
            // 
            chkDynamicDLM.BackColor = System.Drawing.SystemColors.Control;
            chkDynamicDLM.Checked = true;
            chkDynamicDLM.CheckState = System.Windows.Forms.CheckState.Checked;
            chkDynamicDLM.Cursor = System.Windows.Forms.Cursors.Default;
            chkDynamicDLM.Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            chkDynamicDLM.ForeColor = System.Drawing.SystemColors.ControlText;
            chkDynamicDLM.Location = new System.Drawing.Point(216, 120);
            chkDynamicDLM.Name = "chkDynamicDLM";
            chkDynamicDLM.RightToLeft = System.Windows.Forms.RightToLeft.No;
            chkDynamicDLM.Size = new System.Drawing.Size(129, 17);
            chkDynamicDLM.TabIndex = 32;
            chkDynamicDLM.Tag = "chkDynamicDLM";
            chkDynamicDLM.Text = "DynamicDLM";
            chkDynamicDLM.UseVisualStyleBackColor = false;
            // 
            // Frame11
            // 
            Frame11.BackColor = System.Drawing.SystemColors.Control;
            Frame11.Controls.Add(chkBPBillNoAfter);
            Frame11.Controls.Add(txtBPBillAfter);
            Frame11.Controls.Add(optVendLookUP);
            Frame11.Controls.Add(optBPUseRefNo);
            Frame11.Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            Frame11.ForeColor = System.Drawing.SystemColors.ControlText;
            Frame11.Location = new System.Drawing.Point(336, 232);
            Frame11.Name = "Frame11";
            Frame11.RightToLeft = System.Windows.Forms.RightToLeft.No;
            Frame11.Size = new System.Drawing.Size(280, 123);
            Frame11.TabIndex = 17;
            Frame11.TabStop = false;
            Frame11.Text = "Bill Payments";
            // 
            // optVendLookUP
            // 
            optVendLookUP.AutoSize = true;
            optVendLookUP.BackColor = System.Drawing.SystemColors.Control;
            optVendLookUP.Checked = true;
            optVendLookUP.Cursor = System.Windows.Forms.Cursors.Default;
            optVendLookUP.Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            optVendLookUP.ForeColor = System.Drawing.SystemColors.ControlText;
            optVendLookUP.Location = new System.Drawing.Point(16, 16);
            optVendLookUP.Name = "optVendLookUP";
            optVendLookUP.RightToLeft = System.Windows.Forms.RightToLeft.No;
            optVendLookUP.Size = new System.Drawing.Size(102, 18);
            optVendLookUP.TabIndex = 19;
            optVendLookUP.TabStop = true;
            optVendLookUP.Tag = "optVendLookUP";
            optVendLookUP.Text = "Vendor Look UP";
            optVendLookUP.UseVisualStyleBackColor = false;
            // 
            // optBPUseRefNo
            // 
            optBPUseRefNo.AutoSize = true;
            optBPUseRefNo.BackColor = System.Drawing.SystemColors.Control;
            optBPUseRefNo.Cursor = System.Windows.Forms.Cursors.Default;
            optBPUseRefNo.Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            optBPUseRefNo.ForeColor = System.Drawing.SystemColors.ControlText;
            optBPUseRefNo.Location = new System.Drawing.Point(16, 32);
            optBPUseRefNo.Name = "optBPUseRefNo";
            optBPUseRefNo.RightToLeft = System.Windows.Forms.RightToLeft.No;
            optBPUseRefNo.Size = new System.Drawing.Size(92, 18);
            optBPUseRefNo.TabIndex = 18;
            optBPUseRefNo.TabStop = true;
            optBPUseRefNo.Tag = "optBPUseRefNo";
            optBPUseRefNo.Text = "Use Trns Ref ";
            optBPUseRefNo.UseVisualStyleBackColor = false;
            // 
            // chkTaxesUseOldLine
            // 
            chkTaxesUseOldLine.BackColor = System.Drawing.SystemColors.Control;
            chkTaxesUseOldLine.Cursor = System.Windows.Forms.Cursors.Default;
            chkTaxesUseOldLine.Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            chkTaxesUseOldLine.ForeColor = System.Drawing.SystemColors.ControlText;
            chkTaxesUseOldLine.Location = new System.Drawing.Point(80, 280);
            chkTaxesUseOldLine.Name = "chkTaxesUseOldLine";
            chkTaxesUseOldLine.RightToLeft = System.Windows.Forms.RightToLeft.No;
            chkTaxesUseOldLine.Size = new System.Drawing.Size(193, 17);
            chkTaxesUseOldLine.TabIndex = 10;
            chkTaxesUseOldLine.Tag = "chkTaxesUseOldLine";
            chkTaxesUseOldLine.Text = "Taxes Use Old Line";
            chkTaxesUseOldLine.UseVisualStyleBackColor = false;
            // 
            // chkDontAskAgainAccountQueryWarning
            // 
            chkDontAskAgainAccountQueryWarning.BackColor = System.Drawing.SystemColors.Control;
            chkDontAskAgainAccountQueryWarning.Cursor = System.Windows.Forms.Cursors.Default;
            chkDontAskAgainAccountQueryWarning.Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            chkDontAskAgainAccountQueryWarning.ForeColor = System.Drawing.SystemColors.ControlText;
            chkDontAskAgainAccountQueryWarning.Location = new System.Drawing.Point(80, 264);
            chkDontAskAgainAccountQueryWarning.Name = "chkDontAskAgainAccountQueryWarning";
            chkDontAskAgainAccountQueryWarning.RightToLeft = System.Windows.Forms.RightToLeft.No;
            chkDontAskAgainAccountQueryWarning.Size = new System.Drawing.Size(225, 17);
            chkDontAskAgainAccountQueryWarning.TabIndex = 9;
            chkDontAskAgainAccountQueryWarning.Tag = "chkDontAskAgainAccountQueryWarning";
            chkDontAskAgainAccountQueryWarning.Text = "Dont Ask Again Account Query Warning";
            chkDontAskAgainAccountQueryWarning.UseVisualStyleBackColor = false;
            chkDontAskAgainAccountQueryWarning.Visible = false;
            // 
            // chkDontUseParseCSV
            // 
            chkDontUseParseCSV.BackColor = System.Drawing.SystemColors.Control;
            chkDontUseParseCSV.Checked = true;
            chkDontUseParseCSV.CheckState = System.Windows.Forms.CheckState.Checked;
            chkDontUseParseCSV.Cursor = System.Windows.Forms.Cursors.Default;
            chkDontUseParseCSV.Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            chkDontUseParseCSV.ForeColor = System.Drawing.SystemColors.ControlText;
            chkDontUseParseCSV.Location = new System.Drawing.Point(216, 136);
            chkDontUseParseCSV.Name = "chkDontUseParseCSV";
            chkDontUseParseCSV.RightToLeft = System.Windows.Forms.RightToLeft.No;
            chkDontUseParseCSV.Size = new System.Drawing.Size(129, 17);
            chkDontUseParseCSV.TabIndex = 7;
            chkDontUseParseCSV.Tag = "chkDontUseParseCSV";
            chkDontUseParseCSV.Text = "Dont Use Parse CSV";
            chkDontUseParseCSV.UseVisualStyleBackColor = false;
            // 
            // chkIgnoreNoMatchInvoiceBill
            // 
            chkIgnoreNoMatchInvoiceBill.AutoSize = true;
            chkIgnoreNoMatchInvoiceBill.BackColor = System.Drawing.SystemColors.Control;
            chkIgnoreNoMatchInvoiceBill.Cursor = System.Windows.Forms.Cursors.Default;
            chkIgnoreNoMatchInvoiceBill.Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            chkIgnoreNoMatchInvoiceBill.ForeColor = System.Drawing.SystemColors.ControlText;
            chkIgnoreNoMatchInvoiceBill.Location = new System.Drawing.Point(352, 216);
            chkIgnoreNoMatchInvoiceBill.Name = "chkIgnoreNoMatchInvoiceBill";
            chkIgnoreNoMatchInvoiceBill.RightToLeft = System.Windows.Forms.RightToLeft.No;
            chkIgnoreNoMatchInvoiceBill.Size = new System.Drawing.Size(171, 18);
            chkIgnoreNoMatchInvoiceBill.TabIndex = 5;
            chkIgnoreNoMatchInvoiceBill.Tag = "chkIgnoreNoMatchInvoiceBill";
            chkIgnoreNoMatchInvoiceBill.Text = "Ignore No Matching Invoice/Bill";
            chkIgnoreNoMatchInvoiceBill.UseVisualStyleBackColor = false;
            // 
            // chkTryOtherSPLsIf
            // 
            chkTryOtherSPLsIf.BackColor = System.Drawing.SystemColors.Control;
            chkTryOtherSPLsIf.Cursor = System.Windows.Forms.Cursors.Default;
            chkTryOtherSPLsIf.Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            chkTryOtherSPLsIf.ForeColor = System.Drawing.SystemColors.ControlText;
            chkTryOtherSPLsIf.Location = new System.Drawing.Point(208, 192);
            chkTryOtherSPLsIf.Name = "chkTryOtherSPLsIf";
            chkTryOtherSPLsIf.RightToLeft = System.Windows.Forms.RightToLeft.No;
            chkTryOtherSPLsIf.Size = new System.Drawing.Size(97, 25);
            chkTryOtherSPLsIf.TabIndex = 4;
            chkTryOtherSPLsIf.Tag = "chkTryOtherSPLsIf";
            chkTryOtherSPLsIf.Text = "Do other SPLs if not found";
            chkTryOtherSPLsIf.UseVisualStyleBackColor = false;
            // 
            // _SSTab1_TabPage2
            // 
            _SSTab1_TabPage2.Controls.Add(_fraBase_2);
            _SSTab1_TabPage2.Location = new System.Drawing.Point(4, 22);
            _SSTab1_TabPage2.Name = "_SSTab1_TabPage2";
            _SSTab1_TabPage2.Size = new System.Drawing.Size(729, 431);
            _SSTab1_TabPage2.TabIndex = 2;
            _SSTab1_TabPage2.Text = "Tab 2";
            // 
            // _fraBase_2
            // 
            _fraBase_2.BackColor = System.Drawing.SystemColors.Control;
            _fraBase_2.Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            _fraBase_2.ForeColor = System.Drawing.SystemColors.ControlText;
            _fraBase_2.Location = new System.Drawing.Point(8, 32);
            _fraBase_2.Name = "_fraBase_2";
            _fraBase_2.RightToLeft = System.Windows.Forms.RightToLeft.No;
            _fraBase_2.Size = new System.Drawing.Size(713, 385);
            _fraBase_2.TabIndex = 33;
            _fraBase_2.TabStop = false;
            _fraBase_2.Text = "Frame2";
            // 
            // Timer1
            // 
            Timer1.Interval = 1000;
            // 
            // lblMsg
            // 
            lblMsg.BackColor = System.Drawing.SystemColors.Control;
            lblMsg.Cursor = System.Windows.Forms.Cursors.Default;
            lblMsg.Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            lblMsg.ForeColor = System.Drawing.SystemColors.ControlText;
            lblMsg.Location = new System.Drawing.Point(8, 520);
            lblMsg.Name = "lblMsg";
            lblMsg.RightToLeft = System.Windows.Forms.RightToLeft.No;
            lblMsg.Size = new System.Drawing.Size(857, 41);
            lblMsg.TabIndex = 31;
            // 
            // lblCopyRight
            // 
            lblCopyRight.BackColor = System.Drawing.SystemColors.Control;
            lblCopyRight.Cursor = System.Windows.Forms.Cursors.Default;
            lblCopyRight.Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            lblCopyRight.ForeColor = System.Drawing.SystemColors.ControlText;
            lblCopyRight.Location = new System.Drawing.Point(8, 576);
            lblCopyRight.Name = "lblCopyRight";
            lblCopyRight.RightToLeft = System.Windows.Forms.RightToLeft.No;
            lblCopyRight.Size = new System.Drawing.Size(793, 17);
            lblCopyRight.TabIndex = 30;
            lblCopyRight.Text = "Label1";
            // 
            // frmInternal
            // 
            AutoScaleDimensions = new System.Drawing.SizeF(96.0f, 96.0f);
            AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi;
            BackColor = System.Drawing.SystemColors.Control;
            ClientSize = new System.Drawing.Size(931, 615);
            Controls.Add(cmdQuit);
            Controls.Add(cmdSaveSettings);
            Controls.Add(cmdEnd);
            Controls.Add(SSTab1);
            Controls.Add(lblMsg);
            Controls.Add(lblCopyRight);
            Cursor = System.Windows.Forms.Cursors.Default;
            Font = new Font("Arial", 8.0f, FontStyle.Regular, GraphicsUnit.Point, ((byte)0));
            Location = new System.Drawing.Point(4, 30);
            Name = "frmInternal";
            RightToLeft = System.Windows.Forms.RightToLeft.No;
            Text = "Internal";
            fraTransIDTypes.ResumeLayout(false);
            Frame1.ResumeLayout(false);
            fraBPApply.ResumeLayout(false);
            SSTab1.ResumeLayout(false);
            _SSTab1_TabPage0.ResumeLayout(false);
            _fraBase_0.ResumeLayout(false);
            _SSTab1_TabPage1.ResumeLayout(false);
            _fraBase_1.ResumeLayout(false);
            _fraBase_1.PerformLayout();
            Frame11.ResumeLayout(false);
            Frame11.PerformLayout();
            _SSTab1_TabPage2.ResumeLayout(false);
            ResumeLayout(false);

        }

        /// <summary>
        /// Its text is its own name; InitializeComponent places it in _fraBase_0 on Tab 0.
        /// </summary>
        private CheckBox _chkDontUseQBEnglishMsg;

        public virtual CheckBox chkDontUseQBEnglishMsg
        {
            get
            {
                return _chkDontUseQBEnglishMsg;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _chkDontUseQBEnglishMsg = value;
            }
        }

        /// <summary>
        /// Sits in Frame11 beside txtBPBillAfter, with a tooltip about skipping characters to reach
        /// the Bill number.
        /// </summary>
        private CheckBox _chkBPBillNoAfter;

        public virtual CheckBox chkBPBillNoAfter
        {
            get { return _chkBPBillNoAfter; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _chkBPBillNoAfter = value;
            }
        }

        /// <summary>
        /// MaxLength 0 leaves the text length at the control's maximum, and AcceptsReturn is set.
        /// </summary>
        private TextBox _txtBPBillAfter;

        public virtual TextBox txtBPBillAfter
        {
            get { return _txtBPBillAfter; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _txtBPBillAfter = value;
            }
        }

        /// <summary>
        /// Attaches chkBPAutoLUAlpha_CheckStateChanged to each box in the list. The list must
        /// already be filled: a null list makes the foreach throw NullReferenceException.
        /// </summary>
        private void AddHandlers()
        {
            // Each box passes through CommonM.CHK before it is wired. That field is left pointing
            // at the last box in the list.
            foreach (CheckBox checkBox in chkBPAutoLUAlpha)
            {
                CommonM.CHK = checkBox;
                CommonM.CHK.CheckStateChanged += chkBPAutoLUAlpha_CheckStateChanged;
            }
        }

        /// <summary>
        /// Fits the form to the primary screen, then builds the chkBPAutoLUAlpha list from the two
        /// designer boxes and wires their handlers. This has to run before ReadIni so the list
        /// exists when saved values are applied.
        /// </summary>
        private void PopulateListOFs()
        {
            // Width and height are clamped separately, so a form wider than the screen is only
            // narrowed. The window's position is not moved.
            if (Width > Screen.PrimaryScreen.Bounds.Width)
            {
                Width = Screen.PrimaryScreen.Bounds.Width;
            }
            if (Height > Screen.PrimaryScreen.Bounds.Height)
            {
                Height = Screen.PrimaryScreen.Bounds.Height;
            }
            // The designer's index-0 box is the starting control handed to MakeCtlArray.
            Control firstControl = _chkBPAutoLUAlpha_0;
            // Boxed as object to match MakeCtlArray's ref parameter; on the first call the list
            // field is still null here.
            object controlArray = chkBPAutoLUAlpha;
            // The count of 2 matches the two designer boxes, _chkBPAutoLUAlpha_0 and
            // _chkBPAutoLUAlpha_1. Both carry the Tag "chkBPAutoLUAlpha". The list and first
            // control are passed by ref and read back below, because the callee may replace them.
            CommonM.MakeCtlArray(ref firstControl, ref controlArray, 2, this);
            // The cast throws InvalidCastException if anything but a List<CheckBox> comes back; a
            // null result passes the cast but makes AddHandlers throw.
            chkBPAutoLUAlpha = (List<CheckBox>)controlArray;
            _chkBPAutoLUAlpha_0 = (CheckBox)firstControl;
            // Handlers are only attached after the list is built, because the handler indexes into
            // chkBPAutoLUAlpha. Calling this a second time would attach each handler twice, which
            // is why the callers guard it with iniRead.
            AddHandlers();
        }

        /// <summary>
        /// Same save as cmdSaveSettings_Click, but it hides the form afterwards. The cmdEnd button
        /// ("Close Save Settings") calls it.
        /// </summary>
        private void cmdClose_Click()
        {
            CommonM.iniChanged = true;
            Form form = null;
            bool saveFlag = false;
            string section = "";
            string fileName = "";
            bool saveAll = true;
            bool showMessage = true;
            string result = "";
            // lblMsg is not updated here; the form is hidden straight after the save returns.
            CommonM.SaveSettings(ref form, ref saveFlag, ref section, fileName, saveAll, showMessage, ref result);
            // If SaveSettings throws, Hide is skipped and the form stays visible.
            Hide();
        }

        /// <summary>
        /// Hides the form without saving. Edits stay in the controls, and because iniRead stays
        /// true, the next Load does not reload them. cmdQuit has CausesValidation off, so
        /// validation does not block this exit.
        /// </summary>
        private void cmdQuit_Click(object eventSender, EventArgs eventArgs)
        {
            Hide();
        }

        /// <summary>
        /// Maps the WinForms close event onto the VB6-style query-unload. The CloseReason value is
        /// narrowed to short, and Cancel becomes -1 for true and 0 for false. Any nonzero value
        /// handed back by FormQueryUnload cancels the close.
        /// </summary>
        private void frmInternal_FormClosing(object eventSender, FormClosingEventArgs eventArgs)
        {
            // Cancel may already be true if an earlier FormClosing handler cancelled, so the
            // current value is passed in rather than assumed false.
            bool cancel = eventArgs.Cancel;
            CloseReason closeReason = eventArgs.CloseReason;
            // A local copy of this, so it can be passed by ref; FormQueryUnload reassigning it
            // changes nothing outside this method.
            Form form = this;
            // The conversion is checked, so a CloseReason value outside the short range would
            // throw. The enum values used by WinForms fit comfortably.
            short unloadMode = checked((short)(int)closeReason);
            // -1 stands for True in the VB6-style convention that FormQueryUnload expects.
            short cancelValue = (short)(cancel ? -1 : 0);
            CommonM.FormQueryUnload(ref form, ref unloadMode, ref cancelValue);
            // Example: clicking the close box gives CloseReason.UserClosing (3) with Cancel false,
            // so unloadMode 3 and cancelValue 0 go in; if FormQueryUnload sets cancelValue to -1,
            // the close is cancelled.
            eventArgs.Cancel = cancelValue != 0;
        }

        /// <summary>
        /// Saves every setting and leaves the form open; the result is shown in lblMsg. Setting
        /// iniChanged first marks the settings as changed, presumably so the save treats them as
        /// dirty.
        /// </summary>
        private void cmdSaveSettings_Click(object eventSender, EventArgs eventArgs)
        {
            CommonM.iniChanged = true;
            // A null form with saveAll true and an empty section and file name asks SaveSettings
            // to write all settings to its default location. The ref outputs are ignored.
            Form form = null;
            bool saveFlag = false;
            string section = "";
            string fileName = "";
            bool saveAll = true;
            bool showMessage = true;
            string result = "";
            CommonM.SaveSettings(ref form, ref saveFlag, ref section, fileName, saveAll, showMessage, ref result);
            // Runs only if SaveSettings returns normally; an exception leaves lblMsg unchanged.
            lblMsg.Text = "Settings Saved";
        }

        /// <summary>
        /// The settings are loaded from the ini only on the first Load. The iniRead guard stops a
        /// re-show from overwriting unsaved edits and from adding the handlers again.
        /// </summary>
        private void frmInternal_Load(object eventSender, EventArgs eventArgs)
        {
            if (!iniRead)
            {
                // The control collection is built before PopulateListOFs and ReadIni, which take
                // their controls from it. Changing this order would apply saved values to an
                // incomplete set of controls.
                CommonM.CreateCtlCollection(this, -3);
                PopulateListOFs();
                Form form = this;
                bool readAll = true;
                bool applyValues = true;
                string[] values = null;
                // The ref locals let ReadIni change them without affecting anything outside this
                // call, and values starts null.
                CommonM.ReadIni(ref form, ref readAll, ref applyValues, ref values, false);
                // The flag is set only after ReadIni returns. If ReadIni throws, the next Load
                // runs the whole sequence again, including AddHandlers.
                iniRead = true;
            }
        }

        /// <summary>
        /// This runs the same first-time load as frmInternal_Load without showing the form. It also
        /// copies the vendor-lookup choice into CommonM.B. It always returns true. If iniRead is
        /// already set, CommonM.B is not refreshed.
        /// </summary>
        public bool Logical_Form_Load()
        {
            if (!iniRead)
            {
                // The same three steps as frmInternal_Load, in the same order; a change to one
                // sequence has to be made in the other too, or the shown and hidden load paths
                // would prepare the form differently.
                CommonM.CreateCtlCollection(this, -3);
                PopulateListOFs();
                Form form = this;
                bool readAll = true;
                bool applyValues = true;
                string[] values = null;
                CommonM.ReadIni(ref form, ref readAll, ref applyValues, ref values, false);
                iniRead = true;
                // This reads the control through aIIFImporterM.FormInternal rather than this. The
                // value only reflects this form when that reference points to this instance.
                CommonM.B = aIIFImporterM.FormInternal.optVendLookUP.Checked;
            }
            return true;
        }

        /// <summary>
        /// Makes the two chkBPAutoLUAlpha boxes act as an either-or pair: checking one unchecks the
        /// other. Any index other than 0 maps to other index 0, so with index 1 the partner is box
        /// 0. Unchecking a box leaves its partner alone, so both may end up unchecked.
        /// </summary>
        private void chkBPAutoLUAlpha_CheckStateChanged(object eventSender, EventArgs eventArgs)
        {
            // The index comes from CommonM.GetIndex. Any value other than 0 or 1 would fail when
            // used to index the list.
            short index = CommonM.GetIndex(eventSender);
            // Example: a change on box 1 gives index 1 and otherIndex stays 0; a change on box 0
            // gives index 0 and otherIndex 1.
            short otherIndex = 0;
            if (index == 0)
            {
                otherIndex = 1;
            }
            // Only a transition to Checked clears the partner. The partner's own CheckStateChanged
            // then fires with Unchecked and stops here, so the two handlers do not recurse.
            if (chkBPAutoLUAlpha[index].CheckState == CheckState.Checked)
            {
                // Setting CheckState here raises the partner's CheckStateChanged synchronously,
                // before this handler returns.
                chkBPAutoLUAlpha[otherIndex].CheckState = CheckState.Unchecked;
            }
        }

        /// <summary>
        /// Runs once from Dispose through the m_vb6FormDefInstance guard and only hides the form.
        /// </summary>
        private void Form_Terminate_Renamed()
        {
            Hide();
        }
    }
}
