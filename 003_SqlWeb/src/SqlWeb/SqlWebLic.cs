using System;
using System.Security.Cryptography;
using System.IO;
using System.Text;
using System.Runtime.InteropServices;
using System.ComponentModel;
using System.Net;
using Microsoft.Win32;

namespace SqlWeb
{

	public class SqlWebLicenseProvider : LicenseProvider
	{
		const uint SecurityTokenDefault = 0;

		/// <summary>
		/// 	getting this from DLL so we can support xp and 2003
		/// </summary>
		/// <returns>
		/// </returns>
		/// <param name='hWnd'></param>
		/// <param name='nFolder'></param>
		/// <param name='token'></param>
		/// <param name='nFlags'></param>
		/// <param name='sPath'></param>
		/// <remarks>
		///	Use this routine to retrieve the path for a folder based on a CSIDL value.
		/// </remarks>
		[DllImport("shell32.dll", EntryPoint = "SHGetFolderPath")]
		private static extern IntPtr SHGetFolderPath(IntPtr hWnd, int nFolder, IntPtr token, uint nFlags, StringBuilder sPath);
		/// <summary>
		/// 	SPECIAL_FOLDER_APPLICATION_DATA
		/// </summary>
		private const int SPECIAL_FOLDER_APPLICATION_DATA = 35;
		/// <summary>
		/// 	Registry key holding the license values
		/// </summary>
		private const string IEDesignTimeLicense = "SOFTWARE\\SymeLia\\SqlWeb.NET";
		/// <summary>
		/// 	nagged
		/// </summary>
		static bool nagged;
		/// <summary>
		/// 	Mark that the nag has been shown
		/// </summary>
		internal static void SetNagged()
		{
			SqlWebLicenseProvider.nagged = true;
		}
		/// <summary>
		/// 	Get a license, throws an exception if not found
		/// </summary>
		/// <returns>
		///		RegLicense
		/// </returns>
		/// <param name='context'></param>
		/// <param name='type'></param>
		/// <param name='instance'></param>
		/// <param name='allowExceptions'></param>
		/// <remarks>
		///		Verify the license, if it's good, create a RegLicense instance.
		///		If the license is bad, an exception will be thrown.
		///		Before we check the license, we want to make sure a license file
		///		isn't already present, otherwise an existing key will be overridden
		///		especially if deployed to web
		/// </remarks>
		/// <exception cref='Exception'>
		/// Thrown when a Exception error condition occurs.
		/// </exception>
		public override License GetLicense(System.ComponentModel.LicenseContext context, Type type, object instance, bool allowExceptions)
		{
			RegLicense rl = null;
			string sLicKey = null;
			string sLicName = null;
			string sLicFile = null;
			sLicKey = (instance as Connection).LicenseKey;
			if(sLicKey!=null)
			{
				string[] sLic = sLicKey.Split("-".ToCharArray());
				if(sLic.Length>1)
				{
					sLicName = sLic[0];
					sLicKey = sLic[1];
				}
			}
			else
			{
				sLicName = SqlWebLicenseProvider.GetRegKey("LicName");
			}

			// create lic file name
			System.Text.StringBuilder appPath = new System.Text.StringBuilder(300);
			SqlWebLicenseProvider.SHGetFolderPath(IntPtr.Zero,SqlWebLicenseProvider.SPECIAL_FOLDER_APPLICATION_DATA,IntPtr.Zero,SqlWebLicenseProvider.SecurityTokenDefault, appPath);
			sLicFile = string.Format("{0}\\SymeLia",appPath.ToString());
			if ( !Directory.Exists(sLicFile) )
			{
				Directory.CreateDirectory(sLicFile);
			}
			sLicFile = string.Format("{0}\\sqlweb.lic",sLicFile);

			// if both..go with it for now
			if( !string.IsNullOrEmpty(sLicKey) && !string.IsNullOrEmpty(sLicName))
			{
				// design time we want to save it to file
				if(context.UsageMode == LicenseUsageMode.Designtime)
				{
					if( !File.Exists(sLicFile))
					{
						VerifyLic(sLicName,sLicKey);

						// check the license count first
						int iLicCount = GetLicenseFromWeb(sLicName);
						if(iLicCount < 0)
							throw new Exception("Exceeded license count");

						File.WriteAllBytes(sLicFile,Encoding.ASCII.GetBytes(sLicKey));
						rl = new RegLicense(sLicKey);
						return rl;
					}
				}
			}

			// if no license key yet, check file
			if( String.IsNullOrEmpty(sLicKey))
			{
				if ( File.Exists(sLicFile))
				{
					StreamReader reader = new StreamReader(sLicFile,Encoding.ASCII);
					sLicKey = reader.ReadToEnd();
					reader.Close();

					if(!String.IsNullOrEmpty(sLicName))
					{
						try
						{
 							VerifyLic(sLicName, sLicKey);
						}catch(Exception e)
						{
							File.Delete(sLicFile);
							throw(e);
						}
						// reset the name/key so license can be found during run-time
						context.SetSavedLicenseKey(typeof(Connection),String.Format("{0}-{1}",sLicName,sLicKey));
						rl = new RegLicense(sLicKey);
						return rl;
					}
				}
				throw new Exception("No SqlWeb license");
			}

			VerifyLic(sLicName,sLicKey);
			rl = new RegLicense(sLicKey);
			return rl;
		}
		/// <summary>
		/// 	Check for internet connection
		/// </summary>
		/// <returns>
		///		true if connection, false if not
		/// </returns>
		private bool InternetConnected()
		{
			bool bResult = false;
			// Try to open DNS host entry
			try
			{
				Dns.GetHostEntry("www.google.com");
				return true;
			}
			catch {}
			return bResult;
		}
		/// <summary>
		/// 	Get license count from the license server
		/// </summary>
		/// <returns>
		///		License count
		/// </returns>
		/// <param name='sLicName'></param>
		/// <exception cref='Exception'>
		/// Thrown when a Exception error condition occurs.
		/// </exception>
		private int GetLicenseFromWeb(string sLicName)
		{
			int iCount = -1;
			HttpWebResponse resp = null;

			// use this to verify license hasn't exceeded count on the server
			HttpWebRequest wr = (HttpWebRequest)WebRequest.Create("http://www.vendor-licensing.example/home/checklicense.asp");
			wr.KeepAlive = false;
			wr.Method = "POST";
			wr.ContentType = "application/x-www-form-urlencoded";
			// get this ready to post to the host
			StringBuilder postData = new StringBuilder();
			postData.Append("LicName=");
			postData.Append(sLicName);
			
			postData.Append("&ProdName=WOW.NET");
			string post = postData.ToString();
			byte[] bytes = Encoding.ASCII.GetBytes(post);
			wr.ContentLength = bytes.Length; // needed for POST, not for GET!
    
			// Write our post data out to the request stream.
			Stream rqstream = wr.GetRequestStream();
			rqstream.Write(bytes,0,bytes.Length);
			rqstream.Close();
    		
			try
			{
				resp = (HttpWebResponse)wr.GetResponse();
				Encoding enc = Encoding.GetEncoding(1252);
				StreamReader reader = new StreamReader(resp.GetResponseStream(), enc);

				string tmp = reader.ReadToEnd();
				iCount = int.Parse(tmp);
				reader.Close();
				resp.Close();
			}
			catch(System.Net.WebException ){}
			return iCount;
		}
		/// <summary>
		/// 	Get a license value from the registry
		/// </summary>
		/// <returns>
		///		License value, null if not found
		/// </returns>
		/// <param name='sLicName'></param>
		/// <exception cref='Exception'>
		/// Thrown when a Exception error condition occurs.
		/// </exception>
		internal static string GetRegKey(string sLicName)
		{
			RegistryKey rk;
			string sRet = null;
			rk = Registry.LocalMachine.OpenSubKey(IEDesignTimeLicense);
			if(rk != null)
			{
				sRet = (string)rk.GetValue(sLicName);
				rk.Close();
			}
			return sRet;
		}
		/// <summary>
		/// 	Set registry values
		/// </summary>
		/// <returns>
		///	true if successful, false if not
		/// </returns>
		/// <param name='sLicName'></param>
		/// <param name='sLicKey'></param>
		/// <exception cref='Exception'>
		/// Thrown when a Exception error condition occurs.
		/// </exception>
		internal static bool SetRegKey(string sLicName,string sLicKey)
		{
			RegistryKey rk;
			bool bRet = false;
			rk = Registry.LocalMachine.CreateSubKey(IEDesignTimeLicense);
			if(rk != null)
			{
				rk.SetValue(sLicName,sLicKey);
				rk.Close();
				bRet = true;
			}
			return bRet;
		}
		/// <summary>
		/// 	Create an encryptor
		/// </summary>
		/// <returns>Encryptor</returns>
		/// <remarks>
		/// This routine is used by encryption and decryption
		/// </remarks>
		internal static Rijndael GetEncryptor()
		{
			Rijndael enc = Rijndael.Create();
			enc.BlockSize = 128;
			enc.Key = ASCIIEncoding.ASCII.GetBytes("KEY_PLACEHOLDER_32_CHARACTERS___");
			byte[] iv = ASCIIEncoding.ASCII.GetBytes("IV_PLACEHOLDER16");
			enc.IV = iv;
			return enc;
		}
		/// <summary>
		/// 	Verify license, throws exception if bad
		/// </summary>
		/// <returns>
		/// </returns>
		/// <param name='sLicName'></param>
		/// <param name='sLicKey'></param>
		/// <remarks>
		///	This routine calls the encryptor and compares result of decrypt operation to supplied license name
		///</remarks>
		internal static void VerifyLic(string sLicName,string sLicKey)
		{
			Rijndael enc = GetEncryptor();

			// check length before we convert
			HexConverter.GetHexByteCount(sLicKey);

			int discarded;
			byte[] transbytes = HexConverter.HexToBytes(sLicKey,out discarded);
			string glob = RijndaelCipher.Decrypt(enc,transbytes);
			if(glob != sLicName)
				throw new Exception("Invalid license key");
		}
	}

	/// <summary>
	/// 	RegLicense is a sub class of License.
	/// </summary>
	/// <remarks>
	/// 	To satisfy the Framework's LicenseManager soft user restrictions
	/// </remarks>
	/// <since>May, 2004</since>
	public partial class RegLicense : License
	{
		/// <summary>
		/// 	Member variable for LicenseKey property
		/// </summary>
		string _LicKey;
		/// <summary>
		/// 	LicenseKey Property
		/// </summary>
		/// <value>
		/// </value>
		public override string LicenseKey
		{
			get
			{
				return _LicKey;
			}
		}
		/// <summary>
		/// 	Disposal
		/// </summary>
		/// <returns>
		/// </returns>
		/// <remarks>
		/// </remarks>
		public override void Dispose()
		{
			_LicKey = null;
		}
	}
}
