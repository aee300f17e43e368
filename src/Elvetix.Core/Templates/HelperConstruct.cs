using System;
using System.Collections.Generic;

namespace Elvetix.Core.Templates
{
	/// <summary>
	/// NOTE:
	/// Helpers are usually matched by parameters. Like if we had a method:
	/// public object TIME_HELPER(string param1, string param2{in the helper lib}) and we just did {{TIME_HELPER va1}},
	/// only va1 will be passed up to the method, and it will crash because it wont find param2 - default values are ignored.
	/// It may be possible to fix this later, but currently the js version of this script does the same thing. So we are keeping
	/// consistency with it.
	/// </summary>
	public class HelperConstruct : ValueConstructBase
	{
		#region ctor

		private HelperConstruct() : base()
		{
			// Created here because TryGetValue reads Indexer.HasIndexer for every helper as well.
			this.Indexer = new IndexerConstruct(this);
		}

		public HelperConstruct(string name) : this()
		{
			if (string.IsNullOrEmpty(name))
			{
				throw new ArgumentNullException("name");
			}

			// Positional arguments live in Children. Named arguments live separately in HashArgs.
			this.HashArgs = new TemplateConstructCollection<HelperConstruct.HashArgConstruct>(this);
			this.Name = name;
		}

		#endregion

		#region Properties

		public string Name { get; set; }

		public TemplateConstructCollection<HelperConstruct.HashArgConstruct> HashArgs { get; private set; }

		#endregion

		#region Methods

		public void Validate()
		{
			// Make sure all our construct children are value constructs.
			foreach (ITemplateConstruct child in this.Children)
			{
				if (!(child is ValueConstructBase))
				{
					throw new TemplateRuntimeException("Helpers only accept Value typed constructs.");
				}
			}
		}

		public override object Evaluate()
		{
			this.Validate();

            // Organize all the arguments that we want to send into the method.
			List<object> argValues = new List<object>();
			// Every argument is evaluated before the helper runs, so a failing argument throws
			// first. Positional arguments follow child order.
			foreach (ValueConstructBase child in this.Children)
			{
				argValues.Add(child.Evaluate());
			}

            // Evaluate the hash values.
			HashArgValues hashargValues = new HashArgValues();
			foreach (HashArgConstruct construct in this.HashArgs)
			{
				// A repeated hash argument name makes Dictionary.Add throw ArgumentException.
				hashargValues.Add(construct.Name, construct.Evaluate());
			}

			object result = null;
			// Any engine failure is reported with the helper name. A successful call may still
			// return null.
			if (!this.Context.ExecutionContext.ExecutionEngine.TryExecuteHelper(this, hashargValues, out result, argValues.ToArray()))
			{
				throw new TemplateRuntimeException("An error occurred while trying to evaluate the Helper: " + this.Name + ".");
			}

			return result;
		}
        #endregion
        #region Object overrides

		public override string ToString()
		{
			return "Helper: " + this.Name;
		}
        #endregion

        #region Child Classes
        /// <summary>
        /// A named argument, name=value, holding exactly one value construct as its child.
        /// </summary>
        public class HashArgConstruct : ValueConstructBase
        {
            public HashArgConstruct(string name)
            {
                if (string.IsNullOrEmpty(name))
                {
                    throw new ArgumentNullException("name");
                }

                this.Name = name;
            }

            public string Name { get; private set; }

            public override object Evaluate()
            {
                this.Validate();
                // Validate guarantees a single value child, so the cast and index here are valid.
                return ((ValueConstructBase)this.Children[0]).Evaluate();
            }

            #region Methods

            private void Validate()
            {
                if (this.Children.Count > 1)
                {
                    throw new TemplateRuntimeException("A hash argument construct cannot have more than one value.");
                }
                else if (this.Children.Count <= 0)
                {
                    throw new TemplateRuntimeException("A hash argument construct must have a value.");
                }
                else
                {
                    if (!(this.Children[0] is ValueConstructBase))
                    {
                        throw new TemplateRuntimeException("The hash argument constructs value must be a value construct");
                    }
                }
            }
            #endregion
        }
        /// <summary>
        /// Maps hash argument names to evaluated values, with case-sensitive keys.
        /// </summary>
        public class HashArgValues : Dictionary<string, object>
        {
        }
        #endregion
    }
}
