using System;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using Microsoft.VisualBasic;

namespace IIFImporterQBO
{
	internal partial class frmProductUpdate
	{
		/// <summary>
		/// The version offered on the update page loaded in WB ("Ver=1.2.3.4" or the first version
		/// number on the page), also kept in CommonM.AppVerNewAvail; "" when the page has none.
		/// When the browser has no page (no engine), the update server (stood in by
		/// VendorServer.UpdateServer) is asked for the reply to the same request.
		/// </summary>
		public string ProductUpdateGetVer(ref string pCver, ref string pOutMsg, ref string pOutText, ref bool pSilent)
		{
			string page = "";
			try
			{
				if (WB.Document != null && WB.Document.Body != null)
					page = WB.Document.Body.InnerText ?? "";
			}
			catch (Exception ex)
			{
				pOutMsg = ex.Message;
			}
			if (page == "")
				page = VendorServer.UpdateServer.GetVersionReply(WB.Url == null ? "" : WB.Url.ToString());
			Match m = Regex.Match(page, @"(?:Ver\s*=\s*)?(\d+\.\d+(?:\.\d+){0,2})");
			if (!m.Success)
				return "";
			pCver = m.Groups[1].Value;
			pOutText = page;
			CommonM.AppVerNewAvail = pCver;
			return pCver;
		}

		/// <summary>True when pVer (or the version found by ProductUpdateGetVer, then put in pVer) is newer than this program's.</summary>
		public bool ProductUpdateCheckIfThereIsUpdate(ref string pVer)
		{
			string v = string.IsNullOrEmpty(pVer) ? CommonM.AppVerNewAvail : pVer;
			Version offered;
			if (!Version.TryParse(v ?? "", out offered))
				return false;
			pVer = v;
			return offered > My.MyProject.Application.Info.Version;
		}
	}
}
