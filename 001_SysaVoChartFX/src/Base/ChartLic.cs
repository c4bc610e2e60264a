/*
 * Signs and verifies license keys with RSA and resolves the license for a component type.
 * LicenseSigner creates an RSA provider, falling back through other machine key container names
 * that it records in the registry. It either signs bytes into text made of Base64 data, a CRLF and
 * a Base64 signature, or checks such a pair against a public key given as XML. LicenseResolver
 * gets key text from a provider through IValueFormatter, splits it at the first CRLF and verifies
 * it with key XML read from a static resource set, which must be assigned before any lookup. At
 * runtime a key saved by the license context is accepted without verification; otherwise an
 * unkeyed runtime lookup may be retried with the public key token of the assembly that called the
 * licensed constructor.
 */
using System;
using System.IO;
using System.Text;
using System.Diagnostics;
using System.Reflection;
using System.Globalization;
using System.ComponentModel;
using System.Security.Cryptography;
using System.Resources;
using Microsoft.Win32;

namespace SysaVo.ChartFX.Base
{
	/// <summary>
	/// Used by the licensing code to crypto-sign the license key.
	/// </summary>
	internal sealed class LicenseSigner : IDisposable
	{
		/// <summary>
		/// Prefix of fallback container names; its nine characters are what GetKeyCryptoRsa strips
		/// before parsing the attempt counter.
		/// </summary>
		const string dummyKeyName = "__##cfx__";
		internal static string RegistryKeyPath;
		/// <summary>
		/// Static and rewritten by GetKeyCryptoRsa, so a fallback name chosen once is shared by
		/// every later instance in the process.
		/// </summary>
		internal static string KeyContainerName = "SysaVo_ChartFX";

		RSACryptoServiceProvider cryptoRsa;

		/// <summary>
		/// Tries the parameterless provider first and uses the machine-store container named by
		/// KeyContainerName only if that throws; returns null when both fail. Keys are not
		/// persisted, and a failure to set that is ignored.
		/// </summary>
		static RSACryptoServiceProvider GetNewCryptoRsa()
		{
			CspParameters cspParams = new CspParameters();
			cspParams.KeyContainerName = KeyContainerName;
			cspParams.Flags = CspProviderFlags.UseMachineKeyStore;

			RSACryptoServiceProvider  rsa = null;

			try
			{
				rsa = new RSACryptoServiceProvider();
			}
			catch
			{
				try
				{
					rsa = new RSACryptoServiceProvider(cspParams);
				}
				catch
				{
					return null;
				}
			}

			try
			{
				rsa.PersistKeyInCsp = false;
			}
			catch
			{}

			return rsa;
		}

		/// <summary>
		/// Records the current container name under RegistryKeyPath in HKLM; any failure, such as a
		/// missing key or no write access, is swallowed.
		/// </summary>
		static void SaveRegistryToKey(){
			RegistryKey regkey = null;

			try
			{
				regkey = Registry.LocalMachine.OpenSubKey(RegistryKeyPath, true);
				regkey.SetValue("CryptoKeyName", KeyContainerName);
			}
			catch { }

			if (regkey != null)
				regkey.Close();
		}
		
		static RSACryptoServiceProvider GetKeyCryptoRsa()
		{
			RSACryptoServiceProvider rsa = GetNewCryptoRsa();

			if (rsa != null)
				return rsa;

			if (RegistryKeyPath == null)
				return null;

			// the key container may be unusable, so try another container name
			int iAttempts = 0;

			// A counter is read from a previous fallback name: "__##cfx__4" gives 5, a maximal
			// counter wraps to 1, and an unparsable suffix leaves 0. A name without the prefix,
			// such as the default, also starts at 0.
			if(KeyContainerName.StartsWith(dummyKeyName))
			{
			try
			{
				iAttempts = Int32.Parse(KeyContainerName.Substring(9));
				if (iAttempts == Int32.MaxValue) 
					iAttempts = 1;
				else 
					iAttempts++;
			}
			catch
			{}
			}

			KeyContainerName = String.Format("{0}{1}", dummyKeyName, iAttempts);
		
			rsa = GetNewCryptoRsa();
			if (rsa != null)
			{		
				SaveRegistryToKey();
				return rsa;
			}


			// still not..., let's do some randomizing
			if (iAttempts == 0)
			{
				Random rnd = new Random();
				KeyContainerName = String.Format("{0}{1}", dummyKeyName, rnd.Next());
				rsa = GetNewCryptoRsa();

				if (rsa != null)
				{
					SaveRegistryToKey();
					return rsa;
				}
			}

			return null;
		}

