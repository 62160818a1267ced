using Microsoft.VisualBasic.CompilerServices;

namespace IIFImporterQBO
{
    [global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    internal partial class frmSettingsBase : System.Windows.Forms.Form
    {

        #region "Windows Form Designer generated code "
        [System.Diagnostics.DebuggerNonUserCode()]
        public frmSettingsBase()
        {
            this.FormClosing += frmSettingsBase_FormClosing;
            this.Load += frmSettingsBase_Load;
            this.InitializeComponent();
        }

        // Form overrides dispose to clean up the component list.
        [System.Diagnostics.DebuggerNonUserCode()]
        protected override void Dispose(bool Disposing)
        {
            if (Disposing)
            {
                if (components != null)
                {
                    components.Dispose();
                }
            }
            base.Dispose(Disposing);
        }

        private System.ComponentModel.IContainer components;
        public System.Windows.Forms.ToolTip ToolTip1;
        private System.Windows.Forms.Button _cmdClose;

        public virtual System.Windows.Forms.Button cmdClose
        {
            get
            {
                return _cmdClose;
            }
            set
            {
                if (_cmdClose != null)
                {
                    _cmdClose.Click -= cmdClose_Click;
                }

                _cmdClose = value;
                if (_cmdClose != null)
                {
                    _cmdClose.Click += cmdClose_Click;
                }
            }
        }

        private System.Windows.Forms.Button _cmdReturn;

        public virtual System.Windows.Forms.Button cmdReturn
        {
            get
            {
                return _cmdReturn;
            }
            set
            {
                if (_cmdReturn != null)
                {
                    _cmdReturn.Click -= cmdReturn_Click;
                }

                _cmdReturn = value;
                if (_cmdReturn != null)
                {
                    _cmdReturn.Click += cmdReturn_Click;
                }
            }
        }

        private System.Windows.Forms.Button _cmdSaveSettings;

        public virtual System.Windows.Forms.Button cmdSaveSettings
        {
            get
            {
                return _cmdSaveSettings;
            }
            set
            {
                if (_cmdSaveSettings != null)
                {
                    _cmdSaveSettings.Click -= cmdSaveSettings_Click;
                }

                _cmdSaveSettings = value;
                if (_cmdSaveSettings != null)
                {
                    _cmdSaveSettings.Click += cmdSaveSettings_Click;
                }
            }
        }

        private System.Windows.Forms.CheckBox _chkSkipIncludeRet;

        public virtual System.Windows.Forms.CheckBox chkSkipIncludeRet
        {
            get
            {
                return _chkSkipIncludeRet;
            }
            set
            {
                _chkSkipIncludeRet = value;
            }
        }

        private System.Windows.Forms.CheckBox _chkCacheTransReportAutoLoad;

        public virtual System.Windows.Forms.CheckBox chkCacheTransReportAutoLoad
        {
            get
            {
                return _chkCacheTransReportAutoLoad;
            }
            set
            {
                _chkCacheTransReportAutoLoad = value;
            }
        }

        private System.Windows.Forms.TextBox _txtCacheTransDaysBack;

        public virtual System.Windows.Forms.TextBox txtCacheTransDaysBack
        {
            get
            {
                return _txtCacheTransDaysBack;
            }
            set
            {
                _txtCacheTransDaysBack = value;
            }
        }

        private System.Windows.Forms.CheckBox _chkCacheTransReportEnabled;

        public virtual System.Windows.Forms.CheckBox chkCacheTransReportEnabled
        {
            get
            {
                return _chkCacheTransReportEnabled;
            }
            set
            {
                _chkCacheTransReportEnabled = value;
            }
        }

        private System.Windows.Forms.TextBox _txtIterationMaxTrans;

        public virtual System.Windows.Forms.TextBox txtIterationMaxTrans
        {
            get
            {
                return _txtIterationMaxTrans;
            }
            set
            {
                _txtIterationMaxTrans = value;
            }
        }

        private System.Windows.Forms.Button _cmdCacheTransRptWrite;

        public virtual System.Windows.Forms.Button cmdCacheTransRptWrite
        {
            get
            {
                return _cmdCacheTransRptWrite;
            }
            set
            {
                _cmdCacheTransRptWrite = value;
            }
        }

        private System.Windows.Forms.Button _cmdCacheTransRtpLoadFromFile;

        public virtual System.Windows.Forms.Button cmdCacheTransRtpLoadFromFile
        {
            get
            {
                return _cmdCacheTransRtpLoadFromFile;
            }
            set
            {
                _cmdCacheTransRtpLoadFromFile = value;
            }
        }

        private System.Windows.Forms.Button _cmdCacheTransLoadFromQB;

        public virtual System.Windows.Forms.Button cmdCacheTransLoadFromQB
        {
            get
            {
                return _cmdCacheTransLoadFromQB;
            }
            set
            {
                _cmdCacheTransLoadFromQB = value;
            }
        }

        private System.Windows.Forms.Label _Label2;

        public virtual System.Windows.Forms.Label Label2
        {
            get
            {
                return _Label2;
            }
            set
            {
                _Label2 = value;
            }
        }

        private System.Windows.Forms.Label __lbl_0;

        public virtual System.Windows.Forms.Label _lbl_0
        {
            get
            {
                return __lbl_0;
            }
            set
            {
                __lbl_0 = value;
            }
        }
        private System.Windows.Forms.GroupBox _fraCacheTrans;

        public virtual System.Windows.Forms.GroupBox fraCacheTrans
        {
            get
            {
                return _fraCacheTrans;
            }
            set
            {
                _fraCacheTrans = value;
            }
        }

        private System.Windows.Forms.TextBox _txtIterationMax;

        public virtual System.Windows.Forms.TextBox txtIterationMax
        {
            get
            {
                return _txtIterationMax;
            }
            set
            {
                _txtIterationMax = value;
            }
        }

        private System.Windows.Forms.RadioButton __optItemQuery_2;

        public virtual System.Windows.Forms.RadioButton _optItemQuery_2
        {
            get
            {
                return __optItemQuery_2;
            }
            set
            {
                __optItemQuery_2 = value;
            }
        }

        private System.Windows.Forms.RadioButton __optItemQuery_1;

        public virtual System.Windows.Forms.RadioButton _optItemQuery_1
        {
            get
            {
                return __optItemQuery_1;
            }
            set
            {
                __optItemQuery_1 = value;
            }
        }

        private System.Windows.Forms.RadioButton __optItemQuery_0;

        public virtual System.Windows.Forms.RadioButton _optItemQuery_0
        {
            get
            {
                return __optItemQuery_0;
            }
            set
            {
                __optItemQuery_0 = value;
            }
        }
        private System.Windows.Forms.GroupBox __Frame2_4;

        public virtual System.Windows.Forms.GroupBox _Frame2_4
        {
            get
            {
                return __Frame2_4;
            }
            set
            {
                __Frame2_4 = value;
            }
        }

        private System.Windows.Forms.CheckBox _chkBypassVendorQuery;

        public virtual System.Windows.Forms.CheckBox chkBypassVendorQuery
        {
            get
            {
                return _chkBypassVendorQuery;
            }
            set
            {
                _chkBypassVendorQuery = value;
            }
        }

        private System.Windows.Forms.TextBox _txtCacheFN;

        public virtual System.Windows.Forms.TextBox txtCacheFN
        {
            get
            {
                return _txtCacheFN;
            }
            set
            {
                _txtCacheFN = value;
            }
        }

        private System.Windows.Forms.CheckBox _chkCacheEnabled;

        public virtual System.Windows.Forms.CheckBox chkCacheEnabled
        {
            get
            {
                return _chkCacheEnabled;
            }
            set
            {
                _chkCacheEnabled = value;
            }
        }

        private System.Windows.Forms.CheckBox _chkCacheVendors;

        public virtual System.Windows.Forms.CheckBox chkCacheVendors
        {
            get
            {
                return _chkCacheVendors;
            }
            set
            {
                _chkCacheVendors = value;
            }
        }

        private System.Windows.Forms.CheckBox _chkCacheCustomers;

        public virtual System.Windows.Forms.CheckBox chkCacheCustomers
        {
            get
            {
                return _chkCacheCustomers;
            }
            set
            {
                _chkCacheCustomers = value;
            }
        }

        private System.Windows.Forms.CheckBox _chkCacheItems;

        public virtual System.Windows.Forms.CheckBox chkCacheItems
        {
            get
            {
                return _chkCacheItems;
            }
            set
            {
                _chkCacheItems = value;
            }
        }

        private System.Windows.Forms.CheckBox _chkCacheDeltaQuery;

        public virtual System.Windows.Forms.CheckBox chkCacheDeltaQuery
        {
            get
            {
                return _chkCacheDeltaQuery;
            }
            set
            {
                _chkCacheDeltaQuery = value;
            }
        }
        private System.Windows.Forms.GroupBox _fraCache;

        public virtual System.Windows.Forms.GroupBox fraCache
        {
            get
            {
                return _fraCache;
            }
            set
            {
                _fraCache = value;
            }
        }

        private System.Windows.Forms.CheckBox _chkBypassItemQuery;

        public virtual System.Windows.Forms.CheckBox chkBypassItemQuery
        {
            get
            {
                return _chkBypassItemQuery;
            }
            set
            {
                _chkBypassItemQuery = value;
            }
        }

        private System.Windows.Forms.CheckBox _chkBypassCustomerQuery;

        public virtual System.Windows.Forms.CheckBox chkBypassCustomerQuery
        {
            get
            {
                return _chkBypassCustomerQuery;
            }
            set
            {
                _chkBypassCustomerQuery = value;
            }
        }

        private System.Windows.Forms.Label __lbl_57;

        public virtual System.Windows.Forms.Label _lbl_57
        {
            get
            {
                return __lbl_57;
            }
            set
            {
                __lbl_57 = value;
            }
        }
        private System.Windows.Forms.GroupBox _fraPerformanceLists;

        public virtual System.Windows.Forms.GroupBox fraPerformanceLists
        {
            get
            {
                return _fraPerformanceLists;
            }
            set
            {
                _fraPerformanceLists = value;
            }
        }

        private System.Windows.Forms.TextBox _txtDeleteDaysErrLog;

        public virtual System.Windows.Forms.TextBox txtDeleteDaysErrLog
        {
            get
            {
                return _txtDeleteDaysErrLog;
            }
            set
            {
                _txtDeleteDaysErrLog = value;
            }
        }

        private System.Windows.Forms.TextBox _txtDeleteDaysDebugErr;

        public virtual System.Windows.Forms.TextBox txtDeleteDaysDebugErr
        {
            get
            {
                return _txtDeleteDaysDebugErr;
            }
            set
            {
                _txtDeleteDaysDebugErr = value;
            }
        }

        private System.Windows.Forms.Label __lbl_29;

        public virtual System.Windows.Forms.Label _lbl_29
        {
            get
            {
                return __lbl_29;
            }
            set
            {
                __lbl_29 = value;
            }
        }
        private System.Windows.Forms.GroupBox _Frame0;

        public virtual System.Windows.Forms.GroupBox Frame0
        {
            get
            {
                return _Frame0;
            }
            set
            {
                _Frame0 = value;
            }
        }
        private System.Windows.Forms.GroupBox __fraBase_0;

        public virtual System.Windows.Forms.GroupBox _fraBase_0
        {
            get
            {
                return __fraBase_0;
            }
            set
            {
                __fraBase_0 = value;
            }
        }
        private System.Windows.Forms.TabPage __SSTab1_TabPage0;

        public virtual System.Windows.Forms.TabPage _SSTab1_TabPage0
        {
            get
            {
                return __SSTab1_TabPage0;
            }
            set
            {
                __SSTab1_TabPage0 = value;
            }
        }

        private System.Windows.Forms.CheckBox _chkDoRounding;

        public virtual System.Windows.Forms.CheckBox chkDoRounding
        {
            get
            {
                return _chkDoRounding;
            }
            set
            {
                _chkDoRounding = value;
            }
        }

        private System.Windows.Forms.TextBox _txtFormatAmt;

        public virtual System.Windows.Forms.TextBox txtFormatAmt
        {
            get
            {
                return _txtFormatAmt;
            }
            set
            {
                _txtFormatAmt = value;
            }
        }

        private System.Windows.Forms.TextBox _txtFormatCost;

        public virtual System.Windows.Forms.TextBox txtFormatCost
        {
            get
            {
                return _txtFormatCost;
            }
            set
            {
                _txtFormatCost = value;
            }
        }

        private System.Windows.Forms.TextBox _txtFormatPrice;

        public virtual System.Windows.Forms.TextBox txtFormatPrice
        {
            get
            {
                return _txtFormatPrice;
            }
            set
            {
                _txtFormatPrice = value;
            }
        }

        private System.Windows.Forms.TextBox _txtQBOETimeTrackHasBeenBilled;

        public virtual System.Windows.Forms.TextBox txtQBOETimeTrackHasBeenBilled
        {
            get
            {
                return _txtQBOETimeTrackHasBeenBilled;
            }
            set
            {
                _txtQBOETimeTrackHasBeenBilled = value;
            }
        }

        private System.Windows.Forms.Label __lbl_2;

        public virtual System.Windows.Forms.Label _lbl_2
        {
            get
            {
                return __lbl_2;
            }
            set
            {
                __lbl_2 = value;
            }
        }

        private System.Windows.Forms.Label __lbl_1;

        public virtual System.Windows.Forms.Label _lbl_1
        {
            get
            {
                return __lbl_1;
            }
            set
            {
                __lbl_1 = value;
            }
        }
        private System.Windows.Forms.GroupBox __fraBase_1;

        public virtual System.Windows.Forms.GroupBox _fraBase_1
        {
            get
            {
                return __fraBase_1;
            }
            set
            {
                __fraBase_1 = value;
            }
        }
        private System.Windows.Forms.TabPage __SSTab1_TabPage1;

        public virtual System.Windows.Forms.TabPage _SSTab1_TabPage1
        {
            get
            {
                return __SSTab1_TabPage1;
            }
            set
            {
                __SSTab1_TabPage1 = value;
            }
        }
        private System.Windows.Forms.TabPage __SSTab1_TabPage2;

        public virtual System.Windows.Forms.TabPage _SSTab1_TabPage2
        {
            get
            {
                return __SSTab1_TabPage2;
            }
            set
            {
                __SSTab1_TabPage2 = value;
            }
        }
        private System.Windows.Forms.TabControl _SSTab1;

        public virtual System.Windows.Forms.TabControl SSTab1
        {
            get
            {
                return _SSTab1;
            }
            set
            {
                _SSTab1 = value;
            }
        }
        private System.Windows.Forms.Label _lblCopyRight;

        public virtual System.Windows.Forms.Label lblCopyRight
        {
            get
            {
                return _lblCopyRight;
            }
            set
            {
                _lblCopyRight = value;
            }
        }
        private System.Windows.Forms.Label _lblMsg;

        public virtual System.Windows.Forms.Label lblMsg
        {
            get
            {
                return _lblMsg;
            }
            set
            {
                _lblMsg = value;
            }
        }
        // NOTE: The following procedure is required by the Windows Form Designer
        // It can be modified using the Windows Form Designer.  
        // Do not modify it using the code editor.
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.ToolTip1 = new System.Windows.Forms.ToolTip(this.components);
            this.cmdClose = new System.Windows.Forms.Button();
            this.cmdReturn = new System.Windows.Forms.Button();
            this.cmdSaveSettings = new System.Windows.Forms.Button();
            this.SSTab1 = new System.Windows.Forms.TabControl();
            this._SSTab1_TabPage0 = new System.Windows.Forms.TabPage();
            this._fraBase_0 = new System.Windows.Forms.GroupBox();
            this.cboQBConnectScreenSecs = new System.Windows.Forms.ComboBox();
            this.grpErrLog = new System.Windows.Forms.GroupBox();
            this.optErrLogPrefixSuffixNone = new System.Windows.Forms.RadioButton();
            this.optErrLogSuffixWithIIFName = new System.Windows.Forms.RadioButton();
            this.optErrLogPrefixWithIIFName = new System.Windows.Forms.RadioButton();
            this.chkErrLogNoDateTime = new System.Windows.Forms.CheckBox();
            this.chkPutErrorFileInProgramFolder = new System.Windows.Forms.CheckBox();
            this.grpMisc = new System.Windows.Forms.GroupBox();
            this.lstOptMisc = new System.Windows.Forms.CheckedListBox();
            this.chkSkipIncludeRet = new System.Windows.Forms.CheckBox();
            this.fraPerformanceLists = new System.Windows.Forms.GroupBox();
            this.txtIterationMax = new System.Windows.Forms.TextBox();
            this._Frame2_4 = new System.Windows.Forms.GroupBox();
            this._optItemQuery_2 = new System.Windows.Forms.RadioButton();
            this._optItemQuery_1 = new System.Windows.Forms.RadioButton();
            this._optItemQuery_0 = new System.Windows.Forms.RadioButton();
            this.chkBypassVendorQuery = new System.Windows.Forms.CheckBox();
            this.fraCache = new System.Windows.Forms.GroupBox();
            this.txtCacheFN = new System.Windows.Forms.TextBox();
            this.chkCacheEnabled = new System.Windows.Forms.CheckBox();
            this.chkCacheVendors = new System.Windows.Forms.CheckBox();
            this.chkCacheCustomers = new System.Windows.Forms.CheckBox();
            this.chkCacheItems = new System.Windows.Forms.CheckBox();
            this.chkCacheDeltaQuery = new System.Windows.Forms.CheckBox();
            this.chkBypassItemQuery = new System.Windows.Forms.CheckBox();
            this.chkBypassCustomerQuery = new System.Windows.Forms.CheckBox();
            this._lbl_57 = new System.Windows.Forms.Label();
            this.Frame0 = new System.Windows.Forms.GroupBox();
            this.chkDontLogAllCtls = new System.Windows.Forms.CheckBox();
            this.txtDeleteDaysErrLog = new System.Windows.Forms.TextBox();
            this.txtDeleteDaysDebugErr = new System.Windows.Forms.TextBox();
            this._lbl_29 = new System.Windows.Forms.Label();
            this.cmdTest2 = new System.Windows.Forms.Button();
            this.fraCacheTrans = new System.Windows.Forms.GroupBox();
            this.chkCacheTransReportAutoLoad = new System.Windows.Forms.CheckBox();
            this.txtCacheTransDaysBack = new System.Windows.Forms.TextBox();
            this.chkCacheTransReportEnabled = new System.Windows.Forms.CheckBox();
            this.txtIterationMaxTrans = new System.Windows.Forms.TextBox();
            this.cmdCacheTransRptWrite = new System.Windows.Forms.Button();
            this.cmdCacheTransRtpLoadFromFile = new System.Windows.Forms.Button();
            this.cmdCacheTransLoadFromQB = new System.Windows.Forms.Button();
            this.Label2 = new System.Windows.Forms.Label();
            this._lbl_0 = new System.Windows.Forms.Label();
            this.dtpCacheTransDaysBack = new System.Windows.Forms.DateTimePicker();
            this.dtpCacheLastQDateNew = new System.Windows.Forms.DateTimePicker();
            this._SSTab1_TabPage1 = new System.Windows.Forms.TabPage();
            this._fraBase_1 = new System.Windows.Forms.GroupBox();
            this.chkDontUseScriptAutoAns = new System.Windows.Forms.CheckBox();
            this.Label1 = new System.Windows.Forms.Label();
            this.chkDontReadAll = new System.Windows.Forms.CheckBox();
            this.chkDontConvertPgmChars = new System.Windows.Forms.CheckBox();
            this.chkDoRounding = new System.Windows.Forms.CheckBox();
            this.txtFormatAmt = new System.Windows.Forms.TextBox();
            this.txtFormatCost = new System.Windows.Forms.TextBox();
            this.txtFormatPrice = new System.Windows.Forms.TextBox();
            this.txtQBOETimeTrackHasBeenBilled = new System.Windows.Forms.TextBox();
            this._lbl_2 = new System.Windows.Forms.Label();
            this._lbl_1 = new System.Windows.Forms.Label();
            this._SSTab1_TabPage2 = new System.Windows.Forms.TabPage();
            this.GroupBox1 = new System.Windows.Forms.GroupBox();
            this.fraQBBugs = new System.Windows.Forms.GroupBox();
            this.chkQBBugChangeAmtsTaxIncluded = new System.Windows.Forms.CheckBox();
            this.chkTruncLeft = new System.Windows.Forms.CheckBox();
            this.chkUseExcelForCSV = new System.Windows.Forms.CheckBox();
            this.chkExcelOpenFileNotOpenSheet = new System.Windows.Forms.CheckBox();
            this.chkClipboardDisabled = new System.Windows.Forms.CheckBox();
            this.fraDateTime = new System.Windows.Forms.GroupBox();
            this.txtLastDateTimeNowLessSecs = new System.Windows.Forms.TextBox();
            this._txtTimeDiff_1 = new System.Windows.Forms.TextBox();
            this._txtTimeDiff_20 = new System.Windows.Forms.TextBox();
            this._lbl_16 = new System.Windows.Forms.Label();
            this._Label1_1 = new System.Windows.Forms.Label();
            this._Label1_0 = new System.Windows.Forms.Label();
            this.TabPage1 = new System.Windows.Forms.TabPage();
            this.txtDebugLevel = new System.Windows.Forms.TextBox();
            this.Label13 = new System.Windows.Forms.Label();
            this.chkQBOInvoiceBalance0BugExists = new System.Windows.Forms.CheckBox();
            this.lblCopyRight = new System.Windows.Forms.Label();
            this.lblMsg = new System.Windows.Forms.Label();
            this.SSTab1.SuspendLayout();
            this._SSTab1_TabPage0.SuspendLayout();
            this._fraBase_0.SuspendLayout();
            this.grpErrLog.SuspendLayout();
            this.grpMisc.SuspendLayout();
            this.fraPerformanceLists.SuspendLayout();
            this._Frame2_4.SuspendLayout();
            this.fraCache.SuspendLayout();
            this.Frame0.SuspendLayout();
            this.fraCacheTrans.SuspendLayout();
            this._SSTab1_TabPage1.SuspendLayout();
            this._fraBase_1.SuspendLayout();
            this._SSTab1_TabPage2.SuspendLayout();
            this.GroupBox1.SuspendLayout();
            this.fraQBBugs.SuspendLayout();
            this.fraDateTime.SuspendLayout();
            this.TabPage1.SuspendLayout();
            this.SuspendLayout();
            // 
            // cmdClose
            // 
            this.cmdClose.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.cmdClose.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.cmdClose.ForeColor = System.Drawing.SystemColors.ControlText;
            this.cmdClose.Location = new System.Drawing.Point(927, 46);
            this.cmdClose.Name = "cmdClose";
            this.cmdClose.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.cmdClose.Size = new System.Drawing.Size(81, 49);
            this.cmdClose.TabIndex = 12;
            this.cmdClose.Text = "Close (Save Settings)";
            this.cmdClose.UseVisualStyleBackColor = false;
            // 
            // cmdReturn
            // 
            this.cmdReturn.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.cmdReturn.CausesValidation = false;
            this.cmdReturn.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.cmdReturn.ForeColor = System.Drawing.SystemColors.ControlText;
            this.cmdReturn.Location = new System.Drawing.Point(927, 126);
            this.cmdReturn.Name = "cmdReturn";
            this.cmdReturn.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.cmdReturn.Size = new System.Drawing.Size(81, 65);
            this.cmdReturn.TabIndex = 11;
            this.cmdReturn.Text = "Return (Don't save Settings)";
            this.cmdReturn.UseVisualStyleBackColor = false;
            // 
            // cmdSaveSettings
            // 
            this.cmdSaveSettings.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.cmdSaveSettings.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.cmdSaveSettings.ForeColor = System.Drawing.SystemColors.ControlText;
            this.cmdSaveSettings.Location = new System.Drawing.Point(927, 238);
            this.cmdSaveSettings.Name = "cmdSaveSettings";
            this.cmdSaveSettings.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.cmdSaveSettings.Size = new System.Drawing.Size(81, 41);
            this.cmdSaveSettings.TabIndex = 10;
            this.cmdSaveSettings.Text = "Save Settings";
            this.cmdSaveSettings.UseVisualStyleBackColor = false;
            // 
            // SSTab1
            // 
            this.SSTab1.Controls.Add(this._SSTab1_TabPage0);
            this.SSTab1.Controls.Add(this._SSTab1_TabPage1);
            this.SSTab1.Controls.Add(this._SSTab1_TabPage2);
            this.SSTab1.Controls.Add(this.TabPage1);
            this.SSTab1.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.SSTab1.ItemSize = new System.Drawing.Size(42, 18);
            this.SSTab1.Location = new System.Drawing.Point(16, 24);
            this.SSTab1.Name = "SSTab1";
            this.SSTab1.SelectedIndex = 1;
            this.SSTab1.Size = new System.Drawing.Size(909, 489);
            this.SSTab1.TabIndex = 0;
            // 
            // _SSTab1_TabPage0
            // 
            this._SSTab1_TabPage0.Controls.Add(this._fraBase_0);
            this._SSTab1_TabPage0.Location = new System.Drawing.Point(4, 22);
            this._SSTab1_TabPage0.Name = "_SSTab1_TabPage0";
            this._SSTab1_TabPage0.Size = new System.Drawing.Size(901, 463);
            this._SSTab1_TabPage0.TabIndex = 0;
            this._SSTab1_TabPage0.Text = "Performance";
            // 
            // _fraBase_0
            // 
            this._fraBase_0.BackColor = System.Drawing.SystemColors.Control;
            this._fraBase_0.Controls.Add(this.txtDebugLevel);
            this._fraBase_0.Controls.Add(this.Label13);
            this._fraBase_0.Controls.Add(this.grpErrLog);
            this._fraBase_0.Controls.Add(this.grpMisc);
            this._fraBase_0.Controls.Add(this.cmdTest2);
            this._fraBase_0.Controls.Add(this.chkSkipIncludeRet);
            this._fraBase_0.Controls.Add(this.fraCacheTrans);
            this._fraBase_0.Controls.Add(this.fraPerformanceLists);
            this._fraBase_0.Controls.Add(this.Frame0);
            this._fraBase_0.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this._fraBase_0.ForeColor = System.Drawing.SystemColors.ControlText;
            this._fraBase_0.Location = new System.Drawing.Point(21, 3);
            this._fraBase_0.Name = "_fraBase_0";
            this._fraBase_0.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this._fraBase_0.Size = new System.Drawing.Size(872, 426);
            this._fraBase_0.TabIndex = 1;
            this._fraBase_0.TabStop = false;
            // 
            // cboQBConnectScreenSecs
            // 
            this.cboQBConnectScreenSecs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboQBConnectScreenSecs.FormattingEnabled = true;
            this.cboQBConnectScreenSecs.Items.AddRange(new object[] { "0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "15", "20", "25", "30" });
            this.cboQBConnectScreenSecs.Location = new System.Drawing.Point(26, 287);
            this.cboQBConnectScreenSecs.Name = "cboQBConnectScreenSecs";
            this.cboQBConnectScreenSecs.Size = new System.Drawing.Size(46, 22);
            this.cboQBConnectScreenSecs.TabIndex = 81;
            this.cboQBConnectScreenSecs.Tag = "cboQBConnectScreenSecs";
            this.ToolTip1.SetToolTip(this.cboQBConnectScreenSecs, "Number of seconds that the QuickBooks Online Connect screen seconds waits");
            // 
            // grpErrLog
            // 
            this.grpErrLog.Controls.Add(this.optErrLogPrefixSuffixNone);
            this.grpErrLog.Controls.Add(this.optErrLogSuffixWithIIFName);
            this.grpErrLog.Controls.Add(this.optErrLogPrefixWithIIFName);
            this.grpErrLog.Controls.Add(this.chkErrLogNoDateTime);
            this.grpErrLog.Controls.Add(this.chkPutErrorFileInProgramFolder);
            this.grpErrLog.Font = new System.Drawing.Font("Arial", 8.25f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.grpErrLog.Location = new System.Drawing.Point(216, 304);
            this.grpErrLog.Name = "grpErrLog";
            this.grpErrLog.Size = new System.Drawing.Size(260, 116);
            this.grpErrLog.TabIndex = 257;
            this.grpErrLog.TabStop = false;
            this.grpErrLog.Text = "Error/Transaction Log";
            // 
            // optErrLogPrefixSuffixNone
            // 
            this.optErrLogPrefixSuffixNone.AutoSize = true;
            this.optErrLogPrefixSuffixNone.Location = new System.Drawing.Point(6, 64);
            this.optErrLogPrefixSuffixNone.Name = "optErrLogPrefixSuffixNone";
            this.optErrLogPrefixSuffixNone.Size = new System.Drawing.Size(50, 18);
            this.optErrLogPrefixSuffixNone.TabIndex = 29;
            this.optErrLogPrefixSuffixNone.Tag = "optErrLogPrefixSuffixNone";
            this.optErrLogPrefixSuffixNone.Text = "None";
            this.ToolTip1.SetToolTip(this.optErrLogPrefixSuffixNone, "Do NOT prefix or suffix with IIF file name");
            this.optErrLogPrefixSuffixNone.UseVisualStyleBackColor = true;
            // 
            // optErrLogSuffixWithIIFName
            // 
            this.optErrLogSuffixWithIIFName.AutoSize = true;
            this.optErrLogSuffixWithIIFName.Checked = true;
            this.optErrLogSuffixWithIIFName.Location = new System.Drawing.Point(187, 43);
            this.optErrLogSuffixWithIIFName.Name = "optErrLogSuffixWithIIFName";
            this.optErrLogSuffixWithIIFName.Size = new System.Drawing.Size(57, 18);
            this.optErrLogSuffixWithIIFName.TabIndex = 28;
            this.optErrLogSuffixWithIIFName.TabStop = true;
            this.optErrLogSuffixWithIIFName.Tag = "optErrLogSuffixWithIIFName";
            this.optErrLogSuffixWithIIFName.Text = "Suffix ";
            this.ToolTip1.SetToolTip(this.optErrLogSuffixWithIIFName, "Suffix the Err Log with the IIF Name before the date/time");
            this.optErrLogSuffixWithIIFName.UseVisualStyleBackColor = true;
            // 
            // optErrLogPrefixWithIIFName
            // 
            this.optErrLogPrefixWithIIFName.AutoSize = true;
            this.optErrLogPrefixWithIIFName.Location = new System.Drawing.Point(6, 43);
            this.optErrLogPrefixWithIIFName.Name = "optErrLogPrefixWithIIFName";
            this.optErrLogPrefixWithIIFName.Size = new System.Drawing.Size(139, 18);
            this.optErrLogPrefixWithIIFName.TabIndex = 27;
            this.optErrLogPrefixWithIIFName.Tag = "optErrLogPrefixWithIIFName";
            this.optErrLogPrefixWithIIFName.Text = "Prefix with IIF File Name";
            this.ToolTip1.SetToolTip(this.optErrLogPrefixWithIIFName, "Prefix the Err Log with the IIF file Name");
            this.optErrLogPrefixWithIIFName.UseVisualStyleBackColor = true;
            // 
            // chkErrLogNoDateTime
            // 
            this.chkErrLogNoDateTime.AutoSize = true;
            this.chkErrLogNoDateTime.BackColor = System.Drawing.SystemColors.Control;
            this.chkErrLogNoDateTime.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.chkErrLogNoDateTime.ForeColor = System.Drawing.SystemColors.ControlText;
            this.chkErrLogNoDateTime.Location = new System.Drawing.Point(6, 88);
            this.chkErrLogNoDateTime.Name = "chkErrLogNoDateTime";
            this.chkErrLogNoDateTime.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.chkErrLogNoDateTime.Size = new System.Drawing.Size(129, 18);
            this.chkErrLogNoDateTime.TabIndex = 26;
            this.chkErrLogNoDateTime.Tag = "chkErrLogNoDateTime";
            this.chkErrLogNoDateTime.Text = "No Date Time in name";
            this.ToolTip1.SetToolTip(this.chkErrLogNoDateTime, "Do NOT put the date time in the error log file name");
            this.chkErrLogNoDateTime.UseVisualStyleBackColor = false;
            // 
            // chkPutErrorFileInProgramFolder
            // 
            this.chkPutErrorFileInProgramFolder.AutoSize = true;
            this.chkPutErrorFileInProgramFolder.BackColor = System.Drawing.SystemColors.Control;
            this.chkPutErrorFileInProgramFolder.Checked = true;
            this.chkPutErrorFileInProgramFolder.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkPutErrorFileInProgramFolder.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.chkPutErrorFileInProgramFolder.ForeColor = System.Drawing.SystemColors.ControlText;
            this.chkPutErrorFileInProgramFolder.Location = new System.Drawing.Point(6, 19);
            this.chkPutErrorFileInProgramFolder.Name = "chkPutErrorFileInProgramFolder";
            this.chkPutErrorFileInProgramFolder.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.chkPutErrorFileInProgramFolder.Size = new System.Drawing.Size(173, 18);
            this.chkPutErrorFileInProgramFolder.TabIndex = 24;
            this.chkPutErrorFileInProgramFolder.Tag = "chkPutErrorFileInProgramFolder";
            this.chkPutErrorFileInProgramFolder.Text = "Put Error File In Working Folder";
            this.ToolTip1.SetToolTip(this.chkPutErrorFileInProgramFolder, "If unchecked put it in the source folder");
            this.chkPutErrorFileInProgramFolder.UseVisualStyleBackColor = false;
            // 
            // grpMisc
            // 
            this.grpMisc.Controls.Add(this.lstOptMisc);
            this.grpMisc.Location = new System.Drawing.Point(482, 257);
            this.grpMisc.Name = "grpMisc";
            this.grpMisc.Size = new System.Drawing.Size(397, 107);
            this.grpMisc.TabIndex = 43;
            this.grpMisc.TabStop = false;
            this.grpMisc.Text = "Misc";
            this.grpMisc.Visible = false;
            // 
            // lstOptMisc
            // 
            this.lstOptMisc.CheckOnClick = true;
            this.lstOptMisc.FormattingEnabled = true;
            this.lstOptMisc.Items.AddRange(new object[] { "On Credit / Invoice Posting do 1 at a time", "Use Receive Payment to Post Invoice Credits" });
            this.lstOptMisc.Location = new System.Drawing.Point(25, 18);
            this.lstOptMisc.Name = "lstOptMisc";
            this.lstOptMisc.Size = new System.Drawing.Size(317, 34);
            this.lstOptMisc.TabIndex = 0;
            this.lstOptMisc.Tag = "lstOptMisc";
            // 
            // chkSkipIncludeRet
            // 
            this.chkSkipIncludeRet.BackColor = System.Drawing.SystemColors.Control;
            this.chkSkipIncludeRet.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.chkSkipIncludeRet.ForeColor = System.Drawing.SystemColors.ControlText;
            this.chkSkipIncludeRet.Location = new System.Drawing.Point(216, 264);
            this.chkSkipIncludeRet.Name = "chkSkipIncludeRet";
            this.chkSkipIncludeRet.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.chkSkipIncludeRet.Size = new System.Drawing.Size(153, 17);
            this.chkSkipIncludeRet.TabIndex = 41;
            this.chkSkipIncludeRet.Tag = "chkSkipIncludeRet";
            this.chkSkipIncludeRet.Text = "chkSkipIncludeRet";
            this.chkSkipIncludeRet.UseVisualStyleBackColor = false;
            // 
            // fraPerformanceLists
            // 
            this.fraPerformanceLists.BackColor = System.Drawing.SystemColors.Control;
            this.fraPerformanceLists.Controls.Add(this.txtIterationMax);
            this.fraPerformanceLists.Controls.Add(this._Frame2_4);
            this.fraPerformanceLists.Controls.Add(this.chkBypassVendorQuery);
            this.fraPerformanceLists.Controls.Add(this.fraCache);
            this.fraPerformanceLists.Controls.Add(this.chkBypassItemQuery);
            this.fraPerformanceLists.Controls.Add(this.chkBypassCustomerQuery);
            this.fraPerformanceLists.Controls.Add(this._lbl_57);
            this.fraPerformanceLists.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.fraPerformanceLists.ForeColor = System.Drawing.SystemColors.ControlText;
            this.fraPerformanceLists.Location = new System.Drawing.Point(16, 16);
            this.fraPerformanceLists.Name = "fraPerformanceLists";
            this.fraPerformanceLists.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.fraPerformanceLists.Size = new System.Drawing.Size(505, 225);
            this.fraPerformanceLists.TabIndex = 6;
            this.fraPerformanceLists.TabStop = false;
            this.fraPerformanceLists.Text = "Performance Features";
            // 
            // txtIterationMax
            // 
            this.txtIterationMax.AcceptsReturn = true;
            this.txtIterationMax.BackColor = System.Drawing.SystemColors.Window;
            this.txtIterationMax.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.txtIterationMax.ForeColor = System.Drawing.SystemColors.WindowText;
            this.txtIterationMax.Location = new System.Drawing.Point(400, 48);
            this.txtIterationMax.MaxLength = 0;
            this.txtIterationMax.Name = "txtIterationMax";
            this.txtIterationMax.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.txtIterationMax.Size = new System.Drawing.Size(57, 20);
            this.txtIterationMax.TabIndex = 40;
            this.txtIterationMax.Tag = "txtIterationMax";
            this.txtIterationMax.Text = "200";
            this.ToolTip1.SetToolTip(this.txtIterationMax, "Sets the Iteration Count  (Silver Edition or Better) ");
            // 
            // _Frame2_4
            // 
            this._Frame2_4.BackColor = System.Drawing.SystemColors.Control;
            this._Frame2_4.Controls.Add(this._optItemQuery_2);
            this._Frame2_4.Controls.Add(this._optItemQuery_1);
            this._Frame2_4.Controls.Add(this._optItemQuery_0);
            this._Frame2_4.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this._Frame2_4.ForeColor = System.Drawing.SystemColors.ControlText;
            this._Frame2_4.Location = new System.Drawing.Point(232, 16);
            this._Frame2_4.Name = "_Frame2_4";
            this._Frame2_4.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this._Frame2_4.Size = new System.Drawing.Size(145, 73);
            this._Frame2_4.TabIndex = 23;
            this._Frame2_4.TabStop = false;
            this._Frame2_4.Text = "Item Lookup";
            this.ToolTip1.SetToolTip(this._Frame2_4, "(For Testing Only)");
            this._Frame2_4.Visible = false;
            this._optItemQuery_2.AutoSize = true;
            this._optItemQuery_2.BackColor = System.Drawing.SystemColors.Control;
            this._optItemQuery_2.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this._optItemQuery_2.ForeColor = System.Drawing.SystemColors.ControlText;
            this._optItemQuery_2.Location = new System.Drawing.Point(8, 48);
            this._optItemQuery_2.Name = "_optItemQuery_2";
            this._optItemQuery_2.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this._optItemQuery_2.Size = new System.Drawing.Size(126, 18);
            this._optItemQuery_2.TabIndex = 26;
            this._optItemQuery_2.TabStop = true;
            this._optItemQuery_2.Tag = "optItemQuery";
            this._optItemQuery_2.Text = "Item Query If Bypass";
            this._optItemQuery_2.UseVisualStyleBackColor = false;
            // 
            // _optItemQuery_1
            // 
            this._optItemQuery_1.AutoSize = true;
            this._optItemQuery_1.BackColor = System.Drawing.SystemColors.Control;
            this._optItemQuery_1.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this._optItemQuery_1.ForeColor = System.Drawing.SystemColors.ControlText;
            this._optItemQuery_1.Location = new System.Drawing.Point(8, 32);
            this._optItemQuery_1.Name = "_optItemQuery_1";
            this._optItemQuery_1.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this._optItemQuery_1.Size = new System.Drawing.Size(109, 18);
            this._optItemQuery_1.TabIndex = 25;
            this._optItemQuery_1.TabStop = true;
            this._optItemQuery_1.Tag = "optItemQuery";
            this._optItemQuery_1.Text = "Item Query Never";
            this._optItemQuery_1.UseVisualStyleBackColor = false;
            // 
            // _optItemQuery_0
            // 
            this._optItemQuery_0.AutoSize = true;
            this._optItemQuery_0.BackColor = System.Drawing.SystemColors.Control;
            this._optItemQuery_0.Checked = true;
            this._optItemQuery_0.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this._optItemQuery_0.ForeColor = System.Drawing.SystemColors.ControlText;
            this._optItemQuery_0.Location = new System.Drawing.Point(8, 16);
            this._optItemQuery_0.Name = "_optItemQuery_0";
            this._optItemQuery_0.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this._optItemQuery_0.Size = new System.Drawing.Size(117, 18);
            this._optItemQuery_0.TabIndex = 24;
            this._optItemQuery_0.TabStop = true;
            this._optItemQuery_0.Tag = "optItemQuery";
            this._optItemQuery_0.Text = "Item Query Always";
            this._optItemQuery_0.UseVisualStyleBackColor = false;
            // 
            // chkBypassVendorQuery
            // 
            this.chkBypassVendorQuery.AutoSize = true;
            this.chkBypassVendorQuery.BackColor = System.Drawing.SystemColors.Control;
            this.chkBypassVendorQuery.Checked = true;
            this.chkBypassVendorQuery.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkBypassVendorQuery.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.chkBypassVendorQuery.ForeColor = System.Drawing.SystemColors.ControlText;
            this.chkBypassVendorQuery.Location = new System.Drawing.Point(8, 48);
            this.chkBypassVendorQuery.Name = "chkBypassVendorQuery";
            this.chkBypassVendorQuery.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.chkBypassVendorQuery.Size = new System.Drawing.Size(160, 18);
            this.chkBypassVendorQuery.TabIndex = 22;
            this.chkBypassVendorQuery.Tag = "chkBypassVendorQuery";
            this.chkBypassVendorQuery.Text = "Bypass Initial Vendor Query";
            this.ToolTip1.SetToolTip(this.chkBypassVendorQuery, "This will bypass the initial vendor query (For Testing Only)");
            this.chkBypassVendorQuery.UseVisualStyleBackColor = false;
            // 
            // fraCache
            // 
            this.fraCache.BackColor = System.Drawing.SystemColors.Control;
            this.fraCache.Controls.Add(this.txtCacheFN);
            this.fraCache.Controls.Add(this.chkCacheEnabled);
            this.fraCache.Controls.Add(this.chkCacheVendors);
            this.fraCache.Controls.Add(this.chkCacheCustomers);
            this.fraCache.Controls.Add(this.chkCacheItems);
            this.fraCache.Controls.Add(this.chkCacheDeltaQuery);
            this.fraCache.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.fraCache.ForeColor = System.Drawing.SystemColors.ControlText;
            this.fraCache.Location = new System.Drawing.Point(8, 96);
            this.fraCache.Name = "fraCache";
            this.fraCache.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.fraCache.Size = new System.Drawing.Size(457, 129);
            this.fraCache.TabIndex = 15;
            this.fraCache.TabStop = false;
            this.fraCache.Text = "Cashing";
            this.ToolTip1.SetToolTip(this.fraCache, "(For Testing Only)");
            // 
            // txtCacheFN
            // 
            this.txtCacheFN.AcceptsReturn = true;
            this.txtCacheFN.BackColor = System.Drawing.SystemColors.Window;
            this.txtCacheFN.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.txtCacheFN.ForeColor = System.Drawing.SystemColors.WindowText;
            this.txtCacheFN.Location = new System.Drawing.Point(16, 48);
            this.txtCacheFN.MaxLength = 0;
            this.txtCacheFN.Name = "txtCacheFN";
            this.txtCacheFN.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.txtCacheFN.Size = new System.Drawing.Size(161, 20);
            this.txtCacheFN.TabIndex = 21;
            this.txtCacheFN.Tag = "txtCacheFN";
            this.txtCacheFN.Text = "LorveTorCache.Dat";
            // 
            // chkCacheEnabled
            // 
            this.chkCacheEnabled.AutoSize = true;
            this.chkCacheEnabled.BackColor = System.Drawing.SystemColors.Control;
            this.chkCacheEnabled.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.chkCacheEnabled.ForeColor = System.Drawing.SystemColors.ControlText;
            this.chkCacheEnabled.Location = new System.Drawing.Point(16, 32);
            this.chkCacheEnabled.Name = "chkCacheEnabled";
            this.chkCacheEnabled.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.chkCacheEnabled.Size = new System.Drawing.Size(140, 18);
            this.chkCacheEnabled.TabIndex = 20;
            this.chkCacheEnabled.Tag = "chkCacheEnabled";
            this.chkCacheEnabled.Text = "Caching Enabled (Lists)";
            this.ToolTip1.SetToolTip(this.chkCacheEnabled, "Uses a file instead of a QB Query to get intial lists for Customers, Vendors, and Items. (Gold Edition or Better) (For Testing Only)");
            this.chkCacheEnabled.UseVisualStyleBackColor = false;
            // 
            // chkCacheVendors
            // 
            this.chkCacheVendors.AutoSize = true;
            this.chkCacheVendors.BackColor = System.Drawing.SystemColors.Control;
            this.chkCacheVendors.Checked = true;
            this.chkCacheVendors.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkCacheVendors.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.chkCacheVendors.ForeColor = System.Drawing.SystemColors.ControlText;
            this.chkCacheVendors.Location = new System.Drawing.Point(192, 64);
            this.chkCacheVendors.Name = "chkCacheVendors";
            this.chkCacheVendors.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.chkCacheVendors.Size = new System.Drawing.Size(101, 18);
            this.chkCacheVendors.TabIndex = 19;
            this.chkCacheVendors.Tag = "chkCacheVendors";
            this.chkCacheVendors.Text = "Cache Vendors";
            this.ToolTip1.SetToolTip(this.chkCacheVendors, "Cache Vendors");
            this.chkCacheVendors.UseVisualStyleBackColor = false;
            // 
            // chkCacheCustomers
            // 
            this.chkCacheCustomers.AutoSize = true;
            this.chkCacheCustomers.BackColor = System.Drawing.SystemColors.Control;
            this.chkCacheCustomers.Checked = true;
            this.chkCacheCustomers.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkCacheCustomers.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.chkCacheCustomers.ForeColor = System.Drawing.SystemColors.ControlText;
            this.chkCacheCustomers.Location = new System.Drawing.Point(192, 32);
            this.chkCacheCustomers.Name = "chkCacheCustomers";
            this.chkCacheCustomers.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.chkCacheCustomers.Size = new System.Drawing.Size(112, 18);
            this.chkCacheCustomers.TabIndex = 18;
            this.chkCacheCustomers.Tag = "chkCacheCustomers";
            this.chkCacheCustomers.Text = "Cache Customers";
            this.ToolTip1.SetToolTip(this.chkCacheCustomers, "Cache Customers");
            this.chkCacheCustomers.UseVisualStyleBackColor = false;
            // 
            // chkCacheItems
            // 
            this.chkCacheItems.AutoSize = true;
            this.chkCacheItems.BackColor = System.Drawing.SystemColors.Control;
            this.chkCacheItems.Checked = true;
            this.chkCacheItems.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkCacheItems.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.chkCacheItems.ForeColor = System.Drawing.SystemColors.ControlText;
            this.chkCacheItems.Location = new System.Drawing.Point(192, 48);
            this.chkCacheItems.Name = "chkCacheItems";
            this.chkCacheItems.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.chkCacheItems.Size = new System.Drawing.Size(85, 18);
            this.chkCacheItems.TabIndex = 17;
            this.chkCacheItems.Tag = "chkCacheItems";
            this.chkCacheItems.Text = "Cache Items";
            this.ToolTip1.SetToolTip(this.chkCacheItems, "Check Items");
            this.chkCacheItems.UseVisualStyleBackColor = false;
            // 
            // chkCacheDeltaQuery
            // 
            this.chkCacheDeltaQuery.AutoSize = true;
            this.chkCacheDeltaQuery.BackColor = System.Drawing.SystemColors.Control;
            this.chkCacheDeltaQuery.Checked = true;
            this.chkCacheDeltaQuery.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkCacheDeltaQuery.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.chkCacheDeltaQuery.ForeColor = System.Drawing.SystemColors.ControlText;
            this.chkCacheDeltaQuery.Location = new System.Drawing.Point(192, 16);
            this.chkCacheDeltaQuery.Name = "chkCacheDeltaQuery";
            this.chkCacheDeltaQuery.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.chkCacheDeltaQuery.Size = new System.Drawing.Size(118, 18);
            this.chkCacheDeltaQuery.TabIndex = 16;
            this.chkCacheDeltaQuery.Tag = "chkCacheDeltaQuery";
            this.chkCacheDeltaQuery.Text = "Enable Delta Query";
            this.ToolTip1.SetToolTip(this.chkCacheDeltaQuery, "Query for additions after the cache file data");
            this.chkCacheDeltaQuery.UseVisualStyleBackColor = false;
            // 
            // chkBypassItemQuery
            // 
            this.chkBypassItemQuery.AutoSize = true;
            this.chkBypassItemQuery.BackColor = System.Drawing.SystemColors.Control;
            this.chkBypassItemQuery.Checked = true;
            this.chkBypassItemQuery.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkBypassItemQuery.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.chkBypassItemQuery.ForeColor = System.Drawing.SystemColors.ControlText;
            this.chkBypassItemQuery.Location = new System.Drawing.Point(8, 32);
            this.chkBypassItemQuery.Name = "chkBypassItemQuery";
            this.chkBypassItemQuery.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.chkBypassItemQuery.Size = new System.Drawing.Size(150, 18);
            this.chkBypassItemQuery.TabIndex = 8;
            this.chkBypassItemQuery.Tag = "chkBypassItemsQuery";
            this.chkBypassItemQuery.Text = "Bypass Initial Items Query";
            this.ToolTip1.SetToolTip(this.chkBypassItemQuery, "This will bypass the initial Items query");
            this.chkBypassItemQuery.UseVisualStyleBackColor = false;
            // 
            // chkBypassCustomerQuery
            // 
            this.chkBypassCustomerQuery.AutoSize = true;
            this.chkBypassCustomerQuery.BackColor = System.Drawing.SystemColors.Control;
            this.chkBypassCustomerQuery.Checked = true;
            this.chkBypassCustomerQuery.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkBypassCustomerQuery.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.chkBypassCustomerQuery.ForeColor = System.Drawing.SystemColors.ControlText;
            this.chkBypassCustomerQuery.Location = new System.Drawing.Point(8, 16);
            this.chkBypassCustomerQuery.Name = "chkBypassCustomerQuery";
            this.chkBypassCustomerQuery.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.chkBypassCustomerQuery.Size = new System.Drawing.Size(171, 18);
            this.chkBypassCustomerQuery.TabIndex = 7;
            this.chkBypassCustomerQuery.Tag = "chkBypassCustomerQuery";
            this.chkBypassCustomerQuery.Text = "Bypass Initial Customer Query";
            this.ToolTip1.SetToolTip(this.chkBypassCustomerQuery, "This will bypass the initial customer query");
            this.chkBypassCustomerQuery.UseVisualStyleBackColor = false;
            // 
            // _lbl_57
            // 
            this._lbl_57.BackColor = System.Drawing.SystemColors.Control;
            this._lbl_57.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this._lbl_57.ForeColor = System.Drawing.SystemColors.ControlText;
            this._lbl_57.Location = new System.Drawing.Point(384, 16);
            this._lbl_57.Name = "_lbl_57";
            this._lbl_57.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this._lbl_57.Size = new System.Drawing.Size(105, 33);
            this._lbl_57.TabIndex = 9;
            this._lbl_57.Text = "Iteration (0 = none)  (Silver Edition or Better)";
            this.ToolTip1.SetToolTip(this._lbl_57, "Sets the Iteration Count (Silver Edition or Better) ");
            // 
            // Frame0
            // 
            this.Frame0.BackColor = System.Drawing.SystemColors.Control;
            this.Frame0.Controls.Add(this.chkDontLogAllCtls);
            this.Frame0.Controls.Add(this.txtDeleteDaysErrLog);
            this.Frame0.Controls.Add(this.txtDeleteDaysDebugErr);
            this.Frame0.Controls.Add(this._lbl_29);
            this.Frame0.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.Frame0.ForeColor = System.Drawing.SystemColors.ControlText;
            this.Frame0.Location = new System.Drawing.Point(16, 304);
            this.Frame0.Name = "Frame0";
            this.Frame0.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.Frame0.Size = new System.Drawing.Size(200, 116);
            this.Frame0.TabIndex = 2;
            this.Frame0.TabStop = false;
            this.Frame0.Text = "Delete Files after these days";
            this.ToolTip1.SetToolTip(this.Frame0, "The files will be deleted after these number of days");
            // 
            // chkDontLogAllCtls
            // 
            this.chkDontLogAllCtls.BackColor = System.Drawing.SystemColors.Control;
            this.chkDontLogAllCtls.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.chkDontLogAllCtls.ForeColor = System.Drawing.SystemColors.ControlText;
            this.chkDontLogAllCtls.Location = new System.Drawing.Point(6, 78);
            this.chkDontLogAllCtls.Name = "chkDontLogAllCtls";
            this.chkDontLogAllCtls.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.chkDontLogAllCtls.Size = new System.Drawing.Size(113, 15);
            this.chkDontLogAllCtls.TabIndex = 46;
            this.chkDontLogAllCtls.Tag = "chkDontLogAllCtls";
            this.chkDontLogAllCtls.Text = "Don't Log All Ctls";
            this.ToolTip1.SetToolTip(this.chkDontLogAllCtls, "If checked debug control settings are NOT traced");
            this.chkDontLogAllCtls.UseVisualStyleBackColor = false;
            // 
            // txtDeleteDaysErrLog
            // 
            this.txtDeleteDaysErrLog.AcceptsReturn = true;
            this.txtDeleteDaysErrLog.BackColor = System.Drawing.SystemColors.Window;
            this.txtDeleteDaysErrLog.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.txtDeleteDaysErrLog.ForeColor = System.Drawing.SystemColors.WindowText;
            this.txtDeleteDaysErrLog.Location = new System.Drawing.Point(64, 32);
            this.txtDeleteDaysErrLog.MaxLength = 0;
            this.txtDeleteDaysErrLog.Name = "txtDeleteDaysErrLog";
            this.txtDeleteDaysErrLog.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.txtDeleteDaysErrLog.Size = new System.Drawing.Size(25, 20);
            this.txtDeleteDaysErrLog.TabIndex = 4;
            this.txtDeleteDaysErrLog.Tag = "txtDeleteDaysErrLog";
            this.txtDeleteDaysErrLog.Text = "8";
            this.txtDeleteDaysErrLog.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            // 
            // txtDeleteDaysDebugErr
            // 
            this.txtDeleteDaysDebugErr.AcceptsReturn = true;
            this.txtDeleteDaysDebugErr.BackColor = System.Drawing.SystemColors.Window;
            this.txtDeleteDaysDebugErr.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.txtDeleteDaysDebugErr.ForeColor = System.Drawing.SystemColors.WindowText;
            this.txtDeleteDaysDebugErr.Location = new System.Drawing.Point(24, 32);
            this.txtDeleteDaysDebugErr.MaxLength = 0;
            this.txtDeleteDaysDebugErr.Name = "txtDeleteDaysDebugErr";
            this.txtDeleteDaysDebugErr.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.txtDeleteDaysDebugErr.Size = new System.Drawing.Size(25, 20);
            this.txtDeleteDaysDebugErr.TabIndex = 3;
            this.txtDeleteDaysDebugErr.Tag = "txtDeleteDaysDebugErr";
            this.txtDeleteDaysDebugErr.Text = "8";
            this.txtDeleteDaysDebugErr.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            // 
            // _lbl_29
            // 
            this._lbl_29.BackColor = System.Drawing.SystemColors.Control;
            this._lbl_29.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this._lbl_29.ForeColor = System.Drawing.SystemColors.ControlText;
            this._lbl_29.Location = new System.Drawing.Point(16, 16);
            this._lbl_29.Name = "_lbl_29";
            this._lbl_29.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this._lbl_29.Size = new System.Drawing.Size(97, 17);
            this._lbl_29.TabIndex = 5;
            this._lbl_29.Text = "  Debug   Err/Log";
            // 
            // cmdTest2
            // 
            this.cmdTest2.Cursor = System.Windows.Forms.Cursors.Cross;
            this.cmdTest2.Location = new System.Drawing.Point(355, 259);
            this.cmdTest2.Name = "cmdTest2";
            this.cmdTest2.Size = new System.Drawing.Size(100, 24);
            this.cmdTest2.TabIndex = 42;
            this.cmdTest2.Text = "Test";
            this.ToolTip1.SetToolTip(this.cmdTest2, "(For Testing Only)");
            this.cmdTest2.UseVisualStyleBackColor = true;
            // 
            // fraCacheTrans
            // 
            this.fraCacheTrans.BackColor = System.Drawing.SystemColors.Control;
            this.fraCacheTrans.Controls.Add(this.dtpCacheTransDaysBack);
            this.fraCacheTrans.Controls.Add(this.dtpCacheLastQDateNew);
            this.fraCacheTrans.Controls.Add(this.chkCacheTransReportAutoLoad);
            this.fraCacheTrans.Controls.Add(this.txtCacheTransDaysBack);
            this.fraCacheTrans.Controls.Add(this.chkCacheTransReportEnabled);
            this.fraCacheTrans.Controls.Add(this.txtIterationMaxTrans);
            this.fraCacheTrans.Controls.Add(this.cmdCacheTransRptWrite);
            this.fraCacheTrans.Controls.Add(this.cmdCacheTransRtpLoadFromFile);
            this.fraCacheTrans.Controls.Add(this.cmdCacheTransLoadFromQB);
            this.fraCacheTrans.Controls.Add(this.Label2);
            this.fraCacheTrans.Controls.Add(this._lbl_0);
            this.fraCacheTrans.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.fraCacheTrans.ForeColor = System.Drawing.SystemColors.ControlText;
            this.fraCacheTrans.Location = new System.Drawing.Point(520, 16);
            this.fraCacheTrans.Name = "fraCacheTrans";
            this.fraCacheTrans.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.fraCacheTrans.Size = new System.Drawing.Size(337, 225);
            this.fraCacheTrans.TabIndex = 27;
            this.fraCacheTrans.TabStop = false;
            this.fraCacheTrans.Text = "Cache Transactions";
            this.ToolTip1.SetToolTip(this.fraCacheTrans, "Controls Caching of Transactions for Rapid Searches (Gold Edition or Better) (For Testing Only)");
            this.fraCacheTrans.Visible = false;
            // 
            // chkCacheTransReportAutoLoad
            // 
            this.chkCacheTransReportAutoLoad.BackColor = System.Drawing.SystemColors.Control;
            this.chkCacheTransReportAutoLoad.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.chkCacheTransReportAutoLoad.ForeColor = System.Drawing.SystemColors.ControlText;
            this.chkCacheTransReportAutoLoad.Location = new System.Drawing.Point(8, 40);
            this.chkCacheTransReportAutoLoad.Name = "chkCacheTransReportAutoLoad";
            this.chkCacheTransReportAutoLoad.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.chkCacheTransReportAutoLoad.Size = new System.Drawing.Size(137, 17);
            this.chkCacheTransReportAutoLoad.TabIndex = 34;
            this.chkCacheTransReportAutoLoad.Tag = "chkCacheTransReportAutoLoad";
            this.chkCacheTransReportAutoLoad.Text = "Auto Load at StartUp";
            this.ToolTip1.SetToolTip(this.chkCacheTransReportAutoLoad, "(For Testing Only)");
            this.chkCacheTransReportAutoLoad.UseVisualStyleBackColor = false;
            // 
            // txtCacheTransDaysBack
            // 
            this.txtCacheTransDaysBack.AcceptsReturn = true;
            this.txtCacheTransDaysBack.BackColor = System.Drawing.SystemColors.Window;
            this.txtCacheTransDaysBack.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.txtCacheTransDaysBack.ForeColor = System.Drawing.SystemColors.WindowText;
            this.txtCacheTransDaysBack.Location = new System.Drawing.Point(120, 64);
            this.txtCacheTransDaysBack.MaxLength = 0;
            this.txtCacheTransDaysBack.Name = "txtCacheTransDaysBack";
            this.txtCacheTransDaysBack.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.txtCacheTransDaysBack.Size = new System.Drawing.Size(41, 20);
            this.txtCacheTransDaysBack.TabIndex = 33;
            this.txtCacheTransDaysBack.Tag = "txtCacheTransDaysBack";
            this.txtCacheTransDaysBack.Text = "120";
            this.ToolTip1.SetToolTip(this.txtCacheTransDaysBack, "If blank do all");
            // 
            // chkCacheTransReportEnabled
            // 
            this.chkCacheTransReportEnabled.BackColor = System.Drawing.SystemColors.Control;
            this.chkCacheTransReportEnabled.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.chkCacheTransReportEnabled.ForeColor = System.Drawing.SystemColors.ControlText;
            this.chkCacheTransReportEnabled.Location = new System.Drawing.Point(8, 24);
            this.chkCacheTransReportEnabled.Name = "chkCacheTransReportEnabled";
            this.chkCacheTransReportEnabled.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.chkCacheTransReportEnabled.Size = new System.Drawing.Size(89, 17);
            this.chkCacheTransReportEnabled.TabIndex = 32;
            this.chkCacheTransReportEnabled.Tag = "chkCacheTransReportEnabled";
            this.chkCacheTransReportEnabled.Text = "Enabled";
            this.ToolTip1.SetToolTip(this.chkCacheTransReportEnabled, "Will enable use of a Cache for Transanstions ");
            this.chkCacheTransReportEnabled.UseVisualStyleBackColor = false;
            // 
            // txtIterationMaxTrans
            // 
            this.txtIterationMaxTrans.AcceptsReturn = true;
            this.txtIterationMaxTrans.BackColor = System.Drawing.SystemColors.Window;
            this.txtIterationMaxTrans.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.txtIterationMaxTrans.ForeColor = System.Drawing.SystemColors.WindowText;
            this.txtIterationMaxTrans.Location = new System.Drawing.Point(90, 142);
            this.txtIterationMaxTrans.MaxLength = 0;
            this.txtIterationMaxTrans.Name = "txtIterationMaxTrans";
            this.txtIterationMaxTrans.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.txtIterationMaxTrans.Size = new System.Drawing.Size(41, 20);
            this.txtIterationMaxTrans.TabIndex = 31;
            this.txtIterationMaxTrans.Tag = "txtIterationMaxTrans";
            this.txtIterationMaxTrans.Text = "250";
            this.txtIterationMaxTrans.Visible = false;
            // 
            // cmdCacheTransRptWrite
            // 
            this.cmdCacheTransRptWrite.BackColor = System.Drawing.SystemColors.Control;
            this.cmdCacheTransRptWrite.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.cmdCacheTransRptWrite.ForeColor = System.Drawing.SystemColors.ControlText;
            this.cmdCacheTransRptWrite.Location = new System.Drawing.Point(240, 128);
            this.cmdCacheTransRptWrite.Name = "cmdCacheTransRptWrite";
            this.cmdCacheTransRptWrite.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.cmdCacheTransRptWrite.Size = new System.Drawing.Size(81, 49);
            this.cmdCacheTransRptWrite.TabIndex = 30;
            this.cmdCacheTransRptWrite.Text = "Write Cache Trans File";
            this.ToolTip1.SetToolTip(this.cmdCacheTransRptWrite, "(For Testing Only)");
            this.cmdCacheTransRptWrite.UseVisualStyleBackColor = false;
            // 
            // cmdCacheTransRtpLoadFromFile
            // 
            this.cmdCacheTransRtpLoadFromFile.BackColor = System.Drawing.SystemColors.Control;
            this.cmdCacheTransRtpLoadFromFile.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.cmdCacheTransRtpLoadFromFile.ForeColor = System.Drawing.SystemColors.ControlText;
            this.cmdCacheTransRtpLoadFromFile.Location = new System.Drawing.Point(240, 72);
            this.cmdCacheTransRtpLoadFromFile.Name = "cmdCacheTransRtpLoadFromFile";
            this.cmdCacheTransRtpLoadFromFile.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.cmdCacheTransRtpLoadFromFile.Size = new System.Drawing.Size(81, 49);
            this.cmdCacheTransRtpLoadFromFile.TabIndex = 29;
            this.cmdCacheTransRtpLoadFromFile.Text = "Load Cache Trans From File";
            this.ToolTip1.SetToolTip(this.cmdCacheTransRtpLoadFromFile, "(For Testing Only)");
            this.cmdCacheTransRtpLoadFromFile.UseVisualStyleBackColor = false;
            // 
            // cmdCacheTransLoadFromQB
            // 
            this.cmdCacheTransLoadFromQB.BackColor = System.Drawing.SystemColors.Control;
            this.cmdCacheTransLoadFromQB.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.cmdCacheTransLoadFromQB.ForeColor = System.Drawing.SystemColors.ControlText;
            this.cmdCacheTransLoadFromQB.Location = new System.Drawing.Point(240, 32);
            this.cmdCacheTransLoadFromQB.Name = "cmdCacheTransLoadFromQB";
            this.cmdCacheTransLoadFromQB.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.cmdCacheTransLoadFromQB.Size = new System.Drawing.Size(81, 41);
            this.cmdCacheTransLoadFromQB.TabIndex = 28;
            this.cmdCacheTransLoadFromQB.Text = "Load Cache Trans From QB";
            this.cmdCacheTransLoadFromQB.UseVisualStyleBackColor = false;
            // 
            // Label2
            // 
            this.Label2.BackColor = System.Drawing.SystemColors.Control;
            this.Label2.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.Label2.ForeColor = System.Drawing.SystemColors.ControlText;
            this.Label2.Location = new System.Drawing.Point(8, 64);
            this.Label2.Name = "Label2";
            this.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.Label2.Size = new System.Drawing.Size(97, 25);
            this.Label2.TabIndex = 39;
            this.Label2.Text = "Days back from Today";
            this.ToolTip1.SetToolTip(this.Label2, "Cache will be set from this many days back from today");
            // 
            // _lbl_0
            // 
            this._lbl_0.BackColor = System.Drawing.SystemColors.Control;
            this._lbl_0.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this._lbl_0.ForeColor = System.Drawing.SystemColors.ControlText;
            this._lbl_0.Location = new System.Drawing.Point(8, 144);
            this._lbl_0.Name = "_lbl_0";
            this._lbl_0.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this._lbl_0.Size = new System.Drawing.Size(89, 17);
            this._lbl_0.TabIndex = 38;
            this._lbl_0.Text = "Iteration (0 = none)";
            this._lbl_0.Visible = false;
            // 
            // dtpCacheTransDaysBack
            // 
            this.dtpCacheTransDaysBack.Location = new System.Drawing.Point(52, 92);
            this.dtpCacheTransDaysBack.Name = "dtpCacheTransDaysBack";
            this.dtpCacheTransDaysBack.Size = new System.Drawing.Size(155, 20);
            this.dtpCacheTransDaysBack.TabIndex = 42;
            // 
            // dtpCacheLastQDateNew
            // 
            this.dtpCacheLastQDateNew.Location = new System.Drawing.Point(13, 191);
            this.dtpCacheLastQDateNew.Name = "dtpCacheLastQDateNew";
            this.dtpCacheLastQDateNew.Size = new System.Drawing.Size(212, 20);
            this.dtpCacheLastQDateNew.TabIndex = 40;
            this.dtpCacheLastQDateNew.Tag = "dtpCacheLastQDateNew";
            // 
            // _SSTab1_TabPage1
            // 
            this._SSTab1_TabPage1.Controls.Add(this._fraBase_1);
            this._SSTab1_TabPage1.Location = new System.Drawing.Point(4, 22);
            this._SSTab1_TabPage1.Name = "_SSTab1_TabPage1";
            this._SSTab1_TabPage1.Size = new System.Drawing.Size(901, 463);
            this._SSTab1_TabPage1.TabIndex = 1;
            this._SSTab1_TabPage1.Text = "Other";
            // 
            // _fraBase_1
            // 
            this._fraBase_1.BackColor = System.Drawing.SystemColors.Control;
            this._fraBase_1.Controls.Add(this.Label1);
            this._fraBase_1.Controls.Add(this.cboQBConnectScreenSecs);
            this._fraBase_1.Controls.Add(this.chkDontUseScriptAutoAns);
            this._fraBase_1.Controls.Add(this.chkDontReadAll);
            this._fraBase_1.Controls.Add(this.chkDontConvertPgmChars);
            this._fraBase_1.Controls.Add(this.chkDoRounding);
            this._fraBase_1.Controls.Add(this.txtFormatAmt);
            this._fraBase_1.Controls.Add(this.txtFormatCost);
            this._fraBase_1.Controls.Add(this.txtFormatPrice);
            this._fraBase_1.Controls.Add(this.txtQBOETimeTrackHasBeenBilled);
            this._fraBase_1.Controls.Add(this._lbl_2);
            this._fraBase_1.Controls.Add(this._lbl_1);
            this._fraBase_1.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this._fraBase_1.ForeColor = System.Drawing.SystemColors.ControlText;
            this._fraBase_1.Location = new System.Drawing.Point(16, 40);
            this._fraBase_1.Name = "_fraBase_1";
            this._fraBase_1.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this._fraBase_1.Size = new System.Drawing.Size(849, 377);
            this._fraBase_1.TabIndex = 42;
            this._fraBase_1.TabStop = false;
            // 
            // chkDontUseScriptAutoAns
            // 
            this.chkDontUseScriptAutoAns.AutoSize = true;
            this.chkDontUseScriptAutoAns.BackColor = System.Drawing.SystemColors.Control;
            this.chkDontUseScriptAutoAns.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.chkDontUseScriptAutoAns.ForeColor = System.Drawing.SystemColors.ControlText;
            this.chkDontUseScriptAutoAns.Location = new System.Drawing.Point(22, 119);
            this.chkDontUseScriptAutoAns.Name = "chkDontUseScriptAutoAns";
            this.chkDontUseScriptAutoAns.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.chkDontUseScriptAutoAns.Size = new System.Drawing.Size(201, 18);
            this.chkDontUseScriptAutoAns.TabIndex = 80;
            this.chkDontUseScriptAutoAns.Tag = "chkDontUseScriptAutoAns";
            this.chkDontUseScriptAutoAns.Text = "Don't Use Script Errors auto answer";
            this.ToolTip1.SetToolTip(this.chkDontUseScriptAutoAns, "Don't Use Script Errors auto answer");
            this.chkDontUseScriptAutoAns.UseVisualStyleBackColor = false;
            // 
            // Label1
            // 
            this.Label1.AutoSize = true;
            this.Label1.BackColor = System.Drawing.SystemColors.Control;
            this.Label1.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.Label1.ForeColor = System.Drawing.SystemColors.ControlText;
            this.Label1.Location = new System.Drawing.Point(19, 270);
            this.Label1.Name = "Label1";
            this.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.Label1.Size = new System.Drawing.Size(325, 14);
            this.Label1.TabIndex = 82;
            this.Label1.Text = "Seconds to keep QuickBooks Online Connect screen up at startup";
            // 
            // chkDontReadAll
            // 
            this.chkDontReadAll.AutoSize = true;
            this.chkDontReadAll.Location = new System.Drawing.Point(22, 193);
            this.chkDontReadAll.Name = "chkDontReadAll";
            this.chkDontReadAll.Size = new System.Drawing.Size(90, 18);
            this.chkDontReadAll.TabIndex = 51;
            this.chkDontReadAll.Tag = "chkDontReadAll";
            this.chkDontReadAll.Text = "Dont Read All";
            this.chkDontReadAll.UseVisualStyleBackColor = true;
            // 
            // chkDontConvertPgmChars
            // 
            this.chkDontConvertPgmChars.AutoSize = true;
            this.chkDontConvertPgmChars.Location = new System.Drawing.Point(22, 153);
            this.chkDontConvertPgmChars.Name = "chkDontConvertPgmChars";
            this.chkDontConvertPgmChars.Size = new System.Drawing.Size(207, 18);
            this.chkDontConvertPgmChars.TabIndex = 50;
            this.chkDontConvertPgmChars.Tag = "chkDontConvertPgmChars";
            this.chkDontConvertPgmChars.Text = "Don't Convert Control Chars \\n, \\t, \\r, \\l";
            this.chkDontConvertPgmChars.UseVisualStyleBackColor = true;
            // 
            // chkDoRounding
            // 
            this.chkDoRounding.BackColor = System.Drawing.SystemColors.Control;
            this.chkDoRounding.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.chkDoRounding.ForeColor = System.Drawing.SystemColors.ControlText;
            this.chkDoRounding.Location = new System.Drawing.Point(22, 72);
            this.chkDoRounding.Name = "chkDoRounding";
            this.chkDoRounding.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.chkDoRounding.Size = new System.Drawing.Size(105, 17);
            this.chkDoRounding.TabIndex = 49;
            this.chkDoRounding.Tag = "chkDoRounding";
            this.chkDoRounding.Text = "Do Rounding";
            this.chkDoRounding.UseVisualStyleBackColor = false;
            // 
            // txtFormatAmt
            // 
            this.txtFormatAmt.AcceptsReturn = true;
            this.txtFormatAmt.BackColor = System.Drawing.SystemColors.Window;
            this.txtFormatAmt.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.txtFormatAmt.ForeColor = System.Drawing.SystemColors.WindowText;
            this.txtFormatAmt.Location = new System.Drawing.Point(406, 72);
            this.txtFormatAmt.MaxLength = 0;
            this.txtFormatAmt.Name = "txtFormatAmt";
            this.txtFormatAmt.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.txtFormatAmt.Size = new System.Drawing.Size(113, 20);
            this.txtFormatAmt.TabIndex = 47;
            this.txtFormatAmt.Tag = "txtFormatAmt";
            this.txtFormatAmt.Text = "#.00";
            // 
            // txtFormatCost
            // 
            this.txtFormatCost.AcceptsReturn = true;
            this.txtFormatCost.BackColor = System.Drawing.SystemColors.Window;
            this.txtFormatCost.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.txtFormatCost.ForeColor = System.Drawing.SystemColors.WindowText;
            this.txtFormatCost.Location = new System.Drawing.Point(270, 72);
            this.txtFormatCost.MaxLength = 0;
            this.txtFormatCost.Name = "txtFormatCost";
            this.txtFormatCost.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.txtFormatCost.Size = new System.Drawing.Size(113, 20);
            this.txtFormatCost.TabIndex = 46;
            this.txtFormatCost.Tag = "txtFormatCost";
            this.txtFormatCost.Text = "#.00###";
            // 
            // txtFormatPrice
            // 
            this.txtFormatPrice.AcceptsReturn = true;
            this.txtFormatPrice.BackColor = System.Drawing.SystemColors.Window;
            this.txtFormatPrice.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.txtFormatPrice.ForeColor = System.Drawing.SystemColors.WindowText;
            this.txtFormatPrice.Location = new System.Drawing.Point(142, 72);
            this.txtFormatPrice.MaxLength = 0;
            this.txtFormatPrice.Name = "txtFormatPrice";
            this.txtFormatPrice.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.txtFormatPrice.Size = new System.Drawing.Size(113, 20);
            this.txtFormatPrice.TabIndex = 45;
            this.txtFormatPrice.Tag = "txtFormatPrice";
            this.txtFormatPrice.Text = "#.00###";
            // 
            // txtQBOETimeTrackHasBeenBilled
            // 
            this.txtQBOETimeTrackHasBeenBilled.AcceptsReturn = true;
            this.txtQBOETimeTrackHasBeenBilled.BackColor = System.Drawing.SystemColors.Window;
            this.txtQBOETimeTrackHasBeenBilled.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.txtQBOETimeTrackHasBeenBilled.ForeColor = System.Drawing.SystemColors.WindowText;
            this.txtQBOETimeTrackHasBeenBilled.Location = new System.Drawing.Point(182, 0);
            this.txtQBOETimeTrackHasBeenBilled.MaxLength = 0;
            this.txtQBOETimeTrackHasBeenBilled.Name = "txtQBOETimeTrackHasBeenBilled";
            this.txtQBOETimeTrackHasBeenBilled.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.txtQBOETimeTrackHasBeenBilled.Size = new System.Drawing.Size(25, 20);
            this.txtQBOETimeTrackHasBeenBilled.TabIndex = 43;
            this.txtQBOETimeTrackHasBeenBilled.Tag = "txtQBOETimeTrackHasBeenBilled";
            this.txtQBOETimeTrackHasBeenBilled.Text = "1";
            // 
            // _lbl_2
            // 
            this._lbl_2.AutoSize = true;
            this._lbl_2.BackColor = System.Drawing.SystemColors.Control;
            this._lbl_2.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this._lbl_2.ForeColor = System.Drawing.SystemColors.ControlText;
            this._lbl_2.Location = new System.Drawing.Point(30, 48);
            this._lbl_2.Name = "_lbl_2";
            this._lbl_2.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this._lbl_2.Size = new System.Drawing.Size(425, 14);
            this._lbl_2.TabIndex = 48;
            this._lbl_2.Text = "Rounding Format           Price                                   Cost                  " + "                     Amount";
            // 
            // _lbl_1
            // 
            this._lbl_1.BackColor = System.Drawing.SystemColors.Control;
            this._lbl_1.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this._lbl_1.ForeColor = System.Drawing.SystemColors.ControlText;
            this._lbl_1.Location = new System.Drawing.Point(6, 0);
            this._lbl_1.Name = "_lbl_1";
            this._lbl_1.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this._lbl_1.Size = new System.Drawing.Size(169, 17);
            this._lbl_1.TabIndex = 44;
            this._lbl_1.Text = "TimeTrack HasBeenBilled=";
            // 
            // _SSTab1_TabPage2
            // 
            this._SSTab1_TabPage2.Controls.Add(this.GroupBox1);
            this._SSTab1_TabPage2.Location = new System.Drawing.Point(4, 22);
            this._SSTab1_TabPage2.Name = "_SSTab1_TabPage2";
            this._SSTab1_TabPage2.Size = new System.Drawing.Size(901, 463);
            this._SSTab1_TabPage2.TabIndex = 2;
            this._SSTab1_TabPage2.Text = "Tab 2";
            // 
            // GroupBox1
            // 
            this.GroupBox1.BackColor = System.Drawing.SystemColors.Control;
            this.GroupBox1.Controls.Add(this.fraQBBugs);
            this.GroupBox1.Controls.Add(this.chkTruncLeft);
            this.GroupBox1.Controls.Add(this.chkUseExcelForCSV);
            this.GroupBox1.Controls.Add(this.chkExcelOpenFileNotOpenSheet);
            this.GroupBox1.Controls.Add(this.chkClipboardDisabled);
            this.GroupBox1.Controls.Add(this.fraDateTime);
            this.GroupBox1.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.GroupBox1.ForeColor = System.Drawing.SystemColors.ControlText;
            this.GroupBox1.Location = new System.Drawing.Point(3, 16);
            this.GroupBox1.Name = "GroupBox1";
            this.GroupBox1.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.GroupBox1.Size = new System.Drawing.Size(801, 409);
            this.GroupBox1.TabIndex = 46;
            this.GroupBox1.TabStop = false;
            // 
            // fraQBBugs
            // 
            this.fraQBBugs.Controls.Add(this.chkQBBugChangeAmtsTaxIncluded);
            this.fraQBBugs.Location = new System.Drawing.Point(448, 24);
            this.fraQBBugs.Name = "fraQBBugs";
            this.fraQBBugs.Size = new System.Drawing.Size(316, 153);
            this.fraQBBugs.TabIndex = 60;
            this.fraQBBugs.TabStop = false;
            this.fraQBBugs.Text = "Corrections";
            this.ToolTip1.SetToolTip(this.fraQBBugs, "This area are options for QuickBooks Corrections (Bugs and Fixes)");
            // 
            // chkQBBugChangeAmtsTaxIncluded
            // 
            this.chkQBBugChangeAmtsTaxIncluded.AutoSize = true;
            this.chkQBBugChangeAmtsTaxIncluded.Location = new System.Drawing.Point(16, 19);
            this.chkQBBugChangeAmtsTaxIncluded.Name = "chkQBBugChangeAmtsTaxIncluded";
            this.chkQBBugChangeAmtsTaxIncluded.Size = new System.Drawing.Size(246, 18);
            this.chkQBBugChangeAmtsTaxIncluded.TabIndex = 0;
            this.chkQBBugChangeAmtsTaxIncluded.Tag = "chkQBBugChangeAmtsTaxIncluded";
            this.chkQBBugChangeAmtsTaxIncluded.Text = "Change prices/amts for non-US IsTaxIncluded";
            this.chkQBBugChangeAmtsTaxIncluded.UseVisualStyleBackColor = true;
            // 
            // chkTruncLeft
            // 
            this.chkTruncLeft.BackColor = System.Drawing.SystemColors.Control;
            this.chkTruncLeft.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.chkTruncLeft.ForeColor = System.Drawing.SystemColors.ControlText;
            this.chkTruncLeft.Location = new System.Drawing.Point(24, 281);
            this.chkTruncLeft.Name = "chkTruncLeft";
            this.chkTruncLeft.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.chkTruncLeft.Size = new System.Drawing.Size(137, 17);
            this.chkTruncLeft.TabIndex = 59;
            this.chkTruncLeft.Tag = "chkTruncLeft";
            this.chkTruncLeft.Text = "Trucate  on Left";
            this.ToolTip1.SetToolTip(this.chkTruncLeft, "If field is over max len in QB truncate on the left");
            this.chkTruncLeft.UseVisualStyleBackColor = false;
            // 
            // chkUseExcelForCSV
            // 
            this.chkUseExcelForCSV.BackColor = System.Drawing.SystemColors.Control;
            this.chkUseExcelForCSV.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.chkUseExcelForCSV.ForeColor = System.Drawing.SystemColors.ControlText;
            this.chkUseExcelForCSV.Location = new System.Drawing.Point(24, 304);
            this.chkUseExcelForCSV.Name = "chkUseExcelForCSV";
            this.chkUseExcelForCSV.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.chkUseExcelForCSV.Size = new System.Drawing.Size(145, 17);
            this.chkUseExcelForCSV.TabIndex = 57;
            this.chkUseExcelForCSV.Tag = "chkUseExcelForCSV";
            this.chkUseExcelForCSV.Text = "Use Excel For CSV files";
            this.chkUseExcelForCSV.UseVisualStyleBackColor = false;
            // 
            // chkExcelOpenFileNotOpenSheet
            // 
            this.chkExcelOpenFileNotOpenSheet.BackColor = System.Drawing.SystemColors.Control;
            this.chkExcelOpenFileNotOpenSheet.Checked = true;
            this.chkExcelOpenFileNotOpenSheet.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkExcelOpenFileNotOpenSheet.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.chkExcelOpenFileNotOpenSheet.ForeColor = System.Drawing.SystemColors.ControlText;
            this.chkExcelOpenFileNotOpenSheet.Location = new System.Drawing.Point(24, 320);
            this.chkExcelOpenFileNotOpenSheet.Name = "chkExcelOpenFileNotOpenSheet";
            this.chkExcelOpenFileNotOpenSheet.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.chkExcelOpenFileNotOpenSheet.Size = new System.Drawing.Size(201, 17);
            this.chkExcelOpenFileNotOpenSheet.TabIndex = 56;
            this.chkExcelOpenFileNotOpenSheet.Tag = "chkExcelOpenFileNotOpenSheet";
            this.chkExcelOpenFileNotOpenSheet.Text = "Excel Open File Not Open Sheet";
            this.chkExcelOpenFileNotOpenSheet.UseVisualStyleBackColor = false;
            // 
            // chkClipboardDisabled
            // 
            this.chkClipboardDisabled.BackColor = System.Drawing.SystemColors.Control;
            this.chkClipboardDisabled.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.chkClipboardDisabled.ForeColor = System.Drawing.SystemColors.ControlText;
            this.chkClipboardDisabled.Location = new System.Drawing.Point(24, 352);
            this.chkClipboardDisabled.Name = "chkClipboardDisabled";
            this.chkClipboardDisabled.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.chkClipboardDisabled.Size = new System.Drawing.Size(121, 17);
            this.chkClipboardDisabled.TabIndex = 55;
            this.chkClipboardDisabled.Tag = "chkClipboardDisabled";
            this.chkClipboardDisabled.Text = "Clipboard Disabled";
            this.ToolTip1.SetToolTip(this.chkClipboardDisabled, "Turn off use of clipboard for saving names during import.  If you work while impor" + "ting this can disrupt the copying / pasting that you might do.");
            this.chkClipboardDisabled.UseVisualStyleBackColor = false;
            // 
            // fraDateTime
            // 
            this.fraDateTime.BackColor = System.Drawing.SystemColors.Control;
            this.fraDateTime.Controls.Add(this.txtLastDateTimeNowLessSecs);
            this.fraDateTime.Controls.Add(this._txtTimeDiff_1);
            this.fraDateTime.Controls.Add(this._txtTimeDiff_20);
            this.fraDateTime.Controls.Add(this._lbl_16);
            this.fraDateTime.Controls.Add(this._Label1_1);
            this.fraDateTime.Controls.Add(this._Label1_0);
            this.fraDateTime.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.fraDateTime.ForeColor = System.Drawing.SystemColors.ControlText;
            this.fraDateTime.Location = new System.Drawing.Point(16, 24);
            this.fraDateTime.Name = "fraDateTime";
            this.fraDateTime.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.fraDateTime.Size = new System.Drawing.Size(209, 153);
            this.fraDateTime.TabIndex = 46;
            this.fraDateTime.TabStop = false;
            this.fraDateTime.Text = "Date Time";
            this.ToolTip1.SetToolTip(this.fraDateTime, "(For Testing Only)");
            // 
            // txtLastDateTimeNowLessSecs
            // 
            this.txtLastDateTimeNowLessSecs.AcceptsReturn = true;
            this.txtLastDateTimeNowLessSecs.BackColor = System.Drawing.SystemColors.Window;
            this.txtLastDateTimeNowLessSecs.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.txtLastDateTimeNowLessSecs.ForeColor = System.Drawing.SystemColors.WindowText;
            this.txtLastDateTimeNowLessSecs.Location = new System.Drawing.Point(104, 96);
            this.txtLastDateTimeNowLessSecs.MaxLength = 0;
            this.txtLastDateTimeNowLessSecs.Name = "txtLastDateTimeNowLessSecs";
            this.txtLastDateTimeNowLessSecs.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.txtLastDateTimeNowLessSecs.Size = new System.Drawing.Size(49, 20);
            this.txtLastDateTimeNowLessSecs.TabIndex = 49;
            this.txtLastDateTimeNowLessSecs.Tag = "txtLastDateTimeNowLessSecs";
            this.txtLastDateTimeNowLessSecs.Text = "2";
            // 
            // _txtTimeDiff_1
            // 
            this._txtTimeDiff_1.AcceptsReturn = true;
            this._txtTimeDiff_1.BackColor = System.Drawing.SystemColors.Window;
            this._txtTimeDiff_1.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this._txtTimeDiff_1.ForeColor = System.Drawing.SystemColors.WindowText;
            this._txtTimeDiff_1.Location = new System.Drawing.Point(16, 64);
            this._txtTimeDiff_1.MaxLength = 0;
            this._txtTimeDiff_1.Name = "_txtTimeDiff_1";
            this._txtTimeDiff_1.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this._txtTimeDiff_1.Size = new System.Drawing.Size(33, 20);
            this._txtTimeDiff_1.TabIndex = 48;
            this._txtTimeDiff_1.Tag = "txtTimeDiff";
            this.ToolTip1.SetToolTip(this._txtTimeDiff_1, "GMT Time Difference from local time");
            // 
            // _txtTimeDiff_20
            // 
            this._txtTimeDiff_20.AcceptsReturn = true;
            this._txtTimeDiff_20.BackColor = System.Drawing.SystemColors.Window;
            this._txtTimeDiff_20.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this._txtTimeDiff_20.ForeColor = System.Drawing.SystemColors.WindowText;
            this._txtTimeDiff_20.Location = new System.Drawing.Point(16, 32);
            this._txtTimeDiff_20.MaxLength = 0;
            this._txtTimeDiff_20.Name = "_txtTimeDiff_20";
            this._txtTimeDiff_20.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this._txtTimeDiff_20.Size = new System.Drawing.Size(33, 20);
            this._txtTimeDiff_20.TabIndex = 47;
            this._txtTimeDiff_20.Tag = "txtTimeDiff";
            this._txtTimeDiff_20.Text = "5";
            this.ToolTip1.SetToolTip(this._txtTimeDiff_20, "GMT Time Difference from local time");
            // 
            // _lbl_16
            // 
            this._lbl_16.BackColor = System.Drawing.SystemColors.Control;
            this._lbl_16.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this._lbl_16.ForeColor = System.Drawing.SystemColors.ControlText;
            this._lbl_16.Location = new System.Drawing.Point(16, 88);
            this._lbl_16.Name = "_lbl_16";
            this._lbl_16.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this._lbl_16.Size = new System.Drawing.Size(81, 33);
            this._lbl_16.TabIndex = 52;
            this._lbl_16.Text = "Last Date Time less minutes =";
            // 
            // _Label1_1
            // 
            this._Label1_1.BackColor = System.Drawing.SystemColors.Control;
            this._Label1_1.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText;
            this._Label1_1.Location = new System.Drawing.Point(64, 64);
            this._Label1_1.Name = "_Label1_1";
            this._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this._Label1_1.Size = new System.Drawing.Size(113, 17);
            this._Label1_1.TabIndex = 51;
            this._Label1_1.Text = "Store Time Difference";
            // 
            // _Label1_0
            // 
            this._Label1_0.BackColor = System.Drawing.SystemColors.Control;
            this._Label1_0.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText;
            this._Label1_0.Location = new System.Drawing.Point(64, 32);
            this._Label1_0.Name = "_Label1_0";
            this._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this._Label1_0.Size = new System.Drawing.Size(113, 17);
            this._Label1_0.TabIndex = 50;
            this._Label1_0.Text = "GMT Time Difference";
            // 
            // TabPage1
            // 
            this.TabPage1.BackColor = System.Drawing.SystemColors.Control;
            this.TabPage1.Controls.Add(this.chkQBOInvoiceBalance0BugExists);
            this.TabPage1.Location = new System.Drawing.Point(4, 22);
            this.TabPage1.Name = "TabPage1";
            this.TabPage1.Padding = new System.Windows.Forms.Padding(3);
            this.TabPage1.Size = new System.Drawing.Size(901, 463);
            this.TabPage1.TabIndex = 3;
            this.TabPage1.Text = "Environment";
            // 
            // txtDebugLevel
            // 
            this.txtDebugLevel.AcceptsReturn = true;
            this.txtDebugLevel.BackColor = System.Drawing.SystemColors.Window;
            this.txtDebugLevel.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.txtDebugLevel.ForeColor = System.Drawing.SystemColors.WindowText;
            this.txtDebugLevel.Location = new System.Drawing.Point(482, 390);
            this.txtDebugLevel.MaxLength = 0;
            this.txtDebugLevel.Name = "txtDebugLevel";
            this.txtDebugLevel.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.txtDebugLevel.Size = new System.Drawing.Size(49, 20);
            this.txtDebugLevel.TabIndex = 258;
            this.txtDebugLevel.Text = "5";
            this.ToolTip1.SetToolTip(this.txtDebugLevel, "(For testing Only)");
            // 
            // Label13
            // 
            this.Label13.BackColor = System.Drawing.SystemColors.Control;
            this.Label13.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.Label13.ForeColor = System.Drawing.SystemColors.ControlText;
            this.Label13.Location = new System.Drawing.Point(482, 374);
            this.Label13.Name = "Label13";
            this.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.Label13.Size = new System.Drawing.Size(73, 17);
            this.Label13.TabIndex = 259;
            this.Label13.Text = "Debug Level";
            this.ToolTip1.SetToolTip(this.Label13, "(For testing Only)");
            // 
            // chkQBOInvoiceBalance0BugExists
            // 
            this.chkQBOInvoiceBalance0BugExists.AutoSize = true;
            this.chkQBOInvoiceBalance0BugExists.Location = new System.Drawing.Point(32, 31);
            this.chkQBOInvoiceBalance0BugExists.Name = "chkQBOInvoiceBalance0BugExists";
            this.chkQBOInvoiceBalance0BugExists.Size = new System.Drawing.Size(286, 18);
            this.chkQBOInvoiceBalance0BugExists.TabIndex = 0;
            this.chkQBOInvoiceBalance0BugExists.Text = "QuickBooks bug that Invoice Queries always return 0.";
            this.ToolTip1.SetToolTip(this.chkQBOInvoiceBalance0BugExists, "QuickBooks bug that Invoice Queries always return 0.. Can\'t tell if paid or not.");
            this.chkQBOInvoiceBalance0BugExists.UseVisualStyleBackColor = true;
            // 
            // lblCopyRight
            // 
            this.lblCopyRight.BackColor = System.Drawing.SystemColors.Control;
            this.lblCopyRight.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.lblCopyRight.ForeColor = System.Drawing.SystemColors.ControlText;
            this.lblCopyRight.Location = new System.Drawing.Point(16, 568);
            this.lblCopyRight.Name = "lblCopyRight";
            this.lblCopyRight.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.lblCopyRight.Size = new System.Drawing.Size(849, 17);
            this.lblCopyRight.TabIndex = 14;
            this.lblCopyRight.Text = "Label1";
            // 
            // lblMsg
            // 
            this.lblMsg.BackColor = System.Drawing.SystemColors.Control;
            this.lblMsg.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.lblMsg.ForeColor = System.Drawing.Color.Red;
            this.lblMsg.Location = new System.Drawing.Point(16, 520);
            this.lblMsg.Name = "lblMsg";
            this.lblMsg.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.lblMsg.Size = new System.Drawing.Size(897, 33);
            this.lblMsg.TabIndex = 13;
            // 
            // frmSettingsBase
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(96.0f, 96.0f);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi;
            this.AutoScroll = true;
            this.BackColor = System.Drawing.SystemColors.Control;
            this.ClientSize = new System.Drawing.Size(1015, 595);
            this.Controls.Add(this.cmdClose);
            this.Controls.Add(this.cmdReturn);
            this.Controls.Add(this.cmdSaveSettings);
            this.Controls.Add(this.SSTab1);
            this.Controls.Add(this.lblCopyRight);
            this.Controls.Add(this.lblMsg);
            this.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
            this.Location = new System.Drawing.Point(4, 30);
            this.Name = "frmSettingsBase";
            this.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.Text = "Base Settings (Performance, etc.)";
            this.SSTab1.ResumeLayout(false);
            this._SSTab1_TabPage0.ResumeLayout(false);
            this._fraBase_0.ResumeLayout(false);
            this._fraBase_0.PerformLayout();
            this.grpErrLog.ResumeLayout(false);
            this.grpErrLog.PerformLayout();
            this.grpMisc.ResumeLayout(false);
            this.fraPerformanceLists.ResumeLayout(false);
            this.fraPerformanceLists.PerformLayout();
            this._Frame2_4.ResumeLayout(false);
            this._Frame2_4.PerformLayout();
            this.fraCache.ResumeLayout(false);
            this.fraCache.PerformLayout();
            this.Frame0.ResumeLayout(false);
            this.Frame0.PerformLayout();
            this.fraCacheTrans.ResumeLayout(false);
            this.fraCacheTrans.PerformLayout();
            this._SSTab1_TabPage1.ResumeLayout(false);
            this._fraBase_1.ResumeLayout(false);
            this._fraBase_1.PerformLayout();
            this._SSTab1_TabPage2.ResumeLayout(false);
            this.GroupBox1.ResumeLayout(false);
            this.fraQBBugs.ResumeLayout(false);
            this.fraQBBugs.PerformLayout();
            this.fraDateTime.ResumeLayout(false);
            this.fraDateTime.PerformLayout();
            this.TabPage1.ResumeLayout(false);
            this.TabPage1.PerformLayout();
            this.ResumeLayout(false);
        }

        private System.Windows.Forms.GroupBox _GroupBox1;
        private System.Windows.Forms.GroupBox _fraQBBugs;
        private System.Windows.Forms.CheckBox _chkQBBugChangeAmtsTaxIncluded;
        private System.Windows.Forms.CheckBox _chkTruncLeft;
        private System.Windows.Forms.CheckBox _chkUseExcelForCSV;
        private System.Windows.Forms.CheckBox _chkExcelOpenFileNotOpenSheet;
        private System.Windows.Forms.CheckBox _chkClipboardDisabled;
        private System.Windows.Forms.GroupBox _fraDateTime;
        private System.Windows.Forms.TextBox _txtLastDateTimeNowLessSecs;
        private System.Windows.Forms.TextBox __txtTimeDiff_1;
        private System.Windows.Forms.TextBox __txtTimeDiff_20;
        private System.Windows.Forms.Label __lbl_16;
        private System.Windows.Forms.Label __Label1_1;
        private System.Windows.Forms.Label __Label1_0;
        private System.Windows.Forms.DateTimePicker _dtpCacheLastQDateNew;
        private System.Windows.Forms.Button _cmdTest2;
        private System.Windows.Forms.CheckBox _chkDontLogAllCtls;
        private System.Windows.Forms.GroupBox _grpMisc;
        private System.Windows.Forms.CheckedListBox _lstOptMisc;
        private System.Windows.Forms.CheckBox _chkDontConvertPgmChars;
        private System.Windows.Forms.GroupBox _grpErrLog;
        private System.Windows.Forms.CheckBox _chkErrLogNoDateTime;
        private System.Windows.Forms.CheckBox _chkPutErrorFileInProgramFolder;
        private System.Windows.Forms.RadioButton _optErrLogPrefixSuffixNone;
        private System.Windows.Forms.RadioButton _optErrLogSuffixWithIIFName;
        private System.Windows.Forms.RadioButton _optErrLogPrefixWithIIFName;
        private System.Windows.Forms.CheckBox _chkDontReadAll;
        private System.Windows.Forms.DateTimePicker _dtpCacheTransDaysBack;
        private System.Windows.Forms.TextBox _txtDebugLevel;
        private System.Windows.Forms.Label _Label13;
        private System.Windows.Forms.CheckBox _chkDontUseScriptAutoAns;
        private System.Windows.Forms.Label _Label1;
        private System.Windows.Forms.ComboBox _cboQBConnectScreenSecs;
        private System.Windows.Forms.TabPage _TabPage1;
        private System.Windows.Forms.CheckBox _chkQBOInvoiceBalance0BugExists;

        public virtual System.Windows.Forms.GroupBox GroupBox1
        {
            get
            {
                return _GroupBox1;
            }

            set
            {
                _GroupBox1 = value;
            }
        }

        internal virtual System.Windows.Forms.GroupBox fraQBBugs
        {
            get
            {
                return _fraQBBugs;
            }

            set
            {
                _fraQBBugs = value;
            }
        }

        internal virtual System.Windows.Forms.CheckBox chkQBBugChangeAmtsTaxIncluded
        {
            get
            {
                return _chkQBBugChangeAmtsTaxIncluded;
            }

            set
            {
                _chkQBBugChangeAmtsTaxIncluded = value;
            }
        }

        public virtual System.Windows.Forms.CheckBox chkTruncLeft
        {
            get
            {
                return _chkTruncLeft;
            }

            set
            {
                _chkTruncLeft = value;
            }
        }

        public virtual System.Windows.Forms.CheckBox chkUseExcelForCSV
        {
            get
            {
                return _chkUseExcelForCSV;
            }

            set
            {
                _chkUseExcelForCSV = value;
            }
        }

        public virtual System.Windows.Forms.CheckBox chkExcelOpenFileNotOpenSheet
        {
            get
            {
                return _chkExcelOpenFileNotOpenSheet;
            }

            set
            {
                _chkExcelOpenFileNotOpenSheet = value;
            }
        }

        public virtual System.Windows.Forms.CheckBox chkClipboardDisabled
        {
            get
            {
                return _chkClipboardDisabled;
            }

            set
            {
                _chkClipboardDisabled = value;
            }
        }

        public virtual System.Windows.Forms.GroupBox fraDateTime
        {
            get
            {
                return _fraDateTime;
            }

            set
            {
                _fraDateTime = value;
            }
        }

        public virtual System.Windows.Forms.TextBox txtLastDateTimeNowLessSecs
        {
            get
            {
                return _txtLastDateTimeNowLessSecs;
            }

            set
            {
                _txtLastDateTimeNowLessSecs = value;
            }
        }

        public virtual System.Windows.Forms.TextBox _txtTimeDiff_1
        {
            get
            {
                return __txtTimeDiff_1;
            }

            set
            {
                __txtTimeDiff_1 = value;
            }
        }

        public virtual System.Windows.Forms.TextBox _txtTimeDiff_20
        {
            get
            {
                return __txtTimeDiff_20;
            }

            set
            {
                __txtTimeDiff_20 = value;
            }
        }

        public virtual System.Windows.Forms.Label _lbl_16
        {
            get
            {
                return __lbl_16;
            }

            set
            {
                __lbl_16 = value;
            }
        }

        public virtual System.Windows.Forms.Label _Label1_1
        {
            get
            {
                return __Label1_1;
            }

            set
            {
                __Label1_1 = value;
            }
        }

        public virtual System.Windows.Forms.Label _Label1_0
        {
            get
            {
                return __Label1_0;
            }

            set
            {
                __Label1_0 = value;
            }
        }

        internal virtual System.Windows.Forms.DateTimePicker dtpCacheLastQDateNew
        {
            get
            {
                return _dtpCacheLastQDateNew;
            }

            set
            {
                _dtpCacheLastQDateNew = value;
            }
        }

        internal virtual System.Windows.Forms.Button cmdTest2
        {
            get
            {
                return _cmdTest2;
            }

            set
            {
                if (_cmdTest2 != null)
                {
                    _cmdTest2.Click -= cmdTest2_Click;
                }

                _cmdTest2 = value;
                if (_cmdTest2 != null)
                {
                    _cmdTest2.Click += cmdTest2_Click;
                }
            }
        }

        public virtual System.Windows.Forms.CheckBox chkDontLogAllCtls
        {
            get
            {
                return _chkDontLogAllCtls;
            }

            set
            {
                _chkDontLogAllCtls = value;
            }
        }

        internal virtual System.Windows.Forms.GroupBox grpMisc
        {
            get
            {
                return _grpMisc;
            }

            set
            {
                _grpMisc = value;
            }
        }

        internal virtual System.Windows.Forms.CheckedListBox lstOptMisc
        {
            get
            {
                return _lstOptMisc;
            }

            set
            {
                _lstOptMisc = value;
            }
        }

        internal virtual System.Windows.Forms.CheckBox chkDontConvertPgmChars
        {
            get
            {
                return _chkDontConvertPgmChars;
            }

            set
            {
                _chkDontConvertPgmChars = value;
            }
        }

        internal virtual System.Windows.Forms.GroupBox grpErrLog
        {
            get
            {
                return _grpErrLog;
            }

            set
            {
                _grpErrLog = value;
            }
        }

        public virtual System.Windows.Forms.CheckBox chkErrLogNoDateTime
        {
            get
            {
                return _chkErrLogNoDateTime;
            }

            set
            {
                _chkErrLogNoDateTime = value;
            }
        }

        public virtual System.Windows.Forms.CheckBox chkPutErrorFileInProgramFolder
        {
            get
            {
                return _chkPutErrorFileInProgramFolder;
            }

            set
            {
                _chkPutErrorFileInProgramFolder = value;
            }
        }

        internal virtual System.Windows.Forms.RadioButton optErrLogPrefixSuffixNone
        {
            get
            {
                return _optErrLogPrefixSuffixNone;
            }

            set
            {
                _optErrLogPrefixSuffixNone = value;
            }
        }

        internal virtual System.Windows.Forms.RadioButton optErrLogSuffixWithIIFName
        {
            get
            {
                return _optErrLogSuffixWithIIFName;
            }

            set
            {
                _optErrLogSuffixWithIIFName = value;
            }
        }

        internal virtual System.Windows.Forms.RadioButton optErrLogPrefixWithIIFName
        {
            get
            {
                return _optErrLogPrefixWithIIFName;
            }

            set
            {
                _optErrLogPrefixWithIIFName = value;
            }
        }

        internal virtual System.Windows.Forms.CheckBox chkDontReadAll
        {
            get
            {
                return _chkDontReadAll;
            }

            set
            {
                _chkDontReadAll = value;
            }
        }

        internal virtual System.Windows.Forms.DateTimePicker dtpCacheTransDaysBack
        {
            get
            {
                return _dtpCacheTransDaysBack;
            }

            set
            {
                _dtpCacheTransDaysBack = value;
            }
        }

        public virtual System.Windows.Forms.TextBox txtDebugLevel
        {
            get
            {
                return _txtDebugLevel;
            }

            set
            {
                _txtDebugLevel = value;
            }
        }

        public virtual System.Windows.Forms.Label Label13
        {
            get
            {
                return _Label13;
            }

            set
            {
                _Label13 = value;
            }
        }

        public virtual System.Windows.Forms.CheckBox chkDontUseScriptAutoAns
        {
            get
            {
                return _chkDontUseScriptAutoAns;
            }

            set
            {
                _chkDontUseScriptAutoAns = value;
            }
        }

        public virtual System.Windows.Forms.Label Label1
        {
            get
            {
                return _Label1;
            }

            set
            {
                _Label1 = value;
            }
        }

        internal virtual System.Windows.Forms.ComboBox cboQBConnectScreenSecs
        {
            get
            {
                return _cboQBConnectScreenSecs;
            }

            set
            {
                _cboQBConnectScreenSecs = value;
            }
        }

        internal virtual System.Windows.Forms.TabPage TabPage1
        {
            get
            {
                return _TabPage1;
            }

            set
            {
                _TabPage1 = value;
            }
        }

        internal virtual System.Windows.Forms.CheckBox chkQBOInvoiceBalance0BugExists
        {
            get
            {
                return _chkQBOInvoiceBalance0BugExists;
            }

            set
            {
                _chkQBOInvoiceBalance0BugExists = value;
            }
        }
        #endregion
    }
}
