/*
 * Encrypts and decrypts strings with Rijndael in CBC mode, producing and accepting Base64 text.
 * Both methods derive a 32-byte key from the passphrase with PasswordDeriveBytes and no salt, and
 * both use the same fixed 16-byte IV. Decrypt reverses Encrypt only when it gets the same
 * passphrase.
 */
namespace IIFImporterQBO
{
	using System;
	using System.Security.Cryptography;
	using System.Text;

	public sealed class StringCipher
	{
		private const string initVector = "tu89geji340t89u2";

		private const int keysize = 256;

		/// <summary>
		/// The private constructor leaves the static methods as the only way to use the class.
		/// </summary>
		private StringCipher()
		{
		}

		public static string Encrypt(string plainText, string passPhrase)
		{
			var initializationVector = Encoding.UTF8.GetBytes("tu89geji340t89u2");
			var bytes = Encoding.UTF8.GetBytes(plainText);
			var passwordDeriveBytes = new PasswordDeriveBytes(passPhrase, null);
			// 32 bytes give a 256-bit key.
			var array = passwordDeriveBytes.GetBytes(32);
			var rijndaelManaged = new RijndaelManaged();
			rijndaelManaged.Mode = (System.Security.Cryptography.CipherMode.CBC);
			var cryptoTransform = rijndaelManaged.CreateEncryptor(array, initializationVector);
			var memoryStream = new System.IO.MemoryStream();
			var cryptoStream = new CryptoStream(memoryStream, cryptoTransform, CryptoStreamMode.Write);
			cryptoStream.Write(bytes, 0, bytes.Length);
			// Writes the padded last block; without it the end of the ciphertext would be missing.
			cryptoStream.FlushFinalBlock();
			var inArray = memoryStream.ToArray();
			memoryStream.Close();
			cryptoStream.Close();
			return Convert.ToBase64String(inArray);
		}

		public static string Decrypt(string cipherText, string passPhrase)
		{
			var rgbIV = Encoding.ASCII.GetBytes("tu89geji340t89u2");
			var array = Convert.FromBase64String(cipherText);
			var passwordDeriveBytes = new PasswordDeriveBytes(passPhrase, null);
			var array2 = passwordDeriveBytes.GetBytes(32);
			var rijndaelManaged = new RijndaelManaged();
			rijndaelManaged.Mode = (System.Security.Cryptography.CipherMode.CBC);
			var cryptoTransform = rijndaelManaged.CreateDecryptor(array2, rgbIV);
			var memoryStream = new System.IO.MemoryStream(array);
			var cryptoStream = new CryptoStream(memoryStream, cryptoTransform, CryptoStreamMode.Read);
			// The buffer is as long as the ciphertext, which is enough because removing the
			// padding only shortens the data; count is the number of bytes actually decrypted.
			var array3 = new byte[array.Length - 1 + 1];
			var count = cryptoStream.Read(array3, 0, array3.Length);
			memoryStream.Close();
			cryptoStream.Close();
			return Encoding.UTF8.GetString(array3, 0, count);
		}
	}
}
