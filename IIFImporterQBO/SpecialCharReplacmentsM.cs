/*
 * Translates between HTML-style entity codes and the characters they stand for, using one shared
 * pair table that is built on first use. SpecCharHouseKeeping fills SpecCharRepAR with entity and
 * character pairs and stores the last used index in SpecCharNdx. SpecCharConvert builds the table
 * when SpecCharNdx is zero, then walks the pairs in steps of two. Mode "A" decodes entities to
 * characters and mode "X" encodes characters to entities. Any other mode returns the input,
 * hex-cleaned if asked. CleanURL separately escapes plus signs for URLs.
 */
namespace IIFImporterQBO
{
	using Microsoft.VisualBasic;
	using Microsoft.VisualBasic.CompilerServices;
	using System;
	using System.Runtime.InteropServices;

	[StandardModule]
	internal sealed partial class SpecialCharReplacmentsM
	{
		/// <summary>
		/// Only '+' is escaped, to "%2B", from position 1 with no limit on the count; every other
		/// character is returned as given.
		/// </summary>
		public static string CleanURL(string pURL)
		{
			string text = pURL;

			text = Strings.Replace(text, "+", "%2B", 1, -1, Microsoft.VisualBasic.CompareMethod.Binary);
			return text;
		}

		public static void SpecCharHouseKeeping()
		{
			SpecCharNdx = 0;
			// Allocates 101 slots first; the array is trimmed to the used length at the end.
			SpecCharRepAR = new string[SpecCharNdx + 100 + 1];
			short num = 0;
			SpecCharRepAR[num] = "&copy;";
			SpecCharRepAR[num + 1] = "© ";
			num = (short)(num + 2);
			SpecCharRepAR[num] = "&reg;";
			SpecCharRepAR[num + 1] = "®";
			num = (short)(num + 2);
			SpecCharRepAR[num] = "&amp;";
			SpecCharRepAR[num + 1] = "&";
			num = (short)(num + 2);
			SpecCharRepAR[num] = "&acute;";
			SpecCharRepAR[num + 1] = "´";
			num = (short)(num + 2);
			SpecCharRepAR[num] = "&lt;";
			SpecCharRepAR[num + 1] = "<";
			num = (short)(num + 2);
			SpecCharRepAR[num] = "&gt;";
			SpecCharRepAR[num + 1] = ">";
			num = (short)(num + 2);
			SpecCharRepAR[num] = "&quot;";
			SpecCharRepAR[num + 1] = "\"";
			num = (short)(num + 2);
			SpecCharRepAR[num] = "&#8482;";
			SpecCharRepAR[num + 1] = "™";
			num = (short)(num + 2);
			// After eight pairs num is 16, and stepping back one makes SpecCharNdx 15, the last
			// filled index, which the loops in SpecCharConvert reach inclusively.
			num = (short)(num - 1);
			SpecCharNdx = num;
			// Keeps the first 16 entries in a new 16-element array.
			SpecCharRepAR = (string[])Utils.CopyArray(SpecCharRepAR, new string[num + 1]);
		}

		public static string SpecCharConvert(ref string pS, ref string pConverTo, [Optional, DefaultParameterValue(false)] ref bool pConvertASCIAcc, [Optional, DefaultParameterValue("™")] ref string pConvertQ2, bool pHexRemove = false, bool pRemoveOver127 = false, string pRemoveOver127Char = "_")
		{
			string text = pS;
			int num2;
			string array = pS;
			if (pHexRemove)
			{
				array = ReplaceHexCtls(array);
			}
			// The table is built only while SpecCharNdx is exactly zero; after a build it is 15,
			// so later calls reuse the shared table.
			if (SpecCharNdx <= 0 && SpecCharNdx == 0)
			{
				SpecCharHouseKeeping();
				if (SpecCharNdx < 0)
				{
					SpecCharNdx = -3;
				}
			}
			// The mode compare is binary and case-sensitive, so "a" or "x" gets no entity
			// conversion.
			if (Operators.CompareString(pConverTo, "A", false) == 0)
			{
				if (pConvertASCIAcc)
				{
					bool specFlag1 = false;
					string specReplacement = "!";
					bool specFlag2 = true;
					bool specFlag3 = true;
					bool specFlag4 = false;
					array = ReplaceSpecChars(ref array, ref specFlag1, ref specReplacement, ref specFlag2, ref specFlag3, ref specFlag4);
				}
				var num3 = 0;
				var num4 = (int)SpecCharNdx;
				num2 = num3;
				while (num2 <= num4)
				{
					// "&amp;" is skipped here and decoded after the loop, so "&amp;lt;" ends as
					// "&lt;" instead of being decoded twice to "<".
					if (Operators.CompareString(SpecCharRepAR[num2], "&amp;", false) != 0)
					{
						array = Strings.Replace(array, SpecCharRepAR[num2], SpecCharRepAR[num2 + 1], 1, -1, Microsoft.VisualBasic.CompareMethod.Binary);
					}
					num2 = num2 + 2;
				}
				array = Strings.Replace(array, "&amp;", "&", 1, -1, Microsoft.VisualBasic.CompareMethod.Binary);
				// Every '?' becomes pConvertQ2, which defaults to "™"; an empty string turns this
				// step off.
				if (Operators.CompareString(pConvertQ2, "", false) != 0)
				{
					array = Strings.Replace(array, "?", pConvertQ2, 1, -1, Microsoft.VisualBasic.CompareMethod.Binary);
				}
				if (pRemoveOver127)
				{
					var num5 = 1;
					var num6 = Strings.Len(array);
					num2 = num5;
					while (num2 <= num6)
					{
						// Each character over code 127 is overwritten in place by the first
						// character of pRemoveOver127Char, so the string length, and the loop
						// bound, stay fixed.
						CommonM.L = Strings.Asc(Strings.Mid(array, num2, 1));
						if (CommonM.L > 127)
						{
							StringType.MidStmtStr(ref array, num2, 1, pRemoveOver127Char);
						}
						num2 = num2 + 1;
					}
				}
			}
			else if (Operators.CompareString(pConverTo, "X", false) == 0)
			{
				var num7 = 0;
				var num8 = (int)SpecCharNdx;
				num2 = num7;
				// Escaping '&' before the loop keeps the entities the loop inserts from being
				// escaped again: "<&" becomes "&lt;&amp;", not "&amp;lt;&amp;".
				array = Strings.Replace(array, "&", "&amp;", 1, -1, Microsoft.VisualBasic.CompareMethod.Binary);
				while (num2 <= num8)
				{
					if (Operators.CompareString(SpecCharRepAR[num2], "&amp;", false) != 0)
					{
						array = Strings.Replace(array, SpecCharRepAR[num2 + 1], SpecCharRepAR[num2], 1, -1, Microsoft.VisualBasic.CompareMethod.Binary);
					}
					num2 = num2 + 2;
				}
			}
			text = array;
			return text;
		}

		/// <summary>
		/// Index of the last filled table slot; zero means the table has not been built yet.
		/// </summary>
		public static short SpecCharNdx;

		/// <summary>
		/// Flat pair table: each even index holds an entity and the next odd index holds its
		/// character.
		/// </summary>
		public static string[] SpecCharRepAR;

		public static string[] ReplaceCharsAR;
	}
}
