/*
 * Encodes and decodes the text of express deployment commands as '$'-separated fields: setting
 * id/value pairs, a length-prefixed update URL, a process to launch, and a run of web downloads.
 * Each command class has a constructor that parses the text and a CreateCommand or ToString that
 * writes the same layout back, so the two sides must change together. MyProcess wraps a
 * System.Diagnostics.Process whose StartInfo holds the file, arguments and shell-execute flag.
 * Both MyProcess and ProcessLauncherDeploymentCommand release that process only on an explicit
 * Dispose.
 */
namespace Elvetix.Core.WinMo.ExpressDeployment
{
	using System;
	using System.Collections.Generic;
	using Elvetix.Core.Configuration.Descriptions;
	using Elvetix.Core.Utilities;

    public class ElvetixMobileSettingsDeployment
    {
        const char SETTING_DELIMITER = '$';
        const string KEY_VALUE_DELIMITER = "$";

        /// <summary>
        /// Maps setting id to its value text and is built once in the constructor. Settings returns
        /// this same dictionary, so edits made through it change the stored settings.
        /// </summary>
        Dictionary<int, string> _hshSettings;

        public ElvetixMobileSettingsDeployment(string commandData, SettingDescriptionsMap settingsMap)
        {
            _hshSettings = ParseData(commandData, settingsMap);
        }

        public Dictionary<int, string> Settings
        {
            get
            {
                return _hshSettings;
            }
        }

        static Dictionary<int, string> ParseData(string commandData, SettingDescriptionsMap settingsMap)
        {
            if (settingsMap == null)
                throw new ArgumentNullException("settingsMap");


            Dictionary<int, string> hshSettings = new Dictionary<int, string>();
            // Fields alternate id, value, id, value, so "5$1$9$abc" gives the pairs (5, "1") and
            // (9, "abc").
            string[] settings = commandData.Split(SETTING_DELIMITER);

            for (int i = 0; i < settings.Length; i += 2)
            {
                // A non-numeric id throws FormatException from Convert.ToInt32.
                int id = Convert.ToInt32(settings[i]);

                // Ids the map does not know are skipped along with their value. A repeated known
                // id throws ArgumentException from Dictionary.Add.
                SettingDescription setting = settingsMap.FindSettingByID(id);
                if (setting != null)
                {
                    // Boolean settings are stored as "True" or "False" whatever form the command
                    // used, which is the spelling CreateCommand compares against.
                    if (setting.ValueType == SettingValueType.Boolean)
                        hshSettings.Add(setting.ID.Value, Convert2.ToBoolean(settings[i + 1]) ? "True" : "False");
                    else
                        hshSettings.Add(setting.ID.Value, settings[i + 1]);
                }
            }

            return hshSettings;
        }

        public static string CreateCommand(Dictionary<int, string> hshData, SettingDescriptionsMap settingsMap)
        {
            if (settingsMap == null)
                throw new ArgumentNullException("settingsMap");

            string sb = "";

            foreach (KeyValuePair<int, string> kv in hshData)
            {
                SettingDescription setting = settingsMap.FindSettingByID(kv.Key);
                if (setting != null)
                {
					// Each known setting is written as id, '$', value, '$', and unknown ids are
					// dropped. Booleans become "1" if the value equals "True" in any case and "0"
					// otherwise, so {5: "true"} gives "5$1$".
					sb = sb + string.Format("{0}$", setting.ID.ToString());

                    if (setting.ValueType == SettingValueType.Boolean)
                    {
                        if (kv.Value.Equals("True", StringComparison.OrdinalIgnoreCase))
							sb += "1";
                        else
							sb += "0";
                    }
                    else
						sb += kv.Value;

					sb += "$";
                }
            }

            // An empty or entirely unknown input returns an empty string. Otherwise the final '$'
            // is cut, turning "5$1$" into "5$1".
            if (sb.Length == 0)
                return sb;

            return sb.Substring(0, sb.Length - SETTING_DELIMITER.ToString().Length);
        }
    }

    public class ElvetixMobileUpdateServiceDeploymentCommand
    {
        string _updateUrl;
        /// <summary>
        /// The URL length is written as exactly this many uppercase hex digits ahead of the URL.
        /// </summary>
        const int URLENCODING_LENGTH = 3;

