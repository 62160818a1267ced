using System;
using System.Configuration;
using System.IO;
using System.Windows.Forms;
using System.Xml;
using DevDefined.OAuth.Consumer;
using DevDefined.OAuth.Framework;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace IIFImporterQBO
{
	internal partial class frmQBConnectDist
	{
		// The sign-in service (OAuth 1.0a) and the page it sends the browser back to once the user has
		// signed in and picked the company.
		private const string OAuthRequestTokenUrl = "https://oauth.intuit.com/oauth/v1/get_request_token";
		private const string OAuthAuthorizeUrl = "https://appcenter.intuit.com/Connect/Begin";
		private const string OAuthAccessTokenUrl = "https://oauth.intuit.com/oauth/v1/get_access_token";
		private const string OAuthCallbackUrl = "http://localhost/IIFImporterQBO/OAuthCallback";

		private IOAuthSession oauthSession;
		private IToken oauthRequestToken;

		/// <summary>
		/// Sets the connect screen up: with a saved authorization (the OAuth profile on disk) the
		/// company is opened and the screen counts down to the main window; without one, or when
		/// it has expired, the "Connect to QuickBooks" button is shown. pDisconnect disconnects
		/// instead (File, Close/Disconnect). False when the company could not be opened.
		/// </summary>
		public bool Logical_Form_Load(bool pNotUsed1, bool pNotUsed2, bool pDisconnect, ref string pOutReason)
		{
			try
			{
				if (pDisconnect)
					return DoConnDisconn("Disconnect", ref pOutReason);

				// The title as Main_Load made it, for setManageConnectionToConnect to put back.
				if (TextOrig == "")
					TextOrig = Text;
				string reason = "";
				qbCommon.ProfileFileSetUp();
				qbCommon._ippRealmOAuthProfile = qbCommon.aQBCom.readProfileFromDisk("", ref reason);
				if (qbCommon._ippRealmOAuthProfile == null)
				{
					setManageConnectionToConnect();
					return true;
				}
				lblExpirationDate.Text = "Expiration Date=" + Conversions.ToString(qbCommon._ippRealmOAuthProfile.expirationDateTime);

				// An expired authorization cannot be renewed: the user connects (authorizes) again.
				if (qbCommon._ippRealmOAuthProfile.expirationDateTime <= DateTime.Now)
				{
					File.Delete(OSCommon.ProdPath + qbCommon.OAuthProfileFn);
					qbCommon._ippRealmOAuthProfile = null;
					setManageConnectionToConnect();
					lblMsg.Text = "The connection to " + CommonM.AccntAP + " has expired, please connect again.";
					return true;
				}
				// The service renews a token only in the last 30 days before it expires.
				if (qbCommon._ippRealmOAuthProfile.expirationDateTime <= DateTime.Now.AddDays(30))
					callReconnectAndUpdateProfile();

				return setManageConnectionToDisconnect(ref pOutReason);
			}
			catch (Exception ex)
			{
				pOutReason = ex.Message;
				return false;
			}
		}

		/// <summary>
		/// Connects (signs in, saves the authorization and opens the company) or, with
		/// "Disconnect", tells the service to disconnect, closes the company and forgets the saved
		/// authorization.
		/// </summary>
		private bool DoConnDisconn(string pHow, ref string pOutReason)
		{
			if (Strings.UCase(pHow) == "DISCONNECT")
			{
				string profileFFn = OSCommon.ProdPath + qbCommon.OAuthProfileFn;
				callPlatform("https://appcenter.intuit.com/api/v1/Connection/Disconnect", ref pOutReason);
				qbCommon.QBClose(true);
				if (File.Exists(profileFFn))
					File.Delete(profileFFn);
				qbCommon._ippRealmOAuthProfile = null;
				lblExpirationDate.Text = "QuickBooks Authorization token Expiration Date=";
				setManageConnectionToConnect();
				return true;
			}

			try
			{
				OAuthConsumerContext consumerContext = new OAuthConsumerContext();
				consumerContext.ConsumerKey = ConfigurationManager.AppSettings["consumerKey"];
				consumerContext.ConsumerSecret = ConfigurationManager.AppSettings["consumerSecret"];
				consumerContext.SignatureMethod = "HMAC-SHA1";
				consumerContext.UseHeaderForOAuthParameters = true;
				oauthSession = new OAuthSession(consumerContext, OAuthRequestTokenUrl, OAuthAuthorizeUrl, OAuthAccessTokenUrl);
				oauthRequestToken = oauthSession.GetRequestToken();
				string authUrl = oauthSession.GetUserAuthorizationUrlForToken(oauthRequestToken, OAuthCallbackUrl);
				if (authUrl.StartsWith(OAuthCallbackUrl))
					return FinishConnect(authUrl, ref pOutReason);

				// The user signs in on the service's page; WebBrowser1_Navigating finishes when
				// the page sends the browser back to the callback.
				if (!TabControl1.TabPages.Contains(TabPage3))
					TabControl1.TabPages.Add(TabPage3);
				TabControl1.SelectedTab = TabPage3;
				WebBrowser1.Navigating -= WebBrowser1_Navigating;
				WebBrowser1.Navigating += WebBrowser1_Navigating;
				WebBrowser1.Navigate(authUrl);
				return false;
			}
			catch (Exception ex)
			{
				pOutReason = "Connect failed " + ex.Message;
				lblMsg.Text = pOutReason;
				return false;
			}
		}

		private void WebBrowser1_Navigating(object sender, WebBrowserNavigatingEventArgs e)
		{
			if (!e.Url.ToString().StartsWith(OAuthCallbackUrl))
				return;
			e.Cancel = true;
			string reason = "";
			FinishConnect(e.Url.ToString(), ref reason);
		}

		/// <summary>
		/// The sign-in page's answer (the callback with the verifier and the company's realm id):
		/// the request token is exchanged for the access token, the authorization is saved (good for
		/// six months) and the company is opened.
		/// </summary>
		private bool FinishConnect(string pCallbackUrl, ref string pOutReason)
		{
			try
			{
				System.Collections.Specialized.NameValueCollection answer = System.Web.HttpUtility.ParseQueryString(new Uri(pCallbackUrl).Query);
				IToken accessToken = oauthSession.ExchangeRequestTokenForAccessToken(oauthRequestToken, answer["oauth_verifier"]);

				IppRealmOAuthProfile profile = new IppRealmOAuthProfile();
				profile.realmId = answer["realmId"];
				profile.dataSource = answer["dataSource"];
				profile.accessToken = accessToken.Token;
				profile.accessSecret = accessToken.TokenSecret;
				profile.expirationDateTime = DateTime.Now.AddMonths(6);

				// Any company still open is closed first, so the new authorization opens afresh.
				string outFn = "";
				string reason = "";
				qbCommon.QBClose(false);
				qbCommon._ippRealmOAuthProfile = profile;
				qbCommon.ProfileFileSetUp();
				qbCommon.saveProfileToDisk("", false, ref outFn, ref reason);
				lblExpirationDate.Text = "Expiration Date=" + Conversions.ToString(profile.expirationDateTime);

				cmdContinue.Enabled = true;
				lblMsg.Text = "";
				return setManageConnectionToDisconnect(ref pOutReason);
			}
			catch (Exception ex)
			{
				pOutReason = "Connect failed " + ex.Message;
				lblMsg.Text = pOutReason;
				return false;
			}
		}

		/// <summary>Signs a platform (AppCenter) call with the saved token and returns the reply.</summary>
		private string callPlatform(string pURL, ref string pOutReason)
		{
			try
			{
				QBOAPIV3VS2010.CommonStubNew._ippRealmOAuthProfile = qbCommon._ippRealmOAuthProfile;
				return QBOAPIV3VS2010.RestHelper.callPlatform(pURL);
			}
			catch (Exception ex)
			{
				pOutReason = ex.Message;
				return "";
			}
		}
	}
}
