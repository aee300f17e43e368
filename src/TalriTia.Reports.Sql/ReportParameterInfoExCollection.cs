/*
 * A list of extended report parameters with a lookup that returns the first one whose Name equals
 * the given name, ignoring case, or null when there is none.
 */
using System;
using System.Collections.Generic;

namespace TalriTia.Reports.Sql
{
    public class ReportParameterInfoExCollection : List<ReportParameterInfoEx>
    {
        public ReportParameterInfoExCollection()
        {
        }

        public ReportParameterInfoEx this[string name]
        {
            get
            {
                foreach (ReportParameterInfoEx reportParameterInfoEx in this)
                {
                    if (reportParameterInfoEx.Name.Equals(name, StringComparison.OrdinalIgnoreCase))
                        return reportParameterInfoEx;
                }

                return null;
            }
        }
    }
}
