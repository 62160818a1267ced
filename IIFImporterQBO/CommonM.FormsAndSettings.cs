using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Windows.Forms;

using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using Microsoft.VisualBasic.Compatibility.VB6;

namespace IIFImporterQBO
{
	internal sealed partial class CommonM
	{
		/// <summary>Forms whose settings were read from the INI; only these are written back, so a form never loaded cannot overwrite its saved section with defaults.</summary>
		private static readonly List<Form> iniFormsRead = new List<Form>();

		/// <summary>Ends the program: closes the logs and ends the process.</summary>
		public static void CloseEnd()
		{
			string s = "Close End";
			short level = 5;
			bool justData = false, open = true, close = true;
			fnDebug(ref s, ref level, ref justData, ref open, ref close);
			ErrLogHandling.CloseErrLog();
			// Under Mono the process end finalizes every form still alive, after GDI+ has shut down,
			// and a form that still owns a message box then lays itself out and throws: free them.
			foreach (System.Reflection.FieldInfo field in typeof(My.MyProject.MyForms).GetFields())
				foreach (Form owned in (field.GetValue(My.MyProject.Forms) as Form)?.OwnedForms ?? new Form[0])
					owned.Owner = null;
			ProjectData.EndApp();
		}

		/// <summary>Writes a line to the debug file (OSCommon.DebugPath + aIIFImporterM.Deb) when pDebugLevel is within CommonM.DebugLevel.</summary>
		public static void fnDebug(ref string pS, ref short pDebugLevel, ref bool pJustData, ref bool pOpen, ref bool pClose)
		{
			if (pDebugLevel > DebugLevel)
				return;
			string path = OSCommon.DebugPath;
			if (string.IsNullOrEmpty(path))
				path = OSCommon.ProdPath;
			if (string.IsNullOrEmpty(path) || !Directory.Exists(path))
				return;
			TheDebugFN = aIIFImporterM.Deb;
			TheDebugFFN = path + TheDebugFN;
			string line = pJustData ? pS : DateAndTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + " " + pS + " ///" + WhereAT;
			try
			{
				File.AppendAllText(TheDebugFFN, line + "\r\n");
			}
			catch (IOException)
			{
			}
			catch (UnauthorizedAccessException)
			{
			}
		}

		/// <summary>
		/// Reads field pNdxAR[pNdx] of pFlds into pTo. False (pTo blank) when the field is not
		/// mapped (negative or missing index) or the record has no such column.
		/// </summary>
		public static bool GetIfThere(ref string pTo, short[] pNdxAR, short pNdx, string[] pFlds, bool pUCase, int pMaxLen, ref bool pFound, bool pTrim, ref string pReason)
		{
			pFound = false;
			pTo = "";
			if (pNdxAR == null || pNdx < 0 || pNdx > Information.UBound(pNdxAR) || pNdxAR[pNdx] < 0)
				return false;
			pFound = true;
			int i = pNdxAR[pNdx];
			if (pFlds == null || i > Information.UBound(pFlds))
			{
				pReason = "Column " + Conversions.ToString(i) + " is not in the record";
				return false;
			}
			string v = pFlds[i] ?? "";
			if (pTrim)
				v = Strings.Trim(v);
			if (pUCase)
				v = Strings.UCase(v);
			if (pMaxLen > 0 && Strings.Len(v) > pMaxLen)
				v = Strings.Left(v, pMaxLen);
			pTo = v;
			return true;
		}

		/// <summary>Splits a record at pDelim into pFlds (at least pMax + 1 slots) and sets iFlds to the last field's index. pStripQuotes removes the quotes around a field, pTrim trims it.</summary>
		public static void ParseIt(ref string pRec, ref string[] pFlds, ref string pDelim, ref bool pStripQuotes, ref short pMax, ref bool pTrim, ref short pStart)
		{
			string[] parts = Strings.Split(Strings.Mid(pRec ?? "", pStart + 1), pDelim, -1, CompareMethod.Binary);
			int size = Math.Max(parts.Length, pMax + 1);
			pFlds = new string[size];
			for (int i = 0; i < size; i++)
			{
				string f = i < parts.Length ? parts[i] : "";
				if (pTrim)
					f = Strings.Trim(f);
				if (pStripQuotes && f.Length >= 2 && f.StartsWith("\"") && f.EndsWith("\""))
					f = f.Substring(1, f.Length - 2).Replace("\"\"", "\"");
				pFlds[i] = f;
			}
			iFlds = (short)(parts.Length - 1);
		}

