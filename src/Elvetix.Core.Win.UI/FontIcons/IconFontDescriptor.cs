/*
 * Base for icon font modules, each supplying raw font bytes and an icon list built by reflection
 * over an icons type.
 */
using System.Collections.Generic;
using System.Drawing.Text;
using System.Reflection;

namespace Elvetix.Core.Win.UI.FontIcons {
	public abstract class IconFontDescriptor {
		public abstract byte[] TtfFont { get; }
		public abstract IconValue[] Icons { get; }

		public static IEnumerable<IconValue> GetIconsFromType(System.Type iconsType) {
			// Only public static fields are read; a field of any type other than char or IconValue
			// is skipped.
			FieldInfo[] fields = iconsType.GetFields(BindingFlags.Static | BindingFlags.Public);
			foreach(var field in fields) {
				if(typeof(char).Equals(field.FieldType)) {
					// The key is the field's name with underscores turned into hyphens, so a field
					// named a_b yields the key a-b.
					yield return new IconValue(field.Name.Replace('_', '-'), (char)field.GetValue(null));
				} else if(typeof(IconValue).Equals(field.FieldType)) {
					yield return (IconValue)field.GetValue(null);
				}
			}
		}
	}
}
