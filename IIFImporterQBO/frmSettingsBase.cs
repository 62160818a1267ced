/*
 * Loads, shows, saves and closes a settings form whose control values are read from and written to
 * an ini store through CommonM helpers. frmSettingsBase_Load and Logical_Form_Load share the
 * iniRead flag, so the first-time setup (control collection, the 5-second default, the first ini
 * read and the connect timer value) runs once per form instance. DesignerExtension fits the form
 * to the primary screen and builds the control lists before frame layout is copied. The close and
 * save buttons write settings through CommonM.SaveSettings, and closing goes through
 * CommonM.FormQueryUnload, which can cancel it.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using IIFImporterQBO.My;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace IIFImporterQBO
{
    partial class frmSettingsBase
    {
        /// <summary>
        /// Set true after the first ini read; it guards the one-time block in both load paths.
        /// </summary>
        private bool iniRead;

        private void AddHandlers()
        {
        }


        /// <summary>
        /// Filled by PopulateListOFs through CommonM.MakeCtlArray, so it holds no list until
        /// DesignerExtension has run.
        /// </summary>
        public List<RadioButton> optItemQuery;
        public List<GroupBox> fraBase;

        /// <summary>
        /// Each block copies the first control and the list into locals because MakeCtlArray takes
        /// them by ref as Control and object. The results are cast back, so the call must leave a
        /// List of the matching control type, or the cast throws InvalidCastException.
        /// </summary>
        private void PopulateListOFs()
        {
            {
                Control ctl = _fraBase_0;
                object list = fraBase;
                CommonM.MakeCtlArray(ref ctl, ref list, 3, this);
                fraBase = (List<GroupBox>)list;
                _fraBase_0 = (GroupBox)ctl;
            }

            {
                Control ctl = _optItemQuery_0;
                object list = optItemQuery;
                CommonM.MakeCtlArray(ref ctl, ref list, 4, this);
                optItemQuery = (List<RadioButton>)list;
                _optItemQuery_0 = (RadioButton)ctl;
            }

            AddHandlers();
        }

        /// <summary>
        /// Clamps the size to the primary screen; for example, a form 1031 wide on a 1024-wide
        /// screen becomes 1024 wide. PopulateListOFs must run first because MakeFrameSameAs0 reads
        /// fraBase. The return value is always false.
        /// </summary>
        private bool DesignerExtension()
        {
            if (Width > System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width) Width = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width;
            if (Height > System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height) Height = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height;
            PopulateListOFs();
            {
                string localMakeFrameSameAs = ""; CommonM.MakeFrameSameAs0(fraBase, ref localMakeFrameSameAs); return false;
            }
        }

        /// <summary>
        /// Saves with messages on and no child file name, then hides rather than closes, so this
        /// instance and its iniRead flag stay alive.
        /// </summary>
        private void cmdClose_Click(object eventSender, EventArgs eventArgs)
        {
            CommonM.iniChanged = true;
            {
                System.Windows.Forms.Form m_frm = null;
                bool setChangeFlag = false;
                string childFileSuffix = ""; string childFN = "";
                bool messages = true, returnErrorMessage = true; string errorMessage = "";
                CommonM.SaveSettings(ref m_frm, ref setChangeFlag, ref childFN, childFileSuffix, messages, returnErrorMessage, ref errorMessage);
            }

            Hide();
        }

        /// <summary>
        /// Hides without calling SaveSettings.
        /// </summary>
        private void cmdReturn_Click(object eventSender, EventArgs eventArgs)
        {
            Hide();
        }

        /// <summary>
        /// Same save as cmdClose_Click, but the form stays open and lblMsg confirms the save.
        /// </summary>
        private void cmdSaveSettings_Click(object eventSender, EventArgs eventArgs)
        {
            CommonM.iniChanged = true;
            {
                System.Windows.Forms.Form m_frm = null;
                bool setChangeFlag = false;
                string childFileSuffix = ""; string childFN = "";
                bool messages = true, returnErrorMessage = true; string errorMessage = "";
                CommonM.SaveSettings(ref m_frm, ref setChangeFlag, ref childFN, childFileSuffix, messages, returnErrorMessage, ref errorMessage);
                lblMsg.Text = "Settings Saved";
            }
        }

        private void frmSettingsBase_Load(object eventSender, EventArgs eventArgs)
        {
            if (!iniRead)
            {
                CommonM.CreateCtlCollection(this, -3);
                // Setting this before ReadIni gives a 5-second fallback when the ini holds no
                // value, which is 5000 ms on the timer.
                cboQBConnectScreenSecs.Text = "5";
                {
                    Form fm = this;
                    bool setChangeFlag = true; bool readFlag = true;
                    var argfileSuffixes = default(string[]);
                    CommonM.ReadIni(ref fm, ref setChangeFlag, ref readFlag, ref argfileSuffixes, false);
                }

                // Val reads the leading number, so "15" gives 15000 ms, and empty or non-numeric
                // text gives 0.
                aIIFImporterM.FormQBConnectDist.QBConnectTimerVal = (int)Math.Round(Conversion.Val(cboQBConnectScreenSecs.Text) * 1000.0);
                iniRead = true;
            }

            // Runs on every Load, so the control lists are rebuilt each time the form is shown.
            DesignerExtension();
            SSTab1.SelectedIndex = 0;
            lblCopyRight.Text = MyProject.Application.Info.Copyright;
            lblMsg.Text = "";
            {
                Form fm = this;
                bool setChangeFlag = true; bool readFlag = true;
                string[] argfileSuffixes = null;
                // This second ReadIni runs on every Load, after the one-time block.
                CommonM.ReadIni(ref fm, ref setChangeFlag, ref readFlag, ref argfileSuffixes, false);
            }

            // Sets the date to today minus the days back; "120" gives 120 days before today, and
            // blank text gives today.
            dtpCacheTransDaysBack.Value = DateAndTime.Today.AddDays(-Conversion.Val(txtCacheTransDaysBack.Text));
            {
                Form fm = this;
                string tempRefParam = "for testing";
                bool tempRefParam2 = true;
                bool tempRefParam3 = false;
                bool tempRefParam4 = false;
                string tempRefParam5 = "internal use";
                CommonM.SetPVEnables(ref fm, ToolTip1, ref tempRefParam, ref tempRefParam2, ref tempRefParam3, ref tempRefParam4, ref tempRefParam5);
            }

            if (!CommonM.MyTesting)
            {
                CommonM.RemoveTabPages(SSTab1, false);
            }

            CommonM.B = fraPerformanceLists.Visible;
        }

        /// <summary>
        /// Runs the same one-time setup without showing the form. The date defaults to 1 January
        /// 1990 and is replaced only when the days back are above 0. When MainComplete is set and
        /// thisPV is 2 or less, it forces the bypass and cache check boxes and hides the cache
        /// frames and the second tab page. It always returns true.
        /// </summary>
        public bool Logical_Form_Load()
        {
            if (!iniRead)
            {
                CommonM.CreateCtlCollection(this, -3);
                cboQBConnectScreenSecs.Text = "5";
                {
                    Form fm = this;
                    bool setChangeFlag = true; bool readFlag = true;
                    var argfileSuffixes = default(string[]);
                    CommonM.ReadIni(ref fm, ref setChangeFlag, ref readFlag, ref argfileSuffixes, false);
                }

                iniRead = true;
                aIIFImporterM.FormQBConnectDist.QBConnectTimerVal = (int)Math.Round(Conversion.Val(cboQBConnectScreenSecs.Text) * 1000.0);
            }

            dtpCacheTransDaysBack.Value = DateTime.Parse("01/01/1990");
            if (Conversion.Val(txtCacheTransDaysBack.Text) > 0)
            {
                dtpCacheTransDaysBack.Value = DateAndTime.Today.AddDays(-Conversion.Val(txtCacheTransDaysBack.Text));
            }

            if (CommonM.MainComplete && CommonM.thisPV <= 2)
            {
                chkBypassCustomerQuery.Checked = false;
                chkBypassItemQuery.Checked = false;
                chkBypassVendorQuery.Checked = true;
                chkCacheTransReportEnabled.Checked = false;
                chkCacheTransReportAutoLoad.Checked = false;
                fraCacheTrans.Visible = false;
                fraPerformanceLists.Visible = false;
                SSTab1.TabPages[1].Visible = false;
            }

            CommonM.B = fraPerformanceLists.Visible;
            return true;
        }

        /// <summary>
        /// Passes Cancel as a short and CloseReason as UnloadMode to FormQueryUnload; a nonzero
        /// Cancel coming back stops the close.
        /// </summary>
        private void frmSettingsBase_FormClosing(object eventSender, FormClosingEventArgs eventArgs)
        {
            bool Cancel = eventArgs.Cancel;
            var UnloadMode = (short)eventArgs.CloseReason;
            System.Windows.Forms.Form argForm = this;
            var argCancel = Conversions.ToShort(Cancel);
            CommonM.FormQueryUnload(ref argForm, ref UnloadMode, ref argCancel);
            Cancel = argCancel != 0;
            eventArgs.Cancel = Cancel;
        }

        /// <summary>
        /// Copies the frame's current visibility out, then shows fraPerformanceLists.
        /// </summary>
        private void cmdTest2_Click(object sender, EventArgs e)
        {
            CommonM.B = fraPerformanceLists.Visible;
            fraPerformanceLists.Visible = true;
        }
    }
}