        public ElvetixMobileUpdateServiceDeploymentCommand(string commandData)
        {
            ParseData(commandData);
        }

        public string UpdateUrl
        {
            get { return _updateUrl; }
            set { _updateUrl = value; }
        }

        public static string CreateCommand(string url)
        {
            string s = "";

            int length = url.Length;

            if (length > Math.Pow(16, URLENCODING_LENGTH))
                throw new ArgumentOutOfRangeException("The URL cannot be longer than " + ((int)Math.Pow(16, URLENCODING_LENGTH)).ToString());

            length = url.Length;

            // A 26-character URL gets the prefix "01A", so the command reads "01A" followed by the
            // URL. URLs over 4096 characters throw above.
            string lengthCode = length.ToString("X" + URLENCODING_LENGTH.ToString());

            s += string.Format("{0}{1}", lengthCode, url);

            return s;
        }

        public override string ToString()
        {
            return CreateCommand(this.UpdateUrl);
        }

        void ParseData(string commandData)
        {
            // Reads the three hex digits, then exactly that many characters, and ignores any text
            // after them. Data shorter than the prefix claims makes Substring throw
            // ArgumentOutOfRangeException.
            string lenCode = commandData.Substring(0, URLENCODING_LENGTH);
            int length = int.Parse(lenCode, System.Globalization.NumberStyles.HexNumber);
            string url = commandData.Substring(URLENCODING_LENGTH, length);

            UpdateUrl = url;
        }
    }

    public class ProcessLauncherDeploymentCommand : IDisposable
    {
        const string ID = "2";
        internal const string DELIMITER = "$";

        MyProcess _process;

        public ProcessLauncherDeploymentCommand(string barcodeData)
        {
            ParseData(barcodeData);
        }

        public ProcessLauncherDeploymentCommand(MyProcess p)
        {
            _process = p;
        }

        /// <summary>
        /// Expects file name, '$', arguments, '$', then a single-character shell-execute flag, for
        /// example "app.exe$-q$1". The first two delimiters are required, and anything after a
        /// third '$' is ignored.
        /// </summary>
        public void ParseData(string data)
        {
            // first parse the filename
            int start = 0;
            int end = data.IndexOf(DELIMITER, start);
            if (end == -1)
                throw new InvalidDeploymentCommandFormatException("Invalid format, could not locate filename");

            _process = new MyProcess();

            _process.FileName = data.Substring(start, end - start);

            // now parse the args
            start = end + 1;
            end = data.IndexOf(DELIMITER, start);
            if (end == -1)
                throw new InvalidDeploymentCommandFormatException("Invalid format, could not locate command line arguments");

            _process.Arguments = data.Substring(start, end - start);

            // finally parse out whether to use shell execute or not
            start = end + 1;
            end = data.IndexOf(DELIMITER, start);

            string useShellExecuteText;
            if (end == -1)
                useShellExecuteText = data.Substring(start);
            else
                useShellExecuteText = data.Substring(start, end - start);

            // The flag must be exactly one digit: "0" means false and any other digit means true.
            // A longer or non-digit flag throws InvalidDeploymentCommandFormatException.
            if (useShellExecuteText.Length == 1)
            {
                try
                {
                    _process.UseShellExecute = Convert.ToBoolean(Convert.ToInt32(useShellExecuteText));
                }
                catch (Exception)
                {
                    throw new InvalidDeploymentCommandFormatException("Invalid format, could not locate whether to use shell execute or not.");
                }
            }
            else
                throw new InvalidDeploymentCommandFormatException("Invalid format, could not locate whether to use shell execute or not.");
        }

        public static string TypeId
        {
            get { return ExpressDeploymentCommand.SerializeDeploymentType(ExpressDeploymentType.ProcessLauncher); }
        }

        public MyProcess Process
        {
            get { return _process; }
        }

        public override string ToString()
        {
            return _process.ToString();
        }

        /// <summary>
        /// Only an explicit Dispose releases the wrapped process, and the finalizer path does
        /// nothing. Exceptions during disposal are swallowed while the field is always cleared, so
        /// Process returns null afterwards.
        /// </summary>
        void Dispose(bool fromUser)
        {
            if (fromUser)
            {
                try
                {
                    if (_process != null)
                        _process.Dispose();

                    GC.SuppressFinalize(this);
                }
                catch (Exception) { }
                finally
                {
                    _process = null;
                }
            }
        }

