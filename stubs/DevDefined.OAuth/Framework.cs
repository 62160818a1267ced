// Stand-in for DevDefined OAuth (framework tokens): members used by this program only.
namespace DevDefined.OAuth.Framework
{
    public interface IConsumer
    {
        string ConsumerKey { get; set; }
    }

    public interface IToken : IConsumer
    {
        string Token { get; set; }
        string TokenSecret { get; set; }
    }

    public class TokenBase : IToken
    {
        public string ConsumerKey { get; set; }
        public string Token { get; set; }
        public string TokenSecret { get; set; }
    }
}

namespace DevDefined.OAuth.Storage.Basic
{
    public class AccessToken : DevDefined.OAuth.Framework.TokenBase
    {
    }
}