		/// <summary>An amount as text without ( ) , $ and bold/break tags; the library's CommonStubNew.FixAmt does the work.</summary>
		public static object FixAmt(ref string pAmt, ref bool pbGood, ref bool pBlankIsErr)
		{
			return QBOAPIV3VS2010.CommonStubNew.FixAmt(ref pAmt, ref pbGood, ref pBlankIsErr);
		}

		/// <summary>A date/time as text for file names, "yyyyMMdd_HHmmss" unless pFormat gives another format; pDate empty means now.</summary>
		public static string GetDateTimeString(ref object pDate, ref object pFormat, ref string pText, ref object pNotUsed)
		{
			DateTime d = DateAndTime.Now;
			string ds = Conversions.ToString(pDate);
			if (!string.IsNullOrEmpty(ds) && Information.IsDate(ds))
				d = Conversions.ToDate(ds);
			string fmt = Conversions.ToString(pFormat);
			if (string.IsNullOrEmpty(fmt))
				fmt = "yyyyMMdd_HHmmss";
			pText = d.ToString(fmt);
			return pText;
		}

		/// <summary>Names of the files in pDir matching pPattern (empty when the folder is missing).</summary>
		public static void GetFilesFromDirectory(string pDir, string pPattern, SearchOption pOption, ref string[] pOutFiles, ref string pOutReason)
		{
			pOutFiles = new string[0];
			try
			{
				if (string.IsNullOrEmpty(pDir) || !Directory.Exists(pDir))
				{
					pOutReason = "Folder not found " + pDir;
					return;
				}
				string[] files = Directory.GetFiles(pDir, pPattern, pOption);
				for (int i = 0; i < files.Length; i++)
					files[i] = Path.GetFileName(files[i]);
				Array.Sort(files, StringComparer.OrdinalIgnoreCase);
				pOutFiles = files;
			}
			catch (Exception ex)
			{
				pOutReason = ex.Message;
			}
		}

		/// <summary>Opens a folder in the system's file manager through the shell (the "explore folder" links).</summary>
		public static void OpenFolder(string pFolder)
		{
			try
			{
				string verb = "explore", none = "", folder = pFolder;
				if (!string.IsNullOrEmpty(pFolder) && Directory.Exists(pFolder))
					retB = ShellExecute(0, ref verb, ref folder, ref none, ref folder, SW_SHOWNORMAL);
				else
					Interaction.MsgBox("Folder not found " + pFolder, MsgBoxStyle.OkOnly, "IIFImporterQBO");
			}
			catch (Exception ex)
			{
				Interaction.MsgBox("Cannot open " + pFolder + " " + ex.Message, MsgBoxStyle.OkOnly, "IIFImporterQBO");
			}
		}

		/// <summary>The FTP password as the server needs it (the box holds it as typed).</summary>
		public static string DecodePSWD(string pPswd)
		{
			return pPswd ?? "";
		}

		/// <summary>The program's message box; with RunSilent nothing is shown, the prompt is logged and the first button's answer returned.</summary>
		public static int MyMsgBox(ref string pLab, ref MsgBoxStyle pBtns, ref string pTtle, ref object pHelpFile, ref object pContext)
		{
			string title = string.IsNullOrEmpty(pTtle) ? "IIFImporterQBO" : pTtle;
			if (RunSilent)
			{
				string s = "MsgBox (silent) " + title + ": " + pLab;
				short level = 5;
				bool justData = false, open = true, close = true;
				fnDebug(ref s, ref level, ref justData, ref open, ref close);
				switch ((int)pBtns & 7)
				{
					case (int)MsgBoxStyle.YesNo:
					case (int)MsgBoxStyle.YesNoCancel: return (int)MsgBoxResult.Yes;
					case (int)MsgBoxStyle.AbortRetryIgnore: return (int)MsgBoxResult.Abort;
					case (int)MsgBoxStyle.RetryCancel: return (int)MsgBoxResult.Retry;
					default: return (int)MsgBoxResult.Ok;
				}
			}
			return (int)Interaction.MsgBox(pLab, pBtns, title);
		}

