using System;
using System.Collections.Generic;
using System.IO;
using System.Globalization;
using System.Net;
using System.Text.RegularExpressions;

using TalriTia.Core.IO;

namespace TalriTia.Core.Net
{
    /// <summary>
    /// Implementing an FTP client with smart listing reader.
    /// </summary>
    public class FtpClient
    {
        // Instance members
        private string _host;
        /// <summary>
        /// Every operation builds its own FtpWebRequest from these settings. Nothing connects until
        /// a request runs.
        /// </summary>
        private string _userName;
        private string _password;
        private bool _bKeepAlive;
        private bool _bUsePassive;

        /// <summary>
        /// Constructor for FTP client.
        /// </summary>
        /// <param name="host"></param>
        /// <param name="userName"></param>
        /// <param name="password"></param>
        public FtpClient( string host, string userName, string password )
        {
            _host = host.TrimEnd( new char[] { '/' } );
            _userName = userName;
            _password = password;
            _bUsePassive = false;
            _bKeepAlive = false;
        }

        /// <summary>
        /// Username used for login
        /// </summary>
        public string UserName
        {
            get { return _userName; }
        }

        /// <summary>
        /// Password used for login
        /// </summary>
        public string Password
        {
            get { return _password; }
        }

        /// <summary>
        /// Gets or sets whether to stay connected to the FTP host.
        /// </summary>
        public bool KeepAlive
        {
            get { return _bKeepAlive; }
            set { _bKeepAlive = value; }
        }

        /// <summary>
        /// Gets or sets whether to use passive or active connectivity.
        /// </summary>
        public bool UsePassive
        {
            get { return _bUsePassive; }
            set { _bUsePassive = value; }
        }

        /// <summary>
        /// Creates an FTP web request for the supplied url. Pass the root folder
        /// as new empty string.
        /// </summary>
        /// <param name="ftpDirectory"></param>
        /// <param name="ftpRequestMethod"></param>
        /// <returns></returns>
        private FtpWebRequest CreateFtpRequest( string ftpDirectory, string ftpRequestMethod )
        {
            FtpWebRequest ftp = (FtpWebRequest)WebRequest.Create( _host + "/" + ftpDirectory );
            ftp.Method = ftpRequestMethod;
            ftp.Credentials = new NetworkCredential( UserName, Password );
            ftp.UsePassive = UsePassive;
            // Binary mode transfers file bytes unchanged.
            ftp.UseBinary = true;
            // With KeepAlive false, the control connection is closed after each request.
            ftp.KeepAlive = KeepAlive;

            return ftp;
        }

        /// <summary>
        /// Uploads a file to an FTP server
        /// </summary>
        /// <param name="file">File name with full path to send</param>
        /// <param name="folderToUploadTo">Folder to upload to. Pass empty string for the root folder.</param>
        public void UploadFile( string file, string folderToUploadTo )
        {
            FtpWebRequest ftp = null;

            try
            {
                // The target is the folder plus the local file's name. For example, "in/" and
                // "C:\a\b.txt" give "in/b.txt".
                ftp = CreateFtpRequest( folderToUploadTo.TrimEnd( '/' ) + "/" + Path.GetFileName( file ), WebRequestMethods.Ftp.UploadFile );

                // Read file into stream
                FileStream inStream = File.OpenRead( file );

                Stream outStream = ftp.GetRequestStream( );
                // Closing outStream is what completes the upload on the server.
                StreamHelper.WriteToStream( inStream, outStream, 10000 );

                inStream.Close( );
                outStream.Close( );
            }
            catch ( Exception )
            {
                // Errors such as WebException reach the caller unchanged.
                throw;
            }
        }

