using System;
using System.Linq;
using System.Net.Sockets;
using System.Net.Security;
using System.IO;
using System.Security.Cryptography.X509Certificates;
using System.Runtime.InteropServices;

namespace TalriTia.Core.Web
{
	/// <summary>
	/// Utility class that is used to retrieve the SSL certificates a particular website or host is using.
	/// </summary>
	public class SslCertUtil
	{
		#region P/Invoke DLL calls

		/// <summary>
		/// The CertEnumCertificatesInStore function retrieves the first or next certificate context in a certificate store. Any certificate returned by this function must be freed using the CertFreeCertificateContext function.
		/// </summary>
		/// <remarks>
		/// http://msdn.microsoft.com/en-us/library/windows/desktop/aa376050(v=vs.85).aspx
		/// </remarks>
		/// <param name="storeProvider">A handle to the certificate store to be searched.</param>
		/// <param name="prevCertContext">A pointer to a CERT_CONTEXT. This must be the address of a certificate context previously returned by CertCreateCertificateContext, CertDuplicateCertificateContext, CertEnumCertificatesInStore, CertFindCertificateInStore, CertGetSubjectCertificateFromStore, or CertGetIssuerCertificateFromStore. Otherwise, this parameter must be NULL to retrieve the first certificate in the store.</param>
		/// <returns>If the function succeeds, the function returns a pointer to a read-only CERT_CONTEXT structure that contains the encoded and decoded representations of the retrieved certificate. If there are no more certificates in the store or an error occurs, this function returns NULL.</returns>
		[DllImport("Crypt32.dll", SetLastError = true, CharSet = CharSet.Auto)]
		public static extern IntPtr CertEnumCertificatesInStore(IntPtr storeProvider, IntPtr prevCertContext);

		#endregion

		#region Delegates

		/// <summary>
		/// Delegate definition for the CertificateRetrieved event.
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="cert"></param>
		/// <param name="type"></param>
		public delegate void CertificateRetrievedHandler(object sender, X509Certificate cert, CertificateType type);

		/// <summary>
		/// Event to indicate that a certificate from the server has been retrieved.
		/// </summary>
		public event CertificateRetrievedHandler CertificateRetrieved;

		/// <summary>
		/// Event to indicate that all certificates have been retrieved.
		/// </summary>
		public event EventHandler AllCertificatesDownloaded;

		#endregion

		private string _servername;
		private int _port;
		private string _saveToDirectory;

		#region Properties

		/// <summary>
		/// Gets and sets the servername that the certificate data
		/// will be retrieved from.
		/// </summary>
		public string ServerName
		{
			get
			{
				return _servername;
			}
			set
			{
				_servername = value;
			}
		}

		/// <summary>
		/// Gets and sets the port that the certificate data will be
		/// retrieved from.
		/// </summary>
		public int Port
		{
			get
			{
				return _port;
			}
			set
			{
				_port = value;
			}
		}

		/// <summary>
		/// Gets the "Issued To" name for the Root certificate.
		/// </summary>
		public string RootCertIssuedTo { get; private set; }

		#endregion

		public SslCertUtil(string servername, int port)
		{
			_servername = servername;
			_port = port;
		}

		/// <summary>
		/// Retrieves the certificates the server is using and saves them to the path
		/// specified in "saveToDirectory".
		/// </summary>
		/// <param name="saveToDirectory">Directory to save the certificates to.</param>
		public void GetCertificates(string saveToDirectory)
		{
			_saveToDirectory = saveToDirectory;

			TcpClient client = new TcpClient(_servername, _port);

			RemoteCertificateValidationCallback callBack = new RemoteCertificateValidationCallback(CertValidator);

			using (SslStream stream = new SslStream(client.GetStream(), false, callBack))
			{
				stream.AuthenticateAsClient(_servername);
				stream.Close();
			}
		}

