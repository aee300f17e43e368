/*
 * Pairs an icon's lookup key with the font character that draws it.
 */
namespace Elvetix.Core.Win.UI.FontIcons {
	public class IconValue {
		public IconValue(string key, char character) {
			this.Key = key;
			this.Character = character;
		}
		public string Key { get; set; }
		public char Character { get; set; }
	}
}
