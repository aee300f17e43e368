/*
 * Resolves a named variable against an execution context, then follows an optional chain of child
 * variable constructs, looking each one up on the previous result.
 */
using System;

namespace Elvetix.Core.Templates
{
	public class VariableConstruct : ValueConstructBase
	{
		#region ctor

		private VariableConstruct()
			: base()
		{
			this.Indexer = new IndexerConstruct(this);
		}

		public VariableConstruct(string var)
			: this()
		{
			this.VarName = var;
			this.RelativeContextLevel = 0;
		}

		#endregion

		#region Properties

		/// <summary>
		/// Levels 0 and above both give the nearest enclosing context construct; only a negative
		/// level switches to that context's root document.
		/// </summary>
		public override ITemplateContextConstruct Context
		{
			get
			{
				// Default relative context.
				if (this.RelativeContextLevel == 0)
				{
					return base.Context;
				}

				if (this.RelativeContextLevel < 0)
				{
					// Go up to the root document.
					return base.Context.RootDocument;
				}

				return base.Context;
			}
		}

		public int RelativeContextLevel { get; set; }

		public string VarName { get; set; }

		#endregion

		#region Methods

		public override object Evaluate()
		{
            Validate();

            object result = null;
            // Only this first lookup must succeed, otherwise an Exception is thrown. Later lookups
            // in the chain ignore their return flag and carry on with whatever result they left.
            if (!Context.ExecutionContext.TryGetValue(this, out result))
            {
                throw new Exception("An error occurred while attempting to retrieve the result for parameter: '" + VarName + "'.");
            }

            VariableConstruct construct = this;

            // For a variable a with child b, whose child is c, a is resolved from the context, b
            // on a's value, then c on b's value.
            while (construct.Children.Count > 0)
            {
                // Go into the chain
                construct = (VariableConstruct)construct.Children[0];

                // try to get the result of the child
                Context.ExecutionContext.TryGetValue(result, construct, out result);
            }

			return result;
		}

		public void Validate()
		{
			// At most one child is allowed, and it must be a VariableConstruct, so the chain stays
			// linear.
			if (this.Children.Count > 1)
			{
				throw new InvalidConstructException("Variable Constructs cannot have more than one child.");
			}

			if (this.Children.Count > 0 && !(this.Children[0] is VariableConstruct))
			{
				throw new InvalidConstructException("Variable Constructs can only have a Variable Construct.");
			}
		}

        #endregion
        #region Object overrides

		public override bool Equals(object obj)
		{
			if (!(obj is VariableConstruct))
			{
				return false;
			}

			return base.Equals(obj);
		}

		public override int GetHashCode()
		{
			return this.VarName.GetHashCode();
		}

		public override string ToString()
		{
            return "Variable: " + VarName;
		}
        #endregion
    }
}
