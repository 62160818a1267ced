// Stand-in for the AaaTeX FTP library (AaaTeXFTPClass.FTPClass, AaaTeXFTPclient.FTPClient): members the program uses, over System.Net.FtpWebRequest.
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Text.RegularExpressions;

namespace AaaTeXFTPClass
{
    public class FTPClass
    {
        /// <summary>ftp://host[/folder] that file names are taken relative to.</summary>
        public string URLBase { get; set; } = "";
        public string UserName { get; set; } = "";
        public string Password { get; set; } = "";
        /// <summary>The server is not a Windows server (listings in Unix form).</summary>
        public bool DoingWindowsNot { get; set; }

        private string Url(string name)
        {
            name = name ?? "";
            if (name.StartsWith("ftp://", StringComparison.OrdinalIgnoreCase)) return name;
            return URLBase.TrimEnd('/') + "/" + name.TrimStart('/');
        }

        private FtpWebRequest Request(string url, string method)
        {
            var req = (FtpWebRequest)WebRequest.Create(url);
            req.Method = method;
            req.Credentials = new NetworkCredential(UserName, Password);
            req.UsePassive = true;
            return req;
        }

        public bool Download(string pRemoteFn, string pLocalFFn, object pNotUsed1, object pNotUsed2, ref string pOutReason)
        {
            try
            {
                using (var resp = (FtpWebResponse)Request(Url(pRemoteFn), WebRequestMethods.Ftp.DownloadFile).GetResponse())
                using (var s = resp.GetResponseStream())
                using (var f = File.Create(pLocalFFn))
                    s.CopyTo(f);
                return true;
            }
            catch (Exception ex)
            {
                pOutReason = ex.Message.Trim();
                return false;
            }
        }

        /// <summary>Sends a local file to the remote name (its own name in URLBase when pRemoteFn is empty).</summary>
        public bool Upload(string pLocalFFn, string pRemoteFn)
        {
            try
            {
                var req = Request(Url(string.IsNullOrEmpty(pRemoteFn) ? Path.GetFileName(pLocalFFn) : pRemoteFn), WebRequestMethods.Ftp.UploadFile);
                using (var f = File.OpenRead(pLocalFFn))
                using (var s = req.GetRequestStream())
                    f.CopyTo(s);
                using (req.GetResponse()) { }
                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }

        public bool Delete(string pRemoteFn, bool pNotUsed, ref string pOutReason)
        {
            try
            {
                using (Request(Url(pRemoteFn), WebRequestMethods.Ftp.DeleteFile).GetResponse()) { }
                return true;
            }
            catch (Exception ex)
            {
                pOutReason = ex.Message.Trim();
                return false;
            }
        }

        public bool Rename(string pRemoteFn, string pNewFn, ref string pOutReason, ref bool pOverwrite)
        {
            try
            {
                if (pOverwrite)
                {
                    string ignore = "";
                    Delete(pNewFn, false, ref ignore);
                }
                var req = Request(Url(pRemoteFn), WebRequestMethods.Ftp.Rename);
                // The server takes the new name from the old file's folder; pNewFn is relative to URLBase, as pRemoteFn is.
                req.RenameTo = Uri.UnescapeDataString(new Uri(Url(pRemoteFn)).MakeRelativeUri(new Uri(Url(pNewFn))).ToString());
                using (req.GetResponse()) { }
                return true;
            }
            catch (Exception ex)
            {
                pOutReason = ex.Message.Trim();
                return false;
            }
        }

        /// <summary>The folders in a remote folder (pPath relative to URLBase, or "" for URLBase itself): names, or the listing lines when not pNamesOnly.</summary>
        public List<string> GetDirectories(ref string pPath, ref string pOutReason, bool pNamesOnly)
        {
            var list = new List<string>();
            foreach (var e in List(pPath, ref pOutReason))
                if (e.Value.IsDir) list.Add(pNamesOnly ? e.Value.Name : e.Key);
            return list;
        }

        /// <summary>The names of the files (not folders) in a remote folder, as GetDirectories.</summary>
        public List<string> GetFileList(ref string pPath, ref string pOutReason)
        {
            var list = new List<string>();
            foreach (var e in List(pPath, ref pOutReason))
                if (!e.Value.IsDir) list.Add(e.Value.Name);
            return list;
        }

        /// <summary>The server's last-modified time of a remote file (DateTime.MinValue when it cannot be had).</summary>
        public DateTime GetFileDate(string pRemoteFn, ref string pOutReason)
        {
            try
            {
                using (var resp = (FtpWebResponse)Request(Url(pRemoteFn), WebRequestMethods.Ftp.GetDateTimestamp).GetResponse())
                    return resp.LastModified;
            }
            catch (Exception ex)
            {
                pOutReason = ex.Message.Trim();
                return DateTime.MinValue;
            }
        }

        private struct Entry { public string Name; public bool IsDir; }

        private static readonly Regex unixLine = new Regex(@"^([dl\-])\S*\s+\d+\s+\S+\s+\S+\s+\d+\s+\w{3}\s+\d{1,2}\s+[\d:]{4,5}\s(.+)$");
        private static readonly Regex dosLine = new Regex(@"^\d{2}-\d{2}-\d{2,4}\s+\d{1,2}:\d{2}\s*([AP]M)?\s+(<DIR>|\d+)\s+(.+)$", RegexOptions.IgnoreCase);

        /// <summary>The detailed listing of a folder, each line with its name and kind (Unix form when DoingWindowsNot, else Windows form; the other form is tried when a line does not fit).</summary>
        private List<KeyValuePair<string, Entry>> List(string pPath, ref string pOutReason)
        {
            var list = new List<KeyValuePair<string, Entry>>();
            try
            {
                string url = string.IsNullOrEmpty(pPath) ? URLBase : Url(pPath);
                if (!url.EndsWith("/")) url += "/";
                using (var resp = Request(url, WebRequestMethods.Ftp.ListDirectoryDetails).GetResponse())
                using (var r = new StreamReader(resp.GetResponseStream()))
                {
                    string line;
                    while ((line = r.ReadLine()) != null)
                    {
                        Match u = unixLine.Match(line), d = dosLine.Match(line);
                        Entry e;
                        if (u.Success && (DoingWindowsNot || !d.Success))
                            e = new Entry { Name = u.Groups[2].Value, IsDir = u.Groups[1].Value == "d" };
                        else if (d.Success)
                            e = new Entry { Name = d.Groups[3].Value, IsDir = d.Groups[2].Value.ToUpperInvariant() == "<DIR>" };
                        else
                            continue;
                        if (e.Name != "." && e.Name != "..")
                            list.Add(new KeyValuePair<string, Entry>(line, e));
                    }
                }
            }
            catch (Exception ex)
            {
                pOutReason = ex.Message.Trim();
            }
            return list;
        }
    }
}

namespace AaaTeXFTPclient
{
    /// <summary>The library's lower-level client; the program only declares a field of this type.</summary>
    public class FTPClient
    {
    }
}
