// Stand-in for the AaaTeX FTP library (AaaTeXFTPClass.FTPClass, AaaTeXFTPclient.FTPClient): members the program uses, over System.Net.FtpWebRequest.
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;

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
                pOutReason = ex.Message;
                return false;
            }
        }

        public bool Upload(string pLocalFFn, string pRemoteFn)
        {
            try
            {
                var req = Request(Url(pRemoteFn), WebRequestMethods.Ftp.UploadFile);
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
                pOutReason = ex.Message;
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
                req.RenameTo = Path.GetFileName(pNewFn);
                using (req.GetResponse()) { }
                return true;
            }
            catch (Exception ex)
            {
                pOutReason = ex.Message;
                return false;
            }
        }

        /// <summary>The names in a remote folder (pPath relative to URLBase, or "" for URLBase itself).</summary>
        public List<string> GetDirectories(ref string pPath, ref string pOutReason, bool pNamesOnly)
        {
            var list = new List<string>();
            try
            {
                string url = string.IsNullOrEmpty(pPath) ? URLBase : Url(pPath);
                if (!url.EndsWith("/")) url += "/";
                var req = Request(url, pNamesOnly ? WebRequestMethods.Ftp.ListDirectory : WebRequestMethods.Ftp.ListDirectoryDetails);
                using (var resp = req.GetResponse())
                using (var r = new StreamReader(resp.GetResponseStream()))
                {
                    string line;
                    while ((line = r.ReadLine()) != null)
                        if (line.Length > 0) list.Add(line);
                }
            }
            catch (Exception ex)
            {
                pOutReason = ex.Message;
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
