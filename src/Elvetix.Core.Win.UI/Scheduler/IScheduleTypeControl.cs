/*
 * Contract for a control holding an ISchedule, whose Validate takes a message flag.
 */
using Elvetix.Core.Scheduler;

namespace Elvetix.Core.Win.UI.Scheduler
{
    public interface IScheduleTypeControl
    {
        ISchedule Schedule { get; set; }

        bool Validate(bool bShowMessage);
    }
}