        /// <summary>
        /// Downloads a file via ftp.
        /// </summary>
        /// <param name="fileToDownload">Filename with path relative to the host root path.</param>
        /// <param name="destinationFilepath">File name with full path to save in the local filesystem.
        /// This folder must already exist on the local filesystem.</param>
        public void DownloadFile( string fileToDownload, string destinationFilepath )
        {
            try
            {
                FtpWebRequest ftp = CreateFtpRequest( fileToDownload, WebRequestMethods.Ftp.DownloadFile );

                // Save file from FTP to local file system
                FileStream outStream = File.Create( destinationFilepath );

                // Download file
                WebResponse response = ftp.GetResponse( );
                Stream inStream = response.GetResponseStream( );
                StreamHelper.WriteToStream( inStream, outStream, 10000 );

                outStream.Close( );
                inStream.Close( );
            }
            catch ( Exception )
            {
                throw;
            }
        }

        /// <summary>
        /// Gets an ftp directory listing.
        /// </summary>
        /// <param name="ftpFolder"></param>
        /// <returns></returns>
        public FtpFileStruct[] GetDirectoryListing( string ftpFolder )
        {
            try
            {
                FtpWebRequest reqFTP = CreateFtpRequest( ftpFolder, WebRequestMethods.Ftp.ListDirectoryDetails );

                // Grab the response, a name of each item in the directory, "." for current dir, and ".." for parent.
                var result = reqFTP.GetResponse( ) as FtpWebResponse;

                // The whole listing is read into one string using the reader's default UTF-8
                // encoding.
                string datastring = new StreamReader( result.GetResponseStream( ) ).ReadToEnd( );
                result.Close( );

                return GetList( datastring );
            }
            catch ( Exception )
            {
                throw;
            }
        }

        /// <summary>
        /// Gets a list from string.
        /// </summary>
        /// <param name="datastring"></param>
        /// <returns></returns>
        private FtpFileStruct[] GetList( string datastring )
        {
            var myListArray = new List<FtpFileStruct>( );

            // With CRLF listings each line keeps a trailing '\r'. Both parsers Trim the record
            // first, which removes it.
            string[] dataRecords = datastring.Split( '\n' );

            // The style is guessed once from the first recognizable line and applied to every
            // line but a Unix summary line such as "total 12". Unknown yields an empty array.
            FileListStyle thisRecordStyle = GuessFileListStyle( dataRecords );

            foreach ( string s in dataRecords )
            {
                if ( thisRecordStyle == FileListStyle.Unknown )
                    continue;

                // Blank lines, such as the one after the final newline, are skipped.
                if ( s == "" )
                    continue;

                if ( thisRecordStyle == FileListStyle.UnixStyle && s.StartsWith( "total " ) )
                    continue;

                FtpFileStruct oneFtpFileStruct;
                oneFtpFileStruct = new FtpFileStruct { Name = ".." };

                switch ( thisRecordStyle )
                {
                    case FileListStyle.UnixStyle:
                        oneFtpFileStruct = ParseFileStructFromUnixStyleRecord( s );
                        break;
                    case FileListStyle.WindowsStyle:
                        oneFtpFileStruct = ParseFileStructFromWindowsStyleRecord( s );
                        break;
                }
                // The current and parent directory entries are left out of the result.
                if ( oneFtpFileStruct.Name == "." || oneFtpFileStruct.Name == ".." )
                    continue;

                myListArray.Add( oneFtpFileStruct );
            }
            return myListArray.ToArray( );
        }

        /// <summary>
        /// Parses FTP-file from a string.
        /// </summary>
        /// <param name="Record"></param>
        /// <returns></returns>
        private static FtpFileStruct ParseFileStructFromWindowsStyleRecord( string Record )
        {
            FtpFileStruct f;
            f = new FtpFileStruct( );
            string processstr = Record.Trim( );
            // This expects a line like "12-31-20  11:05AM  <DIR>  docs": an 8-character date, then
            // a 7-character time.
            string dateStr = processstr.Substring( 0, 8 );
            processstr = processstr.Substring( 8, processstr.Length - 8 ).Trim( );
            string timeStr = processstr.Substring( 0, 7 );
            processstr = processstr.Substring( 7, processstr.Length - 7 ).Trim( );
            // DateTime.Parse uses the invariant culture, so the month comes before the day.
            f.CreateTime = DateTime.Parse( dateStr + " " + timeStr, CultureInfo.InvariantCulture );
            if ( processstr.Substring( 0, 5 ) == "<DIR>" )
            {
                f.IsDirectory = true;
                processstr = processstr.Substring( 5, processstr.Length - 5 ).Trim( );
            }
            else
            {
                // For files, the remainder is size then name, so element 1 is taken. For example,
                // "1024 a.txt" gives "a.txt".
                string[] strremaining = processstr.Split( new[] { ' ' }, 2, StringSplitOptions.RemoveEmptyEntries );

                processstr = strremaining[ 1 ].Trim( );
                f.IsDirectory = false;
            }
            f.Name = processstr;

            return f;
        }

