namespace Elvetix.Core.Templates
{
	public class LogConstruct : Construct
	{
        #region ctor

        public LogConstruct() : base()
        { }

        #endregion

        public override string Apply()
		{
			string result = base.Apply();

			// outputs the result of this construct to the engine's logger.
			this.Context.ExecutionContext.ExecutionEngine.Settings.Logger.Write(result);
			// The rendered children go only to the logger. The document gets nothing.
			return "";
		}
	}
}
