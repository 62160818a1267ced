using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows.Forms;

namespace IIFImporterQBO
{
	internal partial class frmMain : Form
	{
		public virtual TabPage _SSTab1_TabPage8
		{
			get {
				return __SSTab1_TabPage8;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				__SSTab1_TabPage8 = value;
			}
		}

		public virtual TextBox txtCFDictFile
		{
			get {
				return _txtCFDictFile;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				CancelEventHandler value2 = new CancelEventHandler(txtCFDictFile_Validating);
				if (_txtCFDictFile != null) {
					_txtCFDictFile.Validating -= value2;
				}

				_txtCFDictFile = value;
				if (_txtCFDictFile != null) {
					_txtCFDictFile.Validating += value2;
				}
			}
		}

		public virtual CheckBox chkCFUseDictionaryFile
		{
			get {
				return _chkCFUseDictionaryFile;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler value2 = new EventHandler(chkCFUseDictionaryFile_CheckStateChanged);
				if (_chkCFUseDictionaryFile != null) {
					_chkCFUseDictionaryFile.CheckStateChanged -= value2;
				}

				_chkCFUseDictionaryFile = value;
				if (_chkCFUseDictionaryFile != null) {
					_chkCFUseDictionaryFile.CheckStateChanged += value2;
				}
			}
		}

		public virtual GroupBox fraCFDict
		{
			get {
				return _fraCFDict;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_fraCFDict = value;
			}
		}

		public virtual Label lblCF
		{
			get {
				return _lblCF;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_lblCF = value;
			}
		}

		public virtual GroupBox _fraBase_9
		{
			get {
				return __fraBase_9;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				__fraBase_9 = value;
			}
		}

		public virtual TabPage _SSTab1_TabPage9
		{
			get {
				return __SSTab1_TabPage9;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				__SSTab1_TabPage9 = value;
			}
		}

		public virtual TabControl SSTab1
		{
			get {
				return _SSTab1;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_SSTab1 = value;
			}
		}

		public virtual Button cmdClose
		{
			get {
				return _cmdClose;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler value2 = new EventHandler(cmdEnd_Click);
				if (_cmdClose != null) {
					_cmdClose.Click -= value2;
				}

				_cmdClose = value;
				if (_cmdClose != null) {
					_cmdClose.Click += value2;
				}
			}
		}

		public virtual Button cmdSaveSettings
		{
			get {
				return _cmdSaveSettings;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler value2 = new EventHandler(cmdSaveSettings_Click);
				if (_cmdSaveSettings != null) {
					_cmdSaveSettings.Click -= value2;
				}

				_cmdSaveSettings = value;
				if (_cmdSaveSettings != null) {
					_cmdSaveSettings.Click += value2;
				}
			}
		}

		public virtual Button cmdQuit
		{
			get {
				return _cmdQuit;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler value2 = new EventHandler(cmdQuit_Click);
				if (_cmdQuit != null) {
					_cmdQuit.Click -= value2;
				}

				_cmdQuit = value;
				if (_cmdQuit != null) {
					_cmdQuit.Click += value2;
				}
			}
		}

		public virtual Button cmdGO
		{
			get {
				return _cmdGO;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler value2 = new EventHandler(cmdGO_Click);
				if (_cmdGO != null) {
					_cmdGO.Click -= value2;
				}

				_cmdGO = value;
				if (_cmdGO != null) {
					_cmdGO.Click += value2;
				}
			}
		}

		public virtual Label lblWorkingFolder
		{
			get {
				return _lblWorkingFolder;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler value2 = new EventHandler(lblWorkingFolder_DoubleClick);
				if (_lblWorkingFolder != null) {
					_lblWorkingFolder.DoubleClick -= value2;
				}

				_lblWorkingFolder = value;
				if (_lblWorkingFolder != null) {
					_lblWorkingFolder.DoubleClick += value2;
				}
			}
		}

		public virtual Label lblCopyRight
		{
			get {
				return _lblCopyRight;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler value2 = new EventHandler(lblCopyRight_DblClick);
				if (_lblCopyRight != null) {
					_lblCopyRight.DoubleClick -= value2;
				}

				_lblCopyRight = value;
				if (_lblCopyRight != null) {
					_lblCopyRight.DoubleClick += value2;
				}
			}
		}

		public virtual Label lblMsg
		{
			get {
				return _lblMsg;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_lblMsg = value;
			}
		}