		// ---------------------------------------------------------------- forms and settings

		/// <summary>Index of pForm in the form tables (CtlFormNamesAR, FormsAR, CtlCollectionAR), added when new.</summary>
		private static short FormSlot(Form pForm)
		{
			for (short i = 0; i < CtlFormsNdx; i++)
			{
				if (Operators.CompareString(CtlFormNamesAR[i], pForm.Name, false) == 0)
				{
					FormsAR[i] = pForm;
					return i;
				}
			}
			short n = CtlFormsNdx;
			Array.Resize(ref CtlFormNamesAR, n + 1);
			Array.Resize(ref FormsAR, n + 1);
			Array.Resize(ref FormsNdxAR, n + 1);
			Array.Resize(ref CtlCollectionAR, n + 1);
			CtlFormNamesAR[n] = pForm.Name;
			FormsAR[n] = pForm;
			FormsNdxAR[n] = n;
			CtlFormsNdx = (short)(n + 1);
			return n;
		}

		private static void AddControls(Control pParent, Collection pColl)
		{
			foreach (Control c in pParent.Controls)
			{
				if (!string.IsNullOrEmpty(c.Name) && !pColl.Contains(c.Name))
					pColl.Add(c, c.Name);
				if (c.HasChildren)
					AddControls(c, pColl);
			}
		}

		/// <summary>Records every named control of pForm (all tab pages included) so settings can be read and saved even after pages are removed. pNdx -3: find or add the form's slot.</summary>
		public static void CreateCtlCollection(Form pForm, int pNdx)
		{
			short i = pNdx >= 0 && pNdx < CtlFormsNdx ? (short)pNdx : FormSlot(pForm);
			Collection coll = new Collection();
			AddControls(pForm, coll);
			CtlCollectionAR[i] = coll;
		}

		private static List<Control> FormControls(Form pForm)
		{
			List<Control> list = new List<Control>();
			Collection coll = null;
			for (short i = 0; i < CtlFormsNdx; i++)
			{
				if (ReferenceEquals(FormsAR[i], pForm))
					coll = CtlCollectionAR[i];
			}
			if (coll == null)
			{
				coll = new Collection();
				AddControls(pForm, coll);
			}
			foreach (object o in coll)
				list.Add((Control)o);
			return list;
		}

		/// <summary>The setting of a control as INI text, or null for controls that hold no setting.</summary>
		private static string CtlIniValue(Control c)
		{
			if (c is CheckBox) return Conversions.ToString((int)((CheckBox)c).CheckState);
			if (c is RadioButton) return Conversions.ToString(((RadioButton)c).Checked);
			if (c is TextBox) return ((TextBox)c).ReadOnly ? null : ((TextBox)c).Multiline ? ((TextBox)c).Text.Replace("\r\n", NLc) : ((TextBox)c).Text;
			// "lab" labels (labIIFFolder) hold a chosen setting; "lbl" labels only show text.
			if (c is Label && IsSettingLabel(c)) return c.Text;
			if (c is ComboBox) return ((ComboBox)c).Text;
			if (c is NumericUpDown) return Conversions.ToString(((NumericUpDown)c).Value);
			if (c is DateTimePicker) return ((DateTimePicker)c).Value.ToString("yyyy-MM-dd HH:mm:ss");
			if (c is CheckedListBox)
			{
				List<string> idx = new List<string>();
				foreach (int i in ((CheckedListBox)c).CheckedIndices)
					idx.Add(Conversions.ToString(i));
				return string.Join(",", idx.ToArray());
			}
			return null;
		}

		private static bool IsSettingLabel(Control c)
		{
			return c.Name.Length > 3 && c.Name.StartsWith("lab") && char.IsUpper(c.Name[3]);
		}

