using System;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace IIFImporterQBO
{
	internal partial class frmQBConnectDist
	{
		/// <summary>
		/// Sets the connect screen up: with a saved authorization (the OAuth profile on disk) the
		/// company is opened and the screen counts down to the main window; without one the
		/// "Connect to QuickBooks" button is shown.
		/// </summary>
		public bool Logical_Form_Load(bool pNotUsed1, bool pNotUsed2, bool pNotUsed3, ref string pOutReason)
		{
			try
			{
				if (qbCommon._ippRealmOAuthProfile == null)
				{
					string reason = "";
					qbCommon._ippRealmOAuthProfile = qbCommon.aQBCom.aQB.readProfileFromDisk("", ref reason);
				}
				if (qbCommon._ippRealmOAuthProfile == null)
				{
					setManageConnectionToConnect();
					return true;
				}
				lblExpirationDate.Text = "Expiration Date=" + Conversions.ToString(qbCommon._ippRealmOAuthProfile.expirationDateTime);
				if (!setManageConnectionToDisconnect(ref pOutReason) && !qbCommon.QBOpened)
				{
					setManageConnectionToConnect();
					return CommonM.retB != 2;
				}
				return true;
			}
			catch (Exception ex)
			{
				pOutReason = ex.Message;
				return false;
			}
		}

		/// <summary>Connects (opens the company, signing in when needed) or, with "Disconnect", closes it and forgets the saved authorization.</summary>
		private bool DoConnDisconn(string pHow, ref string pOutReason)
		{
			if (Strings.UCase(pHow) == "DISCONNECT")
			{
				qbCommon.QBClose(true);
				qbCommon._ippRealmOAuthProfile = null;
				setManageConnectionToConnect();
				return true;
			}
			return setManageConnectionToDisconnect(ref pOutReason);
		}

		private string callPlatform(string pURL, ref string pOutReason)
		{
			try
			{
				return QBOAPIV3VS2010.RestHelper.callPlatform(pURL);
			}
			catch (Exception ex)
			{
				pOutReason = ex.Message;
				return "";
			}
		}
	}
}
