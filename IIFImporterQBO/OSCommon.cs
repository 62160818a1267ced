/*
 * A static partial class of process-wide state with two kinds of helper: prefix and suffix tests
 * that ignore case by default, and a delimiter-driven extractor that pulls text out of tag-like
 * markup or a quoted attribute value. The helpers read none of the static fields and share no
 * state with each other. The extractor returns the text it finds and reports 1-based positions
 * through its ref parameters. Callers can use those positions to continue scanning from where the
 * last match ended.
 */
namespace IIFImporterQBO
{
	using System;
	using System.Runtime.InteropServices;
	using System.Threading;

	using Microsoft.VisualBasic;
	using Microsoft.VisualBasic.CompilerServices;
	using Microsoft.Win32;
	internal static partial class OSCommon
	{
		/// <summary>
		/// Every field below is public, static and mutable. Nothing in this class assigns the path
		/// strings, so they stay null until set.
		/// </summary>
		public static System.Threading.Thread ScriptsThrd = null;
		public static string AppPath;
		public static bool SystemIsServerBol;
		/// <summary>
		/// When pIgnoreCase is true, both strings are upper-cased with Strings.UCase before the
		/// test. For example, StartsWith("Invoice.iif", "inv") returns true by default and false
		/// with pIgnoreCase false.
		/// </summary>
		public static bool StartsWith(string pS, string pFnd, bool pIgnoreCase = true)
		{
			string pSU = pS;
			string pFndU = pFnd;
			if (pIgnoreCase)
			{
				pFnd = Strings.UCase(pFnd);
				pSU = Strings.UCase(pS);
			}
			// The emptiness test uses VB string comparison, so a null pS counts as "" and returns
			// false before StartsWith is ever called on it. An empty pS returns false even when
			// pFnd is also empty.
			if (Operators.CompareString(pS, "", false) == 0 || !pSU.StartsWith(pFnd))
			{
				return false;
			}
			return true;
		}

		/// <summary>
		/// This mirrors StartsWith, including the upper-casing and the false result for an empty or
		/// null pS.
		/// </summary>
		public static bool EndsWith(string pS, string pFnd, bool pIgnoreCase = true)
		{
			string pSU = pS;
			string pFndU = pFnd;
			if (pIgnoreCase)
			{
				pFnd = Strings.UCase(pFnd);
				pSU = Strings.UCase(pS);
			}
			if (Operators.CompareString(pS, "", false) == 0 || !pSU.EndsWith(pFnd))
			{
				return false;
			}
			return true;
		}
	public const short SE_ERR_OutOfMemory = 0;
	public const short SE_NoERR_IfOver = 32;
	public const short SE_ERR_FNF = 2;
	public const short SE_ERR_PNF = 3;
	public const short SE_ERR_ACCESSDENIED = 5;
	public const short SE_ERR_OOM = 8;
	public const short SE_ERR_DLLNOTFOUND = 32;
	public const short SE_ERR_SHARE = 26;
	public const short SE_ERR_ASSOCINCOMPLETE = 27;
	public const short SE_ERR_DDETIMEOUT = 28;
	public const short SE_ERR_DDEFAIL = 29;
	public const short SE_ERR_DDEBUSY = 30;
	public const short SE_ERR_NOASSOC = 31;

	public const short ERROR_BAD_FORMAT = 11;
	public static string ThisModName;

		public static string OSCountry;

		public static string[] SystemParmsAR;

		public static bool WFParmThere;

		public static bool WFBaseParmThere;
		private const string BackSlash = "\\";

	private const int HKEY_LOCAL_MACHINE = -2147483646;

		public static string[] EnvironVarsAR;

		public static short EnvironVarsNdx;

		public static bool OsIsVista;

		public static string LorveTorProgramData;

		public static string AppDataPath;

		public static string ProgramData;

		public static string LorveTorProdExePath;

		public static string SafePath;

		public static string ProgramFiles;

		public static string iniFFnInUserData;

		public static string LorveTorProgramFiles;

		public static string LorveTorSharedPath;

		public static string UserAppData;

		public static string UserProfilePath;

		public static string CommonProgramFiles;

		public static string ProdPath;

		public static string UserProdPath;

		public static string UserLorveTorPath;

		public static string UserLorveTorAppData;

		public static string UserLorveTorProdPath;

		public static string OS;

		public static string LorveTorPublicDocumentsPath;

		public static string LorveTorFolder;

		public static string LorveTorFolders;

		public static string AllUsersProfile;

		public static string LorveTorProdPath;

		public static string PublicPath;

		public static string LorveTorPublicPath;

		public static string SharedPath;

		public static string ProductSharedPath;

		public static string LorveTorProductProgramFiles;

		public static string LorveTorProductProgramData;

		public static string INIPath;

		public static string DataPath;

		public static string CMDPath;

		public static string MapPath;

		public static string SQLPath;

		public static string XMLPath;

		public static string CTLPath;

		public static string IPPLogPath;

		public static string DebugPath;

		public static string DLPath;

		public static string HomePath;

		public static string HomePathNoDrive;

		public static string SystemUserName;

		public static string HomeDrive;

		public static string UserDocumentsPath;

		public static string ExePath;

		public static string osProductName;