		private static void CtlIniApply(Control c, string v)
		{
			try
			{
				if (c is CheckBox) ((CheckBox)c).CheckState = (CheckState)Conversions.ToInteger(v);
				else if (c is RadioButton) ((RadioButton)c).Checked = Conversions.ToBoolean(v);
				else if (c is TextBox) { if (!((TextBox)c).ReadOnly) ((TextBox)c).Text = ((TextBox)c).Multiline ? v.Replace(NLc, "\r\n") : v; }
				else if (c is Label) { if (IsSettingLabel(c)) c.Text = v; }
				else if (c is ComboBox)
				{
					ComboBox cbo = (ComboBox)c;
					if (cbo.DropDownStyle == ComboBoxStyle.DropDownList)
					{
						int i = cbo.FindStringExact(v);
						if (i >= 0) cbo.SelectedIndex = i;
					}
					else
						cbo.Text = v;
				}
				else if (c is NumericUpDown)
				{
					NumericUpDown n = (NumericUpDown)c;
					decimal d = Conversions.ToDecimal(v);
					if (d >= n.Minimum && d <= n.Maximum) n.Value = d;
				}
				else if (c is DateTimePicker) ((DateTimePicker)c).Value = Conversions.ToDate(v);
				else if (c is CheckedListBox)
				{
					CheckedListBox clb = (CheckedListBox)c;
					foreach (string s in v.Split(','))
					{
						int i;
						if (int.TryParse(s, out i) && i < clb.Items.Count) clb.SetItemChecked(i, true);
					}
				}
			}
			catch (InvalidCastException)
			{
			}
			catch (FormatException)
			{
			}
		}

		/// <summary>The INI file as sections (form names) of key=value lines, in file order.</summary>
		private static List<KeyValuePair<string, List<string>>> IniSections(string pFFn)
		{
			var sections = new List<KeyValuePair<string, List<string>>>();
			if (string.IsNullOrEmpty(pFFn) || !File.Exists(pFFn))
				return sections;
			List<string> cur = null;
			foreach (string raw in File.ReadAllLines(pFFn))
			{
				string line = raw.Trim();
				if (line.StartsWith("[") && line.EndsWith("]"))
				{
					cur = new List<string>();
					sections.Add(new KeyValuePair<string, List<string>>(line.Substring(1, line.Length - 2), cur));
				}
				else if (cur != null && line.Length > 0 && !line.StartsWith(";"))
					cur.Add(raw);
			}
			return sections;
		}

		/// <summary>Reads the form's section of the INI file into its controls; pOutLines gets the section's lines.</summary>
		public static void ReadIni(ref Form pForm, ref bool pFirst, ref bool pApply, ref string[] pOutLines, bool pJustRead)
		{
			if (pForm == null)
				return;
			if (!iniFormsRead.Contains(pForm))
				iniFormsRead.Add(pForm);
			List<string> lines = null;
			foreach (var sec in IniSections(iniFFn))
			{
				if (Operators.CompareString(sec.Key, pForm.Name, true) == 0)
					lines = sec.Value;
			}
			if (lines == null)
			{
				pOutLines = new string[0];
				return;
			}
			pOutLines = lines.ToArray();
			if (pJustRead || !pApply)
				return;
			Dictionary<string, Control> byName = new Dictionary<string, Control>(StringComparer.OrdinalIgnoreCase);
			foreach (Control c in FormControls(pForm))
				byName[c.Name] = c;
			foreach (string line in lines)
			{
				int eq = line.IndexOf('=');
				if (eq < 1)
					continue;
				Control c;
				if (byName.TryGetValue(line.Substring(0, eq).Trim(), out c))
					CtlIniApply(c, line.Substring(eq + 1));
			}
		}

		/// <summary>Names of the forms written by the current SaveSettings run.</summary>
		private static readonly List<string> iniFormsSaved = new List<string>();

		/// <summary>
		/// Writes the form's settings as its section of the INI file (or of pFFn). SaveSettings
		/// sets pFirst for its first form (frmMain) and pLast for its last (frmSettings); the last
		/// call also writes the other forms whose settings were read (frmListMappings,
		/// frmImportResults), which SaveSettings does not name.
		/// </summary>
		public static void SaveSettingsDoIt(ref Form pForm, ref bool pFirst, ref bool pLast, bool pJustDump, string pFFn)
		{
			if (pFirst)
				iniFormsSaved.Clear();
			WriteIniSection(pForm, pJustDump, pFFn);
			if (!pLast)
				return;
			foreach (Form f in iniFormsRead.ToArray())
			{
				if (f.IsDisposed)
					iniFormsRead.Remove(f);
				else if (!iniFormsSaved.Contains(f.Name) && !(f is frmFTPSettings) && !(f is frmHTTPSettings))
					WriteIniSection(f, false, pFFn); // the FTP/HTTP forms keep SaveSettings' edition gate
			}
		}

