/*
 * Splits a payload into a numbered series of barcode strings and reassembles the series as
 * barcodes are scanned in any order. CreateCommand builds each barcode as '&', two random
 * printable characters that tag the series, the chunk index and the last index, '$', then a chunk,
 * with the numeric deployment type and another '$' placed ahead of the first chunk. An instance
 * takes scans through AddCommand, which fixes the series tag, count and type and stores chunks by
 * index; IsCompleted, RemainingCommands and Data read that state, and Clear resets it for a new
 * series.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Text.RegularExpressions;

namespace Elvetix.Core.WinMo.ExpressDeployment
{
	public class CommandNotInCurrentSequenceException : Exception
	{
		public CommandNotInCurrentSequenceException()
			: base()
		{
		}

		public CommandNotInCurrentSequenceException(string message)
			: base(message)
		{
		}
	}

	public class InvalidDeploymentCommandException : Exception
	{
		public InvalidDeploymentCommandException()
			: base()
		{
		}

		public InvalidDeploymentCommandException(string message)
			: base(message)
		{
		}
	}

	public class InvalidDeploymentCommandFormatException : Exception
	{
		public InvalidDeploymentCommandFormatException()
			: base()
		{
		}

		public InvalidDeploymentCommandFormatException(string message)
			: base(message)
		{
		}
	}

	public class ExpressDeploymentCommand
	{
		public const char BEGIN_CHAR = '&';
		public const char DELIMITER = '$';
		private const byte BEGIN_ASCII = 33;
		private const byte END_ASCII = 126;

		/// <summary>
		/// One slot per barcode, indexed by sequence number; an empty string marks a barcode not
		/// yet scanned, and null means no series has started.
		/// </summary>
		private List<string> _payloadData;
		private string _uniqueIdentifier;
		private ExpressDeploymentType _deploymentType;
		/// <summary>
		/// Number of barcodes in the current series, or -1 before the first accepted scan;
		/// RemainingCommands and IsCompleted treat -1 as no series.
		/// </summary>
		private int _iTotalNumCommands = -1;
		
		public static bool IsValidFirstExpDepCommand(string data)
		{
			// example command: &!F02$2$this is my data
			string regex = @"^\&[\x21-\x7E]{2}\d\d\$\d+\$";
			// Matches a first barcode with one-digit index and last index, such as "&!F02$2$...":
			// '&', two characters from '!' to '~', two digits, '$', the type digits and '$'.
			return Regex.IsMatch(data, regex);
		}

		internal static ExpressDeploymentType GetDeploymentType(string type)
		{
			if (type == null) { return ExpressDeploymentType.NULL; }
			return (ExpressDeploymentType)Enum.Parse(typeof(ExpressDeploymentType), type, true);
		}

		internal static string SerializeDeploymentType(ExpressDeploymentType type)
		{
			return ((int)type).ToString();
		}

		/// <summary>
		/// Initializes an instance that will be of null value
		/// </summary>
		public ExpressDeploymentCommand()
		{
			this._payloadData = null;
		}

		/// <summary>
		/// Adds a command to the express deployment command sequences and validates 
		/// it by not adding an identical command that already exists by checking the
		/// sequence number
		/// </summary>
		/// <param name="barcodeData">
		/// barcodeData parameter is of the form: 
		///		&!F02$2$this is my data
		/// </param>
		public void AddCommand(string barcodeData)
		{
			int iSequenceNumberIndex;
			int iHeaderStart = 0;
			int iCommandBeginIndex = 0;
			int iTotalNumCommands = 0;
			string uniqueString = "";

			if (_payloadData == null && !ExpressDeploymentCommand.IsValidDeploymentCommand(barcodeData))
				throw new InvalidDeploymentCommandException("This is not a valid IntraMobile ExpressDeployment Command.  The command must begin with" + ExpressDeploymentCommand.BEGIN_CHAR);

			iHeaderStart = ExpressDeploymentCommand.BEGIN_CHAR.ToString().Length;
			// Characters 1 and 2 are the series tag; a scan whose tag differs from the one set by
			// the first scan to reach this point is rejected until Clear runs.
			uniqueString = barcodeData.Substring(iHeaderStart, 2);

			if (String.IsNullOrEmpty(_uniqueIdentifier))
				_uniqueIdentifier = uniqueString;
			else if (!uniqueString.Equals(_uniqueIdentifier))
				throw new CommandNotInCurrentSequenceException("The value just scanned is not in the current sequence of commands.");

			iHeaderStart += _uniqueIdentifier.Length;
			iCommandBeginIndex = barcodeData.IndexOf(ExpressDeploymentCommand.DELIMITER, iHeaderStart);

			if (iCommandBeginIndex == -1)
				throw new InvalidDeploymentCommandFormatException("Invalid Command header.  Could not find delimiter for the end of sequence number data.");

			// The digits between the tag and the first '$' are split in half: in "&!F02$2$this is
			// my data", "02" gives index 0 and last index 2, so 3 barcodes; with an odd count the
			// index takes the shorter half, e.g. "011" gives 0 and 11.
			try
			{
				// get the sequence index of the command which starts from 0 to iTotalCommands
				iSequenceNumberIndex = Convert.ToInt32(barcodeData.Substring(iHeaderStart, (iCommandBeginIndex - iHeaderStart) / 2));

				// A rescan of an already stored index returns without further checks, so scanning
				// a barcode twice changes nothing.
				if (HasCommandAlreadyBeenScanned(iSequenceNumberIndex))
					return;

				iHeaderStart += (iCommandBeginIndex - iHeaderStart) / 2;

				// The header carries the last index, so one is added to get the count.
				iTotalNumCommands = Convert.ToInt32(barcodeData.Substring(iHeaderStart, iCommandBeginIndex - iHeaderStart)) + 1;

				// The first accepted scan sizes the slot list to the count and fills it with empty
				// strings so any index can be assigned; later scans must state the same count.
				if (_iTotalNumCommands == -1)
				{
					_iTotalNumCommands = iTotalNumCommands;
					_payloadData = new List<string>(_iTotalNumCommands);
					for (int i = 0; i < _payloadData.Capacity; ++i)
					{
						_payloadData.Add("");
					}
				}
				else
				{
					if (_iTotalNumCommands != iTotalNumCommands)
					{
						throw new InvalidDeploymentCommandFormatException("The number of commands in this sequence do not match.");
					}
					else if (iSequenceNumberIndex > _iTotalNumCommands)
					{
						throw new InvalidDeploymentCommandFormatException("The current command has a sequence number greater than the total number of commands allowed in this sequence.");
					}
				}

				iHeaderStart = iCommandBeginIndex + 1;

				/* get the deployment type if the sequence index is 0 */
				if (iSequenceNumberIndex == 0)
				{
					// Only index 0 carries the type field, a second '$'-terminated section after
					// the header; in the example it is "2", leaving "this is my data" as the
					// chunk.
					iCommandBeginIndex = barcodeData.IndexOf(ExpressDeploymentCommand.DELIMITER, iHeaderStart);

					if (iCommandBeginIndex == -1)
						throw new InvalidDeploymentCommandFormatException("Could not acquire the type of deployment command this data represents");

					_deploymentType = ExpressDeploymentCommand.GetDeploymentType(barcodeData.Substring(iHeaderStart, iCommandBeginIndex - iHeaderStart));
					iHeaderStart = iCommandBeginIndex + ExpressDeploymentCommand.DELIMITER.ToString().Length;
					if (_deploymentType == ExpressDeploymentType.NULL)
						throw new InvalidDeploymentCommandException("The deployment command does not have a recognized type");
				}

				// Stores the rest of the barcode as the chunk; an empty chunk leaves its slot
				// looking unscanned.
				_payloadData[iSequenceNumberIndex] = barcodeData.Substring(iHeaderStart);
			}
			catch (Exception e)
			{
				// Every failure inside the block, including the count and type checks thrown
				// above, reaches the caller as InvalidDeploymentCommandFormatException with the
				// original message.
				throw new InvalidDeploymentCommandFormatException(e.Message);
			}
		}

		/// <summary>
		/// Clears all data out of this instance and puts it in 
		/// its initialized state.
		/// </summary>
		public void Clear()
		{
			if (this._payloadData != null)
			{
				this._payloadData.Clear();
				this._payloadData = null;
			}
			this._iTotalNumCommands = -1;
			this._uniqueIdentifier = null;
			this._deploymentType = ExpressDeploymentType.NULL;
		}

		public static bool IsValidDeploymentCommand(string barcodeData)
		{
			return (barcodeData.StartsWith(ExpressDeploymentCommand.BEGIN_CHAR.ToString()));
		}

		public bool IsCompleted
		{
			get
			{
				List<int> remainingCommands = this.RemainingCommands;

				if (remainingCommands == null)
					return false;

				if (remainingCommands.Count == 0)
					return true;

				return false;
			}
		}

		public int TotalNumCommands
		{
			get
			{
				return _iTotalNumCommands;
			}
		}

		public List<int> RemainingCommands
		{
			get
			{
				if (_iTotalNumCommands == -1)
					return null;

				List<int> remainingCommands = new List<int>(_iTotalNumCommands);

				for (int i = 0; i < _iTotalNumCommands; ++i)
				{
					// Numbers are one-based: with 3 barcodes and only index 1 stored, the list
					// holds 1 and 3.
					if (String.IsNullOrEmpty(_payloadData[i]))
						remainingCommands.Add(i + 1);
				}

				remainingCommands.TrimExcess();

				return remainingCommands;
			}
		}

		public string RemainingCommandsString
		{
			get
			{
				List<int> remainingCommands = this.RemainingCommands;
				string remainingCommandsString = "";

				for (int i = 0; i < remainingCommands.Count; ++i)
				{
					remainingCommandsString += "(" + remainingCommands[i] + ")";
				}

				return remainingCommandsString;
			}
		}

		public ExpressDeploymentType Type
		{
			get
			{
				return _deploymentType;
			}
		}

		/// <summary>
		/// Checks if the command at the index specified has already been added
		/// </summary>
		public bool HasCommandAlreadyBeenScanned(int index)
		{
			if (_payloadData == null)
				return false;
			if (String.IsNullOrEmpty(_payloadData[index]))
				return false;

			return true;
		}

		public string Data
		{
			get
			{
				// Chunks are joined in index order regardless of scan order, and the result is
				// null until every slot is filled.
				if (!IsCompleted)
				{
					return null;
				}

				string deployCommand = "";
				for (int i = 0; i < _iTotalNumCommands; ++i)
				{
					deployCommand += _payloadData[i];
				}
				return deployCommand;
			}
		}

		public static string[] CreateCommand(ExpressDeploymentType type, string data, int lengthPerCommand)
		{
			int i = 0;
			int j = 0;
			string uniqueFirstTwoChar = 
				BEGIN_CHAR + GenerateUniqueSequence(BEGIN_ASCII, END_ASCII, 2);
			int numDigits = 1; // digits taken by each of the command index and total commands
			int numCharsInHeader = 0;
			int numCharsInTypeHeader = 
				SerializeDeploymentType(type).Length + DELIMITER.ToString().Length; // type index which is the first payload.
			int numChars = 0; // number of chars to be taken selectively from data

			/* count the number of payload commands that will be sent. */
			do
			{
				// Counts barcodes for a header width of numDigits and widens it while the last
				// index needs more digits, then recounts. Example: data of 40 chars,
				// lengthPerCommand 20, type "2": header 3+2+1=6, first chunk 20-8=12, later 14, so
				// 12+14+14 gives 3 barcodes and last index 2 fits one digit.
				i = 0;
				j = 0;
				numCharsInHeader = 
					uniqueFirstTwoChar.Length
					+ 2 * numDigits				// command index and total commands, each up to numDigits chars
					+ DELIMITER.ToString().Length;

				while (i < data.Length)
				{
					if (i == 0)
					{
						numChars = lengthPerCommand - (numCharsInHeader + numCharsInTypeHeader);
					}
					else
					{
						numChars = lengthPerCommand - numCharsInHeader;
					}

					if (numChars >= (data.Length - i))
						i = data.Length;
					else
						i += numChars;

					++j;
				}

				if (Math.Max(j - 1, 0).ToString().Length <= numDigits)
					break;
				numDigits = Math.Max(j - 1, 0).ToString().Length;
			} while (true);

			List<string> payload = new List<string>();

			// then split the data command up so it send chunks at a time of length LENGTH_PER_COMMAND

			//'data' command is none-splitted, while 'payload' command is splitted
			int barcodes = j;
			j = 0;
			i = 0;

			string totalCommandString;

			// An empty data string produces no barcodes.
			while (i < data.Length)
			{
				// Index and last index are written unpadded, so the example yields "&ab02$2$",
				// "&ab12$" and "&ab22$" with ab as the tag; AddCommand recovers them by halving
				// the digits.
				totalCommandString = uniqueFirstTwoChar + j + (barcodes - 1) + DELIMITER;

				if (i == 0)
				{
					numChars = lengthPerCommand - (numCharsInHeader + numCharsInTypeHeader);
					totalCommandString += SerializeDeploymentType(type) + DELIMITER;
				}
				else
				{
					numChars = lengthPerCommand - numCharsInHeader;
				}

				if (numChars >= (data.Length - i))
				{
					totalCommandString += data.Substring(i);
					i = data.Length;
				}
				else
				{
					totalCommandString += data.Substring(i, numChars);
					i += numChars;
				}

				++j;

				payload.Add(totalCommandString);
			}

			return payload.ToArray();
		}

		private static string GenerateUniqueSequence(byte beginAscii, byte endAscii, int length)
		{
			if (endAscii < beginAscii) { throw new Exception("The beginning ASCII code must be less than the ending ASCII code"); }
			var returningResult = "";
			var myRandom = new Random();
			for (var i = 0; i < length;i++)
			{
				// Random.Next excludes its upper bound, so tag characters run from '!' (33) to '}'
				// (125).
				returningResult += System.Text.Encoding.ASCII.GetChars(new[] { (byte)myRandom.Next((int)beginAscii, (int)endAscii) })[0];
			}
			return returningResult;
		}

	}
}
