using System.Xml;

namespace TalriTia.Reports.Sql
{
	/// <summary>
	/// A report definition (a main report or a subreport) whose datasets, parameters and code can be read.
	/// </summary>
	public interface IReport
	{
		XmlDocument ReportDocument { get; }

		ReportParameterInfoExCollection Parameters { get; }

		string Code { get; }

		string[] CodeModules { get; }
	}
}
