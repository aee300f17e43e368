/*
 * A list of datasets with a lookup that returns the first dataset whose Name equals the given
 * name, ignoring case, or null when none does; each entry needs a non-null Name.
 */
using System;
using System.Collections.Generic;

namespace TalriTia.Reports.Sql
{
    public class ReportDataSetInfoCollection : List<ReportDataSetInfo>
    {
        public ReportDataSetInfoCollection()
        {
        }

        public ReportDataSetInfo this[string name]
        {
            get
            {
                foreach(ReportDataSetInfo reportDataSetInfo in this)
                {
                    if (reportDataSetInfo.Name.Equals(name, StringComparison.OrdinalIgnoreCase))
                        return reportDataSetInfo;
                }

                return null;
            }
        }
    }
}
