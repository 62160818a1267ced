// Stand-in for Microsoft.VisualBasic.Compatibility.VB6.FileListBox: a list box of the files in Path that match Pattern.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Text.RegularExpressions;
using System.Windows.Forms;

namespace Microsoft.VisualBasic.Compatibility.VB6
{
    public class FileListBox : ListBox
    {
        private string _path = Directory.GetCurrentDirectory();
        private string _pattern = "*.*";

        public FileListBox()
        {
            SelectionMode = SelectionMode.One;
            Sorted = true;
        }

        /// <summary>The folder whose files are listed; setting it lists them again.</summary>
        [DefaultValue("")]
        public string Path
        {
            get { return _path; }
            set { _path = value ?? ""; Refresh(); }
        }

        /// <summary>One or more wildcards separated by ';' (as on Windows, without regard to case).</summary>
        [DefaultValue("*.*")]
        public string Pattern
        {
            get { return _pattern; }
            set { _pattern = string.IsNullOrEmpty(value) ? "*.*" : value; Refresh(); }
        }

        /// <summary>The selected file name (no folder), or "" when none is selected.</summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public string FileName
        {
            get { return SelectedIndex < 0 ? "" : Convert.ToString(Items[SelectedIndex]); }
            set
            {
                int i = FindStringExact(value ?? "");
                SelectedIndex = i;
            }
        }

        /// <summary>The file name at an index, as VB6's List(i).</summary>
        public string get_Items(int index)
        {
            return Convert.ToString(Items[index]);
        }

        /// <summary>Lists the files of Path matching Pattern again.</summary>
        public override void Refresh()
        {
            BeginUpdate();
            try
            {
                Items.Clear();
                foreach (string name in ListFiles(_path, _pattern))
                    Items.Add(name);
            }
            finally
            {
                EndUpdate();
            }
            base.Refresh();
        }

        internal static List<string> ListFiles(string folder, string pattern)
        {
            var result = new List<string>();
            if (string.IsNullOrEmpty(folder) || !Directory.Exists(folder))
                return result;
            var regexes = new List<Regex>();
            foreach (string p in pattern.Split(';'))
            {
                string w = p.Trim();
                if (w.Length == 0) continue;
                if (w == "*.*") w = "*";
                regexes.Add(new Regex("^" + Regex.Escape(w).Replace(@"\*", ".*").Replace(@"\?", ".") + "$", RegexOptions.IgnoreCase));
            }
            string[] files;
            try { files = Directory.GetFiles(folder); }
            catch (IOException) { return result; }
            catch (UnauthorizedAccessException) { return result; }
            foreach (string f in files)
            {
                string name = System.IO.Path.GetFileName(f);
                foreach (Regex r in regexes)
                {
                    if (r.IsMatch(name)) { result.Add(name); break; }
                }
            }
            result.Sort(StringComparer.OrdinalIgnoreCase);
            return result;
        }
    }
}