		public virtual ToolStripMenuItem mnuCacheControl
		{
			get {
				return _mnuCacheControl;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler value2 = new EventHandler(mnuCacheControl_Click);
				if (_mnuCacheControl != null) {
					_mnuCacheControl.Click -= value2;
				}

				_mnuCacheControl = value;
				if (_mnuCacheControl != null) {
					_mnuCacheControl.Click += value2;
				}
			}
		}

		public virtual ToolStripMenuItem mnuGo
		{
			get {
				return _mnuGo;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler value2 = new EventHandler(mnuGo_Click);
				if (_mnuGo != null) {
					_mnuGo.Click -= value2;
				}

				_mnuGo = value;
				if (_mnuGo != null) {
					_mnuGo.Click += value2;
				}
			}
		}

		public virtual ToolStripMenuItem mnuAny
		{
			get {
				return _mnuAny;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_mnuAny = value;
			}
		}

		public virtual ToolStripMenuItem mnuAddQBCompany
		{
			get {
				return _mnuAddQBCompany;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler value2 = new EventHandler(mnuAddQBCompany_Click);
				if (_mnuAddQBCompany != null) {
					_mnuAddQBCompany.Click -= value2;
				}

				_mnuAddQBCompany = value;
				if (_mnuAddQBCompany != null) {
					_mnuAddQBCompany.Click += value2;
				}
			}
		}

		public virtual ToolStripMenuItem mnuQBOERegDelete
		{
			get {
				return _mnuQBOERegDelete;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler value2 = new EventHandler(mnuQBOERegDelete_Click);
				if (_mnuQBOERegDelete != null) {
					_mnuQBOERegDelete.Click -= value2;
				}

				_mnuQBOERegDelete = value;
				if (_mnuQBOERegDelete != null) {
					_mnuQBOERegDelete.Click += value2;
				}
			}
		}

		public virtual ToolStripMenuItem mnuCloseQB
		{
			get {
				return _mnuCloseQB;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler value2 = new EventHandler(mnuCloseQB_Click);
				if (_mnuCloseQB != null) {
					_mnuCloseQB.Click -= value2;
				}

				_mnuCloseQB = value;
				if (_mnuCloseQB != null) {
					_mnuCloseQB.Click += value2;
				}
			}
		}

		public virtual ToolStripMenuItem mnuOpenQB
		{
			get {
				return _mnuOpenQB;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler value2 = new EventHandler(mnuOpenQB_Click);
				if (_mnuOpenQB != null) {
					_mnuOpenQB.Click -= value2;
				}

				_mnuOpenQB = value;
				if (_mnuOpenQB != null) {
					_mnuOpenQB.Click += value2;
				}
			}
		}

		public virtual ToolStripMenuItem mnuQBOEExportReg
		{
			get {
				return _mnuQBOEExportReg;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_mnuQBOEExportReg = value;
			}
		}

		public virtual ToolStripMenuItem mnuQBOEImportReg
		{
			get {
				return _mnuQBOEImportReg;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_mnuQBOEImportReg = value;
			}
		}

		public virtual ToolStripMenuItem mNux
		{
			get {
				return _mNux;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_mNux = value;
			}
		}

		public virtual ToolStripMenuItem mnuFolderMonitorStart
		{
			get {
				return _mnuFolderMonitorStart;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler value2 = new EventHandler(mnuFolderMonitorStart_Click);
				if (_mnuFolderMonitorStart != null) {
					_mnuFolderMonitorStart.Click -= value2;
				}

				_mnuFolderMonitorStart = value;
				if (_mnuFolderMonitorStart != null) {
					_mnuFolderMonitorStart.Click += value2;
				}
			}
		}

		public virtual ToolStripMenuItem mnuFolderMonitorStop
		{
			get {
				return _mnuFolderMonitorStop;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler value2 = new EventHandler(mnuFolderMonitorStop_Click);
				if (_mnuFolderMonitorStop != null) {
					_mnuFolderMonitorStop.Click -= value2;
				}

				_mnuFolderMonitorStop = value;
				if (_mnuFolderMonitorStop != null) {
					_mnuFolderMonitorStop.Click += value2;
				}
			}
		}

		public virtual ToolStripMenuItem mnuFile
		{
			get {
				return _mnuFile;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_mnuFile = value;
			}
		}

		public virtual ToolStripMenuItem mnuCompanyFiles
		{
			get {
				return _mnuCompanyFiles;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler value2 = new EventHandler(mnuCompanyFiles_Click);
				if (_mnuCompanyFiles != null) {
					_mnuCompanyFiles.Click -= value2;
				}

				_mnuCompanyFiles = value;
				if (_mnuCompanyFiles != null) {
					_mnuCompanyFiles.Click += value2;
				}
			}
		}