		private static string LoadKey(string keyFilename)
		{
			StreamReader reader = File.OpenText(keyFilename);
			string allContents = reader.ReadToEnd();
			reader.Close();
			return allContents;
		}

		/// <summary>
		/// Any failure, including having no provider to load the key into, yields null instead of
		/// an exception.
		/// </summary>
		static RSACryptoServiceProvider GetCryptoFromKey(string xmlKey)
		{
			RSACryptoServiceProvider rsa =  GetKeyCryptoRsa();
			try
			{
				rsa.FromXmlString(xmlKey);
				return rsa;
			}
			catch
			{
				return null;
			}
		}

		static RSACryptoServiceProvider GetCryptoFromKeyFile(string xmlKeyFile)
		{
			string keyXml = LoadKey(xmlKeyFile);
			return GetCryptoFromKey(keyXml);
		}

		/// <summary>
		/// Writes the public-only XML to the first path and the XML including private parameters to
		/// the second.
		/// </summary>
		private static void WritePublicPrivate(RSACryptoServiceProvider rsaCrypto, 
			string publicFilePath, 
			string publicPrivatePath)
		{
			StreamWriter w = File.CreateText(publicFilePath);
			w.Write(rsaCrypto.ToXmlString(false));
			w.Close();
			
			w = File.CreateText(publicPrivatePath);
			w.Write(rsaCrypto.ToXmlString(true));
			w.Close();
		}

		public void Dispose()
		{
			if(cryptoRsa != null)
				cryptoRsa.Clear();
		}

		public LicenseSigner()
		{
			// creating
			cryptoRsa = GetKeyCryptoRsa();
		}

		public LicenseSigner(string sFull)
		{
			// verifying
			cryptoRsa = GetCryptoFromKeyFile(sFull);
		}

		public LicenseSigner(string sXML, int nUnused)
		{
			cryptoRsa = GetCryptoFromKey(sXML);
		}

		public void ExportKeys(string publicFilePath, string publicPrivatePath)
		{
			WritePublicPrivate(cryptoRsa, publicFilePath, publicPrivatePath);
		}

		/// <summary>
		/// Signs a SHA-1 digest of the bytes. With bIncludeOriginal the result is the Base64 input,
		/// a CRLF, then the Base64 signature, which is the layout ValidateLicenseKey splits apart.
		/// </summary>
		public string SignToBase64(byte[] inputBytes, bool bIncludeOriginal)
		{
			SHA1CryptoServiceProvider sha = new SHA1CryptoServiceProvider();

			byte[] signedBytes = cryptoRsa.SignData(inputBytes, sha);
			System.IO.StringWriter writer = new System.IO.StringWriter(CultureInfo.CurrentCulture);

			string encryptedString = Convert.ToBase64String(signedBytes);
			if(bIncludeOriginal)
			{
				string origString = Convert.ToBase64String(inputBytes);
				writer.Write(origString);
				writer.Write("\r\n");
			}

			writer.Write(encryptedString);
			
			writer.Close();
			sha.Clear();

			return writer.ToString();
		}

		public string SignStream(System.IO.Stream inStream, bool bIncludeOriginal)
		{
			// The whole stream is read from position 0, whatever its current position, and its
			// length is cast to int.
			int len = (int)inStream.Length;
			byte [] inputBytes = new byte[len];

			inStream.Position = 0;
			inStream.Read(inputBytes, 0, len);
			return SignToBase64(inputBytes, bIncludeOriginal) ;
		}

