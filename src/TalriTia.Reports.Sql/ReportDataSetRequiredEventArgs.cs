/*
 * Event data for a dataset request, carrying the query, the dataset, the supplied parameter values
 * and a validity flag, all set only within this assembly. GetInputParameter returns the first
 * value whose name matches ignoring case, or null when nothing matches or no values are set.
 */
using System;
using System.Linq;
using Elvetix.Contracts.Data.Reports;

namespace TalriTia.Reports.Sql
{
	public class ReportDataSetRequiredEventArgs : EventArgs
	{
		public ReportDataSetRequiredEventArgs()
		{
		}

		public string Query { get; internal set; }

		public ReportDataSetInfo DataSetInfo { get; internal set; }

		public ReportParameterInputValue[] ParameterValues { get; internal set; }

		public bool IsQueryValid { get; internal set; }

		public ReportParameterInputValue GetInputParameter(string name)
		{
			if (ParameterValues == null)
				return null;

			return ParameterValues.FirstOrDefault(i => string.Equals(i.Name, name, StringComparison.OrdinalIgnoreCase));
		}
	}
}
