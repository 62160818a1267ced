// Stand-in for the maker's online registration server (VendorRegister.php): it refuses every registration and issues no code.
namespace VendorServer
{
    public static class RegistrationServer
    {
        /// <summary>The server's answer to a registration request: always a refusal.</summary>
        public static string Register(string pRequestUrl)
        {
            return "Registration refused: online registration is not available; no registration code was issued.";
        }
    }
}
