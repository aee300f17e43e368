/*
 * Talks to a serial scale by sending one-letter ASCII commands ended by a carriage return and
 * reading back text replies. Each request method opens the port, writes its command, reads up to a
 * terminator character and closes the port in a finally block, so the port is not held between
 * calls. GetWeight builds on GetWeightWithUnits by pulling the leading number out of the returned
 * text. The constructor sets COM1 at 9600 baud with even parity, 7 data bits and one stop bit.
 */
using System;
using System.Globalization;
using System.IO.Ports;
using System.Text;
using System.Text.RegularExpressions;

namespace Elvetix.Core.Scales
{
    public class NciWeightScale : SerialWeightScaleBase
    {
        private const char ETX = (char)03;
        private const char LF = (char)10;
        private const char CR = (char)13;
        private const char SPACE = (char)32;

        private static readonly string GetWeightCommand = "W" + CR;
        private static readonly string GetStatusCommand = "S" + CR;
        private static readonly string ZeroScaleCommand = "Z" + CR;

        public NciWeightScale()
        {
            Port.PortName = "COM1";
            Port.BaudRate = 9600;
            Port.Parity = Parity.Even;
            Port.DataBits = 7;
            Port.StopBits = StopBits.One;
        }
                
        public override string GetWeightWithUnits()
        {
            try
            {
                Open();

                byte[] buffer = Encoding.ASCII.GetBytes(GetWeightCommand);

                Port.Write(buffer, 0, buffer.Length);

                // The reply is read as two carriage-return-terminated fields. ReadTo blocks until
                // each terminator arrives or the port's read timeout throws, and Close still runs
                // in the finally block either way.
                string first = Port.ReadTo(CR.ToString());
                string second = Port.ReadTo(CR.ToString());

                string trimmed = first.Trim();
                second = second.Trim();

                return trimmed;
            }
            finally
            {
                Close();
            }
        }

        public override double GetWeight()
        {
            string weight = GetWeightWithUnits();

            if (string.IsNullOrEmpty(weight))
            {
                return 0;
            }

            // For the reply "12.5lb", \d+ takes "12", .? takes ".", \d* takes "5" and \w+ takes
            // "lb", so 12.5 is returned. Text with no digits followed by a word character gives 0,
            // as does an empty reply.
            Regex weightExp = new Regex("(?<weight>\\d+.?\\d*)\\w+");
            Match weightmatch = weightExp.Match(weight);

            if (weightmatch.Success)
            {
                Group weightGroup = weightmatch.Groups["weight"];

                if (weightGroup.Success)
                {
                    // The invariant culture is used so that '.' is always read as the decimal
                    // separator, whatever the machine's locale.
                    return Convert.ToDouble(weightGroup.Value, CultureInfo.InvariantCulture);
                }
            }

            return 0;
        }

        public override int GetStatus()
        {
            try
            {
                Open();

                byte[] buffer = Encoding.ASCII.GetBytes(GetStatusCommand);

                Port.Write(buffer, 0, buffer.Length);

                string status = Port.ReadTo(ETX.ToString());

                string trimmed = status.Trim();

                // The status is the text before ETX, trimmed. Convert.ToInt32 throws a
                // FormatException if that text is not an integer, and Close still runs.
                return Convert.ToInt32(trimmed);
            }
            finally
            {
                Close();
            }
        }
    }
}
