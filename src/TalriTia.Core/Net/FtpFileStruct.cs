using System;

namespace TalriTia.Core.Net
{
    /// <summary>
    /// One entry of an FTP directory listing, as FtpClient parses it.
    /// </summary>
    public struct FtpFileStruct
    {
        /// <summary>UNIX permission string (first 9 characters); empty for Windows listings.</summary>
        public string Flags { get; set; }
        public string Owner { get; set; }
        public string Group { get; set; }
        public bool IsDirectory { get; set; }
        public DateTime CreateTime { get; set; }
        public string Name { get; set; }
    }

    /// <summary>
    /// Layout of an FTP LIST response.
    /// </summary>
    public enum FileListStyle
    {
        UnixStyle,
        WindowsStyle,
        Unknown
    }
}
