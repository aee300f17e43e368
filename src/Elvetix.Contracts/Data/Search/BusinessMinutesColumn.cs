/*
 * Describes a business-minutes output column bounded by a start and an end string. It derives a
 * column name from those bounds. The copy constructor lets AdvancedSearchCriteria clone its column
 * list element by element.
 */
using System.Runtime.Serialization;
using Newtonsoft.Json;
using Elvetix.Contracts.Data.Search;

namespace Elvetix.Contracts.Data.Search
{
  [DataContract]
  public class BusinessMinutesColumn
  {
    //parameterless constructor for xml serialization
    public BusinessMinutesColumn() { }
    public BusinessMinutesColumn(BusinessMinutesColumn column)
    {
      StartDateTime = column.StartDateTime;
      EndDateTime = column.EndDateTime;
    }

    [DataMember]
    public string StartDateTime { get; set; }

    [DataMember]
    public string EndDateTime { get; set; }

    /// <summary>
    /// Not a data member, so the name is recomputed on every read. For example, start "0800" and
    /// end "1700" give "BusinessMinutesFrom0800To1700"; if either bound is null or empty, the
    /// result is an empty string.
    /// </summary>
    public string ColumnName 
    {
        get
        {
            if (!string.IsNullOrEmpty(StartDateTime) && !string.IsNullOrEmpty(EndDateTime))
                return "BusinessMinutesFrom" + StartDateTime + "To" + EndDateTime;

            return "";
        }
    }

  }
}
