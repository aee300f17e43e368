using System;
using System.Runtime.Serialization;
using Elvetix.Core.Scheduler;

namespace Elvetix.Core.JobScheduler
{
    /// <summary>
    /// Represents details about a job to be executed by a job scheduler.
    /// </summary>
    /// <remarks>
    /// The job description consists of a name (used for display), job type, schedule (when should the job run), and id (the unique identifier of the job).
    /// Additionally, some job types also require a Profile ID to represent associated profiles to jobs.  For instance, running a profile by its name, or
    /// executing a post processor action within that profiles context.  The ToString method of this class will always return a string representation
    /// that is safe to use as both a file name and shared object name.  The name itself is NOT always safe for such things, as it is meant to be readable
    /// by end-users and may include both white space and special characters.  As such, the Name property really only represents a display name.
    /// </remarks>
    [Serializable]
    [DataContract]
    [KnownType(typeof(CronSchedule))]
    [KnownType(typeof(DailySchedule))]
    [KnownType(typeof(IntervalSchedule))]
    [KnownType(typeof(MonthlySchedule))]
    [KnownType(typeof(NearestWeekdaySchedule))]
    [KnownType(typeof(OneTimeSchedule))]
    [KnownType(typeof(WeeklySchedule))]
    public class JobDescription
    {
        [DataMember]
        public string Name { get; set; }

        [DataMember]
        public ElvetixSchedulerJobType JobType { get; set; }

        [DataMember]
        public ISchedule Schedule { get; set; }

        [DataMember]
        public string ID { get; set; }

        /// <summary>
        /// Gets or sets the profile identifier associated with this job description.
        /// </summary>
        /// <remarks>
        /// NOTE: This should be set for <see cref="ElvetixSchedulerJobType.ProfileScheduler"/>, and for <see cref="ElvetixSchedulerJobType.AfterActionScheduler"/>,
        /// and any other custom types that require a profile identification number.
        /// </remarks>
        [DataMember]
        public int ProfileID { get; set; }

        [DataMember]
        public bool AllowConcurrent { get; set; }

        /// <summary>
        /// Gets a string representation of this jobs description.
        /// </summary>
        public override string ToString()
        {
            // Key layout is JobType, then "_" and ProfileID when positive, then "-" and ID when
            // non-empty. For example, ProfileScheduler with profile 7 and ID "a1" gives
            // "ProfileScheduler_7-a1".
            string s = JobType.ToString();
            // Zero or negative profile ids are left out of the key.
            if (ProfileID > 0)
            {
                s += "_" + ProfileID;
            }
            if (string.IsNullOrEmpty(ID) == false)
            {
                s += "-" + ID;
            }
            return s;
        }

        /// <summary>
        /// Hash follows ToString, so descriptions with the same type, profile and ID hash alike
        /// even when Name, Schedule or AllowConcurrent differ.
        /// </summary>
        public override int GetHashCode()
        {
            return ToString().GetHashCode();
        }
    }
}
