using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.Windows.Forms;

namespace IIFImporterQBO
{
	internal partial class frmImportResults
	{
		/// <summary>Tab (and list) numbers of the results view.</summary>
		public const short ResTransEn = 0;
		public const short ResCustomersEn = 1;
		public const short ResItemsEn = 2;
		public const short ResMethodsEn = 3;
		public const short ResVendorsEn = 4;
		public const short ResOtherNamesEn = 5;
		public const short ResEmployeesEn = 6;
		public const short ResAccntsEn = 7;

		/// <summary>The company's pages, which the entity's page name and id are added to.</summary>
		public static string QBOAppUrl = "https://app.qbo.intuit.com/app/";

		/// <summary>
		/// Adds one result line to list pTab: what happened, the entity type, its name (and for a
		/// transaction its number and date) and, when it was added, its id in the company.
		/// </summary>
		public void AddResult(short pTab, string pResult, string pType, string pName, string pId, string pRefNo = "", string pDate = "")
		{
			string line = pResult + "\t" + pType + "\t";
			if (pTab == ResTransEn)
				line = line + pRefNo + "\t" + pDate + "\t";
			line = line + pName;
			if (Strings.Len(pId) > 0)
				line = line + "\tId=" + pId;
			ListBox lst = (ListBox)Controls.Find("_lstImportResults_" + Conversions.ToString(pTab), true)[0];
			lst.Items.Add(line);
		}

		/// <summary>
		/// Opens the page of the entry selected in list pIndex in the online company (through the
		/// shell); an entry without an id (one that was not added) has no page.
		/// </summary>
		private void DoViewQB(ref short pIndex)
		{
			ListBox lst = (ListBox)Controls.Find("_lstImportResults_" + Conversions.ToString(pIndex), true)[0];
			if (lst.SelectedIndex < 0)
			{
				lblMsg.Text = "Select an entry first";
				return;
			}
			string[] parts = Strings.Split(Conversions.ToString(lst.SelectedItem), "\t");
			string id = parts[Information.UBound(parts)];
			if (!id.StartsWith("Id="))
			{
				lblMsg.Text = "This entry is not in the company";
				return;
			}
			id = id.Substring(3);
			string page;
			switch (Strings.UCase(parts[1]))
			{
				case "CUSTOMER":
				case "JOB":
					page = "customerdetail?nameId=" + id;
					break;
				case "VENDOR":
					page = "vendordetail?nameId=" + id;
					break;
				case "EMPLOYEE":
					page = "employeedetail?nameId=" + id;
					break;
				case "ACCOUNT":
					page = "register?accountId=" + id;
					break;
				case "ITEM":
					page = "items";
					break;
				case "CLASS":
					page = "class";
					break;
				case "TERM":
					page = "terms";
					break;
				case "PAYMENTMETHOD":
					page = "paymentmethods";
					break;
				default:
					page = Strings.LCase(parts[1]) + "?txnId=" + id;
					break;
			}
			string operation = "open";
			string url = QBOAppUrl + page;
			string parameters = "";
			lblMsg.Text = "Opening " + url;
			CommonM.retB = CommonM.ShellExecute(0, ref operation, ref url, ref parameters, ref OSCommon.AaaTeXEXEPath, CommonM.SW_SHOWNORMAL);
		}
	}
}
