/*
 * Pairs a search criteria of any known subclass with its id and name as one data-contract record.
 */
using System.Runtime.Serialization;
using System;
using Elvetix.Contracts.Data.Search;

namespace Elvetix.Contracts.Data.Search
{
  [DataContract]
  public class SearchCriteriaRecord
  {
    [DataMember]
    public int      Id        { get; set; }

    [DataMember]
    public String   Name      { get; set; }

    [DataMember]
    public SearchCriteria Criteria { get; set; }
  }
}
