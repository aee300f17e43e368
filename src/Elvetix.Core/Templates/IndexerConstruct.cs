using System;

namespace Elvetix.Core.Templates
{
	/// <summary>
	/// This is a virtual implementation of a value construct.
	/// </summary>
	public class IndexerConstruct : ValueConstructBase
	{
		#region ctor

		public IndexerConstruct()
		{
		}

		/// <summary>
		/// Parent is set directly and the indexer is not added to the parent's Children. Apply and
		/// Equals therefore never see it.
		/// </summary>
		public IndexerConstruct(ValueConstructBase parent)
		{
			if (parent == null)
			{
				throw new ArgumentNullException("parent");
			}

			this.Parent = parent;
		}

		#endregion

		#region Properties

		/// <summary>
		/// Any child means the owning value must be indexed after lookup.
		/// </summary>
		public bool HasIndexer { get { return this.Children.Count > 0; } }

		#endregion

		#region Methods

		public void Add(IValueConstruct valueConstruct)
		{
			this.Children.Add(valueConstruct);
		}

		/// <summary>
		/// Its children are evaluated one at a time by TemplateExecutionContext.TryGetValue.
		/// </summary>
		public override object Evaluate()
		{
			// An indexer is only evaluated through its children.
			throw new NotSupportedException("An indexer construct cannot be evaluated directly.");
		}

		#endregion
	}
}
