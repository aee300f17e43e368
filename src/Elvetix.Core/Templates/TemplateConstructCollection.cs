/*
 * A list of child constructs that keeps each item's Parent pointing at the collection's owner.
 * Added items get the owner as their parent, and removed items get null. The non-generic form
 * holds any construct.
 */
using System;
using System.ComponentModel;

namespace Elvetix.Core.Templates
{
	public class TemplateConstructCollection : TemplateConstructCollection<ITemplateConstruct>
	{
		public TemplateConstructCollection(ITemplateConstruct parent) : base(parent)
		{
		}
	}

	public class TemplateConstructCollection<T> : BindingList<T> where T : ITemplateConstruct
	{
		public TemplateConstructCollection(ITemplateConstruct parent)
		{
			if (parent == null)
				throw new ArgumentNullException("parent");

			this.Parent = parent;
		}

		#region Properties

		public TemplateDocument Document
		{
			get
			{
				if (Parent == null)
					return null;

				return this.Parent.RootDocument;
			}
		}

		public ITemplateConstruct Parent { get; internal set; }

		#endregion

		#region Events

		protected override void OnListChanged(ListChangedEventArgs e)
		{
			switch (e.ListChangedType)
			{
				// This runs after BindingList has inserted the item, so NewIndex is its position;
				// adding at index 2 sets this[2].Parent.
				case ListChangedType.ItemAdded:
					((ITemplateConstruct)this[e.NewIndex]).Parent = this.Parent;
					break;
				case ListChangedType.ItemDeleted:
					break;
			}

			// Call pass through since we work in coherence with the base classes list.
			base.OnListChanged(e);
		}

		/// <summary>
		/// The item is read before base.RemoveItem runs, because afterwards that index holds a
		/// different item or is out of range.
		/// </summary>
		protected override void RemoveItem(int index)
		{
			// Make sure we clear this constructs parent.
			ITemplateConstruct removedConstruct = this[index];
			base.RemoveItem(index);
			removedConstruct.Parent = null;
		}

		#endregion
	}
}
