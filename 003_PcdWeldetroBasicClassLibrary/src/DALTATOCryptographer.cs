/*
 * Encrypts and decrypts strings with Triple DES in ECB mode, using the MD5 hash of an ASCII key
 * string as the key and Base64 text for the ciphertext. The instance methods forward to the static
 * overloads with a key kept in a static field. Constructing any instance resets that field, so a
 * value set through Key before construction is overwritten. Every method catches exceptions and
 * returns "Wrong Input. " plus the message instead of throwing.
 */
using System;

public class DALTATOCryptographer
{
	/// <summary>
	/// Static, so one key is shared by all instances and by every thread using them.
	/// </summary>
	private static string _key;
    public DALTATOCryptographer()
	{
		_key = "<ENCRYPTION_KEY>";
	}

	public static string Key
	{
		set
		{
			_key = value;
		}

	}

	public string Boxing(string strToEncrypt)
	{
		try
		{
			return Boxing(strToEncrypt, _key);
		}
		catch (Exception ex)
		{
			return "Wrong Input. " + ex.Message;
		}

	}

	public string Unboxing(string strEncrypted)
	{
		try
		{
			return Unboxing(strEncrypted, _key);
		}
		catch (Exception ex)
		{
			return "Wrong Input. " + ex.Message;
		}
	}

	public static string Boxing(string strToEncrypt, string strKey)
	{ 
		try
		{
			System.Security.Cryptography.TripleDESCryptoServiceProvider objDESCrypto = new System.Security.Cryptography.TripleDESCryptoServiceProvider();
			System.Security.Cryptography.MD5CryptoServiceProvider objHashMD5 = new System.Security.Cryptography.MD5CryptoServiceProvider();

			byte[] byteHash, byteBuff;
			string strTempKey = strKey;
			// MD5 yields 16 bytes, which TripleDES accepts as a two-part key.
			byteHash = objHashMD5.ComputeHash(System.Text.Encoding.ASCII.GetBytes(strTempKey));
			objHashMD5 = null;
			objDESCrypto.Key = byteHash;
			objDESCrypto.Mode = System.Security.Cryptography.CipherMode.ECB;

			// ASCII encoding replaces non-ASCII characters with '?', so such text does not come
			// back unchanged after decryption.
			byteBuff = System.Text.Encoding.ASCII.GetBytes(strToEncrypt);
			return Convert.ToBase64String(objDESCrypto.CreateEncryptor().TransformFinalBlock(byteBuff, 0, byteBuff.Length));
		}
		catch (Exception ex)
		{
			return "Wrong Input. " + ex.Message;
		}
	}

	public static string Unboxing(string strEncrypted, string strKey)
	{
		try
		{
			System.Security.Cryptography.TripleDESCryptoServiceProvider objDESCrypto = new System.Security.Cryptography.TripleDESCryptoServiceProvider();
			System.Security.Cryptography.MD5CryptoServiceProvider objHashMD5 = new System.Security.Cryptography.MD5CryptoServiceProvider();

			byte[] byteHash, byteBuff;
			string strTempKey = strKey;
			byteHash = objHashMD5.ComputeHash(System.Text.Encoding.ASCII.GetBytes(strTempKey));
			objHashMD5 = null;
			objDESCrypto.Key = byteHash;
			objDESCrypto.Mode = System.Security.Cryptography.CipherMode.ECB;

			byteBuff = Convert.FromBase64String(strEncrypted);
			// A wrong key or altered ciphertext usually fails here as a padding error. It is then
			// returned through the catch as an ordinary string.
			string strDecrypted = System.Text.Encoding.ASCII.GetString(objDESCrypto.CreateDecryptor().TransformFinalBlock(byteBuff, 0, byteBuff.Length));
			objDESCrypto = null;

			return strDecrypted;
			
		}
	
		catch (Exception ex)
		{
			return "Wrong Input. " + ex.Message;
		}
	}

}