		private bool CertValidator(object sender, X509Certificate certificate, X509Chain chain, SslPolicyErrors sslPolicyErrors)
		{
			int iCertIndex = 0; // leaf cert starts with an index of 1
			int iChainCount = chain.ChainElements.Count;
			
			// create directory where the certificates will be saved
			if (!Directory.Exists(_saveToDirectory))
			{
				Directory.CreateDirectory(_saveToDirectory);
			}

			string savelocation;
			WapCertXmlWriter xw = new WapCertXmlWriter(Path.Combine(_saveToDirectory, "_setup.xml"));

			Console.WriteLine("Chain contained {0} certificates", iChainCount);

			if (iChainCount > 0 && !Directory.Exists(_saveToDirectory))
			{
				Directory.CreateDirectory(_saveToDirectory);
			}

			System.Security.Cryptography.X509Certificates.X509ChainElementEnumerator Enumerator = chain.ChainElements.GetEnumerator();
			while (Enumerator.MoveNext())
			{
				X509ChainElement cert = Enumerator.Current;

				iCertIndex++;

				X509Certificate2 subj = cert.Certificate;

				int iLevelsUp = iChainCount - iCertIndex;

				Console.WriteLine("Cert {0}. Issued to: {1}", iLevelsUp, GetFriendlyName(subj.Subject));

				if (iLevelsUp == 0)
				{
					OnCertificateRetrieved(subj, CertificateType.Root);

					RootCertIssuedTo = subj.GetNameInfo(X509NameType.SimpleName, false);

					savelocation = Path.Combine(_saveToDirectory, Path.Combine(_servername, "root.cer"));

					xw.WriteCertificate(CertificateType.Root, subj);
				}
				else if (iCertIndex == 1)
				{
					OnCertificateRetrieved(subj, CertificateType.Leaf);

					savelocation = Path.Combine(_saveToDirectory, Path.Combine(_servername, "leaf.cer"));

					xw.WriteCertificate(CertificateType.Leaf, subj);
				}
				else
				{
					OnCertificateRetrieved(subj, CertificateType.Intermediate);

					savelocation = Path.Combine(_saveToDirectory, Path.Combine(_servername, "intermediate" + iLevelsUp.ToString() + ".cer"));

					xw.WriteCertificate(CertificateType.Intermediate, subj);
				}

				if (!Directory.Exists(Path.GetDirectoryName(savelocation)))
				{
					Directory.CreateDirectory(Path.GetDirectoryName(savelocation));
				}

				using (FileStream fs = new FileStream(savelocation, FileMode.Create))
				{
					byte[] buff = subj.GetRawCertData();
					fs.Write(buff, 0, buff.Length);
					fs.Flush();
					fs.Close();
				}
			}

			xw.Close();

			Console.WriteLine();
			Console.WriteLine("Certificates information collected.");

			OnAllCertificatesDownloaded();

			return true;
		}

		private static void ExamineServerCertificates(X509Certificate cert, X509Chain chain)
		{
			int iNeedCerts = chain.ChainElements.Count - 1;
			int iHaveCerts = CountAttachedCerts(cert.Handle);

			if (iHaveCerts < chain.ChainElements.Count - 1)
			{
				Console.WriteLine("Needed {0} certs from the server but got {1}", iNeedCerts, iHaveCerts);
				Console.WriteLine("You must install the intermediate certs onto the device.");
			}
			else
			{
				Console.WriteLine("All intermediate certs were present from the server.");
				Console.WriteLine("Intermediate certs are not needed on the device.");
			}

			Console.WriteLine();
		}

		public static int CountAttachedCerts(IntPtr handle)
		{
			int count = 0;
			IntPtr pCertContext = IntPtr.Zero;
			CERT_CONTEXT certContext = (CERT_CONTEXT)Marshal.PtrToStructure(handle, typeof(CERT_CONTEXT));
			IntPtr storePtr = certContext.hCertStore;
			while (true)
			{
				pCertContext = CertEnumCertificatesInStore(storePtr, pCertContext);
				if (pCertContext != IntPtr.Zero)
				{
					count++;
				}
				else
				{
					break;
				}
			}

			return count;
		}

		/// <summary>
		/// Retrieve the friendly name of the certificate subject line.
		/// </summary>
		/// <param name="input"></param>
		/// <remarks>
		/// Subject line:
		///		CN=myserver, OU=Unit, O=Company, L=City, S=State, C=US
		/// Returns:
		///		myserver
		/// </remarks>
		/// <returns></returns>
		public static string GetFriendlyName(string input)
		{
			const string CN = "CN=";

			foreach (string split in input.Split(new string[] { ", " }, StringSplitOptions.None))
			{
				if (split.StartsWith(CN, System.StringComparison.InvariantCultureIgnoreCase))
				{
					return split.Substring(CN.Length);
				}
			}

			return input;
		}

		#region Event raise methods

		/// <summary>
		/// Invokes the CertificateRetrieved event.
		/// </summary>
		/// <param name="cert"></param>
		/// <param name="type"></param>
		protected void OnCertificateRetrieved(X509Certificate cert, CertificateType type)
		{
			if (CertificateRetrieved != null)
			{
				CertificateRetrieved(this, cert, type);
			}
		}

		protected void OnAllCertificatesDownloaded()
		{
			if (AllCertificatesDownloaded != null)
			{
				AllCertificatesDownloaded(this, EventArgs.Empty);
			}
		}

		#endregion
	}
}