		/// <summary>
		/// Returns 0 when the signature matches; 1 on malformed Base64, hash creation failure, no
		/// provider or an exception while checking; and 2 on a plain mismatch. dwFlags is written
		/// only on failure.
		/// </summary>
		public int VerifySignature(string inputString, string keyString, ref Capabilities dwFlags)
		{
			byte[] origBytes;
			byte[] signedBytes;
			try
			{
				origBytes = Convert.FromBase64String(inputString);
				signedBytes = Convert.FromBase64String(keyString); // the signed key
			}
			catch
			{
				dwFlags = Capabilities.LicenseInvalidKeyFormat;
				return 1;
			}

			SHA1CryptoServiceProvider  sha;
			try
			{
				sha = new SHA1CryptoServiceProvider();
			}
			catch
			{
				dwFlags = Capabilities.LicenseHashCreationFailure;
				return 1;
			}

			int ret=0;

			if (cryptoRsa == null)
			{
				// error
				dwFlags = Capabilities.LicenseNoCrypto;
				ret = 1;
			}
			else
			{
				try
				{	
					// the signed hash must match a hash of the original bytes
					byte[] hash = sha.ComputeHash(origBytes);
					// The string argument identifies the hash algorithm to VerifyHash and must
					// match the hash computed just above.
					bool res = cryptoRsa.VerifyHash(hash, "1.3.14.3.2.26", signedBytes);
					
					if (res)
					{					
						ret = 0;
					}
					else
					{						
						dwFlags = Capabilities.LicenseVerifyFailure;
						ret = 2;
					}
				}
				catch 
				{
					ret = 1;
					dwFlags = Capabilities.LicenseKeyCheckFailure;
				}
			}

			sha.Clear();
			return ret;
		}
	}

	/// <summary>Helper structure for the licensed component.</summary>
	internal struct LicenseResolver
	{
		private static System.Resources.ResourceSet _rs;

		/// <summary>
		/// Design time always verifies and saves a good key into the context; runtime trusts a
		/// saved key and verifies only when none is saved. When no valid key is found, returns null
		/// or throws, depending on bThrowException.
		/// </summary>
		public static LicenseInfo GetLicense(	LicenseContext inContext,
													Type objType,
													object objInstance,
													bool bThrowException,
													LicenseProvider inProvider)
		{			
			bool	bVerify = true;
			bool	bCheckCaller = false;
			LicenseUsageMode dwUsageMode = LicenseUsageMode.Runtime;

			if(inContext != null)
				dwUsageMode = inContext.UsageMode;

			bVerify = (dwUsageMode == LicenseUsageMode.Designtime);
			string license = null;
			if(!bVerify)
			{
				if(inContext != null)
					license = inContext.GetSavedLicenseKey(objType, null);

				if(license == null)
				{
					// Caller matching is only attempted in Runtime mode, never at design time.
					bCheckCaller = (dwUsageMode == LicenseUsageMode.Runtime);
					bVerify = true;
				}
			}
			else
				license = null;
	
			if(bVerify)
			{
				Capabilities dwFlags = 0;
				string signedData;
				string licenseKey = ResolveLicenseKey(objType, inProvider as IValueFormatter, out signedData, ref dwFlags, null);
				string callerToken = null;

				if(licenseKey == null)
				{
					if(bCheckCaller)
					{
						// Finds the first frame whose method is a constructor of objType and takes
						// the frame above it as the creator. That assembly's public key token, as
						// lowercase hex (bytes 0x1A,0x2B give "1a2b"), is passed to a second
						// resolve attempt.
						StackTrace st = new StackTrace();

						for (int i=0;i<st.FrameCount;i++)
						{
							StackFrame sf = st.GetFrame(i);
							MethodBase m = sf.GetMethod();

							if (m.DeclaringType.Equals(objType) && m.IsConstructor)
							{
								sf = st.GetFrame(i+1);
								Assembly a = sf.GetMethod().DeclaringType.Assembly;

								AssemblyName an = a.GetName();

								byte[] publicKeyToken = an.GetPublicKeyToken();
								if(publicKeyToken == null)
									break;

								StringBuilder sb = new StringBuilder(publicKeyToken.Length);
								for(int j=0; j<publicKeyToken.Length; j++)
									sb.Append(publicKeyToken[j].ToString("x2", CultureInfo.InvariantCulture));
								callerToken = sb.ToString();

								licenseKey = ResolveLicenseKey(objType, inProvider as IValueFormatter, out signedData, ref dwFlags, callerToken);
								break;
							}
						}
					}
				}

				if (licenseKey != null)
				{
					LicenseInfo li = new LicenseInfo(objType, licenseKey, bVerify, Capabilities.None);
					// A key found through the caller token must name that exact caller in its
					// extra info; it is then flagged as alternate and its text cleared.
					if(callerToken != null)
					{
						if(li.ExtraInfo!=null && li.ExtraInfo.IndexOf("caller=" + callerToken) != -1)
						{
							li.StateFlags |= Capabilities.AlternateLicense;
							li.LicenseText = null;
						}
						else
							return null;
					}
					else
					{
						// Keys restricted to a caller are refused when no caller token was used.
						if(li.ExtraInfo!=null && li.ExtraInfo.IndexOf("caller=") != -1)
							return null;

						// Saving at design time is what lets a later runtime call find the key
						// through GetSavedLicenseKey and skip verification.
						if (inContext != null && (dwUsageMode == LicenseUsageMode.Designtime))
							inContext.SetSavedLicenseKey(objType, licenseKey);
					}

					return li;
				}
				else
				{
					if (bThrowException)
					{
						string errorType = (dwUsageMode == LicenseUsageMode.Designtime) ? 
															"Design Time" : "Run Time";


						throw new LicenseException(objType, objInstance, 
							"Couldn't get " + errorType + " license for '" +
							objType.FullName + "'");
					}
					else 
						return null;
				}
			}
			else
			{
				return new LicenseInfo(objType, license, bVerify, Capabilities.None);
			}
		}

