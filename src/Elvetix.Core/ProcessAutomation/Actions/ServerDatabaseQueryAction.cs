/*
 * Runs a query text and publishes the outcome in the target variable. The constructor turns on
 * ContinueOnError and the querying overlay. OutputVariables is null when no target name is set.
 * The summary shows the base text followed by the query on a new line.
 */
using System;
using Elvetix.Core.ObjectSerializer;

namespace Elvetix.Core.ProcessAutomation.Actions
{
	[SupportsClientProcess( ZenneRixClientType.Mobile_Android, "*" )]
	[SupportsClientProcess( ZenneRixClientType.Mobile_iOS, "*" )]
	public class ServerDatabaseQueryAction : ActionWithTargetVariable, IOutputVariables
	{
		public ServerDatabaseQueryAction()
		{
			ContinueOnError = true;
			ShowQueryingOverlay = true;
		}

		public override ValueDescriptions OutputVariables
		{
			get
			{
				if( String.IsNullOrEmpty( TargetVariableName ) )
					return null;
				return new ValueDescriptions { new VariableDescription( TargetVariableName ) { Source = this } };
			}
		}

		public string Query { get; set; }
		public bool ShowQueryingOverlay { get; set; }
		public string[] CachedColumnOutput { get; set; }

		public override string ToString()
		{
			return base.ToString() + "<br />" + Query;
		}
	}

}
