/*
 * A list of subreports with a lookup that returns the first one whose ReportName equals the given
 * name, ignoring case, or null when none matches.
 */
using System;
using System.Collections.Generic;

namespace TalriTia.Reports.Sql
{
    public class SubreportCollection : List<Subreport>
    {
        public SubreportCollection()
        {
        }

        public Subreport this[string reportName]
        {
            get
            {
                foreach (Subreport subreport in this)
                {
                    if (subreport.ReportName.Equals(reportName, StringComparison.OrdinalIgnoreCase))
                        return subreport;
                }

                return null;
            }
        }
    }
}