		public static System.Resources.ResourceSet ResourceSet { set { _rs = value; } }
		/// <summary>
		/// Requires ResourceSet to have been assigned first.
		/// </summary>
		public static object GetResource(string key)
		{
			return _rs.GetObject(key);
		}

		public static string GetResourceString(Type objCreate, string withName)
		{
			string KEYNAME;
			// Keys are qualified by the type's full name: type A.B with name License.xml looks up
			// "A.B.License.xml"; a null type uses the name alone.
			if(objCreate!=null)
				KEYNAME = objCreate.FullName + "." + withName;
			else
				KEYNAME = withName;

			return (string)LicenseResolver.GetResource(KEYNAME);
		}


		// 0 if ok, 1 on error, 2 if the signature does not match the key.
		private static int CheckKeyFile(string keyFilename, Type objCreate, string signedData, 
			string keyData, ref Capabilities dwFlags)
		{
			// The resource value is the RSA key XML used for verification, not a file path.
			string KEYNAME = LicenseResolver.GetResourceString(objCreate, keyFilename);
			LicenseSigner pSig = new LicenseSigner(KEYNAME, 0);
			int res = pSig.VerifySignature(signedData, keyData, ref dwFlags);
			pSig.Dispose();
			return res;
		}

		internal static string ValidateLicenseKey(Type objCreate, string licenseKey, out string signedData, out bool bAlternate, ref Capabilities dwFlags)
		{
			bAlternate = false;
			// Splits at the first CRLF: the part before is the Base64 signed data, the part after
			// is the Base64 signature.
			int nSep = licenseKey.IndexOf("\r\n");
			if(nSep == -1)
			{
				dwFlags = Capabilities.LicenseMissingSignature;
				signedData = null;
				return null;
			}

			signedData = licenseKey.Substring(0, nSep);
			string keyData = licenseKey.Substring(nSep + 2);
			int res = CheckKeyFile("License.xml", objCreate, signedData, keyData, ref dwFlags);
			// Only a plain mismatch, not an error, falls back to the alternate key stored under an
			// unqualified resource name, with flags reset first.
			if(res == 2)
			{
				dwFlags = 0;
				bAlternate = true;
				res = CheckKeyFile("SysaVo.AlternateLicense.xml", null, signedData, keyData, ref dwFlags);
			}

			if(res != 0)
				return null;

			return licenseKey;
		}

		internal static string ResolveLicenseKey(Type objCreate, IValueFormatter licProvider, out string signedData, ref Capabilities dwReturn, string callerToken)
		{
			bool bAlternate;
			// The provider supplies the raw key text, optionally for a specific caller token; null
			// means no key at all.
			string licenseKey = licProvider.FormatValue(objCreate, callerToken, ref dwReturn);
			if(licenseKey == null)
			{
				signedData = null;
				return null;
			}

			return ValidateLicenseKey(objCreate, licenseKey, out signedData, out bAlternate, ref dwReturn);
		}
	}
}
