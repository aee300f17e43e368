using System;

namespace Elvetix.Core.Utilities
{
    /// <summary>
    /// Replaceable clock: code reads DateTimeProvider.Current instead of DateTime so tests or
    /// callers can supply another time source.
    /// </summary>
    public abstract class DateTimeProvider
    {
        #region Public DateTimeProvider Members

        /// <summary>
        /// Gets the date and time of this moment in Coordinated Universal Time (UTC).
        /// </summary>
        /// <value>The date and time of this moment in Coordinated Universal Time (UTC).</value>
        /// <devdoc>
        /// <para>This property returns the UTC date and time of the current moment. This property is
        /// read-only. Use the <see langword="Current"/> property to look at the current time and the
        /// <see langword="UtcNow"/> property to get the current UTC date and
        /// time.</para>
        /// </devdoc>
        public abstract DateTime UtcNow { get; }

        /// <summary>
        /// Gets the date and time of this moment in the local time.
        /// </summary>
        /// <value>The date and time of this moment in the local time.</value>
        /// <devdoc>
        /// <para>This property returns the date and time of the current moment in the local time zone. This property is
        /// read-only. Use the <see langword="Now"/> property to look at the current time and the
        /// <see langword="UtcNow"/> property to get the current UTC date and
        /// time.</para>
        /// </devdoc>
        public abstract DateTime Now { get; }

        #endregion

        #region Public Static DateTimeProvider Members

        /// <summary>
        /// Gets the date and time of this moment.
        /// </summary>
        /// <value>The date and time of this moment.</value>
        /// <devdoc>
        /// <para>This property returns the date and time of this moment. It is
        /// different from the base DateTime of a machine in the sense that it may
        /// have been overwritten by the programmer either to be the DateTime of
        /// another machine or by anyother DateTime. This is a read only property.
        /// </para>
        /// <para><see cref="DateTime.Now">DateTime.Now</see> property always returns the 
        /// DateTime of the machine the programm is currently running in.</para>
        /// </devdoc>
        public static DateTimeProvider Current
        {
            get { return _current; }
            // Null is rejected so Current can always be dereferenced; use ResetToDefault to go
            // back to the system clock.
            set
            {
                if (value == null)
                {
                    throw new ArgumentNullException("value");
                }

                _current = value;
            }
        }

        public static void ResetToDefault()
        {
            _current = DefaultDateTimeProvider.Instance;
        }

        #endregion

        #region Protected DateTimeProvider Constructors

        /// <summary>
        /// Initialize an instance of the <see cref="DateTimeProvider"/> class.
        /// </summary>
        protected DateTimeProvider()
        {
        }

        #endregion

        /// <summary>
        /// Static and shared by the whole process, so replacing it affects every caller, including
        /// other threads.
        /// </summary>
        private static DateTimeProvider _current = DefaultDateTimeProvider.Instance;
    }

    /// <summary>
    /// Default source that simply forwards to the system clock.
    /// </summary>
    public class DefaultDateTimeProvider : DateTimeProvider
    {
		#region Public DefaultDateTimeProvider Members
		/// <summary>
		/// <para>This property returns the UTC date and time of the current moment. This property is
		/// read-only. Use the <see langword="Current"/> property to look at the current time and the
		/// <see langword="UtcNow"/> property to get the current UTC date and
		/// time.</para>
		/// </summary>
		public override DateTime UtcNow
		{
			get
			{
				return DateTime.UtcNow;
			}
		}

		/// <summary>
		/// <para>This property returns the date and time of the current moment in the local time zone. This property is
		/// read-only. Use the <see langword="Now"/> property to look at the current time and the
		/// <see langword="UtcNow"/> property to get the current UTC date and
		/// time.</para>
		/// </summary>
		public override DateTime Now
		{
			get
			{
				return DateTime.Now;
			}
		}

		#endregion
		
		/// <summary>
		/// Shared single instance used by ResetToDefault and the initial value of Current.
		/// </summary>
		public static readonly DateTimeProvider Instance = new DefaultDateTimeProvider();
    }

}
