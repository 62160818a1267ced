namespace IIFImporterQBO
{
	internal partial class frmQBConnectDist
	{
		/// <summary>
		/// Add Company: connects (authorizes) another company while one may be open. When the sign-in page has to
		/// be shown, the screen is shown for the user to sign in there. True when a company is open afterwards.
		/// </summary>
		public bool ConnectAnotherCompany(ref string pOutReason)
		{
			if (DoConnDisconn("", ref pOutReason))
				Timer1.Enabled = Visible; // nothing to count down on a screen that is not shown
			else if (pOutReason == "" && TabControl1.SelectedTab == TabPage3)
				ShowDialog();
			return qbCommon.QBOpened && qbCommon.QBCompanyName != "";
		}
	}
}
