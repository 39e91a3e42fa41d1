using System;
using System.Security.Cryptography;
using System.IO;
using System.Text;

class RijndaelCipher
{
	// Encrypt

	public static byte[] Encrypt(Rijndael rijndaelAlg, string sData)
	{
		byte[] encrypted = null;

		// Create an encryptor to perform the stream transform.
		ASCIIEncoding encoding = new ASCIIEncoding();

		MemoryStream msEncrypt = new MemoryStream(sData.Length+16);

		ICryptoTransform encryptor = rijndaelAlg.CreateEncryptor(rijndaelAlg.Key, rijndaelAlg.IV);
		// Create the streams used for encryption.
		
		CryptoStream csEncrypt = new CryptoStream( msEncrypt, encryptor, CryptoStreamMode.Write);
        
		try
		{
			encrypted = encoding.GetBytes(sData);
			
			// Write all data to the stream.
			csEncrypt.Write(encrypted,0,encrypted.Length);
			csEncrypt.FlushFinalBlock();
			encrypted = msEncrypt.ToArray();
		}catch(System.Exception)
		{
		}
		finally
		{
			csEncrypt.Close();
			msEncrypt.Close();
		}

		// Return the encrypted bytes from the memory stream.
		return encrypted;
    }

	// Decrypt

	public static string Decrypt(Rijndael rijndaelAlg, byte[] vData)
	{
		string decrypted = null;
		ASCIIEncoding encoding = new ASCIIEncoding();
		// Create a decrytor to perform the stream transform.
		MemoryStream msDecrypt = new MemoryStream(vData);
		ICryptoTransform decryptor = rijndaelAlg.CreateDecryptor(rijndaelAlg.Key, rijndaelAlg.IV);

		// Create the streams used for decryption.                
		CryptoStream csDecrypt = new CryptoStream(msDecrypt, decryptor, CryptoStreamMode.Read);
                
		try
		{
			byte[] decryptArray = new byte[vData.Length];
			// Read all data from the stream.
			int bytesRead = csDecrypt.Read(decryptArray,0,decryptArray.Length);
			decrypted = encoding.GetString(decryptArray,0,bytesRead);
		}catch(System.Exception)
		{
		}
		finally
		{
			csDecrypt.Close();
			msDecrypt.Close();
		}

		// Return the decrypted string.
		return decrypted;
	}
};