        /// <summary>
        /// Helper method guessing the FileListStyle from a give list of records.
        /// </summary>
        /// <param name="recordList"></param>
        /// <returns></returns>
        public static FileListStyle GuessFileListStyle( string[] recordList )
        {
            foreach ( string s in recordList )
            {
                // The Unix test needs a permission string such as "drwxr-xr-x" in the first 10
                // characters. The Windows test needs a date such as "12-31-20". In both cases the
                // line must be strictly longer than the checked prefix.
                if ( s.Length > 10 && Regex.IsMatch( s.Substring( 0, 10 ), "(-|d)(-|r)(-|w)(-|x)(-|r)(-|w)(-|x)(-|r)(-|w)(-|x)" ) )
                {
                    return FileListStyle.UnixStyle;
                }
                if ( s.Length > 8 && Regex.IsMatch( s.Substring( 0, 8 ), "[0-9][0-9]-[0-9][0-9]-[0-9][0-9]" ) )
                {
                    return FileListStyle.WindowsStyle;
                }
            }
            return FileListStyle.Unknown;
        }

        /// <summary>
        /// Gets a Ftp data structure from file.
        /// </summary>
        /// <param name="Record"></param>
        /// <returns></returns>
        private static FtpFileStruct ParseFileStructFromUnixStyleRecord( string Record )
        {
            FtpFileStruct f;
            f = new FtpFileStruct( );
            string processstr = Record.Trim( );
            // Flags holds characters 0 to 8. Character 0 is 'd' for a directory.
            f.Flags = processstr.Substring( 0, 9 );
            f.IsDirectory = ( f.Flags[ 0 ] == 'd' );
            // Example: "drwxr-xr-x 2 owner group 4096 Jan 10 12:00 docs" becomes "2 owner group
            // 4096 Jan 10 12:00 docs". The cuts below then drop "2", take owner and group, and
            // drop "4096".
            processstr = ( processstr.Substring( 11 ) ).Trim( );
            _cutSubstringFromStringWithTrim( ref processstr, ' ', 0 );   //skip one part
            f.Owner = _cutSubstringFromStringWithTrim( ref processstr, ' ', 0 );
            f.Group = _cutSubstringFromStringWithTrim( ref processstr, ' ', 0 );
            _cutSubstringFromStringWithTrim( ref processstr, ' ', 0 );   //skip one part
            // Searching from index 8 skips the spaces inside the date, so "Jan 10 12:00 docs"
            // yields "Jan 10 12:00", leaving "docs" as the name.
            f.CreateTime = DateTime.Parse( _cutSubstringFromStringWithTrim( ref processstr, ' ', 8 ), CultureInfo.InvariantCulture );
            f.Name = processstr;    //Rest of the part is name
            return f;
        }

        /// <summary>
        /// Cut substring from string with trim.
        /// </summary>
        /// <param name="s"></param>
        /// <param name="c"></param>
        /// <param name="startIndex"></param>
        /// <returns></returns>
        private static string _cutSubstringFromStringWithTrim( ref string s, char c, int startIndex )
        {
            // If c does not occur at or after startIndex, IndexOf returns -1 and Substring throws
            // ArgumentOutOfRangeException. Otherwise this returns the text before c and leaves s
            // trimmed after it.
            int pos1 = s.IndexOf( c, startIndex );
            string retString = s.Substring( 0, pos1 );
            s = ( s.Substring( pos1 ) ).Trim( );
            return retString;
        }
    }
}
