/*
 * Base for weighing scales reached over a serial port. Each instance owns one SerialPort created
 * in its constructor. Port settings pass straight through to that port, and Timeout sets both its
 * read and write timeouts. Subclasses call Open before talking to the device and Close afterwards,
 * and they implement the weight and status reads. Dispose closes and disposes the port, while the
 * finalizer path releases nothing.
 */
using System;
using System.IO.Ports;

namespace Elvetix.Core.Scales
{
    public abstract class SerialWeightScaleBase : ISerialWeightScale, IDisposable
    {
        protected SerialPort _port;
        protected TimeSpan _timeout;
        protected bool disposed;

        protected SerialPort Port => _port;

        public int BaudRate
        {
            get => Port.BaudRate;
            set => Port.BaudRate = value;
        }

        public int DataBits
        {
            get => Port.DataBits;
            set => Port.DataBits = value;
        }

        public string PortName
        {
            get => Port.PortName;
            set => Port.PortName = value;
        }

        public Parity Parity
        {
            get => Port.Parity;
            set => Port.Parity = value;
        }

        public StopBits StopBits
        {
            get => Port.StopBits;
            set => Port.StopBits = value;
        }

        public TimeSpan Timeout
        {
            get => _timeout; set
            {
                // Zero or negative timeouts throw.
                if (value <= TimeSpan.Zero)
                    throw new ArgumentException("The timeout value must be greater than 0 milliseconds.", "Timeout");

                _timeout = value;
                int t = 0;
                // TimeSpan.MaxValue maps to -1, SerialPort's infinite timeout; for any other value
                // the port gets the whole milliseconds, for example 4 s gives 4000.
                if (_timeout >= TimeSpan.MaxValue)
                    t = -1;
                else
                    t = (int)value.TotalMilliseconds;

                Port.ReadTimeout = t;
                Port.WriteTimeout = t;
            }
        }

        protected void Open()
        {
            // An already-open port is closed first so Open always starts a fresh session.
            if (Port.IsOpen)
                Close();

            Port.Open();
            // Both buffers are emptied right after opening so leftover bytes are not read as a
            // reply.
            Port.DiscardInBuffer();
            Port.DiscardOutBuffer();
        }

        protected void Close()
        {
            // Any failure is swallowed. On a port that is not open, DiscardInBuffer throws, the
            // catch absorbs it and Close is skipped, so calling this method again is harmless.
            try
            {
                Port.DiscardInBuffer();
                Port.DiscardOutBuffer();
                Port.Close();
            }
            catch (Exception)
            { }
        }

        public SerialWeightScaleBase()
        {
            _port = new SerialPort();
            // Set through the property so the port's read and write timeouts start at 4000 ms.
            this.Timeout = TimeSpan.FromSeconds(4);
        }

        public SerialWeightScaleBase(string portName) : this()
        {
            PortName = portName;
        }

        #region Implementation of IDisposable

        /// <summary>
        /// Only an explicit Dispose closes and disposes the port; the finalizer passes false and
        /// touches no managed objects.
        /// </summary>
        private void Dispose(bool fromUser)
        {
            if (!this.disposed)
            {
                // If disposing equals true, dispose all managed 
                // and unmanaged resources.
                if (fromUser)
                {
                    try { Close(); } catch (Exception) { }
                    try { Port.Dispose(); } catch { }
                }
            }
        }

        public void Dispose()
        {
            Dispose(true);
            // Call SupressFinalize in case a subclass implements a finalizer.
            GC.SuppressFinalize(this);
        }

        ~SerialWeightScaleBase()
        {
            // Do not re-create Dispose clean-up code here.
            // Calling Dispose(false) is optimal in terms of
            // readability and maintainability.
            Dispose(false);
        }

        #endregion

        public abstract string GetWeightWithUnits();

        public abstract double GetWeight();

        public abstract int GetStatus();
    }
}
