/*
 * Maps an IIF folder or file to its company file, using aIIFImporterM's parallel tables: folder
 * patterns, file-name patterns and company file full names, with CompaniesNdx entries in use.
 * GetFileQBFFn first matches the folder text against the folder patterns. When file-name patterns
 * are in use and a file name is given, a match on those replaces the first result. It leaves the
 * split path in the shared CommonM.sAR and sarCnt and logs its result.
 */
namespace IIFImporterQBO
{
	using System;
	using System.IO;
	using System.Runtime.InteropServices;
	using Microsoft.VisualBasic;
	using Microsoft.VisualBasic.CompilerServices;
	using Microsoft.Win32;

    [StandardModule]
	internal sealed class MultipleQBCompanies
	{

		public static string GetFileQBFFn(ref string pS, ref string pOutFn, [Optional] [DefaultParameterValue("")] string pIIFFn, [Optional, DefaultParameterValue("")] ref string pOutReason)
		{
			string GetFileQBFFnRet = default;

			short Ndx;
			GetFileQBFFnRet = "";
			pOutFn = "";
			string us = Strings.UCase(pS);
			// An empty pS skips both searches, even the file-name one, so the result and pOutFn
			// stay "".
			if (Operators.CompareString(us, "", false) != 0)
			{
				// An exact, case-sensitive entry makes the scan start there, and earlier entries
				// are never tried; otherwise the scan starts at 0.
				Ndx = (short)Array.IndexOf(aIIFImporterM.CompaniesIIFFolderAR, pS);
				if (Ndx < 0)
				{
					Ndx = 0;
				}
				for (Ndx = Ndx; Ndx <= (short)(aIIFImporterM.CompaniesNdx - 1); Ndx++)
				{
					// Like matching with both sides upper-cased, so * and ? in a table entry act
					// as wildcards whatever the case; the first match wins.
					if (Operators.LikeString(us, Strings.UCase(aIIFImporterM.CompaniesIIFFolderAR[Ndx]), CompareMethod.Binary))
					{
						GetFileQBFFnRet = aIIFImporterM.CompaniesQBFFNAR[Ndx];
						// pOutFn gets the last backslash-separated piece: "C:\QB\Books.qbw" splits
						// into 3 parts, sarCnt is 2, and pOutFn is "Books.qbw".
						CommonM.sAR = Strings.Split(aIIFImporterM.CompaniesQBFFNAR[Ndx], "\\", -1, CompareMethod.Binary);
						CommonM.sarCnt = (short)(Information.UBound(CommonM.sAR, 1));
						if (CommonM.sarCnt > -1)
						{
							pOutFn = CommonM.sAR[CommonM.sarCnt];
						}
						break;
					}
				}

				// With no file-name match, the folder result stands.
				if (aIIFImporterM.CompaniesUsingFNPattern && Strings.Len(pIIFFn) != 0)
				{
					us = Strings.UCase(pIIFFn);

					Ndx = (short)Array.IndexOf(aIIFImporterM.CompaniesIIFFnAR, pIIFFn);
					if (Ndx < 0)
					{
						Ndx = 0;
					}
					for (Ndx = Ndx; Ndx <= (short)(aIIFImporterM.CompaniesNdx - 1); Ndx++)
					{
						if (Operators.LikeString(us, Strings.UCase(aIIFImporterM.CompaniesIIFFnAR[Ndx]), CompareMethod.Binary))
						{
							GetFileQBFFnRet = aIIFImporterM.CompaniesQBFFNAR[Ndx];
							CommonM.sAR = Strings.Split(aIIFImporterM.CompaniesQBFFNAR[Ndx], "\\", -1, CompareMethod.Binary);
							CommonM.sarCnt = (short)(Information.UBound(CommonM.sAR, 1));
							if (CommonM.sarCnt > -1)
							{
								pOutFn = CommonM.sAR[CommonM.sarCnt];
							}
							break;
						}
					}
				}
			}

			string ss = "Get File QB FFn exit " + GetFileQBFFnRet + " " + pOutReason;
			short pMsgPriority = 5;
			var pLogOnlyBol = false;
			var pInfoBol = true;
			bool pDbgOnlyBol = true;
			// Level 5 with justData false, so the line is time-stamped and written only when
			// CommonM.DebugLevel is 5 or more.
			CommonM.fnDebug(ref ss, ref pMsgPriority, ref pLogOnlyBol, ref pInfoBol, ref pDbgOnlyBol);
	
			return GetFileQBFFnRet;
		}
	}
}
