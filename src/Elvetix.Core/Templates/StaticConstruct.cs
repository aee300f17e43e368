namespace Elvetix.Core.Templates
{
	public class StaticConstruct : ValueConstructBase
	{
		#region ctor

		static StaticConstruct()
		{
			// One shared instance stands for a null or empty argument. Changing its Value affects
			// every user.
			_nullConstruct = new StaticConstruct(null);
		}

		public StaticConstruct(string value)
			: base()
		{
			this.Indexer = new IndexerConstruct(this);
			this.Value = value;
			// Static text is never escaped by Apply.
			this.NoEscape = true;
		}

		#endregion

		#region Properties

		/// <summary>
		/// Get the original text string value.
		/// </summary>
		public string Value { get; set; }

		/// <summary>
		/// Get the null construct. This means that the parent method/helper/element should consider
		/// this construct a null argument or empty.
		/// </summary>
		public static StaticConstruct Null
		{
			get
			{
				return _nullConstruct;
			}
		}

		#endregion

		#region Methods

		/// <summary>
		/// Evaluates the value of the construct.
		/// </summary>
		/// <returns></returns>
		public override object Evaluate()
		{
			// The default result we output is the static value itself.
			string result = this.Value;

			// A null Value is returned unchanged. Otherwise it is trimmed and then unescaped.
			if (result != null)
			{
				if (this.ExcludeLeadingWhitespace)
				{
					result = result.TrimStart();
				}
				if (this.ExcludeTrailingWhitespace)
				{
					result = result.TrimEnd();
				}

				// Remove any escapted chars - chars escaped that need it.
				result = TemplateParser.RemoveEscapeChars(result, '\\', TemplateParser.REQUIRES_ESCAPE);
			}

			return result;
		}

		public override string ToString()
		{
			return this.Value;
		}

		public override bool Equals(object obj)
		{
			if (obj is StaticConstruct)
			{
				StaticConstruct otherStatic = (StaticConstruct)obj;

				// Null and empty values count as equal to each other.
				if (TemplateUtils.IsEmpty(this.Value) && TemplateUtils.IsEmpty(otherStatic.Value))
				{
					return true;
				}

				if (string.Equals(this.Value, otherStatic.Value))
				{
					return true;
				}
			}

			return false;
		}

		public override int GetHashCode()
		{
			if (this.Value == null) { return 0; }

			return this.Value.GetHashCode();
		}

		#endregion
		private static readonly StaticConstruct _nullConstruct;
	}
}
