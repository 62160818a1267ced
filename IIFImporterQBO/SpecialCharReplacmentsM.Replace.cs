namespace IIFImporterQBO
{
	using System.Globalization;
	using System.Text;

	internal sealed partial class SpecialCharReplacmentsM
	{
		/// <summary>Removes control characters other than tab, carriage return and line feed.</summary>
		public static string ReplaceHexCtls(string pS)
		{
			if (string.IsNullOrEmpty(pS))
				return pS;
			StringBuilder sb = new StringBuilder(pS.Length);
			foreach (char c in pS)
			{
				if (c >= ' ' || c == '\t' || c == '\r' || c == '\n')
					sb.Append(c);
			}
			return sb.ToString();
		}

		/// <summary>
		/// Replaces accented letters by their plain ASCII letters ("é" → "e"); with pReplaceOther,
		/// any other character above 127 becomes pReplacement.
		/// </summary>
		public static string ReplaceSpecChars(ref string pS, ref bool pReplaceOther, ref string pReplacement, ref bool pNotUsed1, ref bool pNotUsed2, ref bool pNotUsed3)
		{
			if (string.IsNullOrEmpty(pS))
				return pS;
			StringBuilder sb = new StringBuilder(pS.Length);
			foreach (char c in pS.Normalize(NormalizationForm.FormD))
			{
				if (CharUnicodeInfo.GetUnicodeCategory(c) == UnicodeCategory.NonSpacingMark)
					continue;
				if (c > 127 && pReplaceOther)
					sb.Append(pReplacement);
				else
					sb.Append(c);
			}
			return sb.ToString().Normalize(NormalizationForm.FormC);
		}
	}
}
