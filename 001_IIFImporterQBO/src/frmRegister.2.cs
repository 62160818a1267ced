using System;
using System.Net;
using System.Windows.Forms;
using Microsoft.VisualBasic;

namespace IIFImporterQBO
{
	internal partial class frmRegister
	{
		private void cmdClose_Click(Object eventSender, EventArgs eventArgs)
		{
			Close();
		}

		private void cmdCopyKeyToClipBoard_Click(Object eventSender, EventArgs eventArgs)
		{
			if (lblKey62Coded.Text != "")
				Clipboard.SetText(lblKey62Coded.Text);
		}

		/// <summary>
		/// Asks the registration server (pURL) for this company's registration page; the page is
		/// kept in RegisterHTMLPage. False (with the reason in pOutMsg) when the server cannot be reached.
		/// </summary>
		private bool GetWebRegistration(string pURL, string pQuery, ref string pOutPath, ref string pOutAppVer, ref string pOutMsg)
		{
			try
			{
				using (WebClient client = new WebClient())
				{
					string q = "?prodid=IIFOE1&company=" + Uri.EscapeDataString(txtCompanyName.Text) + "&phone=" + Uri.EscapeDataString(txtCompanyPhone.Text) + "&postcode=" + Uri.EscapeDataString(txtCompanyPostalCode.Text) + "&ver=" + Uri.EscapeDataString(CommonM.AppVer) + pQuery;
					RegisterHTMLPage = client.DownloadString(pURL + q);
				}
				pOutAppVer = CommonM.AppVer;
				pOutPath = pURL;
				return true;
			}
			catch (Exception ex)
			{
				pOutMsg = "The registration server cannot be reached: " + ex.Message;
				lblMsg.Text = pOutMsg;
				return false;
			}
		}

		/// <summary>
		/// Completes a registration from the server's answer. The answer carries no registration
		/// code this program can accept, so the program stays as it is (trial or edition).
		/// </summary>
		public bool DoRegistration(ref string pPath, bool pSilent, ref string pOutMsg)
		{
			pOutMsg = "No registration code was received; enter the code you were sent and press OK.";
			return false;
		}
	}
}
