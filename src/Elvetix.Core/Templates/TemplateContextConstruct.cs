/*
 * A construct that opens a new value context. ContextValue gives the value its children resolve
 * against, and ExecutionContext holds the lookup state used while it is applied.
 */
namespace Elvetix.Core.Templates
{
    public class TemplateContextConstruct : Construct, ITemplateContextConstruct, ITemplateConstruct
    {
        #region Member variables

        private IValueConstruct _contextValue = null;

        #endregion

        #region ctor

        public TemplateContextConstruct()
            : base()
        { }

        #endregion

        #region Properties

        public bool IsRootContext
        {
            get
            {
                // True only for the tree's root document, which is found by walking Parent links
                // upward.
                return this.RootDocument == this;
            }
        }

        public IValueConstruct ContextValue 
        {
            get
            {
                return this._contextValue;
            }
            set
            {
                this._contextValue = value;

                // make sure we set the value parent to us.
                if (this._contextValue != null)
                {
                    // Re-parenting the value makes its own Context lookup resolve to this
                    // construct.
                    this._contextValue.Parent = this;
                }
            }
        }

		public ITemplateExecutionContext ExecutionContext { get; set; }

        #endregion
    }
}
