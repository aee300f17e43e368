using System;

namespace Elvetix.Core.Templates
{
    /// <summary>
    /// An if / else-if chain. The first child whose condition is true is the only one applied.
    /// </summary>
    public class IfGroupConstruct : Construct
    {
        public IfGroupConstruct()
            : base()
        { }

        #region Methods

        public void Validate()
        {
            foreach (var construct in this.Children)
            {
                if (!(construct is IfConstruct))
                {
                    throw new TemplateRuntimeException("The if group can only contain if constructs.");
                }
            }
        }

        public override string Apply()
        {
            // Validated on every apply, so a stray non-if child throws before any condition is
            // evaluated.
            this.Validate();

            foreach (IfConstruct ifConstruct in this.Children)
            {
                // We will only return the result if it evaluates to true.
                if (ifConstruct.Evaluate())
                {
                    // Conditions after the first true one are not evaluated. An empty group, or
                    // one with no match, outputs an empty string.
                    return ifConstruct.Apply();
                }
            }

            return string.Empty;
        }

        #endregion
    }

    /// <summary>
    /// A conditional holding one or two value constructs in Conditions, plus an optional
    /// comparison.
    /// </summary>
    public class IfConstruct : Construct
    {
        public IfConstruct()
            : base()
        {
            // Conditions are parented to this construct, so they resolve against the enclosing
            // context.
            this.Conditions = new TemplateConstructCollection<ValueConstructBase>(this);
        }

        #region Properties

        public ConditionalComparisonType Comparison { get; set; }

        public TemplateConstructCollection<ValueConstructBase> Conditions { get; private set; }

        public ValueConstructBase Left
        {
            get
            {
                if (this.Conditions.Count > 0)
                {
                    return this.Conditions[0];
                }

                return null;
            }
        }

        public ValueConstructBase Right
        {
            get
            {
                if (this.Conditions.Count > 1)
                {
                    return this.Conditions[1];
                }

                return null;
            }
        }

        #endregion

        #region Methods

        /// <summary>
        /// Validates the state of this construct. An exception is thrown if critical pieces are missing.
        /// </summary>
        public void Validate()
        {
            // Left is null only when Conditions is empty.
            if (this.Left == null && this.Right == null)
            {
                throw new TemplateRuntimeException("You must specify at least one conditional statement.");
            }

            if (this.Conditions.Count > 2)
            {
                throw new TemplateRuntimeException("You can only have at most 2 conditions");
            }
        }


        /// <summary>
        /// Evaluates the result of this constructs parameters.
        /// <example>
        /// Parameter checking Rules.
        /// if(1 == 1)      - Left Param: Value = 1, Operator = ==, Right Param = Value = 1
        /// if(logic)       - Left Param: Value = true;
        /// if(logic==true) - Left Param: Value = true, Operator = ==, Right Param = Value = true;
        /// if your var is 1 - if(var)
        /// if your var is empty ("") - if(var=="")
        /// </example>
        /// </summary>
        public virtual bool Evaluate()
        {
            this.Validate();

            // Simple conditional 'if' statement, check to see if the left parameter has a value.
            if (this.Right == null)
            {
                // We want to check if the value is actually there. Exists wont evaluate to true
                // if it resolves to a null (DBNull.Value) value or does not exist.
                if (this.Left is VariableConstruct)
                {
                    VariableConstruct variableConstruct = (VariableConstruct)this.Left;
                    object val = null;

                    // An unresolvable variable gives false here instead of the exception
                    // VariableConstruct.Evaluate would throw.
                    if (!this.Context.ExecutionContext.TryGetValue(variableConstruct, out val))
                    {
                        return false;
                    }
                }

                object result = this.Left.Evaluate();

                // check if its null or empty
                if (TemplateUtils.IsEmpty(result))
                {
                    return false;
                }

                // Do a special check for ints and values.
                if (result is int || result is long || result is decimal)
                {
                    if (Convert.ToDouble(result) == 0.0D)
                    {
                        return false;
                    }
                }

                return true;
            }

            //
            // Paramater value checking. We simply convert the parameters into strings and compare their values.
            //
            object left = this.Left.Evaluate();
            object right = this.Right.Evaluate();

            // if both values are empty then they are the same
            if(TemplateUtils.IsEmpty(left) && TemplateUtils.IsEmpty(right))
            { 
                return this.Comparison == ConditionalComparisonType.Equals
                    || this.Comparison == ConditionalComparisonType.GreaterThanOrEquals
                    || this.Comparison == ConditionalComparisonType.LessThanOrEquals;
            }
            
            switch (this.Comparison)
			{
				case ConditionalComparisonType.Equals:
					// Compared as strings, ordinally. The int 1 equals "1" but not "1.0".
					return string.Equals(Convert.ToString(left), Convert.ToString(right));
				case ConditionalComparisonType.NotEquals:
					return !string.Equals(Convert.ToString(left), Convert.ToString(right));
				case ConditionalComparisonType.GreaterThan:
					return Convert.ToDouble(left) > Convert.ToDouble(right);
				case ConditionalComparisonType.GreaterThanOrEquals:
					return Convert.ToDouble(left) >= Convert.ToDouble(right);
				case ConditionalComparisonType.LessThan:
					return Convert.ToDouble(left) < Convert.ToDouble(right);
				case ConditionalComparisonType.LessThanOrEquals:
					return Convert.ToDouble(left) <= Convert.ToDouble(right);
				default:
					throw new TemplateRuntimeException("Invalid comparison type: " + this.Comparison.ToString());
			}
		}

		/// <summary>
		/// Applies every child without checking the condition. Whether this branch runs is decided
		/// by IfGroupConstruct.
		/// </summary>
		public override string Apply()
		{
			string result = "";

			// We want to apply all of our children constructs regardless of evaluation.
			foreach (ITemplateConstruct child in this.Children)
			{
				result += child.Apply();
			}

			return result;
		}

		#endregion
	}

	/// <summary>
	/// Negates the if condition, so an unresolvable variable makes an unless true.
	/// </summary>
	public class UnlessConstruct : IfConstruct
	{
		#region Properties
		public override bool Evaluate()
		{
			return !(base.Evaluate());
		}
        #endregion
        #region ctor
        public UnlessConstruct() : base()
        { }

        #endregion
    }
}
