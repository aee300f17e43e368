namespace Elvetix.Core.Templates
{
	/// <summary>
	/// A comment construct will ignore all children constructs when
	/// the apply method is called.
	/// </summary>
	public class CommentConstruct : Construct
	{
		#region ctor

		public CommentConstruct(string comment)
		{
			this.Comment = comment;
		}

		#endregion

		#region Properties

		/// <summary>
		/// Gets or sets the comment portion of the template construct.
		/// </summary>
		public string Comment { get; set; }

		#endregion

		#region Methods

		/// <summary>
		/// Apply does nothing with the currently loaded comment.
		/// </summary>
		/// <returns></returns>
		public override string Apply()
		{
			// Children are never applied, so helpers or logs inside a comment never run.
			return "";
		}
        #endregion
    }
}
