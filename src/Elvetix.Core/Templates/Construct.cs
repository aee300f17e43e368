namespace Elvetix.Core.Templates
{
    /// <summary>
    /// Base of every node in the template tree. Children are kept in a collection that sets each
    /// child's Parent to this construct.
    /// </summary>
    public abstract class Construct : ITemplateConstruct
    {
        #region Member variables

        private TemplateConstructCollection _lsConstructs;

        #endregion

        #region ctor
        public Construct()
        {
            this._lsConstructs = new TemplateConstructCollection(this);
        }
        #endregion

        #region Properties

        /// <summary>
        /// Get or set a value indicating if we should remove leading white.
        /// </summary>
        public bool ExcludeLeadingWhitespace { get; set; }

        /// <summary>
        /// Get or set a value indicating if we should remove trailing white.
        /// </summary>
        public bool ExcludeTrailingWhitespace { get; set; }

        /// <summary>
        /// Get's a value indicating if this construct will
        /// produce something that is placed in the document.
        /// </summary>
        public bool IsOutputToDocument
        {
            get
            {
                // Only variables and helpers sitting directly under a context construct count as
                // output. Values used as if-conditions or helper arguments do not.
                if (this is VariableConstruct || this is HelperConstruct)
                {
                    if (this.Parent is ITemplateContextConstruct)
                    {
                        return true;
                    }
                }

                return false;
            }
        }

        /// <summary>
        /// Get's the child constructs.
        /// </summary>
        public TemplateConstructCollection Children
        {
            get
            {
                return this._lsConstructs;
            }
        }

        /// <summary>
        /// Get's the root TemplateDocument.
        /// </summary>
        public virtual TemplateDocument RootDocument
        {
            get
            {
                // if its a template doc then this is the root. return 'this'.
                if (this is TemplateDocument) return (TemplateDocument)this;

                // if the parent is null then we are at the top, but not a template document.
                if (this.Parent == null) return null;

                // else we are in the middle. return the result through recursion up the chain
                return this.Parent.RootDocument;
            }
        }

        /// <summary>
        /// Get or sets the parent template construct.
        /// </summary>
        public ITemplateConstruct Parent { get; set; }

        /// <summary>
        /// Get's the level in the tree.
        /// </summary>
        public int Level
        {
            get
            {
                // The root is level 0. A variable inside a loop inside the document is level 2.
                int iLevel = 0;

                ITemplateConstruct child = this;

                // start at the bottom and move up.
                while (child.Parent != null)
                {
                    iLevel++;
                    child = child.Parent;
                }

                return iLevel;
            }
        }

        /// <summary>
        /// Gets the current execution context.
        /// </summary>
        public virtual ITemplateContextConstruct Context
        {
            get
            {
                // Go up the tree to find the first template context construct.
                for (ITemplateConstruct child = this.Parent; child != null; child = child.Parent)
                {
                    if (child is ITemplateContextConstruct)
                    {
                        return (ITemplateContextConstruct)child;
                    }
                }

                // The fallback is null for a construct not attached to a document.
                return this.RootDocument;
            }
        }

        #endregion

        #region Methods

        /// <summary>
        /// Applies the template construct to the given document.
        /// </summary>
        public virtual string Apply()
        {
            string sResult = "";

            // apply each child constructs
            foreach (ITemplateConstruct construct in this.Children)
            {
                // Children are applied in order and their output concatenated.
                sResult += construct.Apply();
            }

            return sResult;
        }

        /// <summary>
        /// Checks if this construct has a parent of type 'T'.
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <returns></returns>
        public bool HasParent<T>() where T : ITemplateConstruct
        {
            if (this.Parent == null) return false;

            // move up the chain until we find a construct of the given type.
            for (ITemplateConstruct parent = this.Parent; parent != null; parent = parent.Parent)
            {
                if (parent is T)
                    return true;
            }

            return false;
        }
        #endregion
    }
}
