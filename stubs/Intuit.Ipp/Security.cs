// Stand-in for the Intuit IPP .NET SDK v3 (request validators): members used by this program only.
namespace Intuit.Ipp.Security
{
    public interface IRequestValidator
    {
    }

    public class OAuthRequestValidator : IRequestValidator
    {
        public OAuthRequestValidator(string accessToken, string accessTokenSecret, string consumerKey, string consumerSecret)
        {
            AccessToken = accessToken;
            AccessTokenSecret = accessTokenSecret;
            ConsumerKey = consumerKey;
            ConsumerSecret = consumerSecret;
        }

        public string AccessToken { get; private set; }
        public string AccessTokenSecret { get; private set; }
        public string ConsumerKey { get; private set; }
        public string ConsumerSecret { get; private set; }
    }
}
