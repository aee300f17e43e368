/*
 * Represents a one-time schedule that has no settings: the getter returns a new OneTimeSchedule on
 * each read, and the setter ignores its value.
 */
using System.Windows.Forms;
using Elvetix.Core.Scheduler;
using Elvetix.Core.Win.UI.Scheduler;

namespace Elvetix.Core.Win.UI.Scheduler
{
    [ScheduleControlAttribute(Name = "One Time", ScheduleType = ScheduleType.OneTime)]
    public partial class OneTimeScheduleControl : UserControl, IScheduleTypeControl
    {
        public OneTimeScheduleControl()
        {
            InitializeComponent();
        }

        #region IScheduleTypeControl Members
        public ISchedule Schedule
        {
            get
            {
                return new OneTimeSchedule();
            }
            set
            {
            }
        }
        #endregion

	    bool IScheduleTypeControl.Validate(bool bShowMessage)
	    {
	        // This calls the Validate(bool) overload inherited from the container-control base
	        // class, not this interface member.
	        return Validate(bShowMessage);
	    }
	}
}
