using System;
using System.Linq;
using System.IO;
using System.IO.Compression;
using System.Web.Services.Protocols;

namespace TalriTia.Core.Web.Services
{
	/// <summary>
	/// Classes that are derived from SoapExtension and that use the SoapExtensionAttribute attribute
	/// are called SOAP extension attributes. You can apply a SOAP extension attribute to
	/// a Web service XML Web service method, a client proxy method, or any of the related fault,
	/// input, or output message types to intercept calls to and from the method.
	/// </summary>
	/// <remarks>
	/// Tutorial located at: http://msdn.microsoft.com/en-us/magazine/cc188965.aspx
	/// Instructions from Microsoft @: http://msdn.microsoft.com/en-us/library/7b9xbck9(v=vs.110).aspx
	/// </remarks>
	public class CompressionSoapExtension : SoapExtension
	{
		private Stream oldStream;
		private Stream newStream;

		// Save the Stream representing the SOAP request or SOAP response into
		// a local memory buffer.
		public override Stream ChainStream(Stream stream)
		{
			oldStream = stream;
			newStream = new MemoryStream();
			return newStream;
		}

		// When the SOAP extension is applied through an attribute, the
		// attribute itself is used as the initializer.
		public override object GetInitializer(
					LogicalMethodInfo methodInfo,
					SoapExtensionAttribute attribute)
		{
			return attribute;
		}

		// The SOAP extension was configured to run using a configuration file
		// instead of an attribute applied to a specific XML Web service
		// method.
		public override object GetInitializer(Type type)
		{
			// Return the extension type as the initializer.
			return typeof(CompressionSoapExtension);
		}
		// Receive the initializer returned by GetInitializer.
		public override void Initialize(object initializer)
		{
			CompressionSoapExtensionAttribute attrib = initializer as CompressionSoapExtensionAttribute;
		}

		// Compress the outgoing message after it has been serialized and
		// decompress the incoming message before it is deserialized.
		public override void ProcessMessage(SoapMessage message)
		{
			int read;
			Byte[] buffer = new Byte[2048];
			switch (message.Stage)
			{
				case SoapMessageStage.AfterSerialize:

					newStream.Seek(0, SeekOrigin.Begin);
					GZipStream gzipStream = new GZipStream(oldStream, CompressionMode.Compress);
					read = 2048;
					while (true)
					{
						read = newStream.Read(buffer, 0, buffer.Length);
						if (read <= 0)
							break;
						gzipStream.Write(buffer, 0, read);
					}
					gzipStream.Flush();
					gzipStream.Close();
					break;

				case SoapMessageStage.BeforeDeserialize:
					GZipStream gDecompress = new GZipStream(oldStream, CompressionMode.Decompress);
					read = 2048;
					while (true)
					{
						read = gDecompress.Read(buffer, 0, buffer.Length);
						if (read <= 0)
							break;
						newStream.Write(buffer, 0, read);
					}

					newStream.Flush();
					newStream.Seek(0, SeekOrigin.Begin);
					break;
			}
		}
	}


	// An extension that applies a SoapExtensionAttribute does not have to
	// extend System.Attribute, but it does have to return the extension type
	// from the ExtensionType property.
	[AttributeUsage(AttributeTargets.Method)]
	public class CompressionSoapExtensionAttribute : SoapExtensionAttribute
	{
		private int priority;
		
		public override System.Type ExtensionType
		{
			get
			{
				return typeof(CompressionSoapExtension);
			}
		}

		public override int Priority
		{
			get
			{
				return priority;
			}
			set
			{
				priority = value;
			}
		}
	}
}
