using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Resources;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
namespace IIFImporterQBO
{
    internal partial class frmMain : System.Windows.Forms.Form
    {
        internal virtual TabPage _SSTab1_TabPage10
        {
            get { return __SSTab1_TabPage10; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { __SSTab1_TabPage10 = value; }
        }
        public virtual System.Windows.Forms.GroupBox GroupBox1
        {
            get { return _GroupBox1; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _GroupBox1 = value; }
        }
        internal virtual System.Windows.Forms.Label Label3
        {
            get { return _Label3; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _Label3 = value; }
        }
        public virtual System.Windows.Forms.CheckedListBox lstOptSettingsPro
        {
            get { return _lstOptSettingsPro; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _lstOptSettingsPro = value; }
        }
        internal virtual System.Windows.Forms.Label Label1
        {
            get { return _Label1; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _Label1 = value; }
        }
        public virtual System.Windows.Forms.CheckedListBox lstOptSettingsPremier
        {
            get { return _lstOptSettingsPremier; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _lstOptSettingsPremier = value; }
        }
        public virtual GroupBox _fraSettings_2
        {
            get { return __fraSettings_2; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { __fraSettings_2 = value; }
        }
        public virtual System.Windows.Forms.ComboBox cboUOMSetNames
        {
            get { return _cboUOMSetNames; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _cboUOMSetNames = value; }
        }
        public virtual System.Windows.Forms.Label Label2
        {
            get { return _Label2; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _Label2 = value; }
        }
        public virtual CheckBox chkConsolidatedInputNO
        {
            get { return _chkConsolidatedInputNO; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _chkConsolidatedInputNO = value; }
        }
        public virtual CheckBox _chks_18
        {
            get { return __chks_18; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { __chks_18 = value; }
        }
        public virtual CheckBox Check1
        {
            get { return _Check1; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _Check1 = value; }
        }
        public virtual CheckBox _chks_2
        {
            get { return __chks_2; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { __chks_2 = value; }
        }
        public virtual ComboBox cboShipMethod
        {
            get { return _cboShipMethod; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _cboShipMethod = value; }
        }
        public virtual CheckBox chkAddMethods
        {
            get { return _chkAddMethods; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _chkAddMethods = value; }
        }
        public virtual CheckBox chkAddTerms
        {
            get { return _chkAddTerms; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _chkAddTerms = value; }
        }
        public virtual Label _lbl_36
        {
            get { return __lbl_36; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { __lbl_36 = value; }
        }
        public virtual CheckedListBox lstOptSettings
        {
            get { return _lstOptSettings; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _lstOptSettings = value; }
        }
        public virtual System.Windows.Forms.Label Label4
        {
            get { return _Label4; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _Label4 = value; }
        }
        public virtual Microsoft.VisualBasic.Compatibility.VB6.FileListBox filFind
        {
            get { return _filFind; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _filFind = value; }
        }
        public virtual System.Windows.Forms.ComboBox cboProfiles
        {
            get { return _cboProfiles; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _cboProfiles = value; }
        }
        public virtual System.Windows.Forms.Button cmdProfileDelete
        {
            get { return _cmdProfileDelete; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _cmdProfileDelete = value; }
        }
        public virtual Microsoft.VisualBasic.Compatibility.VB6.FileListBox filProfiles
        {
            get { return _filProfiles; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _filProfiles = value; }
        }
        public virtual System.Windows.Forms.Button cmdProfileAdd
        {
            get { return _cmdProfileAdd; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _cmdProfileAdd = value; }
        }
        internal virtual System.Windows.Forms.CheckBox chkSystemService
        {
            get { return _chkSystemService; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _chkSystemService = value; }
        }
        public virtual GroupBox grpCreditMemo
        {
            get { return _grpCreditMemo; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _grpCreditMemo = value; }
        }
        public virtual System.Windows.Forms.CheckBox chkCMDontUse1StSPLAccnt
        {
            get { return _chkCMDontUse1StSPLAccnt; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _chkCMDontUse1StSPLAccnt = value; }
        }
        public virtual System.Windows.Forms.ComboBox ComboBox1
        {
            get { return _ComboBox1; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _ComboBox1 = value; }
        }
        public virtual System.Windows.Forms.CheckBox chkCMDontDoCredits
        {
            get { return _chkCMDontDoCredits; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _chkCMDontDoCredits = value; }
        }
        public virtual System.Windows.Forms.CheckBox chkCMDontCMApply
        {
            get { return _chkCMDontCMApply; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _chkCMDontCMApply = value; }
        }
        public virtual System.Windows.Forms.CheckBox chkCMDoPartialPayments
        {
            get { return _chkCMDoPartialPayments; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _chkCMDoPartialPayments = value; }
        }
        public virtual System.Windows.Forms.CheckBox chkCMMultiDoMatchingAmtsFirst
        {
            get { return _chkCMMultiDoMatchingAmtsFirst; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _chkCMMultiDoMatchingAmtsFirst = value; }
        }
        public virtual System.Windows.Forms.CheckBox chkCMMulti
        {
            get { return _chkCMMulti; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _chkCMMulti = value; }
        }
        public virtual System.Windows.Forms.RadioButton optCMApplyByAmt
        {
            get { return _optCMApplyByAmt; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _optCMApplyByAmt = value; }
        }
        public virtual System.Windows.Forms.CheckBox _chkCMInvRefNoInMemo_0
        {
            get { return __chkCMInvRefNoInMemo_0; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { __chkCMInvRefNoInMemo_0 = value; }
        }
        public virtual System.Windows.Forms.CheckBox _chkCMInvRefNoInMemo_1
        {
            get { return __chkCMInvRefNoInMemo_1; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { __chkCMInvRefNoInMemo_1 = value; }
        }
        public virtual System.Windows.Forms.RadioButton optCMApplyByTrans
        {
            get { return _optCMApplyByTrans; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _optCMApplyByTrans = value; }
        }
        public virtual System.Windows.Forms.RadioButton optCMApplyAuto
        {
            get { return _optCMApplyAuto; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _optCMApplyAuto = value; }
        }
        public virtual System.Windows.Forms.RadioButton optCMApplyAutoBySPL
        {
            get { return _optCMApplyAutoBySPL; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _optCMApplyAutoBySPL = value; }
        }
        public virtual System.Windows.Forms.Label Label5
        {
            get { return _Label5; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _Label5 = value; }
        }
        public virtual System.Windows.Forms.TextBox txtCMDaysBack
        {
            get { return _txtCMDaysBack; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _txtCMDaysBack = value; }
        }
        public virtual System.Windows.Forms.Label Label7
        {
            get { return _Label7; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _Label7 = value; }
        }
        internal virtual System.Windows.Forms.GroupBox grpCMApplyTo
        {
            get { return _grpCMApplyTo; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _grpCMApplyTo = value; }
        }
        public virtual System.Windows.Forms.CheckBox chkCMApplyJournals
        {
            get { return _chkCMApplyJournals; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _chkCMApplyJournals = value; }
        }
        public virtual System.Windows.Forms.CheckBox chkCMApplySalesReceipts
        {
            get { return _chkCMApplySalesReceipts; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _chkCMApplySalesReceipts = value; }
        }
        public virtual System.Windows.Forms.CheckBox chkCMApplyInvoices
        {
            get { return _chkCMApplyInvoices; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _chkCMApplyInvoices = value; }
        }
        public virtual System.Windows.Forms.RadioButton optCMApplyDont
        {
            get { return _optCMApplyDont; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _optCMApplyDont = value; }
        }
        public virtual System.Windows.Forms.Button cmdCMScanInvoices
        {
            get { return _cmdCMScanInvoices; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler Click = new EventHandler(cmdScanCMs_Click);
                if (_cmdCMScanInvoices != null)
                {
                    _cmdCMScanInvoices.Click -= Click;
                }

                _cmdCMScanInvoices = value;
                if (_cmdCMScanInvoices != null)
                {
                    _cmdCMScanInvoices.Click += Click;
                }
            }
        }
        internal virtual System.Windows.Forms.DateTimePicker dtpScanCM
        {
            get { return _dtpScanCM; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _dtpScanCM = value; }
        }
        public virtual System.Windows.Forms.CheckBox chkCMMultiDoNewFirstThenOldest
        {
            get { return _chkCMMultiDoNewFirstThenOldest; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _chkCMMultiDoNewFirstThenOldest = value; }
        }
        public virtual System.Windows.Forms.CheckBox chkCMDoScanCMsAtClose
        {
            get { return _chkCMDoScanCMsAtClose; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _chkCMDoScanCMsAtClose = value; }
        }
        public virtual System.Windows.Forms.CheckBox chkCMMultiDoSameItems
        {
            get { return _chkCMMultiDoSameItems; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _chkCMMultiDoSameItems = value; }
        }
        public virtual System.Windows.Forms.ComboBox cboItemsForCreditMemo
        {
            get { return _cboItemsForCreditMemo; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _cboItemsForCreditMemo = value; }
        }
        public virtual System.Windows.Forms.Label Label6
        {
            get { return _Label6; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _Label6 = value; }
        }
        public virtual System.Windows.Forms.CheckBox chkCMUseUtemOnlyOn1st
        {
            get { return _chkCMUseUtemOnlyOn1st; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _chkCMUseUtemOnlyOn1st = value; }
        }
        public virtual System.Windows.Forms.Button cmdRefresh
        {
            get { return _cmdRefresh; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler Click = new EventHandler(cmdRefresh_Click);
                if (_cmdRefresh != null)
                {
                    _cmdRefresh.Click -= Click;
                }

                _cmdRefresh = value;
                if (_cmdRefresh != null)
                {
                    _cmdRefresh.Click += Click;
                }
            }
        }
        public virtual System.Windows.Forms.Label Label8
        {
            get { return _Label8; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _Label8 = value; }
        }
        internal virtual System.Windows.Forms.ToolStripMenuItem GoToSupportWebSiteToolStripMenuItem
        {
            get { return _GoToSupportWebSiteToolStripMenuItem; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler Click = new EventHandler(GoToSupportWebSiteToolStripMenuItem_Click);
                if (_GoToSupportWebSiteToolStripMenuItem != null)
                {
                    _GoToSupportWebSiteToolStripMenuItem.Click -= Click;
                }

                _GoToSupportWebSiteToolStripMenuItem = value;
                if (_GoToSupportWebSiteToolStripMenuItem != null)
                {
                    _GoToSupportWebSiteToolStripMenuItem.Click += Click;
                }
            }
        }
        internal virtual System.Windows.Forms.ToolStripMenuItem GtoToContactUsToolStripMenuItem
        {
            get { return _GtoToContactUsToolStripMenuItem; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler Click = new EventHandler(GtoToContactUsToolStripMenuItem_Click);
                if (_GtoToContactUsToolStripMenuItem != null)
                {
                    _GtoToContactUsToolStripMenuItem.Click -= Click;
                }

                _GtoToContactUsToolStripMenuItem = value;
                if (_GtoToContactUsToolStripMenuItem != null)
                {
                    _GtoToContactUsToolStripMenuItem.Click += Click;
                }
            }
        }
        public virtual System.Windows.Forms.CheckBox chkCMAutoLUAlpha
        {
            get { return _chkCMAutoLUAlpha; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _chkCMAutoLUAlpha = value; }
        }
        public virtual System.Windows.Forms.CheckBox chkCMADontCreateIfErr
        {
            get { return _chkCMADontCreateIfErr; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _chkCMADontCreateIfErr = value; }
        }
        public virtual System.Windows.Forms.CheckBox chkCMScanCMs
        {
            get { return _chkCMScanCMs; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _chkCMScanCMs = value; }
        }
        public virtual System.Windows.Forms.Button cmdFTPDownloadOnly
        {
            get { return _cmdFTPDownloadOnly; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler Click = new EventHandler(cmdFTPDownloadOnly_Click);
                if (_cmdFTPDownloadOnly != null)
                {
                    _cmdFTPDownloadOnly.Click -= Click;
                }

                _cmdFTPDownloadOnly = value;
                if (_cmdFTPDownloadOnly != null)
                {
                    _cmdFTPDownloadOnly.Click += Click;
                }
            }
        }
        public virtual System.Windows.Forms.Button cmdFTPDownloadAndImport
        {
            get { return _cmdFTPDownloadAndImport; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler Click = new EventHandler(cmdFTPDownloadAndImport_Click);
                if (_cmdFTPDownloadAndImport != null)
                {
                    _cmdFTPDownloadAndImport.Click -= Click;
                }

                _cmdFTPDownloadAndImport = value;
                if (_cmdFTPDownloadAndImport != null)
                {
                    _cmdFTPDownloadAndImport.Click += Click;
                }
            }
        }

        public virtual Panel fraMappingRows
        {
            get { return _fraMappingRows; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _fraMappingRows = value; }
        }
        public virtual TextBox txtRowStart
        {
            get { return _txtRowStart; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _txtRowStart = value; }
        }
        public virtual TextBox txtMaxBlankRows
        {
            get { return _txtMaxBlankRows; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _txtMaxBlankRows = value; }
        }
        public virtual TextBox txtRowHeader
        {
            get { return _txtRowHeader; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _txtRowHeader = value; }
        }
        public virtual Label _lbl_13
        {
            get { return __lbl_13; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { __lbl_13 = value; }
        }
        public virtual Label _lbl_12
        {
            get { return __lbl_12; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { __lbl_12 = value; }
        }
        public virtual Label Label9
        {
            get { return _Label9; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _Label9 = value; }
        }
        internal virtual ToolStripSeparator ToolStripSeparator1
        {
            get { return _ToolStripSeparator1; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _ToolStripSeparator1 = value; }
        }
        internal virtual ToolStripMenuItem FTPDownloadAndImportToolStripMenuItem
        {
            get { return _FTPDownloadAndImportToolStripMenuItem; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler Click = new EventHandler(FTPDownloadAndImportToolStripMenuItem_Click);
                if (_FTPDownloadAndImportToolStripMenuItem != null)
                {
                    _FTPDownloadAndImportToolStripMenuItem.Click -= Click;
                }

                _FTPDownloadAndImportToolStripMenuItem = value;
                if (_FTPDownloadAndImportToolStripMenuItem != null)
                {
                    _FTPDownloadAndImportToolStripMenuItem.Click += Click;
                }
            }
        }
        internal virtual ToolStripMenuItem FTPDownloadONLYToolStripMenuItem
        {
            get { return _FTPDownloadONLYToolStripMenuItem; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler Click = new EventHandler(FTPDownloadONLYToolStripMenuItem_Click);
                if (_FTPDownloadONLYToolStripMenuItem != null)
                {
                    _FTPDownloadONLYToolStripMenuItem.Click -= Click;
                }

                _FTPDownloadONLYToolStripMenuItem = value;
                if (_FTPDownloadONLYToolStripMenuItem != null)
                {
                    _FTPDownloadONLYToolStripMenuItem.Click += Click;
                }
            }
        }
        public virtual System.Windows.Forms.CheckBox chkShowProgressPopup
        {
            get { return _chkShowProgressPopup; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _chkShowProgressPopup = value; }
        }
        public virtual System.Windows.Forms.ProgressBar PB
        {
            get { return _PB; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _PB = value; }
        }
        public virtual System.Windows.Forms.CheckBox chkCompletionPopup
        {
            get { return _chkCompletionPopup; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _chkCompletionPopup = value; }
        }
        public virtual System.Windows.Forms.CheckBox chkSetToEmailAutoOff
        {
            get { return _chkSetToEmailAutoOff; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _chkSetToEmailAutoOff = value; }
        }
        public virtual CheckBox chkFoldersAreRemote
        {
            get { return _chkFoldersAreRemote; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler CheckedChanged = new EventHandler(chkFoldersAreRemote_CheckedChanged);
                if (_chkFoldersAreRemote != null)
                {
                    _chkFoldersAreRemote.CheckedChanged -= CheckedChanged;
                }

                _chkFoldersAreRemote = value;
                if (_chkFoldersAreRemote != null)
                {
                    _chkFoldersAreRemote.CheckedChanged += CheckedChanged;
                }
            }
        }
        internal virtual GroupBox grpRemoteFolders
        {
            get { return _grpRemoteFolders; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _grpRemoteFolders = value; }
        }
        internal virtual CheckBox chkRemoteFoldersFTP
        {
            get { return _chkRemoteFoldersFTP; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _chkRemoteFoldersFTP = value; }
        }
        internal virtual Button cmdRemoteConfig
        {
            get { return _cmdRemoteConfig; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler Click = new EventHandler(cmdRemoteConfig_Click);
                if (_cmdRemoteConfig != null)
                {
                    _cmdRemoteConfig.Click -= Click;
                }

                _cmdRemoteConfig = value;
                if (_cmdRemoteConfig != null)
                {
                    _cmdRemoteConfig.Click += Click;
                }
            }
        }
        internal virtual CheckBox chkRemoteFoldersHTTP
        {
            get { return _chkRemoteFoldersHTTP; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _chkRemoteFoldersHTTP = value; }
        }
        internal virtual ToolStripMenuItem ProcessCompaniesToolStripMenuItem
        {
            get { return _ProcessCompaniesToolStripMenuItem; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _ProcessCompaniesToolStripMenuItem = value; }
        }
        internal virtual ToolStripSeparator ToolStripSeparator3
        {
            get { return _ToolStripSeparator3; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _ToolStripSeparator3 = value; }
        }
        internal virtual ToolStripMenuItem HTTPDownloadAndImportToolStripMenuItem
        {
            get { return _HTTPDownloadAndImportToolStripMenuItem; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _HTTPDownloadAndImportToolStripMenuItem = value; }
        }
        internal virtual ToolStripMenuItem HTTPDownloadONLYToolStripMenuItem
        {
            get { return _HTTPDownloadONLYToolStripMenuItem; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _HTTPDownloadONLYToolStripMenuItem = value; }
        }
    }
}
