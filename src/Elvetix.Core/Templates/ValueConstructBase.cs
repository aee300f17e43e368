using System;

namespace Elvetix.Core.Templates
{
	public abstract class ValueConstructBase : Construct, IValueConstruct
	{
		#region ctor

		public ValueConstructBase()
		{
		}

		#endregion

		#region Properties

		/// <summary>
		/// Get or set a value indicating if we should allow escape charactuers.
		/// </summary>
		public bool NoEscape { get; set; }

		public IndexerConstruct Indexer { get; protected set; }

		#endregion

		#region Methods

		/// <summary>
		/// Equal when the runtime types match and the children are pairwise equal. The construct's
		/// own properties are not compared.
		/// </summary>
		public override bool Equals(object obj)
		{
			if (obj == null)
			{
				return false;
			}

			if (obj.GetType().Equals(this.GetType()))
			{
				ValueConstructBase otherValue = (ValueConstructBase)obj;

				if (this.Children.Count == otherValue.Children.Count)
				{
					for (int i = 0; i < this.Children.Count; i++)
					{
						if (!this.Children[i].Equals(otherValue.Children[i]))
						{
							// as soon as one construct doesn't match.
							return false;
						}
					}

					return true;
				}
			}

			return false;
		}

		public override int GetHashCode()
		{
			return base.GetHashCode();
		}

		public override string Apply()
		{
			object value = this.Evaluate();

            // Converted through the engine settings. A null or empty conversion becomes an empty
            // string.
            string result = Context.ExecutionContext.ExecutionEngine.Settings.ConvertToString(value);
            result = string.IsNullOrEmpty(result) ? string.Empty : result;

			// Check the whitespace settings
			if (this.ExcludeLeadingWhitespace)
			{
				// Trimming happens before escaping, so characters added by escaping are never
				// trimmed.
				result = result.TrimStart();
			}

			if (this.ExcludeTrailingWhitespace)
			{
				result = result.TrimEnd();
			}

			// check if we are allowing escape chars
			if (this.NoEscape != true)
			{
				// Escaped unless NoEscape is set.
				result = Context.ExecutionContext.ExecutionEngine.Settings.EscapeString(result);
			}

			return result;
		}

		public abstract object Evaluate();

		#endregion

	}
}
