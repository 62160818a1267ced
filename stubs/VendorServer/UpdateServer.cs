// Stand-in for the maker's update server (LorveTorGetVerCtl.php): answers the version request from a local reply file that a setting names, else with nothing.
using System;
using System.Configuration;
using System.IO;

namespace VendorServer
{
    public static class UpdateServer
    {
        /// <summary>
        /// The reply to a version request: the text of the file named by the environment variable
        /// IIF_UPDATE_REPLY, else by appSettings "UpdateServerReply" (e.g. a line "Ver=1.0.0.1").
        /// "" when neither names a file that exists: the server is not there.
        /// </summary>
        public static string GetVersionReply(string pRequestUrl)
        {
            string file = Environment.GetEnvironmentVariable("IIF_UPDATE_REPLY");
            if (string.IsNullOrEmpty(file))
                file = ConfigurationManager.AppSettings["UpdateServerReply"];
            if (string.IsNullOrEmpty(file) || !File.Exists(file))
                return "";
            return File.ReadAllText(file);
        }
    }
}