		/// <summary>
		/// Writes one form's section. A form whose settings were never read keeps its saved
		/// section. pJustDump writes the form even so.
		/// </summary>
		private static void WriteIniSection(Form pForm, bool pJustDump, string pFFn)
		{
			if (pForm == null)
				return;
			if (!pJustDump && !iniFormsRead.Contains(pForm))
				return;
			iniFormsSaved.Add(pForm.Name);
			string ffn = string.IsNullOrEmpty(pFFn) ? iniFFn : pFFn;
			if (string.IsNullOrEmpty(ffn))
				return;
			List<string> lines = new List<string>();
			foreach (Control c in FormControls(pForm))
			{
				string v = CtlIniValue(c);
				if (v != null)
					lines.Add(c.Name + "=" + v);
			}
			var sections = IniSections(ffn);
			bool found = false;
			for (int i = 0; i < sections.Count; i++)
			{
				if (Operators.CompareString(sections[i].Key, pForm.Name, true) == 0)
				{
					sections[i] = new KeyValuePair<string, List<string>>(pForm.Name, lines);
					found = true;
				}
			}
			if (!found)
				sections.Add(new KeyValuePair<string, List<string>>(pForm.Name, lines));
			List<string> outLines = new List<string>();
			foreach (var sec in sections)
			{
				outLines.Add("[" + sec.Key + "]");
				outLines.AddRange(sec.Value);
			}
			File.WriteAllLines(ffn, outLines.ToArray());
			DateTimeOfIniSave = DateAndTime.Now;
		}

		/// <summary>The INI file's full name (OSCommon.INIPath + IIFImporterQBO.ini), also kept in iniFFn; an empty file is made when the working folder was just created.</summary>
		public static string GetINIFFN(ref string pFrom, ref bool pNewFolder)
		{
			string path = OSCommon.INIPath;
			if (string.IsNullOrEmpty(path))
				path = OSCommon.ProdPath;
			iniFFn = SlashAdd(ref path) + aIIFImporterM.IniFN;
			saveINIFFn = iniFFn;
			if (pNewFolder && !File.Exists(iniFFn))
				File.WriteAllText(iniFFn, "");
			string s = "Get INI FFN from " + pFrom + " = " + iniFFn;
			short level = 5;
			bool justData = false, open = true, close = true;
			fnDebug(ref s, ref level, ref justData, ref open, ref close);
			return iniFFn;
		}

		/// <summary>Saves all settings (the Save Settings button and menu).</summary>
		public static void DoSaveSettings(ref object pForm)
		{
			iniChanged = true;
			WriteIni();
		}

		/// <summary>Close: saves the settings, then ends the program.</summary>
		public static void DoCloseSaveSettings(ref object pForm)
		{
			DoSaveSettings(ref pForm);
			CloseEnd();
		}

		/// <summary>Return: closes the form without saving and hands control back (the program ends when its main form closes).</summary>
		public static void DoReturn(ref object pForm)
		{
			Form f = pForm as Form;
			if (f != null)
				f.Close();
		}

		/// <summary>Keeps a resized form within the screen and records its new size.</summary>
		public static void DoFormScreenChanged(ref object pForm, ref Size pLastSize)
		{
			Form f = pForm as Form;
			if (f == null || f.WindowState == FormWindowState.Minimized)
				return;
			Rectangle screen = Screen.FromControl(f).WorkingArea;
			if (f.WindowState == FormWindowState.Normal)
			{
				if (f.Width > screen.Width) f.Width = screen.Width;
				if (f.Height > screen.Height) f.Height = screen.Height;
			}
			pLastSize = f.Size;
		}

