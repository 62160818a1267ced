// Stand-in for DevDefined OAuth (consumer session and requests): members used by this program only.
using DevDefined.OAuth.Framework;

namespace DevDefined.OAuth.Consumer
{
    public interface IOAuthConsumerContext
    {
        string ConsumerKey { get; set; }
        string ConsumerSecret { get; set; }
        string SignatureMethod { get; set; }
        bool UseHeaderForOAuthParameters { get; set; }
    }

    public class OAuthConsumerContext : IOAuthConsumerContext
    {
        public string ConsumerKey { get; set; }
        public string ConsumerSecret { get; set; }
        public string SignatureMethod { get; set; }
        public bool UseHeaderForOAuthParameters { get; set; }
    }

    public interface IOAuthSession
    {
        IOAuthConsumerContext ConsumerContext { get; set; }
        IToken AccessToken { get; set; }
        IConsumerRequest Request();
        IToken GetRequestToken();
        string GetUserAuthorizationUrlForToken(IToken token, string callbackUrl);
        IToken ExchangeRequestTokenForAccessToken(IToken requestToken, string verificationCode);
    }

    public class OAuthSession : IOAuthSession
    {
        public OAuthSession(IOAuthConsumerContext consumerContext, string requestTokenUrl, string userAuthorizeUrl, string accessTokenUrl)
        {
            ConsumerContext = consumerContext;
            RequestTokenUrl = requestTokenUrl;
            UserAuthorizeUrl = userAuthorizeUrl;
            AccessTokenUrl = accessTokenUrl;
        }

        public IOAuthConsumerContext ConsumerContext { get; set; }
        public IToken AccessToken { get; set; }
        public string RequestTokenUrl { get; private set; }
        public string UserAuthorizeUrl { get; private set; }
        public string AccessTokenUrl { get; private set; }

        public IConsumerRequest Request()
        {
            return new ConsumerRequest(this);
        }

        /// <summary>
        /// Unlike the DevDefined library, which fetches the request token over HTTP from
        /// RequestTokenUrl, this stub takes it from the local SignInService, and the three stored
        /// URLs go unused.
        /// </summary>
        public IToken GetRequestToken()
        {
            return SignInService.IssueRequestToken(ConsumerContext.ConsumerKey);
        }

        /// <summary>
        /// This gives back the callback URL with the verifier and realm already added, not a
        /// sign-in page URL built from UserAuthorizeUrl as the library does.
        /// </summary>
        public string GetUserAuthorizationUrlForToken(IToken token, string callbackUrl)
        {
            return SignInService.Authorize(token, callbackUrl);
        }

        public IToken ExchangeRequestTokenForAccessToken(IToken requestToken, string verificationCode)
        {
            return SignInService.IssueAccessToken(requestToken, verificationCode);
        }
    }

    public interface IConsumerRequest
    {
        IConsumerRequest Get();
        IConsumerRequest ForUrl(string url);
        IConsumerRequest SignWithToken();
        string ReadBody();
    }

    // Holds what the caller set up; the body read is the local sign-in service's answer to the platform call.
    public class ConsumerRequest : IConsumerRequest
    {
        public ConsumerRequest(IOAuthSession session)
        {
            Session = session;
        }

        public IOAuthSession Session { get; private set; }
        public string Method { get; private set; }
        public string Url { get; private set; }
        public IToken Token { get; private set; }

        public IConsumerRequest Get()
        {
            Method = "GET";
            return this;
        }

        public IConsumerRequest ForUrl(string url)
        {
            Url = url;
            return this;
        }

        public IConsumerRequest SignWithToken()
        {
            Token = Session.AccessToken;
            return this;
        }

        /// <summary>
        /// This sends and signs nothing over the network, unlike the library.
        /// </summary>
        public string ReadBody()
        {
            return SignInService.Platform(Url, Token);
        }
    }
}
