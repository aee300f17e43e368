/*
 * Holds string limits read from a stringType element: no format, no length limit and single line
 * by default.
 */
namespace Elvetix.Core.Configuration.Descriptions
{
	public class StringType
	{
		public StringType()
		{
			this.TextFormat = null;
			this.MaxLength = null;
			this.Multiline = false;
		}

		public string TextFormat { get; set; }

		public int? MaxLength { get; set; }

		public bool Multiline { get; set; }
	}
}