		public virtual ToolStripMenuItem mnuInternalSettings
		{
			get {
				return _mnuInternalSettings;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler value2 = new EventHandler(mnuInternalSettings_Click);
				if (_mnuInternalSettings != null) {
					_mnuInternalSettings.Click -= value2;
				}

				_mnuInternalSettings = value;
				if (_mnuInternalSettings != null) {
					_mnuInternalSettings.Click += value2;
				}
			}
		}

		public virtual ToolStripMenuItem mnuListMappings
		{
			get {
				return _mnuListMappings;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler value2 = new EventHandler(mnuListMappings_Click);
				if (_mnuListMappings != null) {
					_mnuListMappings.Click -= value2;
				}

				_mnuListMappings = value;
				if (_mnuListMappings != null) {
					_mnuListMappings.Click += value2;
				}
			}
		}

		public virtual ToolStripMenuItem mnuViewSettings
		{
			get {
				return _mnuViewSettings;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler value2 = new EventHandler(mnuViewSettings_Click);
				if (_mnuViewSettings != null) {
					_mnuViewSettings.Click -= value2;
				}

				_mnuViewSettings = value;
				if (_mnuViewSettings != null) {
					_mnuViewSettings.Click += value2;
				}
			}
		}

		public virtual ToolStripMenuItem mnuSettingsBasic
		{
			get {
				return _mnuSettingsBasic;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler value2 = new EventHandler(mnuSettingsBasic_Click);
				if (_mnuSettingsBasic != null) {
					_mnuSettingsBasic.Click -= value2;
				}

				_mnuSettingsBasic = value;
				if (_mnuSettingsBasic != null) {
					_mnuSettingsBasic.Click += value2;
				}
			}
		}

		public virtual ToolStripMenuItem mnuEdit
		{
			get {
				return _mnuEdit;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_mnuEdit = value;
			}
		}

		public virtual ToolStripMenuItem mnuAbout
		{
			get {
				return _mnuAbout;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler value2 = new EventHandler(mnuAbout_Click);
				if (_mnuAbout != null) {
					_mnuAbout.Click -= value2;
				}

				_mnuAbout = value;
				if (_mnuAbout != null) {
					_mnuAbout.Click += value2;
				}
			}
		}

		public virtual ToolStripMenuItem mnuCheckForUpdate
		{
			get {
				return _mnuCheckForUpdate;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler value2 = new EventHandler(mnuCheckForUpdate_Click);
				if (_mnuCheckForUpdate != null) {
					_mnuCheckForUpdate.Click -= value2;
				}

				_mnuCheckForUpdate = value;
				if (_mnuCheckForUpdate != null) {
					_mnuCheckForUpdate.Click += value2;
				}
			}
		}

		public virtual ToolStripMenuItem mnuRegister
		{
			get {
				return _mnuRegister;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler value2 = new EventHandler(mnuRegister_Click);
				if (_mnuRegister != null) {
					_mnuRegister.Click -= value2;
				}

				_mnuRegister = value;
				if (_mnuRegister != null) {
					_mnuRegister.Click += value2;
				}
			}
		}

		public virtual ToolStripMenuItem mnuSeeDoc
		{
			get {
				return _mnuSeeDoc;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler value2 = new EventHandler(mnuSeeDoc_Click);
				if (_mnuSeeDoc != null) {
					_mnuSeeDoc.Click -= value2;
				}

				_mnuSeeDoc = value;
				if (_mnuSeeDoc != null) {
					_mnuSeeDoc.Click += value2;
				}
			}
		}

		public virtual ToolStripMenuItem mnuSeeReadMe
		{
			get {
				return _mnuSeeReadMe;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler value2 = new EventHandler(mnuSeeReadMe_Click);
				if (_mnuSeeReadMe != null) {
					_mnuSeeReadMe.Click -= value2;
				}

				_mnuSeeReadMe = value;
				if (_mnuSeeReadMe != null) {
					_mnuSeeReadMe.Click += value2;
				}
			}
		}

		public virtual ToolStripMenuItem mnuHelp
		{
			get {
				return _mnuHelp;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_mnuHelp = value;
			}
		}

		public virtual MenuStrip MainMenu1
		{
			get {
				return _MainMenu1;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_MainMenu1 = value;
			}
		}
	}
}
