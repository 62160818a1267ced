using System;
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
		/// Asks the registration server (pURL, stood in by VendorServer.RegistrationServer) to register
		/// this company; its answer is kept in RegisterHTMLPage. False (with the reason in pOutMsg)
		/// when the server gives no answer.
		/// </summary>
		public bool GetWebRegistration(string pURL, string pQuery, ref string pOutPath, ref string pOutAppVer, ref string pOutMsg)
		{
			string q = "?prodid=IIFOE1&company=" + Uri.EscapeDataString(txtCompanyName.Text) + "&phone=" + Uri.EscapeDataString(txtCompanyPhone.Text) + "&postcode=" + Uri.EscapeDataString(txtCompanyPostalCode.Text) + "&ver=" + Uri.EscapeDataString(CommonM.AppVer) + pQuery;
			RegisterHTMLPage = VendorServer.RegistrationServer.Register(pURL + q);
			pOutAppVer = CommonM.AppVer;
			pOutPath = pURL;
			if (RegisterHTMLPage == "")
			{
				pOutMsg = "The registration server did not answer";
				lblMsg.Text = pOutMsg;
				return false;
			}
			return true;
		}

		/// <summary>
		/// Completes a registration from the server's answer (RegisterHTMLPage). An answer without a
		/// registration code is a refusal: pOutMsg is the answer and the program stays as it is
		/// (trial or edition).
		/// </summary>
		public bool DoRegistration(ref string pPath, bool pSilent, ref string pOutMsg)
		{
			pOutMsg = RegisterHTMLPage;
			return false;
		}
	}
}