        public void Dispose()
        {
            Dispose(true);
        }

        ~ProcessLauncherDeploymentCommand()
        {
            Dispose(false);
        }
    }

    public class MyProcess : IDisposable
    {
        System.Diagnostics.Process _p;

        /// <summary>
        /// Defaults to an empty file name and empty arguments, with UseShellExecute on.
        /// </summary>
        public MyProcess() : this("", "")
        {
        }

        public MyProcess(string filepath, string args) : this(filepath, args, true)
        {
        }

        /// <summary>
        /// Settings go straight into the wrapped process's StartInfo, so the properties below read
        /// back whatever was set last, through either a constructor or a setter.
        /// </summary>
        public MyProcess(string filepath, string args, bool bUseShellExecute)
        {
            _p = new System.Diagnostics.Process();
            _p.StartInfo.FileName = filepath;
            _p.StartInfo.Arguments = args;
            _p.StartInfo.UseShellExecute = bUseShellExecute;
        }

        public bool Start()
        {
            return _p.Start();
        }

        public System.Diagnostics.Process BaseProcess
        {
            get
            {
                return _p;
            }
        }

        public bool UseShellExecute
        {
            get
            {
                return _p.StartInfo.UseShellExecute;
            }
            set
            {
                _p.StartInfo.UseShellExecute = value;
            }
        }

        public string FileName
        {
            get
            {
                return _p.StartInfo.FileName;
            }
            set
            {
                _p.StartInfo.FileName = value;
            }
        }

        public string Arguments
        {
            get
            {
                return _p.StartInfo.Arguments;
            }
            set
            {
                _p.StartInfo.Arguments = value;
            }
        }

        /// <summary>
        /// Writes the same file$args$flag layout that ProcessLauncherDeploymentCommand.ParseData
        /// reads, with the flag written as 1 or 0.
        /// </summary>
        public override string ToString()
        {
            return FileName + ProcessLauncherDeploymentCommand.DELIMITER + Arguments + ProcessLauncherDeploymentCommand.DELIMITER + Convert.ToInt32(this.UseShellExecute).ToString();
        }


        #region Dispose

        /// <summary>
        /// Closes and then disposes the inner process. As in the command class, nothing happens
        /// when this is reached from the finalizer.
        /// </summary>
        void Dispose(bool fromUser)
        {
            if (fromUser)
            {
                try
                {
                    if (_p != null)
                    {
                        _p.Close();
                        _p.Dispose();
                    }

                    GC.SuppressFinalize(this);
                }
                catch (Exception) { }
                finally
                {
                    _p = null;
                }
            }
        }

        public void Dispose()
        {
            Dispose(true);
        }

        ~MyProcess()
        {
            Dispose(false);
        }

        #endregion
    }

    public class WebDownloadItem
    {
        string _fileUrl;
        string _saveAsToDevice;
        WebDownloadHHAction _action;
        bool _bDeleteAfterRun;
        string _executeArgs;

        public WebDownloadItem()
        {
        }

        public WebDownloadItem(string fileUrl, string saveAsToDevice, string executeArgs, WebDownloadHHAction action, bool bDeleteAfterFirstRun)
        {
            _fileUrl = fileUrl;
            _saveAsToDevice = saveAsToDevice;
            _action = action;
            _bDeleteAfterRun = bDeleteAfterFirstRun;
            _executeArgs = executeArgs;
        }

        public string FileUrl
        {
            get
            {
                return _fileUrl;
            }
            set
            {
                _fileUrl = value;
            }
        }

        /// <summary>
        /// When no path was set, the file name after the last '/' in the URL goes under \Temp\, so
        /// a URL ending in "/setup.cab" saves as "\Temp\setup.cab". A URL with no '/' uses the
        /// whole URL as the name.
        /// </summary>
        public string SaveAsToDevice
        {
            get
            {
                if (string.IsNullOrEmpty(_saveAsToDevice))
                {
                    return @"\Temp\" + _fileUrl.Substring(_fileUrl.LastIndexOf("/") + 1);
                }
                else
                    return _saveAsToDevice;
            }
            set
            {
                _saveAsToDevice = value;
            }
        }

