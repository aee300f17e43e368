/*
 * Collects a distinguished name, password and validity window, then builds a self-signed
 * certificate as PFX bytes and loads those bytes into an X509Certificate2. SaveAs generates the
 * certificate first if none exists, then writes the raw PFX bytes.
 */
using TalriTia.Core;
using System;
using System.IO;
using System.Security;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;

namespace TalriTia.Windows.Security.Cryptography {
	public class PFXCertificateBuilder {
		private SecureString _password;
		private byte[] _certData;
		private X509Certificate2 _cert;
		private DateTime? _startDate;
		private DateTime? _endDate;
		private string _distinguishedName;


		public PFXCertificateBuilder() {
		}

		public string DistinguishedName { 
			get { return _distinguishedName; } 
			set { _distinguishedName = value; }
		}

		/// <summary>
		/// Write-only. The plain string is converted to a SecureString, and that value both
		/// protects the PFX and opens it again.
		/// </summary>
		public string SetPassword { set { _password = value.ToSecureString(); } }
		public DateTime? StartDate { get { return _startDate; } set { _startDate = value; } }
		public DateTime? EndDate { get { return _endDate; } set { _endDate = value; } }


		public X509Certificate2 Certificate { get { return _cert;}}

		public void GenerateCertificate() {
			// Missing dates are written back to the fields, for example now and now plus five
			// years, so later calls reuse them.
			if (_startDate == null)
				_startDate = DateTime.Now;
			if(_endDate == null)
				_endDate = DateTime.Now.AddYears(5);

			_certData = CertificateHelper.CreateSelfSignCertificatePfx(_distinguishedName, (DateTime)_startDate, (DateTime)_endDate, _password);

			_cert = new X509Certificate2(_certData, _password);
		}

		public void SaveAs(string filepath) {
			// Once bytes exist, later property changes are not saved unless GenerateCertificate
			// runs again.
			if (_certData == null)
				GenerateCertificate();
			File.WriteAllBytes(filepath, _certData);
		}
	}
}