		/// <summary>
		/// Builds a control array: pList becomes a List of pCtl's type holding pCtl and the form's
		/// controls named _name_1 .. _name_(pCnt-1) (pCtl being _name_0), up to the first one missing.
		/// </summary>
		public static void MakeCtlArray(ref Control pCtl, ref object pList, int pCnt, Form pForm)
		{
			if (pCtl == null)
				return;
			Type t = pList != null ? pList.GetType() : typeof(List<>).MakeGenericType(pCtl.GetType());
			System.Collections.IList list = (System.Collections.IList)Activator.CreateInstance(t);
			list.Add(pCtl);
			string name = pCtl.Name;
			if (name.EndsWith("_0"))
			{
				string stem = name.Substring(0, name.Length - 1);
				for (int i = 1; i < pCnt; i++)
				{
					Control c = null;
					var prop = pForm.GetType().GetProperty(stem + i.ToString());
					if (prop != null)
						c = prop.GetValue(pForm, null) as Control;
					if (c == null)
					{
						Control[] found = pForm.Controls.Find(stem + i.ToString(), true);
						if (found.Length > 0)
							c = found[0];
					}
					if (c == null)
						break;
					list.Add(c);
				}
			}
			pList = list;
		}

		/// <summary>Gives every frame of the array the place and size of frame 0.</summary>
		public static void MakeFrameSameAs0(List<GroupBox> pFrames, ref string pOutReason)
		{
			if (pFrames == null || pFrames.Count == 0 || pFrames[0] == null)
				return;
			for (int i = 1; i < pFrames.Count; i++)
			{
				if (pFrames[i] == null)
					continue;
				pFrames[i].Location = pFrames[0].Location;
				pFrames[i].Size = pFrames[0].Size;
			}
		}

		/// <summary>Removes the tab pages that are not for users: placeholders ("TabPage3", "Tab 2") and pages tagged for testing; pRemoveEmpty also removes pages with no controls.</summary>
		public static void RemoveTabPages(TabControl pTabs, bool pRemoveEmpty)
		{
			if (pTabs == null)
				return;
			List<TabPage> remove = new List<TabPage>();
			foreach (TabPage p in pTabs.TabPages)
			{
				string tag = Conversions.ToString(p.Tag) ?? "";
				if (System.Text.RegularExpressions.Regex.IsMatch(p.Text, @"^Tab ?(Page)?\d+$", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
					|| tag.IndexOf("testing", StringComparison.OrdinalIgnoreCase) >= 0
					|| (pRemoveEmpty && p.Controls.Count == 0))
					remove.Add(p);
			}
			foreach (TabPage p in remove)
				pTabs.TabPages.Remove(p);
		}

		private static readonly string[] pvNamesForLevels = { "LE", "Standard", "Silver", "Gold", "Platinum", "Diamond" };
		private static readonly short[] pvLevelsForNames = { pvLE, pvStandard, pvSilver, pvGold, pvPlatinum, pvDiamond };

		/// <summary>
		/// Edition gating of a form's controls. A control whose text says "&lt;edition&gt; Edition or
		/// Better" is enabled only from that edition up (thisPV), with a tool tip saying so; controls
		/// tagged pTestingTag (e.g. "for testing") or pInternalTag ("internal use") are shown only
		/// while testing when pHideTesting is set.
		/// </summary>
		public static void SetPVEnables(ref Form pForm, ToolTip pToolTip, ref string pTestingTag, ref bool pHideTesting, ref bool pNotUsed1, ref bool pNotUsed2, ref string pInternalTag)
		{
			if (pForm == null)
				return;
			foreach (Control c in FormControls(pForm))
			{
				string tag = Conversions.ToString(c.Tag) ?? "";
				if (pHideTesting && !MyTesting
					&& ((!string.IsNullOrEmpty(pTestingTag) && tag.IndexOf(pTestingTag, StringComparison.OrdinalIgnoreCase) >= 0)
						|| (!string.IsNullOrEmpty(pInternalTag) && tag.IndexOf(pInternalTag, StringComparison.OrdinalIgnoreCase) >= 0)))
				{
					c.Visible = false;
					continue;
				}
				string text = c.Text ?? "";
				for (int i = 0; i < pvNamesForLevels.Length; i++)
				{
					if (text.IndexOf(pvNamesForLevels[i] + " Edition or Better", StringComparison.OrdinalIgnoreCase) >= 0)
					{
						bool allowed = thisPV >= pvLevelsForNames[i];
						c.Enabled = allowed;
						if (!allowed && pToolTip != null)
							pToolTip.SetToolTip(c, pvNamesForLevels[i] + " Edition or Better");
						break;
					}
				}
			}
		}
	}
}
