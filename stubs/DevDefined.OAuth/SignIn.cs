// Stand-in for the online sign-in service and the platform's Connection calls that DevDefined OAuth talks to: tokens issued and kept locally.
using System;
using System.Collections.Generic;
using System.Configuration;
using System.IO;
using System.Linq;
using System.Net;
using DevDefined.OAuth.Framework;

namespace DevDefined.OAuth.Consumer
{
    // One line per token in signin-tokens.txt in the company stand-in's folder: kind (request, access, revoked), token,
    // secret, realm, verifier. The realm is the one a setting names: IPP_STANDIN_REALM, else appSettings IppStandInRealmId.
    // A setting may list several realms (separated by ';'): the user then picks the first listed company that is not yet
    // connected (no live access token), else the first (as when adding another company).
    internal static class SignInService
    {
        private const string DefaultRealmId = "4620816365";

        private static string Setting(string variable, string key, string fallback)
        {
            string value = Environment.GetEnvironmentVariable(variable);
            if (string.IsNullOrEmpty(value))
            {
                value = ConfigurationManager.AppSettings[key];
            }
            return string.IsNullOrEmpty(value) ? fallback : value;
        }

        private static string TokensFile
        {
            get
            {
                string folder = Setting("IPP_STANDIN_STORE", "IppStandInStore",
                    Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "IppStandInStore"));
                Directory.CreateDirectory(folder);
                return Path.Combine(folder, "signin-tokens.txt");
            }
        }

        private static List<string[]> Read()
        {
            return File.Exists(TokensFile) ? File.ReadAllLines(TokensFile).Select(l => l.Split('\t')).Where(f => f.Length == 5).ToList() : new List<string[]>();
        }

        private static void Write(List<string[]> tokens)
        {
            File.WriteAllLines(TokensFile, tokens.Select(f => string.Join("\t", f)));
        }

        private static string NewValue()
        {
            return Guid.NewGuid().ToString("N");
        }

        private static WebException Refused()
        {
            return new WebException("The remote server returned an error: (401) Unauthorized.", WebExceptionStatus.ProtocolError);
        }

        internal static IToken IssueRequestToken(string consumerKey)
        {
            lock (typeof(SignInService))
            {
                var token = new TokenBase { ConsumerKey = consumerKey, Token = NewValue(), TokenSecret = NewValue() };
                List<string[]> tokens = Read();
                string[] realms = Setting("IPP_STANDIN_REALM", "IppStandInRealmId", DefaultRealmId).Split(';');
                string realm = realms.FirstOrDefault(r => !tokens.Any(f => f[0] == "access" && f[3] == r)) ?? realms[0];
                tokens.Add(new[] { "request", token.Token, token.TokenSecret, realm, NewValue() });
                Write(tokens);
                return token;
            }
        }

        // The user signs in and picks the company at once: the page's answer is the callback with the verifier and the realm.
        internal static string Authorize(IToken requestToken, string callbackUrl)
        {
            string[] entry = Read().FirstOrDefault(f => f[0] == "request" && f[1] == requestToken.Token);
            if (entry == null)
            {
                throw Refused();
            }
            return callbackUrl + (callbackUrl.Contains("?") ? "&" : "?") + "oauth_token=" + entry[1] + "&oauth_verifier=" + entry[4]
                + "&realmId=" + Uri.EscapeDataString(entry[3]) + "&dataSource=QBO";
        }

        internal static IToken IssueAccessToken(IToken requestToken, string verifier)
        {
            lock (typeof(SignInService))
            {
                List<string[]> tokens = Read();
                string[] entry = tokens.FirstOrDefault(f => f[0] == "request" && f[1] == requestToken.Token && f[4] == verifier);
                if (entry == null)
                {
                    throw Refused();
                }
                var token = new TokenBase { ConsumerKey = requestToken.ConsumerKey, Token = NewValue(), TokenSecret = NewValue() };
                tokens.Remove(entry);
                tokens.Add(new[] { "access", token.Token, token.TokenSecret, entry[3], "" });
                Write(tokens);
                return token;
            }
        }

        // The platform's Connection/Reconnect and Connection/Disconnect calls, answered in the platform's reply form.
        internal static string Platform(string url, IToken accessToken)
        {
            lock (typeof(SignInService))
            {
                List<string[]> tokens = Read();
                string[] entry = accessToken == null ? null : tokens.FirstOrDefault(f => f[0] == "access" && f[1] == accessToken.Token && f[2] == accessToken.TokenSecret);
                string path = new Uri(url).AbsolutePath.TrimEnd('/');
                bool reconnect = path.EndsWith("/Connection/Reconnect", StringComparison.OrdinalIgnoreCase);
                if (!reconnect && !path.EndsWith("/Connection/Disconnect", StringComparison.OrdinalIgnoreCase))
                {
                    throw new WebException("The remote server returned an error: (404) Not Found.", WebExceptionStatus.ProtocolError);
                }
                string root = reconnect ? "ReconnectResponse" : "PlatformResponse";
                string time = "<ServerTime>" + DateTime.UtcNow.ToString("yyyy-MM-ddTHH:mm:ss.fffZ") + "</ServerTime>";
                if (entry == null)
                {
                    return "<" + root + " xmlns=\"http://platform.intuit.com/api/v1\"><ErrorMessage>OAuth Token rejected</ErrorMessage><ErrorCode>270</ErrorCode>" + time + "</" + root + ">";
                }
                entry[0] = "revoked";
                string added = "";
                if (reconnect)
                {
                    string[] renewed = { "access", NewValue(), NewValue(), entry[3], "" };
                    tokens.Add(renewed);
                    added = "<OAuthToken>" + renewed[1] + "</OAuthToken><OAuthTokenSecret>" + renewed[2] + "</OAuthTokenSecret>";
                }
                Write(tokens);
                return "<" + root + " xmlns=\"http://platform.intuit.com/api/v1\"><ErrorMessage /><ErrorCode>0</ErrorCode>" + time + added + "</" + root + ">";
            }
        }
    }
}
