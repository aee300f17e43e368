using System;

namespace Elvetix.Desktop.WebClient.Legacy.Requests.Shared
{
	public class FileLinkDto
	{
		public string FileName { get; set; }
		public string FileGuid { get; set; }
		public string Link { get; set; }

		public string ElvetixFileType { get; set; }

		/// <summary>
		/// The comparison ignores case, and a null ElvetixFileType gives false.
		/// </summary>
		public bool IsSignature
		{
			get
			{
				return string.Equals(ElvetixFileType, "signature", StringComparison.OrdinalIgnoreCase);
			}
		}
	}
}