        public WebDownloadHHAction Action
        {
            get
            {
                return _action;
            }
            set
            {
                _action = value;
            }
        }

        public bool DeleteAfterRun
        {
            get
            {
                return _bDeleteAfterRun;
            }
            set
            {
                _bDeleteAfterRun = value;
            }
        }

        public string ExecuteArgs
        {
            get
            {
                return _executeArgs;
            }
            set
            {
                _executeArgs = value;
            }
        }

        /// <summary>
        /// Writes url$action$path$flag, with the action as its number and the flag as 1 or 0. The
        /// path is left empty when none was set, so parsing it back keeps the \Temp\ default. There
        /// is no trailing delimiter because the flag is always one character.
        /// </summary>
        public override string ToString()
        {
            return FileUrl + WebDownloadDeploymentCommand.DELIMITER +
                (Convert.ToInt32(_action)).ToString() + WebDownloadDeploymentCommand.DELIMITER +
                string.Format("{0}{1}", (string.IsNullOrEmpty(_saveAsToDevice) ? "" : SaveAsToDevice), WebDownloadDeploymentCommand.DELIMITER) +
                (DeleteAfterRun ? "1" : "0");
        }
    }

    public class WebDownloadDeploymentCommand : List<WebDownloadItem>
    {
        const string ID = "3";
        internal const string DELIMITER = "$";

        public WebDownloadDeploymentCommand()
        {
        }

        public WebDownloadDeploymentCommand(string data)
        {
            ParseData(data);
        }

        /// <summary>
        /// Items sit back to back with no separator between them, each being url, action, path and
        /// a one-character delete flag. After reading the flag, start moves by one and lands on the
        /// next item's URL, as in "a.cab$0$$1b.cab$1$\x.cab$0".
        /// </summary>
        void ParseData(string data)
        {
            int start = 0;
            int end;
            WebDownloadItem item;
            while (start < data.Length)
            {
                item = new WebDownloadItem();

                end = data.IndexOf(DELIMITER, start);
                if (end == -1)
                    throw new InvalidDeploymentCommandFormatException("Invalid format, could not locate file url");

                item.FileUrl = data.Substring(start, end - start);

                start = end + 1;
                end = data.IndexOf(DELIMITER, start);
                if (end == -1)
                    throw new InvalidDeploymentCommandFormatException("Invalid format, could not parse what action to do once the file is downloaded");

                try
                {
                    // The number is cast to WebDownloadHHAction without a range check, so any
                    // integer is accepted as an action.
                    item.Action = (WebDownloadHHAction)Convert.ToInt32(data.Substring(start, end - start));
                }
                catch (Exception)
                {
                    throw new InvalidDeploymentCommandFormatException("Invalid format, could not determine what action to do once the file is downloaded");
                }

                start = end + 1;
                end = data.IndexOf(DELIMITER, start);
                if (end == -1)
                    throw new InvalidDeploymentCommandFormatException("Invalid format, could not locate where to save the file on the device");

                item.SaveAsToDevice = data.Substring(start, end - start);

                start = end + 1;
                // A missing delete flag after the third '$' is reported here rather than by
                // Substring.
                if (start >= data.Length)
                    throw new InvalidDeploymentCommandFormatException("Invalid format, could not parse whether to use delete file or not.");

                try
                {
                    string s = data.Substring(start, 1);
                    item.DeleteAfterRun = Convert2.ToBoolean(s, false);
                    start++;
                }
                catch (Exception)
                {
                    throw new InvalidDeploymentCommandFormatException("Invalid format, could not locate whether to use delete file or not.");
                }

                Add(item);
            }
        }

        public static WebDownloadDeploymentCommand FromBarcodeData(string data)
        {
            return new WebDownloadDeploymentCommand(data);
        }

        public static string TypeId
        {
            get { return ID; }
        }

        /// <summary>
        /// Concatenates the items in order with nothing between them, matching the layout ParseData
        /// expects.
        /// </summary>
        public override string ToString()
        {
            string cmd = "";

            foreach (WebDownloadItem item in this)
            {
                cmd += item.ToString();
            }

            return cmd;
        }
    }
};
