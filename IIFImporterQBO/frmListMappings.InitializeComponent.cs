// Designer half of frmListMappings: constructor, Dispose, the backing fields of the control
// properties in frmListMappings.Designer.cs, the controls the code uses without a property, and
// InitializeComponent, which places the vendor and account header mappings on their tabs.
using System.Collections.Generic;

namespace IIFImporterQBO
{
    internal partial class frmListMappings : System.Windows.Forms.Form
    {
        /// <summary>
        /// Load and FormClosing are hooked before InitializeComponent runs, so both handlers are in
        /// place before the form is first shown.
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCode()]
        public frmListMappings()
        {
            base.Load += new System.EventHandler(this.frmListMappings_Load);
            base.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.frmListMappings_FormClosing);
            // Creates, places and wires every control. Until it returns, every control field and
            // every control-array list is still empty.
            this.InitializeComponent();
        }

        [System.Diagnostics.DebuggerNonUserCode()]
        protected override void Dispose(bool Disposing)
        {
            // Disposing is true only on an explicit Dispose call. Then the container releases
            // ToolTip1, which InitializeComponent created inside it.
            if (Disposing)
            {
                if (components != null)
                {
                    components.Dispose();
                }
            }
            // The base form disposes its child controls, the tab pages and every mapping box
            // included.
            base.Dispose(Disposing);
        }

        /// <summary>
        /// The container that owns ToolTip1, so that disposing it also releases the tooltip.
        /// </summary>
        private System.ComponentModel.IContainer components;
        public System.Windows.Forms.ToolTip ToolTip1;
        private bool iniRead;
        /// <summary>
        /// Account mapping drop-downs 0 to 11. Each one is paired by number with the header text
        /// box of the same row.
        /// </summary>
        private System.Windows.Forms.ComboBox __cboRepAccnt_0;
        private System.Windows.Forms.ComboBox __cboRepAccnt_1;
        private System.Windows.Forms.ComboBox __cboRepAccnt_2;
        private System.Windows.Forms.ComboBox __cboRepAccnt_3;
        private System.Windows.Forms.ComboBox __cboRepAccnt_4;
        private System.Windows.Forms.ComboBox __cboRepAccnt_5;
        private System.Windows.Forms.ComboBox __cboRepAccnt_6;
        private System.Windows.Forms.ComboBox __cboRepAccnt_7;
        private System.Windows.Forms.ComboBox __cboRepAccnt_8;
        private System.Windows.Forms.ComboBox __cboRepAccnt_9;
        private System.Windows.Forms.ComboBox __cboRepAccnt_10;
        private System.Windows.Forms.ComboBox __cboRepAccnt_11;
        /// <summary>
        /// Vendor mapping drop-downs 0 to 23, declared in name order rather than numeric order.
        /// What matters is the number in the name, not the declaration order.
        /// </summary>
        private System.Windows.Forms.ComboBox __cboRepVendor_0;
        private System.Windows.Forms.ComboBox __cboRepVendor_1;
        private System.Windows.Forms.ComboBox __cboRepVendor_10;
        private System.Windows.Forms.ComboBox __cboRepVendor_11;
        private System.Windows.Forms.ComboBox __cboRepVendor_12;
        private System.Windows.Forms.ComboBox __cboRepVendor_13;
        private System.Windows.Forms.ComboBox __cboRepVendor_14;
        private System.Windows.Forms.ComboBox __cboRepVendor_15;
        private System.Windows.Forms.ComboBox __cboRepVendor_16;
        private System.Windows.Forms.ComboBox __cboRepVendor_17;
        private System.Windows.Forms.ComboBox __cboRepVendor_18;
        private System.Windows.Forms.ComboBox __cboRepVendor_19;
        private System.Windows.Forms.ComboBox __cboRepVendor_2;
        private System.Windows.Forms.ComboBox __cboRepVendor_20;
        private System.Windows.Forms.ComboBox __cboRepVendor_21;
        private System.Windows.Forms.ComboBox __cboRepVendor_22;
        private System.Windows.Forms.ComboBox __cboRepVendor_23;
        private System.Windows.Forms.ComboBox __cboRepVendor_3;
        private System.Windows.Forms.ComboBox __cboRepVendor_4;
        private System.Windows.Forms.ComboBox __cboRepVendor_5;
        private System.Windows.Forms.ComboBox __cboRepVendor_6;
        private System.Windows.Forms.ComboBox __cboRepVendor_7;
        private System.Windows.Forms.ComboBox __cboRepVendor_8;
        private System.Windows.Forms.ComboBox __cboRepVendor_9;
        private System.Windows.Forms.GroupBox __fraBase_0;
        private System.Windows.Forms.GroupBox __fraBase_1;
        private System.Windows.Forms.GroupBox __fraBase_2;
        private System.Windows.Forms.GroupBox __fraBase_3;
        private System.Windows.Forms.TabPage __SSTab1_TabPage0;
        private System.Windows.Forms.TabPage __SSTab1_TabPage1;
        private System.Windows.Forms.TabPage __SSTab1_TabPage2;
        private System.Windows.Forms.TabPage __SSTab1_TabPage3;
        /// <summary>
        /// Account header text boxes 0 to 11. Their text is the IIF header that the drop-down of
        /// the same number replaces.
        /// </summary>
        private System.Windows.Forms.TextBox __txtRepListAccnt_0;
        private System.Windows.Forms.TextBox __txtRepListAccnt_1;
        private System.Windows.Forms.TextBox __txtRepListAccnt_2;
        private System.Windows.Forms.TextBox __txtRepListAccnt_3;
        private System.Windows.Forms.TextBox __txtRepListAccnt_4;
        private System.Windows.Forms.TextBox __txtRepListAccnt_5;
        private System.Windows.Forms.TextBox __txtRepListAccnt_6;
        private System.Windows.Forms.TextBox __txtRepListAccnt_7;
        private System.Windows.Forms.TextBox __txtRepListAccnt_8;
        private System.Windows.Forms.TextBox __txtRepListAccnt_9;
        private System.Windows.Forms.TextBox __txtRepListAccnt_10;
        private System.Windows.Forms.TextBox __txtRepListAccnt_11;
        /// <summary>
        /// Vendor header text boxes 0 to 23, paired by number with the vendor drop-downs.
        /// </summary>
        private System.Windows.Forms.TextBox __txtRepListVendor_0;
        private System.Windows.Forms.TextBox __txtRepListVendor_1;
        private System.Windows.Forms.TextBox __txtRepListVendor_10;
        private System.Windows.Forms.TextBox __txtRepListVendor_11;
        private System.Windows.Forms.TextBox __txtRepListVendor_12;
        private System.Windows.Forms.TextBox __txtRepListVendor_13;
        private System.Windows.Forms.TextBox __txtRepListVendor_14;
        private System.Windows.Forms.TextBox __txtRepListVendor_15;
        private System.Windows.Forms.TextBox __txtRepListVendor_16;
        private System.Windows.Forms.TextBox __txtRepListVendor_17;
        private System.Windows.Forms.TextBox __txtRepListVendor_18;
        private System.Windows.Forms.TextBox __txtRepListVendor_19;
        private System.Windows.Forms.TextBox __txtRepListVendor_2;
        private System.Windows.Forms.TextBox __txtRepListVendor_20;
        private System.Windows.Forms.TextBox __txtRepListVendor_21;
        private System.Windows.Forms.TextBox __txtRepListVendor_22;
        private System.Windows.Forms.TextBox __txtRepListVendor_23;
        private System.Windows.Forms.TextBox __txtRepListVendor_3;
        private System.Windows.Forms.TextBox __txtRepListVendor_4;
        private System.Windows.Forms.TextBox __txtRepListVendor_5;
        private System.Windows.Forms.TextBox __txtRepListVendor_6;
        private System.Windows.Forms.TextBox __txtRepListVendor_7;
        private System.Windows.Forms.TextBox __txtRepListVendor_8;
        private System.Windows.Forms.TextBox __txtRepListVendor_9;
        private System.Windows.Forms.CheckBox _chkRepActiveVendors;
        private System.Windows.Forms.Label _lblCopyRight;
        private System.Windows.Forms.Label _lblMsg;
        private System.Windows.Forms.TabControl _SSTab1;

        // Controls the code uses that have no property.
        public System.Windows.Forms.ComboBox _cboRepAccntType_0;
        /// <summary>
        /// The single account-type header box on the Account Types tab, paired with
        /// _cboRepAccntType_0.
        /// </summary>
        public System.Windows.Forms.TextBox _txtRepListAccntType_0;
        public System.Windows.Forms.CheckBox chkRepActiveAccnt;
        public System.Windows.Forms.Button cmdClearAll;
        public System.Windows.Forms.Button cmdClearDrops;
        public System.Windows.Forms.Button cmdClearText;
        public System.Windows.Forms.Button cmdClose;
        public System.Windows.Forms.Button cmdQuit;
        public System.Windows.Forms.Button cmdSaveSettings;
        public System.Windows.Forms.Label lblAccntField;
        public System.Windows.Forms.Label lblAccntHeader;
        public System.Windows.Forms.Label lblVendorField;
        public System.Windows.Forms.Label lblVendorHeader;

        // Control arrays, filled from the _name_N controls by PopulateListOFs.
        public List<System.Windows.Forms.ComboBox> cboRepAccnt = new List<System.Windows.Forms.ComboBox>();
        /// <summary>
        /// ReplaceListHeader pairs entry i of a text-box list with entry i of the matching
        /// drop-down list. A header box and its drop-down must therefore sit at the same index.
        /// </summary>
        public List<System.Windows.Forms.ComboBox> cboRepAccntType = new List<System.Windows.Forms.ComboBox>();
        public List<System.Windows.Forms.ComboBox> cboRepVendor = new List<System.Windows.Forms.ComboBox>();
        public List<System.Windows.Forms.TextBox> txtRepListAccnt = new List<System.Windows.Forms.TextBox>();
        public List<System.Windows.Forms.TextBox> txtRepListAccntType = new List<System.Windows.Forms.TextBox>();
        public List<System.Windows.Forms.TextBox> txtRepListVendor = new List<System.Windows.Forms.TextBox>();

        /// <summary>
        /// Replaces the IIF header names of list pListName ("A" accounts) that have a mapping on
        /// this form ("V" the vendor list).
        /// </summary>
        public void ReplaceListHeader(ref string pListName, ref string[] pFlds)
        {
            // Any list name other than "A" uses the vendor boxes. pListName itself is never
            // changed.
            List<System.Windows.Forms.TextBox> froms = pListName == "A" ? txtRepListAccnt : txtRepListVendor;
            List<System.Windows.Forms.ComboBox> tos = pListName == "A" ? cboRepAccnt : cboRepVendor;
            // Stops at the shorter of the two lists, so an unpaired row is ignored.
            for (int i = 0; i < froms.Count && i < tos.Count; i++)
            {
                // Both sides are trimmed and compared in upper case. The replacement keeps the
                // case it was typed in.
                string from = froms[i].Text.Trim().ToUpper();
                string to = tos[i].Text.Trim();
                // A row missing either its header or its field maps nothing.
                if (from == "" || to == "")
                    continue;
                // Column 0 holds the record type (!ACCNT), so it is never replaced.
                for (int T = 1; T < pFlds.Length; T++)
                {
                    // A null field counts as empty. Every matching column is replaced, not just
                    // the first. Rows are applied in order, so a later row can match an earlier
                    // replacement. For example, with row 0 mapping NAME to Vendor and row 1
                    // mapping VENDOR to Company, a NAME column ends as Company.
                    if ((pFlds[T] ?? "").Trim().ToUpper() == from)
                        pFlds[T] = to;
                }
            }
        }

        /// <summary>
        /// Builds four tabs: Vendors, Accounts, Account Types and an empty Other tab. The vendor
        /// rows are in two columns. Rows 0 to 12 sit at y = 66 + 26·i, so row 12 is at 378. Rows 13
        /// to 23 move right to x 338 and 494 at y = 66 + 26·(i−13), so row 23 is at 326. The
        /// account rows 0 to 11 form one column at the same spacing. Each mapping box keeps its
        /// Name and Tag in the _name_N form, even where its field has two leading underscores.
        /// Layout is suspended on every container while controls are added and resumed at the end.
        /// </summary>
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.ToolTip1 = new System.Windows.Forms.ToolTip(this.components);
            this._cboRepAccnt_0 = new System.Windows.Forms.ComboBox();
            this._cboRepAccnt_1 = new System.Windows.Forms.ComboBox();
            this._cboRepAccnt_2 = new System.Windows.Forms.ComboBox();
            this._cboRepAccnt_3 = new System.Windows.Forms.ComboBox();
            this._cboRepAccnt_4 = new System.Windows.Forms.ComboBox();
            this._cboRepAccnt_5 = new System.Windows.Forms.ComboBox();
            this._cboRepAccnt_6 = new System.Windows.Forms.ComboBox();
            this.__cboRepAccnt_7 = new System.Windows.Forms.ComboBox();
            this.__cboRepAccnt_8 = new System.Windows.Forms.ComboBox();
            this.__cboRepAccnt_9 = new System.Windows.Forms.ComboBox();
            this.__cboRepAccnt_10 = new System.Windows.Forms.ComboBox();
            this.__cboRepAccnt_11 = new System.Windows.Forms.ComboBox();
            this._cboRepAccntType_0 = new System.Windows.Forms.ComboBox();
            this._cboRepVendor_0 = new System.Windows.Forms.ComboBox();
            this._cboRepVendor_1 = new System.Windows.Forms.ComboBox();
            this._cboRepVendor_10 = new System.Windows.Forms.ComboBox();
            this._cboRepVendor_11 = new System.Windows.Forms.ComboBox();
            this._cboRepVendor_12 = new System.Windows.Forms.ComboBox();
            this._cboRepVendor_13 = new System.Windows.Forms.ComboBox();
            this._cboRepVendor_14 = new System.Windows.Forms.ComboBox();
            this._cboRepVendor_15 = new System.Windows.Forms.ComboBox();
            this._cboRepVendor_16 = new System.Windows.Forms.ComboBox();
            this._cboRepVendor_17 = new System.Windows.Forms.ComboBox();
            this._cboRepVendor_18 = new System.Windows.Forms.ComboBox();
            this._cboRepVendor_19 = new System.Windows.Forms.ComboBox();
            this._cboRepVendor_2 = new System.Windows.Forms.ComboBox();
            this._cboRepVendor_20 = new System.Windows.Forms.ComboBox();
            this._cboRepVendor_21 = new System.Windows.Forms.ComboBox();
            this._cboRepVendor_22 = new System.Windows.Forms.ComboBox();
            this._cboRepVendor_23 = new System.Windows.Forms.ComboBox();
            this._cboRepVendor_3 = new System.Windows.Forms.ComboBox();
            this._cboRepVendor_4 = new System.Windows.Forms.ComboBox();
            this._cboRepVendor_5 = new System.Windows.Forms.ComboBox();
            this._cboRepVendor_6 = new System.Windows.Forms.ComboBox();
            this._cboRepVendor_7 = new System.Windows.Forms.ComboBox();
            this._cboRepVendor_8 = new System.Windows.Forms.ComboBox();
            this._cboRepVendor_9 = new System.Windows.Forms.ComboBox();
            this._fraBase_0 = new System.Windows.Forms.GroupBox();
            this._fraBase_1 = new System.Windows.Forms.GroupBox();
            this._fraBase_2 = new System.Windows.Forms.GroupBox();
            this._fraBase_3 = new System.Windows.Forms.GroupBox();
            this._SSTab1_TabPage0 = new System.Windows.Forms.TabPage();
            this._SSTab1_TabPage1 = new System.Windows.Forms.TabPage();
            this._SSTab1_TabPage2 = new System.Windows.Forms.TabPage();
            this._SSTab1_TabPage3 = new System.Windows.Forms.TabPage();
            this._txtRepListAccnt_0 = new System.Windows.Forms.TextBox();
            this._txtRepListAccnt_1 = new System.Windows.Forms.TextBox();
            this._txtRepListAccnt_2 = new System.Windows.Forms.TextBox();
            this._txtRepListAccnt_3 = new System.Windows.Forms.TextBox();
            this._txtRepListAccnt_4 = new System.Windows.Forms.TextBox();
            this._txtRepListAccnt_5 = new System.Windows.Forms.TextBox();
            this.__txtRepListAccnt_6 = new System.Windows.Forms.TextBox();
            this.__txtRepListAccnt_7 = new System.Windows.Forms.TextBox();
            this.__txtRepListAccnt_8 = new System.Windows.Forms.TextBox();
            this.__txtRepListAccnt_9 = new System.Windows.Forms.TextBox();
            this.__txtRepListAccnt_10 = new System.Windows.Forms.TextBox();
            this.__txtRepListAccnt_11 = new System.Windows.Forms.TextBox();
            this._txtRepListAccntType_0 = new System.Windows.Forms.TextBox();
            this._txtRepListVendor_0 = new System.Windows.Forms.TextBox();
            this._txtRepListVendor_1 = new System.Windows.Forms.TextBox();
            this._txtRepListVendor_10 = new System.Windows.Forms.TextBox();
            this._txtRepListVendor_11 = new System.Windows.Forms.TextBox();
            this._txtRepListVendor_12 = new System.Windows.Forms.TextBox();
            this._txtRepListVendor_13 = new System.Windows.Forms.TextBox();
            this._txtRepListVendor_14 = new System.Windows.Forms.TextBox();
            this._txtRepListVendor_15 = new System.Windows.Forms.TextBox();
            this._txtRepListVendor_16 = new System.Windows.Forms.TextBox();
            this._txtRepListVendor_17 = new System.Windows.Forms.TextBox();
            this._txtRepListVendor_18 = new System.Windows.Forms.TextBox();
            this._txtRepListVendor_19 = new System.Windows.Forms.TextBox();
            this._txtRepListVendor_2 = new System.Windows.Forms.TextBox();
            this._txtRepListVendor_20 = new System.Windows.Forms.TextBox();
            this._txtRepListVendor_21 = new System.Windows.Forms.TextBox();
            this._txtRepListVendor_22 = new System.Windows.Forms.TextBox();
            this._txtRepListVendor_23 = new System.Windows.Forms.TextBox();
            this._txtRepListVendor_3 = new System.Windows.Forms.TextBox();
            this._txtRepListVendor_4 = new System.Windows.Forms.TextBox();
            this._txtRepListVendor_5 = new System.Windows.Forms.TextBox();
            this._txtRepListVendor_6 = new System.Windows.Forms.TextBox();
            this._txtRepListVendor_7 = new System.Windows.Forms.TextBox();
            this._txtRepListVendor_8 = new System.Windows.Forms.TextBox();
            this._txtRepListVendor_9 = new System.Windows.Forms.TextBox();
            this.chkRepActiveAccnt = new System.Windows.Forms.CheckBox();
            this.chkRepActiveVendors = new System.Windows.Forms.CheckBox();
            this.cmdClearAll = new System.Windows.Forms.Button();
            this.cmdClearDrops = new System.Windows.Forms.Button();
            this.cmdClearText = new System.Windows.Forms.Button();
            this.cmdClose = new System.Windows.Forms.Button();
            this.cmdQuit = new System.Windows.Forms.Button();
            this.cmdSaveSettings = new System.Windows.Forms.Button();
            this.lblAccntField = new System.Windows.Forms.Label();
            this.lblAccntHeader = new System.Windows.Forms.Label();
            this.lblCopyRight = new System.Windows.Forms.Label();
            this.lblMsg = new System.Windows.Forms.Label();
            this.lblVendorField = new System.Windows.Forms.Label();
            this.lblVendorHeader = new System.Windows.Forms.Label();
            this.SSTab1 = new System.Windows.Forms.TabControl();
            this._fraBase_0.SuspendLayout();
            this._fraBase_1.SuspendLayout();
            this._fraBase_2.SuspendLayout();
            this._fraBase_3.SuspendLayout();
            this._SSTab1_TabPage0.SuspendLayout();
            this._SSTab1_TabPage1.SuspendLayout();
            this._SSTab1_TabPage2.SuspendLayout();
            this._SSTab1_TabPage3.SuspendLayout();
            this.SSTab1.SuspendLayout();
            this.SuspendLayout();
            //
            // SSTab1
            //
            this.SSTab1.Controls.Add(this._SSTab1_TabPage0);
            this.SSTab1.Controls.Add(this._SSTab1_TabPage1);
            this.SSTab1.Controls.Add(this._SSTab1_TabPage2);
            this.SSTab1.Controls.Add(this._SSTab1_TabPage3);
            this.SSTab1.Location = new System.Drawing.Point(0, 0);
            this.SSTab1.Name = "SSTab1";
            this.SSTab1.SelectedIndex = 0;
            this.SSTab1.Size = new System.Drawing.Size(700, 450);
            this.SSTab1.TabIndex = 0;
            //
            // _SSTab1_TabPage0
            //
            this._SSTab1_TabPage0.Controls.Add(this._fraBase_0);
            this._SSTab1_TabPage0.Name = "_SSTab1_TabPage0";
            this._SSTab1_TabPage0.Text = "Vendors";
            this._SSTab1_TabPage0.TabIndex = 0;
            this._SSTab1_TabPage0.UseVisualStyleBackColor = true;
            //
            // _fraBase_0
            //
            this._fraBase_0.Dock = System.Windows.Forms.DockStyle.Fill;
            this._fraBase_0.Name = "_fraBase_0";
            this._fraBase_0.TabIndex = 0;
            this._fraBase_0.Text = "";
            this._fraBase_0.Controls.Add(this.chkRepActiveVendors);
            this._fraBase_0.Controls.Add(this.cmdClearText);
            this._fraBase_0.Controls.Add(this.cmdClearDrops);
            this._fraBase_0.Controls.Add(this.cmdClearAll);
            this._fraBase_0.Controls.Add(this.lblVendorHeader);
            this._fraBase_0.Controls.Add(this.lblVendorField);
            this._fraBase_0.Controls.Add(this._txtRepListVendor_0);
            this._fraBase_0.Controls.Add(this._cboRepVendor_0);
            this._fraBase_0.Controls.Add(this._txtRepListVendor_1);
            this._fraBase_0.Controls.Add(this._cboRepVendor_1);
            this._fraBase_0.Controls.Add(this._txtRepListVendor_2);
            this._fraBase_0.Controls.Add(this._cboRepVendor_2);
            this._fraBase_0.Controls.Add(this._txtRepListVendor_3);
            this._fraBase_0.Controls.Add(this._cboRepVendor_3);
            this._fraBase_0.Controls.Add(this._txtRepListVendor_4);
            this._fraBase_0.Controls.Add(this._cboRepVendor_4);
            this._fraBase_0.Controls.Add(this._txtRepListVendor_5);
            this._fraBase_0.Controls.Add(this._cboRepVendor_5);
            this._fraBase_0.Controls.Add(this._txtRepListVendor_6);
            this._fraBase_0.Controls.Add(this._cboRepVendor_6);
            this._fraBase_0.Controls.Add(this._txtRepListVendor_7);
            this._fraBase_0.Controls.Add(this._cboRepVendor_7);
            this._fraBase_0.Controls.Add(this._txtRepListVendor_8);
            this._fraBase_0.Controls.Add(this._cboRepVendor_8);
            this._fraBase_0.Controls.Add(this._txtRepListVendor_9);
            this._fraBase_0.Controls.Add(this._cboRepVendor_9);
            this._fraBase_0.Controls.Add(this._txtRepListVendor_10);
            this._fraBase_0.Controls.Add(this._cboRepVendor_10);
            this._fraBase_0.Controls.Add(this._txtRepListVendor_11);
            this._fraBase_0.Controls.Add(this._cboRepVendor_11);
            this._fraBase_0.Controls.Add(this._txtRepListVendor_12);
            this._fraBase_0.Controls.Add(this._cboRepVendor_12);
            this._fraBase_0.Controls.Add(this._txtRepListVendor_13);
            this._fraBase_0.Controls.Add(this._cboRepVendor_13);
            this._fraBase_0.Controls.Add(this._txtRepListVendor_14);
            this._fraBase_0.Controls.Add(this._cboRepVendor_14);
            this._fraBase_0.Controls.Add(this._txtRepListVendor_15);
            this._fraBase_0.Controls.Add(this._cboRepVendor_15);
            this._fraBase_0.Controls.Add(this._txtRepListVendor_16);
            this._fraBase_0.Controls.Add(this._cboRepVendor_16);
            this._fraBase_0.Controls.Add(this._txtRepListVendor_17);
            this._fraBase_0.Controls.Add(this._cboRepVendor_17);
            this._fraBase_0.Controls.Add(this._txtRepListVendor_18);
            this._fraBase_0.Controls.Add(this._cboRepVendor_18);
            this._fraBase_0.Controls.Add(this._txtRepListVendor_19);
            this._fraBase_0.Controls.Add(this._cboRepVendor_19);
            this._fraBase_0.Controls.Add(this._txtRepListVendor_20);
            this._fraBase_0.Controls.Add(this._cboRepVendor_20);
            this._fraBase_0.Controls.Add(this._txtRepListVendor_21);
            this._fraBase_0.Controls.Add(this._cboRepVendor_21);
            this._fraBase_0.Controls.Add(this._txtRepListVendor_22);
            this._fraBase_0.Controls.Add(this._cboRepVendor_22);
            this._fraBase_0.Controls.Add(this._txtRepListVendor_23);
            this._fraBase_0.Controls.Add(this._cboRepVendor_23);
            //
            // chkRepActiveVendors
            //
            this.chkRepActiveVendors.Location = new System.Drawing.Point(8, 20);
            this.chkRepActiveVendors.Size = new System.Drawing.Size(300, 20);
            this.chkRepActiveVendors.Name = "chkRepActiveVendors";
            this.chkRepActiveVendors.TabIndex = 0;
            this.chkRepActiveVendors.Text = "Replace vendor list headers";
            this.chkRepActiveVendors.Tag = "chkRepActiveVendors";
            //
            // cmdClearText
            //
            this.cmdClearText.Location = new System.Drawing.Point(320, 18);
            this.cmdClearText.Size = new System.Drawing.Size(110, 25);
            this.cmdClearText.Name = "cmdClearText";
            this.cmdClearText.TabIndex = 1;
            this.cmdClearText.Text = "Clear Text";
            //
            // cmdClearDrops
            //
            this.cmdClearDrops.Location = new System.Drawing.Point(436, 18);
            this.cmdClearDrops.Size = new System.Drawing.Size(110, 25);
            this.cmdClearDrops.Name = "cmdClearDrops";
            this.cmdClearDrops.TabIndex = 2;
            this.cmdClearDrops.Text = "Clear Drop-downs";
            //
            // cmdClearAll
            //
            this.cmdClearAll.Location = new System.Drawing.Point(552, 18);
            this.cmdClearAll.Size = new System.Drawing.Size(110, 25);
            this.cmdClearAll.Name = "cmdClearAll";
            this.cmdClearAll.TabIndex = 3;
            this.cmdClearAll.Text = "Clear All";
            //
            // lblVendorHeader
            //
            this.lblVendorHeader.Location = new System.Drawing.Point(8, 46);
            this.lblVendorHeader.Size = new System.Drawing.Size(150, 17);
            this.lblVendorHeader.Name = "lblVendorHeader";
            this.lblVendorHeader.TabIndex = 4;
            this.lblVendorHeader.Text = "Header in the IIF file";
            //
            // lblVendorField
            //
            this.lblVendorField.Location = new System.Drawing.Point(164, 46);
            this.lblVendorField.Size = new System.Drawing.Size(160, 17);
            this.lblVendorField.Name = "lblVendorField";
            this.lblVendorField.TabIndex = 5;
            this.lblVendorField.Text = "Vendor field";
            //
            // _txtRepListVendor_0
            //
            this._txtRepListVendor_0.Location = new System.Drawing.Point(8, 66);
            this._txtRepListVendor_0.Size = new System.Drawing.Size(150, 20);
            this._txtRepListVendor_0.Name = "_txtRepListVendor_0";
            this._txtRepListVendor_0.TabIndex = 6;
            this._txtRepListVendor_0.Tag = "_txtRepListVendor_0";
            //
            // _cboRepVendor_0
            //
            this._cboRepVendor_0.Location = new System.Drawing.Point(164, 66);
            this._cboRepVendor_0.Size = new System.Drawing.Size(160, 21);
            this._cboRepVendor_0.Name = "_cboRepVendor_0";
            this._cboRepVendor_0.TabIndex = 7;
            this._cboRepVendor_0.Tag = "_cboRepVendor_0";
            //
            // _txtRepListVendor_1
            //
            this._txtRepListVendor_1.Location = new System.Drawing.Point(8, 92);
            this._txtRepListVendor_1.Size = new System.Drawing.Size(150, 20);
            this._txtRepListVendor_1.Name = "_txtRepListVendor_1";
            this._txtRepListVendor_1.TabIndex = 8;
            this._txtRepListVendor_1.Tag = "_txtRepListVendor_1";
            //
            // _cboRepVendor_1
            //
            this._cboRepVendor_1.Location = new System.Drawing.Point(164, 92);
            this._cboRepVendor_1.Size = new System.Drawing.Size(160, 21);
            this._cboRepVendor_1.Name = "_cboRepVendor_1";
            this._cboRepVendor_1.TabIndex = 9;
            this._cboRepVendor_1.Tag = "_cboRepVendor_1";
            //
            // _txtRepListVendor_2
            //
            this._txtRepListVendor_2.Location = new System.Drawing.Point(8, 118);
            this._txtRepListVendor_2.Size = new System.Drawing.Size(150, 20);
            this._txtRepListVendor_2.Name = "_txtRepListVendor_2";
            this._txtRepListVendor_2.TabIndex = 10;
            this._txtRepListVendor_2.Tag = "_txtRepListVendor_2";
            //
            // _cboRepVendor_2
            //
            this._cboRepVendor_2.Location = new System.Drawing.Point(164, 118);
            this._cboRepVendor_2.Size = new System.Drawing.Size(160, 21);
            this._cboRepVendor_2.Name = "_cboRepVendor_2";
            this._cboRepVendor_2.TabIndex = 11;
            this._cboRepVendor_2.Tag = "_cboRepVendor_2";
            //
            // _txtRepListVendor_3
            //
            this._txtRepListVendor_3.Location = new System.Drawing.Point(8, 144);
            this._txtRepListVendor_3.Size = new System.Drawing.Size(150, 20);
            this._txtRepListVendor_3.Name = "_txtRepListVendor_3";
            this._txtRepListVendor_3.TabIndex = 12;
            this._txtRepListVendor_3.Tag = "_txtRepListVendor_3";
            //
            // _cboRepVendor_3
            //
            this._cboRepVendor_3.Location = new System.Drawing.Point(164, 144);
            this._cboRepVendor_3.Size = new System.Drawing.Size(160, 21);
            this._cboRepVendor_3.Name = "_cboRepVendor_3";
            this._cboRepVendor_3.TabIndex = 13;
            this._cboRepVendor_3.Tag = "_cboRepVendor_3";
            //
            // _txtRepListVendor_4
            //
            this._txtRepListVendor_4.Location = new System.Drawing.Point(8, 170);
            this._txtRepListVendor_4.Size = new System.Drawing.Size(150, 20);
            this._txtRepListVendor_4.Name = "_txtRepListVendor_4";
            this._txtRepListVendor_4.TabIndex = 14;
            this._txtRepListVendor_4.Tag = "_txtRepListVendor_4";
            //
            // _cboRepVendor_4
            //
            this._cboRepVendor_4.Location = new System.Drawing.Point(164, 170);
            this._cboRepVendor_4.Size = new System.Drawing.Size(160, 21);
            this._cboRepVendor_4.Name = "_cboRepVendor_4";
            this._cboRepVendor_4.TabIndex = 15;
            this._cboRepVendor_4.Tag = "_cboRepVendor_4";
            //
            // _txtRepListVendor_5
            //
            this._txtRepListVendor_5.Location = new System.Drawing.Point(8, 196);
            this._txtRepListVendor_5.Size = new System.Drawing.Size(150, 20);
            this._txtRepListVendor_5.Name = "_txtRepListVendor_5";
            this._txtRepListVendor_5.TabIndex = 16;
            this._txtRepListVendor_5.Tag = "_txtRepListVendor_5";
            //
            // _cboRepVendor_5
            //
            this._cboRepVendor_5.Location = new System.Drawing.Point(164, 196);
            this._cboRepVendor_5.Size = new System.Drawing.Size(160, 21);
            this._cboRepVendor_5.Name = "_cboRepVendor_5";
            this._cboRepVendor_5.TabIndex = 17;
            this._cboRepVendor_5.Tag = "_cboRepVendor_5";
            //
            // _txtRepListVendor_6
            //
            this._txtRepListVendor_6.Location = new System.Drawing.Point(8, 222);
            this._txtRepListVendor_6.Size = new System.Drawing.Size(150, 20);
            this._txtRepListVendor_6.Name = "_txtRepListVendor_6";
            this._txtRepListVendor_6.TabIndex = 18;
            this._txtRepListVendor_6.Tag = "_txtRepListVendor_6";
            //
            // _cboRepVendor_6
            //
            this._cboRepVendor_6.Location = new System.Drawing.Point(164, 222);
            this._cboRepVendor_6.Size = new System.Drawing.Size(160, 21);
            this._cboRepVendor_6.Name = "_cboRepVendor_6";
            this._cboRepVendor_6.TabIndex = 19;
            this._cboRepVendor_6.Tag = "_cboRepVendor_6";
            //
            // _txtRepListVendor_7
            //
            this._txtRepListVendor_7.Location = new System.Drawing.Point(8, 248);
            this._txtRepListVendor_7.Size = new System.Drawing.Size(150, 20);
            this._txtRepListVendor_7.Name = "_txtRepListVendor_7";
            this._txtRepListVendor_7.TabIndex = 20;
            this._txtRepListVendor_7.Tag = "_txtRepListVendor_7";
            //
            // _cboRepVendor_7
            //
            this._cboRepVendor_7.Location = new System.Drawing.Point(164, 248);
            this._cboRepVendor_7.Size = new System.Drawing.Size(160, 21);
            this._cboRepVendor_7.Name = "_cboRepVendor_7";
            this._cboRepVendor_7.TabIndex = 21;
            this._cboRepVendor_7.Tag = "_cboRepVendor_7";
            //
            // _txtRepListVendor_8
            //
            this._txtRepListVendor_8.Location = new System.Drawing.Point(8, 274);
            this._txtRepListVendor_8.Size = new System.Drawing.Size(150, 20);
            this._txtRepListVendor_8.Name = "_txtRepListVendor_8";
            this._txtRepListVendor_8.TabIndex = 22;
            this._txtRepListVendor_8.Tag = "_txtRepListVendor_8";
            //
            // _cboRepVendor_8
            //
            this._cboRepVendor_8.Location = new System.Drawing.Point(164, 274);
            this._cboRepVendor_8.Size = new System.Drawing.Size(160, 21);
            this._cboRepVendor_8.Name = "_cboRepVendor_8";
            this._cboRepVendor_8.TabIndex = 23;
            this._cboRepVendor_8.Tag = "_cboRepVendor_8";
            //
            // _txtRepListVendor_9
            //
            this._txtRepListVendor_9.Location = new System.Drawing.Point(8, 300);
            this._txtRepListVendor_9.Size = new System.Drawing.Size(150, 20);
            this._txtRepListVendor_9.Name = "_txtRepListVendor_9";
            this._txtRepListVendor_9.TabIndex = 24;
            this._txtRepListVendor_9.Tag = "_txtRepListVendor_9";
            //
            // _cboRepVendor_9
            //
            this._cboRepVendor_9.Location = new System.Drawing.Point(164, 300);
            this._cboRepVendor_9.Size = new System.Drawing.Size(160, 21);
            this._cboRepVendor_9.Name = "_cboRepVendor_9";
            this._cboRepVendor_9.TabIndex = 25;
            this._cboRepVendor_9.Tag = "_cboRepVendor_9";
            //
            // _txtRepListVendor_10
            //
            this._txtRepListVendor_10.Location = new System.Drawing.Point(8, 326);
            this._txtRepListVendor_10.Size = new System.Drawing.Size(150, 20);
            this._txtRepListVendor_10.Name = "_txtRepListVendor_10";
            this._txtRepListVendor_10.TabIndex = 26;
            this._txtRepListVendor_10.Tag = "_txtRepListVendor_10";
            //
            // _cboRepVendor_10
            //
            this._cboRepVendor_10.Location = new System.Drawing.Point(164, 326);
            this._cboRepVendor_10.Size = new System.Drawing.Size(160, 21);
            this._cboRepVendor_10.Name = "_cboRepVendor_10";
            this._cboRepVendor_10.TabIndex = 27;
            this._cboRepVendor_10.Tag = "_cboRepVendor_10";
            //
            // _txtRepListVendor_11
            //
            this._txtRepListVendor_11.Location = new System.Drawing.Point(8, 352);
            this._txtRepListVendor_11.Size = new System.Drawing.Size(150, 20);
            this._txtRepListVendor_11.Name = "_txtRepListVendor_11";
            this._txtRepListVendor_11.TabIndex = 28;
            this._txtRepListVendor_11.Tag = "_txtRepListVendor_11";
            //
            // _cboRepVendor_11
            //
            this._cboRepVendor_11.Location = new System.Drawing.Point(164, 352);
            this._cboRepVendor_11.Size = new System.Drawing.Size(160, 21);
            this._cboRepVendor_11.Name = "_cboRepVendor_11";
            this._cboRepVendor_11.TabIndex = 29;
            this._cboRepVendor_11.Tag = "_cboRepVendor_11";
            //
            // _txtRepListVendor_12
            //
            this._txtRepListVendor_12.Location = new System.Drawing.Point(8, 378);
            this._txtRepListVendor_12.Size = new System.Drawing.Size(150, 20);
            this._txtRepListVendor_12.Name = "_txtRepListVendor_12";
            this._txtRepListVendor_12.TabIndex = 30;
            this._txtRepListVendor_12.Tag = "_txtRepListVendor_12";
            //
            // _cboRepVendor_12
            //
            this._cboRepVendor_12.Location = new System.Drawing.Point(164, 378);
            this._cboRepVendor_12.Size = new System.Drawing.Size(160, 21);
            this._cboRepVendor_12.Name = "_cboRepVendor_12";
            this._cboRepVendor_12.TabIndex = 31;
            this._cboRepVendor_12.Tag = "_cboRepVendor_12";
            //
            // _txtRepListVendor_13
            //
            this._txtRepListVendor_13.Location = new System.Drawing.Point(338, 66);
            this._txtRepListVendor_13.Size = new System.Drawing.Size(150, 20);
            this._txtRepListVendor_13.Name = "_txtRepListVendor_13";
            this._txtRepListVendor_13.TabIndex = 32;
            this._txtRepListVendor_13.Tag = "_txtRepListVendor_13";
            //
            // _cboRepVendor_13
            //
            this._cboRepVendor_13.Location = new System.Drawing.Point(494, 66);
            this._cboRepVendor_13.Size = new System.Drawing.Size(160, 21);
            this._cboRepVendor_13.Name = "_cboRepVendor_13";
            this._cboRepVendor_13.TabIndex = 33;
            this._cboRepVendor_13.Tag = "_cboRepVendor_13";
            //
            // _txtRepListVendor_14
            //
            this._txtRepListVendor_14.Location = new System.Drawing.Point(338, 92);
            this._txtRepListVendor_14.Size = new System.Drawing.Size(150, 20);
            this._txtRepListVendor_14.Name = "_txtRepListVendor_14";
            this._txtRepListVendor_14.TabIndex = 34;
            this._txtRepListVendor_14.Tag = "_txtRepListVendor_14";
            //
            // _cboRepVendor_14
            //
            this._cboRepVendor_14.Location = new System.Drawing.Point(494, 92);
            this._cboRepVendor_14.Size = new System.Drawing.Size(160, 21);
            this._cboRepVendor_14.Name = "_cboRepVendor_14";
            this._cboRepVendor_14.TabIndex = 35;
            this._cboRepVendor_14.Tag = "_cboRepVendor_14";
            //
            // _txtRepListVendor_15
            //
            this._txtRepListVendor_15.Location = new System.Drawing.Point(338, 118);
            this._txtRepListVendor_15.Size = new System.Drawing.Size(150, 20);
            this._txtRepListVendor_15.Name = "_txtRepListVendor_15";
            this._txtRepListVendor_15.TabIndex = 36;
            this._txtRepListVendor_15.Tag = "_txtRepListVendor_15";
            //
            // _cboRepVendor_15
            //
            this._cboRepVendor_15.Location = new System.Drawing.Point(494, 118);
            this._cboRepVendor_15.Size = new System.Drawing.Size(160, 21);
            this._cboRepVendor_15.Name = "_cboRepVendor_15";
            this._cboRepVendor_15.TabIndex = 37;
            this._cboRepVendor_15.Tag = "_cboRepVendor_15";
            //
            // _txtRepListVendor_16
            //
            this._txtRepListVendor_16.Location = new System.Drawing.Point(338, 144);
            this._txtRepListVendor_16.Size = new System.Drawing.Size(150, 20);
            this._txtRepListVendor_16.Name = "_txtRepListVendor_16";
            this._txtRepListVendor_16.TabIndex = 38;
            this._txtRepListVendor_16.Tag = "_txtRepListVendor_16";
            //
            // _cboRepVendor_16
            //
            this._cboRepVendor_16.Location = new System.Drawing.Point(494, 144);
            this._cboRepVendor_16.Size = new System.Drawing.Size(160, 21);
            this._cboRepVendor_16.Name = "_cboRepVendor_16";
            this._cboRepVendor_16.TabIndex = 39;
            this._cboRepVendor_16.Tag = "_cboRepVendor_16";
            //
            // _txtRepListVendor_17
            //
            this._txtRepListVendor_17.Location = new System.Drawing.Point(338, 170);
            this._txtRepListVendor_17.Size = new System.Drawing.Size(150, 20);
            this._txtRepListVendor_17.Name = "_txtRepListVendor_17";
            this._txtRepListVendor_17.TabIndex = 40;
            this._txtRepListVendor_17.Tag = "_txtRepListVendor_17";
            //
            // _cboRepVendor_17
            //
            this._cboRepVendor_17.Location = new System.Drawing.Point(494, 170);
            this._cboRepVendor_17.Size = new System.Drawing.Size(160, 21);
            this._cboRepVendor_17.Name = "_cboRepVendor_17";
            this._cboRepVendor_17.TabIndex = 41;
            this._cboRepVendor_17.Tag = "_cboRepVendor_17";
            //
            // _txtRepListVendor_18
            //
            this._txtRepListVendor_18.Location = new System.Drawing.Point(338, 196);
            this._txtRepListVendor_18.Size = new System.Drawing.Size(150, 20);
            this._txtRepListVendor_18.Name = "_txtRepListVendor_18";
            this._txtRepListVendor_18.TabIndex = 42;
            this._txtRepListVendor_18.Tag = "_txtRepListVendor_18";
            //
            // _cboRepVendor_18
            //
            this._cboRepVendor_18.Location = new System.Drawing.Point(494, 196);
            this._cboRepVendor_18.Size = new System.Drawing.Size(160, 21);
            this._cboRepVendor_18.Name = "_cboRepVendor_18";
            this._cboRepVendor_18.TabIndex = 43;
            this._cboRepVendor_18.Tag = "_cboRepVendor_18";
            //
            // _txtRepListVendor_19
            //
            this._txtRepListVendor_19.Location = new System.Drawing.Point(338, 222);
            this._txtRepListVendor_19.Size = new System.Drawing.Size(150, 20);
            this._txtRepListVendor_19.Name = "_txtRepListVendor_19";
            this._txtRepListVendor_19.TabIndex = 44;
            this._txtRepListVendor_19.Tag = "_txtRepListVendor_19";
            //
            // _cboRepVendor_19
            //
            this._cboRepVendor_19.Location = new System.Drawing.Point(494, 222);
            this._cboRepVendor_19.Size = new System.Drawing.Size(160, 21);
            this._cboRepVendor_19.Name = "_cboRepVendor_19";
            this._cboRepVendor_19.TabIndex = 45;
            this._cboRepVendor_19.Tag = "_cboRepVendor_19";
            //
            // _txtRepListVendor_20
            //
            this._txtRepListVendor_20.Location = new System.Drawing.Point(338, 248);
            this._txtRepListVendor_20.Size = new System.Drawing.Size(150, 20);
            this._txtRepListVendor_20.Name = "_txtRepListVendor_20";
            this._txtRepListVendor_20.TabIndex = 46;
            this._txtRepListVendor_20.Tag = "_txtRepListVendor_20";
            //
            // _cboRepVendor_20
            //
            this._cboRepVendor_20.Location = new System.Drawing.Point(494, 248);
            this._cboRepVendor_20.Size = new System.Drawing.Size(160, 21);
            this._cboRepVendor_20.Name = "_cboRepVendor_20";
            this._cboRepVendor_20.TabIndex = 47;
            this._cboRepVendor_20.Tag = "_cboRepVendor_20";
            //
            // _txtRepListVendor_21
            //
            this._txtRepListVendor_21.Location = new System.Drawing.Point(338, 274);
            this._txtRepListVendor_21.Size = new System.Drawing.Size(150, 20);
            this._txtRepListVendor_21.Name = "_txtRepListVendor_21";
            this._txtRepListVendor_21.TabIndex = 48;
            this._txtRepListVendor_21.Tag = "_txtRepListVendor_21";
            //
            // _cboRepVendor_21
            //
            this._cboRepVendor_21.Location = new System.Drawing.Point(494, 274);
            this._cboRepVendor_21.Size = new System.Drawing.Size(160, 21);
            this._cboRepVendor_21.Name = "_cboRepVendor_21";
            this._cboRepVendor_21.TabIndex = 49;
            this._cboRepVendor_21.Tag = "_cboRepVendor_21";
            //
            // _txtRepListVendor_22
            //
            this._txtRepListVendor_22.Location = new System.Drawing.Point(338, 300);
            this._txtRepListVendor_22.Size = new System.Drawing.Size(150, 20);
            this._txtRepListVendor_22.Name = "_txtRepListVendor_22";
            this._txtRepListVendor_22.TabIndex = 50;
            this._txtRepListVendor_22.Tag = "_txtRepListVendor_22";
            //
            // _cboRepVendor_22
            //
            this._cboRepVendor_22.Location = new System.Drawing.Point(494, 300);
            this._cboRepVendor_22.Size = new System.Drawing.Size(160, 21);
            this._cboRepVendor_22.Name = "_cboRepVendor_22";
            this._cboRepVendor_22.TabIndex = 51;
            this._cboRepVendor_22.Tag = "_cboRepVendor_22";
            //
            // _txtRepListVendor_23
            //
            this._txtRepListVendor_23.Location = new System.Drawing.Point(338, 326);
            this._txtRepListVendor_23.Size = new System.Drawing.Size(150, 20);
            this._txtRepListVendor_23.Name = "_txtRepListVendor_23";
            this._txtRepListVendor_23.TabIndex = 52;
            this._txtRepListVendor_23.Tag = "_txtRepListVendor_23";
            //
            // _cboRepVendor_23
            //
            this._cboRepVendor_23.Location = new System.Drawing.Point(494, 326);
            this._cboRepVendor_23.Size = new System.Drawing.Size(160, 21);
            this._cboRepVendor_23.Name = "_cboRepVendor_23";
            this._cboRepVendor_23.TabIndex = 53;
            this._cboRepVendor_23.Tag = "_cboRepVendor_23";
            //
            // _SSTab1_TabPage1
            //
            this._SSTab1_TabPage1.Controls.Add(this._fraBase_1);
            this._SSTab1_TabPage1.Name = "_SSTab1_TabPage1";
            this._SSTab1_TabPage1.Text = "Accounts";
            this._SSTab1_TabPage1.TabIndex = 1;
            this._SSTab1_TabPage1.UseVisualStyleBackColor = true;
            //
            // _fraBase_1
            //
            this._fraBase_1.Dock = System.Windows.Forms.DockStyle.Fill;
            this._fraBase_1.Name = "_fraBase_1";
            this._fraBase_1.TabIndex = 0;
            this._fraBase_1.Text = "";
            this._fraBase_1.Controls.Add(this.chkRepActiveAccnt);
            this._fraBase_1.Controls.Add(this.lblAccntHeader);
            this._fraBase_1.Controls.Add(this.lblAccntField);
            this._fraBase_1.Controls.Add(this._txtRepListAccnt_0);
            this._fraBase_1.Controls.Add(this._cboRepAccnt_0);
            this._fraBase_1.Controls.Add(this._txtRepListAccnt_1);
            this._fraBase_1.Controls.Add(this._cboRepAccnt_1);
            this._fraBase_1.Controls.Add(this._txtRepListAccnt_2);
            this._fraBase_1.Controls.Add(this._cboRepAccnt_2);
            this._fraBase_1.Controls.Add(this._txtRepListAccnt_3);
            this._fraBase_1.Controls.Add(this._cboRepAccnt_3);
            this._fraBase_1.Controls.Add(this._txtRepListAccnt_4);
            this._fraBase_1.Controls.Add(this._cboRepAccnt_4);
            this._fraBase_1.Controls.Add(this._txtRepListAccnt_5);
            this._fraBase_1.Controls.Add(this._cboRepAccnt_5);
            this._fraBase_1.Controls.Add(this.__txtRepListAccnt_6);
            this._fraBase_1.Controls.Add(this._cboRepAccnt_6);
            this._fraBase_1.Controls.Add(this.__txtRepListAccnt_7);
            this._fraBase_1.Controls.Add(this.__cboRepAccnt_7);
            this._fraBase_1.Controls.Add(this.__txtRepListAccnt_8);
            this._fraBase_1.Controls.Add(this.__cboRepAccnt_8);
            this._fraBase_1.Controls.Add(this.__txtRepListAccnt_9);
            this._fraBase_1.Controls.Add(this.__cboRepAccnt_9);
            this._fraBase_1.Controls.Add(this.__txtRepListAccnt_10);
            this._fraBase_1.Controls.Add(this.__cboRepAccnt_10);
            this._fraBase_1.Controls.Add(this.__txtRepListAccnt_11);
            this._fraBase_1.Controls.Add(this.__cboRepAccnt_11);
            //
            // chkRepActiveAccnt
            //
            this.chkRepActiveAccnt.Location = new System.Drawing.Point(8, 20);
            this.chkRepActiveAccnt.Size = new System.Drawing.Size(300, 20);
            this.chkRepActiveAccnt.Name = "chkRepActiveAccnt";
            this.chkRepActiveAccnt.TabIndex = 54;
            this.chkRepActiveAccnt.Text = "Replace account list headers";
            this.chkRepActiveAccnt.Tag = "chkRepActiveAccnt";
            //
            // lblAccntHeader
            //
            this.lblAccntHeader.Location = new System.Drawing.Point(8, 46);
            this.lblAccntHeader.Size = new System.Drawing.Size(150, 17);
            this.lblAccntHeader.Name = "lblAccntHeader";
            this.lblAccntHeader.TabIndex = 55;
            this.lblAccntHeader.Text = "Header in the IIF file";
            //
            // lblAccntField
            //
            this.lblAccntField.Location = new System.Drawing.Point(164, 46);
            this.lblAccntField.Size = new System.Drawing.Size(160, 17);
            this.lblAccntField.Name = "lblAccntField";
            this.lblAccntField.TabIndex = 56;
            this.lblAccntField.Text = "Account field";
            //
            // _txtRepListAccnt_0
            //
            this._txtRepListAccnt_0.Location = new System.Drawing.Point(8, 66);
            this._txtRepListAccnt_0.Size = new System.Drawing.Size(150, 20);
            this._txtRepListAccnt_0.Name = "_txtRepListAccnt_0";
            this._txtRepListAccnt_0.TabIndex = 57;
            this._txtRepListAccnt_0.Tag = "_txtRepListAccnt_0";
            //
            // _cboRepAccnt_0
            //
            this._cboRepAccnt_0.Location = new System.Drawing.Point(164, 66);
            this._cboRepAccnt_0.Size = new System.Drawing.Size(160, 21);
            this._cboRepAccnt_0.Name = "_cboRepAccnt_0";
            this._cboRepAccnt_0.TabIndex = 58;
            this._cboRepAccnt_0.Tag = "_cboRepAccnt_0";
            //
            // _txtRepListAccnt_1
            //
            this._txtRepListAccnt_1.Location = new System.Drawing.Point(8, 92);
            this._txtRepListAccnt_1.Size = new System.Drawing.Size(150, 20);
            this._txtRepListAccnt_1.Name = "_txtRepListAccnt_1";
            this._txtRepListAccnt_1.TabIndex = 59;
            this._txtRepListAccnt_1.Tag = "_txtRepListAccnt_1";
            //
            // _cboRepAccnt_1
            //
            this._cboRepAccnt_1.Location = new System.Drawing.Point(164, 92);
            this._cboRepAccnt_1.Size = new System.Drawing.Size(160, 21);
            this._cboRepAccnt_1.Name = "_cboRepAccnt_1";
            this._cboRepAccnt_1.TabIndex = 60;
            this._cboRepAccnt_1.Tag = "_cboRepAccnt_1";
            //
            // _txtRepListAccnt_2
            //
            this._txtRepListAccnt_2.Location = new System.Drawing.Point(8, 118);
            this._txtRepListAccnt_2.Size = new System.Drawing.Size(150, 20);
            this._txtRepListAccnt_2.Name = "_txtRepListAccnt_2";
            this._txtRepListAccnt_2.TabIndex = 61;
            this._txtRepListAccnt_2.Tag = "_txtRepListAccnt_2";
            //
            // _cboRepAccnt_2
            //
            this._cboRepAccnt_2.Location = new System.Drawing.Point(164, 118);
            this._cboRepAccnt_2.Size = new System.Drawing.Size(160, 21);
            this._cboRepAccnt_2.Name = "_cboRepAccnt_2";
            this._cboRepAccnt_2.TabIndex = 62;
            this._cboRepAccnt_2.Tag = "_cboRepAccnt_2";
            //
            // _txtRepListAccnt_3
            //
            this._txtRepListAccnt_3.Location = new System.Drawing.Point(8, 144);
            this._txtRepListAccnt_3.Size = new System.Drawing.Size(150, 20);
            this._txtRepListAccnt_3.Name = "_txtRepListAccnt_3";
            this._txtRepListAccnt_3.TabIndex = 63;
            this._txtRepListAccnt_3.Tag = "_txtRepListAccnt_3";
            //
            // _cboRepAccnt_3
            //
            this._cboRepAccnt_3.Location = new System.Drawing.Point(164, 144);
            this._cboRepAccnt_3.Size = new System.Drawing.Size(160, 21);
            this._cboRepAccnt_3.Name = "_cboRepAccnt_3";
            this._cboRepAccnt_3.TabIndex = 64;
            this._cboRepAccnt_3.Tag = "_cboRepAccnt_3";
            //
            // _txtRepListAccnt_4
            //
            this._txtRepListAccnt_4.Location = new System.Drawing.Point(8, 170);
            this._txtRepListAccnt_4.Size = new System.Drawing.Size(150, 20);
            this._txtRepListAccnt_4.Name = "_txtRepListAccnt_4";
            this._txtRepListAccnt_4.TabIndex = 65;
            this._txtRepListAccnt_4.Tag = "_txtRepListAccnt_4";
            //
            // _cboRepAccnt_4
            //
            this._cboRepAccnt_4.Location = new System.Drawing.Point(164, 170);
            this._cboRepAccnt_4.Size = new System.Drawing.Size(160, 21);
            this._cboRepAccnt_4.Name = "_cboRepAccnt_4";
            this._cboRepAccnt_4.TabIndex = 66;
            this._cboRepAccnt_4.Tag = "_cboRepAccnt_4";
            //
            // _txtRepListAccnt_5
            //
            this._txtRepListAccnt_5.Location = new System.Drawing.Point(8, 196);
            this._txtRepListAccnt_5.Size = new System.Drawing.Size(150, 20);
            this._txtRepListAccnt_5.Name = "_txtRepListAccnt_5";
            this._txtRepListAccnt_5.TabIndex = 67;
            this._txtRepListAccnt_5.Tag = "_txtRepListAccnt_5";
            //
            // _cboRepAccnt_5
            //
            this._cboRepAccnt_5.Location = new System.Drawing.Point(164, 196);
            this._cboRepAccnt_5.Size = new System.Drawing.Size(160, 21);
            this._cboRepAccnt_5.Name = "_cboRepAccnt_5";
            this._cboRepAccnt_5.TabIndex = 68;
            this._cboRepAccnt_5.Tag = "_cboRepAccnt_5";
            //
            // _cboRepAccnt_6
            //
            this._cboRepAccnt_6.Location = new System.Drawing.Point(164, 222);
            this._cboRepAccnt_6.Size = new System.Drawing.Size(160, 21);
            this._cboRepAccnt_6.Name = "_cboRepAccnt_6";
            this._cboRepAccnt_6.TabIndex = 69;
            this._cboRepAccnt_6.Tag = "_cboRepAccnt_6";
            //
            // _txtRepListAccnt_6
            //
            this.__txtRepListAccnt_6.Location = new System.Drawing.Point(8, 222);
            this.__txtRepListAccnt_6.Size = new System.Drawing.Size(150, 20);
            this.__txtRepListAccnt_6.Name = "_txtRepListAccnt_6";
            this.__txtRepListAccnt_6.TabIndex = 100;
            this.__txtRepListAccnt_6.Tag = "_txtRepListAccnt_6";
            //
            // _txtRepListAccnt_7
            //
            this.__txtRepListAccnt_7.Location = new System.Drawing.Point(8, 248);
            this.__txtRepListAccnt_7.Size = new System.Drawing.Size(150, 20);
            this.__txtRepListAccnt_7.Name = "_txtRepListAccnt_7";
            this.__txtRepListAccnt_7.TabIndex = 101;
            this.__txtRepListAccnt_7.Tag = "_txtRepListAccnt_7";
            //
            // _cboRepAccnt_7
            //
            this.__cboRepAccnt_7.Location = new System.Drawing.Point(164, 248);
            this.__cboRepAccnt_7.Size = new System.Drawing.Size(160, 21);
            this.__cboRepAccnt_7.Name = "_cboRepAccnt_7";
            this.__cboRepAccnt_7.TabIndex = 102;
            this.__cboRepAccnt_7.Tag = "_cboRepAccnt_7";
            //
            // _txtRepListAccnt_8
            //
            this.__txtRepListAccnt_8.Location = new System.Drawing.Point(8, 274);
            this.__txtRepListAccnt_8.Size = new System.Drawing.Size(150, 20);
            this.__txtRepListAccnt_8.Name = "_txtRepListAccnt_8";
            this.__txtRepListAccnt_8.TabIndex = 103;
            this.__txtRepListAccnt_8.Tag = "_txtRepListAccnt_8";
            //
            // _cboRepAccnt_8
            //
            this.__cboRepAccnt_8.Location = new System.Drawing.Point(164, 274);
            this.__cboRepAccnt_8.Size = new System.Drawing.Size(160, 21);
            this.__cboRepAccnt_8.Name = "_cboRepAccnt_8";
            this.__cboRepAccnt_8.TabIndex = 104;
            this.__cboRepAccnt_8.Tag = "_cboRepAccnt_8";
            //
            // _txtRepListAccnt_9
            //
            this.__txtRepListAccnt_9.Location = new System.Drawing.Point(8, 300);
            this.__txtRepListAccnt_9.Size = new System.Drawing.Size(150, 20);
            this.__txtRepListAccnt_9.Name = "_txtRepListAccnt_9";
            this.__txtRepListAccnt_9.TabIndex = 105;
            this.__txtRepListAccnt_9.Tag = "_txtRepListAccnt_9";
            //
            // _cboRepAccnt_9
            //
            this.__cboRepAccnt_9.Location = new System.Drawing.Point(164, 300);
            this.__cboRepAccnt_9.Size = new System.Drawing.Size(160, 21);
            this.__cboRepAccnt_9.Name = "_cboRepAccnt_9";
            this.__cboRepAccnt_9.TabIndex = 106;
            this.__cboRepAccnt_9.Tag = "_cboRepAccnt_9";
            //
            // _txtRepListAccnt_10
            //
            this.__txtRepListAccnt_10.Location = new System.Drawing.Point(8, 326);
            this.__txtRepListAccnt_10.Size = new System.Drawing.Size(150, 20);
            this.__txtRepListAccnt_10.Name = "_txtRepListAccnt_10";
            this.__txtRepListAccnt_10.TabIndex = 107;
            this.__txtRepListAccnt_10.Tag = "_txtRepListAccnt_10";
            //
            // _cboRepAccnt_10
            //
            this.__cboRepAccnt_10.Location = new System.Drawing.Point(164, 326);
            this.__cboRepAccnt_10.Size = new System.Drawing.Size(160, 21);
            this.__cboRepAccnt_10.Name = "_cboRepAccnt_10";
            this.__cboRepAccnt_10.TabIndex = 108;
            this.__cboRepAccnt_10.Tag = "_cboRepAccnt_10";
            //
            // _txtRepListAccnt_11
            //
            this.__txtRepListAccnt_11.Location = new System.Drawing.Point(8, 352);
            this.__txtRepListAccnt_11.Size = new System.Drawing.Size(150, 20);
            this.__txtRepListAccnt_11.Name = "_txtRepListAccnt_11";
            this.__txtRepListAccnt_11.TabIndex = 109;
            this.__txtRepListAccnt_11.Tag = "_txtRepListAccnt_11";
            //
            // _cboRepAccnt_11
            //
            this.__cboRepAccnt_11.Location = new System.Drawing.Point(164, 352);
            this.__cboRepAccnt_11.Size = new System.Drawing.Size(160, 21);
            this.__cboRepAccnt_11.Name = "_cboRepAccnt_11";
            this.__cboRepAccnt_11.TabIndex = 110;
            this.__cboRepAccnt_11.Tag = "_cboRepAccnt_11";
            //
            // _SSTab1_TabPage2
            //
            this._SSTab1_TabPage2.Controls.Add(this._fraBase_2);
            this._SSTab1_TabPage2.Name = "_SSTab1_TabPage2";
            this._SSTab1_TabPage2.Text = "Account Types";
            this._SSTab1_TabPage2.TabIndex = 2;
            this._SSTab1_TabPage2.UseVisualStyleBackColor = true;
            //
            // _fraBase_2
            //
            this._fraBase_2.Dock = System.Windows.Forms.DockStyle.Fill;
            this._fraBase_2.Name = "_fraBase_2";
            this._fraBase_2.TabIndex = 0;
            this._fraBase_2.Text = "";
            this._fraBase_2.Controls.Add(this._txtRepListAccntType_0);
            this._fraBase_2.Controls.Add(this._cboRepAccntType_0);
            //
            // _txtRepListAccntType_0
            //
            this._txtRepListAccntType_0.Location = new System.Drawing.Point(8, 20);
            this._txtRepListAccntType_0.Size = new System.Drawing.Size(150, 20);
            this._txtRepListAccntType_0.Name = "_txtRepListAccntType_0";
            this._txtRepListAccntType_0.TabIndex = 70;
            this._txtRepListAccntType_0.Tag = "_txtRepListAccntType_0";
            //
            // _cboRepAccntType_0
            //
            this._cboRepAccntType_0.Location = new System.Drawing.Point(164, 20);
            this._cboRepAccntType_0.Size = new System.Drawing.Size(160, 21);
            this._cboRepAccntType_0.Name = "_cboRepAccntType_0";
            this._cboRepAccntType_0.TabIndex = 71;
            this._cboRepAccntType_0.Tag = "_cboRepAccntType_0";
            //
            // _SSTab1_TabPage3
            //
            this._SSTab1_TabPage3.Controls.Add(this._fraBase_3);
            this._SSTab1_TabPage3.Name = "_SSTab1_TabPage3";
            this._SSTab1_TabPage3.Text = "Other";
            this._SSTab1_TabPage3.TabIndex = 3;
            this._SSTab1_TabPage3.UseVisualStyleBackColor = true;
            //
            // _fraBase_3
            //
            this._fraBase_3.Dock = System.Windows.Forms.DockStyle.Fill;
            this._fraBase_3.Name = "_fraBase_3";
            this._fraBase_3.TabIndex = 0;
            this._fraBase_3.Text = "";
            //
            // cmdSaveSettings
            //
            this.cmdSaveSettings.Location = new System.Drawing.Point(8, 456);
            this.cmdSaveSettings.Size = new System.Drawing.Size(110, 25);
            this.cmdSaveSettings.Name = "cmdSaveSettings";
            this.cmdSaveSettings.TabIndex = 72;
            this.cmdSaveSettings.Text = "&Save Settings";
            //
            // cmdClose
            //
            this.cmdClose.Location = new System.Drawing.Point(124, 456);
            this.cmdClose.Size = new System.Drawing.Size(110, 25);
            this.cmdClose.Name = "cmdClose";
            this.cmdClose.TabIndex = 73;
            this.cmdClose.Text = "&Close";
            //
            // cmdQuit
            //
            this.cmdQuit.Location = new System.Drawing.Point(240, 456);
            this.cmdQuit.Size = new System.Drawing.Size(110, 25);
            this.cmdQuit.Name = "cmdQuit";
            this.cmdQuit.TabIndex = 74;
            this.cmdQuit.Text = "&Return";
            //
            // lblMsg
            //
            this.lblMsg.Location = new System.Drawing.Point(8, 487);
            this.lblMsg.Size = new System.Drawing.Size(684, 17);
            this.lblMsg.Name = "lblMsg";
            this.lblMsg.TabIndex = 75;
            this.lblMsg.Text = "";
            //
            // lblCopyRight
            //
            this.lblCopyRight.Location = new System.Drawing.Point(8, 508);
            this.lblCopyRight.Size = new System.Drawing.Size(684, 17);
            this.lblCopyRight.Name = "lblCopyRight";
            this.lblCopyRight.TabIndex = 76;
            this.lblCopyRight.Text = "";
            this.cmdClearText.Click += new System.EventHandler(this.cmdClearText_Click);
            this.cmdClearDrops.Click += new System.EventHandler(this.cmdClearDrops_Click);
            this.cmdClearAll.Click += new System.EventHandler(this.cmdClearAll_Click);
            this.cmdSaveSettings.Click += new System.EventHandler(this.cmdSaveSettings_Click);
            this.cmdClose.Click += new System.EventHandler(this.cmdClose_Click);
            this.cmdQuit.Click += new System.EventHandler(this.cmdQuit_Click);
            //
            // frmListMappings
            //
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(700, 531);
            this.Controls.Add(this.SSTab1);
            this.Controls.Add(this.cmdSaveSettings);
            this.Controls.Add(this.cmdClose);
            this.Controls.Add(this.cmdQuit);
            this.Controls.Add(this.lblMsg);
            this.Controls.Add(this.lblCopyRight);
            this.Name = "frmListMappings";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "List Mappings";
            this.SSTab1.ResumeLayout(false);
            this._SSTab1_TabPage3.ResumeLayout(false);
            this._SSTab1_TabPage2.ResumeLayout(false);
            this._SSTab1_TabPage1.ResumeLayout(false);
            this._SSTab1_TabPage0.ResumeLayout(false);
            this._fraBase_3.ResumeLayout(false);
            this._fraBase_2.ResumeLayout(false);
            this._fraBase_1.ResumeLayout(false);
            this._fraBase_0.ResumeLayout(false);
            this.ResumeLayout(false);
        }
    }
}
