namespace Elvetix.Core.Templates
{
	/// <summary>
	/// NOTE: Any methods, properties or members that are not apart of ITemplateConstruct are specific to this TemplateDocument,
	/// and may not match the behaviors of other implmentations.
	/// </summary>
	public class TemplateDocument : TemplateContextConstruct
	{
		#region ctor

		/// <summary>
		/// Creates a new instance of a TemplateDocument.
		/// </summary>
		public TemplateDocument() : base()
		{
			// The root document has no parent.
			this.Parent = null;
		}

		#endregion

		#region Methods

		/// <summary>
		/// The top level root applies all constructs within it and returns the final result.
		/// </summary>
		/// <returns></returns>
		public override string Apply()
		{
			// The document adds no text of its own. Its output is the concatenated output of its
			// top-level constructs, in order.
			string sResult = "";

			foreach (ITemplateConstruct construct in this.Children)
			{
				sResult += construct.Apply();
			}

			return sResult;
		}
		#endregion
	}
}
