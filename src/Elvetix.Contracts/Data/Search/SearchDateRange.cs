/*
 * Defines the date ranges used by general searches. The abstract base exposes start and end dates,
 * and it counts a date as unbounded when it lies within a day of DateTime's minimum or maximum.
 * SearchDateRange stores fixed instants in UTC and returns them as local time. TimespanRange
 * stores a unit and a count and computes its start back from the current time, with an end that
 * never bounds.
 */
using System;
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Search
{
  [DataContract]
  [KnownType(typeof(SearchDateRange))]
  [KnownType(typeof(TimespanRange))]
  public abstract class SearchDateRangeBase
  {
    public abstract DateTime StartDate { get; }
    public abstract DateTime EndDate { get; }
    /// <summary>
    /// Counting a date within a day of MinValue as unbounded means a minimum sentinel that a
    /// time-zone conversion shifted by a few hours still reads as open.
    /// </summary>
    public bool IsBoundedByStartDate { get { return this.StartDate > DateTime.MinValue.AddDays(1); } }
    /// <summary>
    /// TimespanRange returns DateTime.MaxValue as its end, so it is never bounded by end date.
    /// </summary>
    public bool IsBoundedByEndDate { get { return this.EndDate < DateTime.MaxValue.AddDays(-1); } }
  }

  [DataContract]
  public class SearchDateRange : SearchDateRangeBase
  {
    [DataMember]
    internal DateTime _startTime;

    [DataMember]
    internal DateTime _endTime;


    public SearchDateRange()
    {
    }

    /// <summary>
    /// ToUniversalTime treats Local and Unspecified values as local time; SpecifyKind then marks
    /// each stored value as Utc.
    /// </summary>
    public SearchDateRange(DateTime startTime, DateTime endTime)
    {
      if (startTime.Kind != DateTimeKind.Utc)
      {
        startTime = startTime.ToUniversalTime();
      }
      _startTime = DateTime.SpecifyKind(startTime, DateTimeKind.Utc);

      if (endTime.Kind != DateTimeKind.Utc)
      {
        endTime = endTime.ToUniversalTime();
      }
      _endTime = DateTime.SpecifyKind(endTime, DateTimeKind.Utc);

    }

    /// <summary>
    /// The copy stores the local-time values; ToLocalTime returns a Local-kind value unchanged, so
    /// the copy reports the same dates as the source.
    /// </summary>
    public SearchDateRange(SearchDateRange dateRange)
    {
      _startTime = dateRange.StartDate; //Localize
      _endTime = dateRange.EndDate; //Localize
    }


    /// <summary>
    /// Converted on every read, so the result follows the machine's current time zone.
    /// </summary>
    public override DateTime StartDate
    {
      get { return _startTime.ToLocalTime(); }
    }

    public override DateTime EndDate
    {
      get { return _endTime.ToLocalTime(); }
    }
  }

  [DataContract]
  public class TimespanRange : SearchDateRangeBase
  {
    // Need parameterless constuctor for XML serializations 
    [DataMember]
    internal TimeSpanDatePart _datePart;

    [DataMember]
    internal int _dateSpan;
    public TimespanRange() { }
    
    /// <summary>
    /// A zero span is allowed and gives a start equal to the current time.
    /// </summary>
    public TimespanRange(TimeSpanDatePart datePart, int dateSpan)
    {
      if (dateSpan < 0)
        throw new ArgumentException("The Date Span value cannot be less than 0", "dateSpan");

      _datePart = datePart;
      _dateSpan = dateSpan;
    }

    public TimespanRange(TimespanRange dateRange)
    {
      _datePart = dateRange.DatePart;
      _dateSpan = dateRange.DateSpan;
    }

    public TimeSpanDatePart DatePart
    {
      get { return _datePart; }
    }

    public int DateSpan
    {
      get { return _dateSpan; }
    }


    /// <summary>
    /// Recomputed from DateTime.Now on every read, so the start moves forward over time. For
    /// example, Days with 3 gives now minus 72 hours, and Weeks with 2 gives now minus 14 days.
    /// </summary>
    public override DateTime StartDate
    {
      get 
      {
        TimeSpan timespan = new TimeSpan();
        switch (DatePart)
        {
          case TimeSpanDatePart.Seconds:
            timespan = TimeSpan.FromSeconds(DateSpan);
            break;
          case TimeSpanDatePart.Minutes:
            timespan = TimeSpan.FromMinutes(DateSpan);
            break;
          case TimeSpanDatePart.Hours:
            timespan = TimeSpan.FromHours(DateSpan);
            break;
          case TimeSpanDatePart.Days:
            timespan = TimeSpan.FromDays(DateSpan);
            break;
          case TimeSpanDatePart.Weeks:
            timespan = TimeSpan.FromDays(DateSpan * 7);
            break;
          default:
            // Any DatePart outside the five handled units throws on read, not at construction.
            throw new ArgumentException("Invalid TimeSpan Date Part: " + DatePart.ToString(), "DatePart");
        }

        // A span reaching back past DateTime.MinValue makes this subtraction throw
        // ArgumentOutOfRangeException.
        return DateTime.Now - timespan;
      }
    }

    public override DateTime EndDate
    {
      get { return DateTime.MaxValue; } //Unbounded
    }
  }
}