		public static string RegisteredOwner;

		public static string RegisteredOrg;

		public static string OSCurrentVersion;

		public static string ComputerName;

		public static bool IsVistaSupported;

		public static string RootDrive;

		public static string WinDir;

		public static string AaaTeXEXEPath;

		public static string LorveTorWorkingPath;

		public static string LorveTorPath;

		public static string RegistryDateFormat;

		/// <summary>
		/// All positions are 1-based, following VB's InStr and Mid. If pFnd is not found, or no
		/// closing delimiter follows it, the method returns "" and leaves the ref outputs
		/// unchanged.
		/// </summary>
		public static string GetTagData(string pS, string pFnd, [Optional] [DefaultParameterValue(1)] int pStartLng, [Optional] [DefaultParameterValue("<")] string pEndDlm, [Optional, DefaultParameterValue(">")] string pEndTagDLM, [Optional, DefaultParameterValue(0)] ref int pOutTagPtrLng, [Optional, DefaultParameterValue(0)] ref int pOutEndPtrLng, [Optional, DefaultParameterValue(0)] ref int pOutEndTagPtrLng, [Optional, DefaultParameterValue("")] string pFndAttribNotUsed, [Optional, DefaultParameterValue("")] string pOrderIDAttrKW, [Optional, DefaultParameterValue(false)] bool pSkipAttrbs, [Optional, DefaultParameterValue("\"")] string pDQ, [Optional, DefaultParameterValue(0)] ref int pOutFndPtr)
		{
			string tagData = "";
			int i;
			int lEndPtrLng;
			int tAttrPtrLng = 0;
			int tAgainAttrPtrLng = 0;
			string tEndTagDLM;
			string tMsg = "";
			string tEndDLM;
			string tStartDLM;
			string tDQ;
			string tUQMsg;
			int tOutEndPtrLng;
			string s;
			tEndDLM = "";
			tEndTagDLM = pEndTagDLM;
			// Case-sensitive search for the opening marker, starting at pStartLng.
			i = Strings.InStr(pStartLng, pS, pFnd, CompareMethod.Binary);
			if (i > 0)
			{
				pOutFndPtr = i;
				// i now points at the first character after the marker, where the tag content
				// begins.
				i += Strings.Len(pFnd);
				if (Operators.CompareString(Strings.Right(pS, Strings.Len(tEndTagDLM)), tEndTagDLM, false) != 0)
				{
					lEndPtrLng = Strings.InStr(i, pS, tEndTagDLM, CompareMethod.Binary);
				}
				tStartDLM = pEndDlm;
				if (pSkipAttrbs)
				{
					// With pSkipAttrbs set, the start moves just past the next ">". The content
					// then begins after the attributes of the opening tag.
					i = Strings.InStr(i, pS, ">", CompareMethod.Binary) + 1;
				}
				string pSU = pS;
				string pFndU;
				// A non-empty pOrderIDAttrKW switches to reading that attribute's quoted value.
				// For example, with pS = <Order id="42">x and pFnd = <Order, the marker is found
				// at 1 and i = 7. The space search below finds " id=" at 7, the opening quote at
				// 11 gives i = 12, the next quote is at 14, and the method returns "42".
				if (Operators.CompareString(pOrderIDAttrKW, "", false) != 0)
				{
					tAgainAttrPtrLng = Strings.InStr(i, pS, ">", CompareMethod.Binary);
					lEndPtrLng = 1;
					// Stepping back one character lets the search for " keyword=" match a space
					// that sits directly after pFnd.
					i -= 1;
					lEndPtrLng = Strings.InStr(i, pS, " " + pOrderIDAttrKW + "=" + pDQ, CompareMethod.Binary);
					if (lEndPtrLng > 0)
					{
						tAttrPtrLng = Strings.InStr(lEndPtrLng, pS, pDQ, CompareMethod.Binary) + 1;
						tEndTagDLM = pDQ;
						i = tAttrPtrLng;
					}
					else
					{
						i = i;
					}
					tStartDLM = pDQ;
				}
				lEndPtrLng = Strings.InStr(i, pS, pEndTagDLM, CompareMethod.Binary);
				// The content ends at the first tStartDLM found after i. That is "<" by default,
				// or the quote character in attribute mode.
				tOutEndPtrLng = Strings.InStr(i, pS, tStartDLM, CompareMethod.Binary);
				// If tStartDLM is absent, the content instead runs up to the next pEndTagDLM.
				if (tOutEndPtrLng == 0)
				{
					tOutEndPtrLng = lEndPtrLng;
				}
				if (tOutEndPtrLng > 0)
				{
					// Example with the defaults: pS = <Name>Acme</Name> and pFnd = <Name> give i =
					// 7, with "<" at 11. The result is Mid(pS, 7, 4) = "Acme", and the outputs are
					// 7, 11 and 12, the last being the end pointer plus the length of the closing
					// delimiter.
					tagData = Strings.Mid(pS, i, tOutEndPtrLng - i);
					pOutTagPtrLng = i;
					pOutEndPtrLng = tOutEndPtrLng;
					pOutEndTagPtrLng = tOutEndPtrLng + Strings.Len(tEndTagDLM);
				}
			}
			return tagData;
		}
	}
}
