namespace IIFImporterQBO
{
	internal partial class frmListMappings : System.Windows.Forms.Form
	{
		public virtual System.Windows.Forms.CheckBox chkRepActiveVendors {
			get {
				return _chkRepActiveVendors;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				_chkRepActiveVendors = value;
			}
		}
		public virtual System.Windows.Forms.ComboBox _cboRepAccnt_6 {
			get {
				return __cboRepAccnt_6;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__cboRepAccnt_6 = value;
			}
		}
		public virtual System.Windows.Forms.TextBox _txtRepListAccnt_5 {
			get {
				return __txtRepListAccnt_5;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__txtRepListAccnt_5 = value;
			}
		}
		public virtual System.Windows.Forms.ComboBox _cboRepAccnt_5 {
			get {
				return __cboRepAccnt_5;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__cboRepAccnt_5 = value;
			}
		}
		public virtual System.Windows.Forms.TextBox _txtRepListAccnt_4 {
			get {
				return __txtRepListAccnt_4;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__txtRepListAccnt_4 = value;
			}
		}
		public virtual System.Windows.Forms.ComboBox _cboRepAccnt_4 {
			get {
				return __cboRepAccnt_4;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__cboRepAccnt_4 = value;
			}
		}
		public virtual System.Windows.Forms.TextBox _txtRepListAccnt_3 {
			get {
				return __txtRepListAccnt_3;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__txtRepListAccnt_3 = value;
			}
		}
		public virtual System.Windows.Forms.ComboBox _cboRepAccnt_3 {
			get {
				return __cboRepAccnt_3;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__cboRepAccnt_3 = value;
			}
		}
		public virtual System.Windows.Forms.TextBox _txtRepListAccnt_2 {
			get {
				return __txtRepListAccnt_2;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__txtRepListAccnt_2 = value;
			}
		}
		public virtual System.Windows.Forms.ComboBox _cboRepAccnt_2 {
			get {
				return __cboRepAccnt_2;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__cboRepAccnt_2 = value;
			}
		}
		public virtual System.Windows.Forms.TextBox _txtRepListAccnt_1 {
			get {
				return __txtRepListAccnt_1;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__txtRepListAccnt_1 = value;
			}
		}
		public virtual System.Windows.Forms.ComboBox _cboRepAccnt_1 {
			get {
				return __cboRepAccnt_1;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__cboRepAccnt_1 = value;
			}
		}
		public virtual System.Windows.Forms.TextBox _txtRepListAccnt_0 {
			get {
				return __txtRepListAccnt_0;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__txtRepListAccnt_0 = value;
			}
		}
		public virtual System.Windows.Forms.ComboBox _cboRepAccnt_0 {
			get {
				return __cboRepAccnt_0;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__cboRepAccnt_0 = value;
			}
		}
		public virtual System.Windows.Forms.GroupBox _fraBase_0 {
			get {
				return __fraBase_0;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__fraBase_0 = value;
			}
		}
		public virtual System.Windows.Forms.TabPage _SSTab1_TabPage0 {
			get {
				return __SSTab1_TabPage0;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__SSTab1_TabPage0 = value;
			}
		}
		public virtual System.Windows.Forms.GroupBox _fraBase_1 {
			get {
				return __fraBase_1;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__fraBase_1 = value;
			}
		}
		public virtual System.Windows.Forms.TabPage _SSTab1_TabPage1 {
			get {
				return __SSTab1_TabPage1;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__SSTab1_TabPage1 = value;
			}
		}
		public virtual System.Windows.Forms.ComboBox _cboRepVendor_23 {
			get {
				return __cboRepVendor_23;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__cboRepVendor_23 = value;
			}
		}
		public virtual System.Windows.Forms.ComboBox _cboRepVendor_22 {
			get {
				return __cboRepVendor_22;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__cboRepVendor_22 = value;
			}
		}
		public virtual System.Windows.Forms.ComboBox _cboRepVendor_21 {
			get {
				return __cboRepVendor_21;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__cboRepVendor_21 = value;
			}
		}
		public virtual System.Windows.Forms.ComboBox _cboRepVendor_20 {
			get {
				return __cboRepVendor_20;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__cboRepVendor_20 = value;
			}
		}
		public virtual System.Windows.Forms.ComboBox _cboRepVendor_19 {
			get {
				return __cboRepVendor_19;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__cboRepVendor_19 = value;
			}
		}
		public virtual System.Windows.Forms.ComboBox _cboRepVendor_18 {
			get {
				return __cboRepVendor_18;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__cboRepVendor_18 = value;
			}
		}
		public virtual System.Windows.Forms.ComboBox _cboRepVendor_17 {
			get {
				return __cboRepVendor_17;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__cboRepVendor_17 = value;
			}
		}
		public virtual System.Windows.Forms.ComboBox _cboRepVendor_16 {
			get {
				return __cboRepVendor_16;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__cboRepVendor_16 = value;
			}
		}
		public virtual System.Windows.Forms.ComboBox _cboRepVendor_15 {
			get {
				return __cboRepVendor_15;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__cboRepVendor_15 = value;
			}
		}
		public virtual System.Windows.Forms.ComboBox _cboRepVendor_14 {
			get {
				return __cboRepVendor_14;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__cboRepVendor_14 = value;
			}
		}
		public virtual System.Windows.Forms.ComboBox _cboRepVendor_13 {
			get {
				return __cboRepVendor_13;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__cboRepVendor_13 = value;
			}
		}
		public virtual System.Windows.Forms.ComboBox _cboRepVendor_12 {
			get {
				return __cboRepVendor_12;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__cboRepVendor_12 = value;
			}
		}
		public virtual System.Windows.Forms.ComboBox _cboRepVendor_11 {
			get {
				return __cboRepVendor_11;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__cboRepVendor_11 = value;
			}
		}
		public virtual System.Windows.Forms.ComboBox _cboRepVendor_10 {
			get {
				return __cboRepVendor_10;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__cboRepVendor_10 = value;
			}
		}
		public virtual System.Windows.Forms.ComboBox _cboRepVendor_9 {
			get {
				return __cboRepVendor_9;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__cboRepVendor_9 = value;
			}
		}
		public virtual System.Windows.Forms.ComboBox _cboRepVendor_8 {
			get {
				return __cboRepVendor_8;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__cboRepVendor_8 = value;
			}
		}
		public virtual System.Windows.Forms.ComboBox _cboRepVendor_7 {
			get {
				return __cboRepVendor_7;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__cboRepVendor_7 = value;
			}
		}
		public virtual System.Windows.Forms.ComboBox _cboRepVendor_6 {
			get {
				return __cboRepVendor_6;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__cboRepVendor_6 = value;
			}
		}
		public virtual System.Windows.Forms.ComboBox _cboRepVendor_5 {
			get {
				return __cboRepVendor_5;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__cboRepVendor_5 = value;
			}
		}
		public virtual System.Windows.Forms.ComboBox _cboRepVendor_4 {
			get {
				return __cboRepVendor_4;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__cboRepVendor_4 = value;
			}
		}
		public virtual System.Windows.Forms.ComboBox _cboRepVendor_3 {
			get {
				return __cboRepVendor_3;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__cboRepVendor_3 = value;
			}
		}
		public virtual System.Windows.Forms.ComboBox _cboRepVendor_2 {
			get {
				return __cboRepVendor_2;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__cboRepVendor_2 = value;
			}
		}
		public virtual System.Windows.Forms.ComboBox _cboRepVendor_1 {
			get {
				return __cboRepVendor_1;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__cboRepVendor_1 = value;
			}
		}
		public virtual System.Windows.Forms.TextBox _txtRepListVendor_23 {
			get {
				return __txtRepListVendor_23;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__txtRepListVendor_23 = value;
			}
		}
		public virtual System.Windows.Forms.TextBox _txtRepListVendor_22 {
			get {
				return __txtRepListVendor_22;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__txtRepListVendor_22 = value;
			}
		}
		public virtual System.Windows.Forms.TextBox _txtRepListVendor_21 {
			get {
				return __txtRepListVendor_21;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__txtRepListVendor_21 = value;
			}
		}
		public virtual System.Windows.Forms.TextBox _txtRepListVendor_20 {
			get {
				return __txtRepListVendor_20;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__txtRepListVendor_20 = value;
			}
		}
		public virtual System.Windows.Forms.TextBox _txtRepListVendor_19 {
			get {
				return __txtRepListVendor_19;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__txtRepListVendor_19 = value;
			}
		}
		public virtual System.Windows.Forms.TextBox _txtRepListVendor_18 {
			get {
				return __txtRepListVendor_18;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__txtRepListVendor_18 = value;
			}
		}
		public virtual System.Windows.Forms.TextBox _txtRepListVendor_17 {
			get {
				return __txtRepListVendor_17;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__txtRepListVendor_17 = value;
			}
		}
		public virtual System.Windows.Forms.TextBox _txtRepListVendor_16 {
			get {
				return __txtRepListVendor_16;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__txtRepListVendor_16 = value;
			}
		}
		public virtual System.Windows.Forms.TextBox _txtRepListVendor_15 {
			get {
				return __txtRepListVendor_15;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__txtRepListVendor_15 = value;
			}
		}
		public virtual System.Windows.Forms.TextBox _txtRepListVendor_14 {
			get {
				return __txtRepListVendor_14;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__txtRepListVendor_14 = value;
			}
		}
		public virtual System.Windows.Forms.TextBox _txtRepListVendor_13 {
			get {
				return __txtRepListVendor_13;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__txtRepListVendor_13 = value;
			}
		}
		public virtual System.Windows.Forms.TextBox _txtRepListVendor_12 {
			get {
				return __txtRepListVendor_12;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__txtRepListVendor_12 = value;
			}
		}
		public virtual System.Windows.Forms.TextBox _txtRepListVendor_11 {
			get {
				return __txtRepListVendor_11;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__txtRepListVendor_11 = value;
			}
		}
		public virtual System.Windows.Forms.TextBox _txtRepListVendor_10 {
			get {
				return __txtRepListVendor_10;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__txtRepListVendor_10 = value;
			}
		}
		public virtual System.Windows.Forms.TextBox _txtRepListVendor_9 {
			get {
				return __txtRepListVendor_9;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__txtRepListVendor_9 = value;
			}
		}
		public virtual System.Windows.Forms.TextBox _txtRepListVendor_8 {
			get {
				return __txtRepListVendor_8;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__txtRepListVendor_8 = value;
			}
		}
		public virtual System.Windows.Forms.TextBox _txtRepListVendor_7 {
			get {
				return __txtRepListVendor_7;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__txtRepListVendor_7 = value;
			}
		}
		public virtual System.Windows.Forms.TextBox _txtRepListVendor_6 {
			get {
				return __txtRepListVendor_6;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__txtRepListVendor_6 = value;
			}
		}
		public virtual System.Windows.Forms.TextBox _txtRepListVendor_5 {
			get {
				return __txtRepListVendor_5;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__txtRepListVendor_5 = value;
			}
		}
		public virtual System.Windows.Forms.TextBox _txtRepListVendor_4 {
			get {
				return __txtRepListVendor_4;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__txtRepListVendor_4 = value;
			}
		}
		public virtual System.Windows.Forms.TextBox _txtRepListVendor_3 {
			get {
				return __txtRepListVendor_3;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__txtRepListVendor_3 = value;
			}
		}
		public virtual System.Windows.Forms.TextBox _txtRepListVendor_2 {
			get {
				return __txtRepListVendor_2;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__txtRepListVendor_2 = value;
			}
		}
		public virtual System.Windows.Forms.TextBox _txtRepListVendor_1 {
			get {
				return __txtRepListVendor_1;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__txtRepListVendor_1 = value;
			}
		}
		public virtual System.Windows.Forms.TextBox _txtRepListVendor_0 {
			get {
				return __txtRepListVendor_0;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__txtRepListVendor_0 = value;
			}
		}
		public virtual System.Windows.Forms.ComboBox _cboRepVendor_0 {
			get {
				return __cboRepVendor_0;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__cboRepVendor_0 = value;
			}
		}
		public virtual System.Windows.Forms.GroupBox _fraBase_2 {
			get {
				return __fraBase_2;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__fraBase_2 = value;
			}
		}
		public virtual System.Windows.Forms.TabPage _SSTab1_TabPage2 {
			get {
				return __SSTab1_TabPage2;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__SSTab1_TabPage2 = value;
			}
		}
		public virtual System.Windows.Forms.GroupBox _fraBase_3 {
			get {
				return __fraBase_3;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__fraBase_3 = value;
			}
		}
		public virtual System.Windows.Forms.TabPage _SSTab1_TabPage3 {
			get {
				return __SSTab1_TabPage3;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				__SSTab1_TabPage3 = value;
			}
		}
		public virtual System.Windows.Forms.TabControl SSTab1 {
			get {
				return _SSTab1;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				_SSTab1 = value;
			}
		}
		public virtual System.Windows.Forms.Label lblMsg {
			get {
				return _lblMsg;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				_lblMsg = value;
			}
		}
		public virtual System.Windows.Forms.Label lblCopyRight {
			get {
				return _lblCopyRight;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				_lblCopyRight = value;
			}
		}
	}
}
