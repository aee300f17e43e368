/*
 * Serializes a HighlightRulesCollection into indented XML in the element and attribute layout that
 * HighlightRulesXmlReader parses. It wraps an XmlTextWriter built over either a stream, encoded as
 * UTF-16, or a TextWriter. Write emits one highlightRules element, and Close flushes and closes
 * the writer, after which the instance can no longer write. Optional font and color attributes are
 * written only when the matching Has flag is set, while gradient style and alignments are always
 * written.
 */
using System;
using System.IO;
using System.Text;
using System.Xml;
using System.Drawing;
using Elvetix.Core.HighlightRules;
using Elvetix.Core.HighlightRules;


namespace Elvetix.Core.HighlightRules
{
	public class HighlightRulesXmlWriter
	{
		private XmlTextWriter _xw;


		//////////////////////////////////////////////////////////////////////
		public HighlightRulesXmlWriter(Stream stream)
		{
			_xw = new XmlTextWriter(stream, Encoding.Unicode);
			_xw.Formatting = Formatting.Indented;
		}


		//////////////////////////////////////////////////////////////////////
		public HighlightRulesXmlWriter(TextWriter tw)
		{
			_xw = new XmlTextWriter(tw);
			_xw.Formatting = Formatting.Indented;
		}


		//////////////////////////////////////////////////////////////////////
		public void Close()
		{
			if (_xw != null)
			{
				_xw.Flush();
				// Closing an XmlTextWriter also closes the stream or TextWriter it wraps. Setting
				// the field to null makes a second Close do nothing.
				_xw.Close();
				_xw = null;
			}
		}


		//////////////////////////////////////////////////////////////////////
		public void Write(HighlightRulesCollection highlightRules)
		{
			// No XML declaration is written, only the root element.
			_xw.WriteStartElement("highlightRules");
			{
				foreach (HighlightRule rule in highlightRules)
				{
					WriteRule(rule);
				}
			}
			_xw.WriteEndElement();
		}


		//////////////////////////////////////////////////////////////////////
		private void WriteRule(HighlightRule rule)
		{
			_xw.WriteStartElement("highlightRule");

			// A single condition is written directly, and two or more are each wrapped in their
			// own conditions element; the reader accepts both shapes. With no conditions, nothing
			// is written.
			if (rule.Conditions.Count == 1)
			{
				WriteCondition(rule.Conditions[0]);
			}
			else
			{
				foreach (Condition condition in rule.Conditions)
				{
					_xw.WriteStartElement("conditions");
					WriteCondition(condition);
					_xw.WriteEndElement();
				}
			}

			
			WriteAppearance(rule.Appearance);


			_xw.WriteEndElement();
		}


		//////////////////////////////////////////////////////////////////////
		private void WriteCondition(Condition condition)
		{
			_xw.WriteStartElement("condition");
			_xw.WriteAttributeString("field", condition.Field);
			_xw.WriteAttributeString("valueType", condition.ValueType.ToString());
			_xw.WriteAttributeString("operator", condition.ComparisonOperator.ToString());
			// A null Value is written as an empty attribute, so it reads back as an empty string.
			_xw.WriteAttributeString("value", condition.Value);
			if (condition.StringComparisonType.HasValue)
			{
				// The comparison type is written as its integer value, for example 5 for
				// OrdinalIgnoreCase.
				_xw.WriteAttributeString("stringComparisonType", Convert.ToInt32(condition.StringComparisonType.Value).ToString());
			}			
			_xw.WriteEndElement();
		}


		//////////////////////////////////////////////////////////////////////
		private void WriteAppearance(HighlightAppearance appearance)
		{
			_xw.WriteStartElement("appearance");

			if (appearance.HasBackColor)
			{
				WriteColorAttribute("backColor1", appearance.BackColor);
			}
			if (appearance.HasBackColor2)
			{
				WriteColorAttribute("backColor2", appearance.BackColor2);
			}
			_xw.WriteAttributeString("backGradientStyle", appearance.BackGradientStyle.ToString());


			//
			// font
			//
			if (appearance.HasFont)
			{
				WriteFont(appearance.Font);
			}


			_xw.WriteEndElement();
		}


		//////////////////////////////////////////////////////////////////////
		private void WriteFont(AppearanceText font)
		{
			_xw.WriteStartElement("font");

			if (font.HasColor)
			{
				WriteColorAttribute("color", font.Color);
			}

			if (font.HasFontName)
			{
				_xw.WriteAttributeString("name", font.FontName);
			}

			if (font.HasSize)
			{
				_xw.WriteAttributeString("size", font.Size.Value.ToString());
			}

			if (font.HasBold)
			{
				_xw.WriteAttributeString("bold", font.Bold.ToString());
			}

			if (font.HasUnderline)
			{
				_xw.WriteAttributeString("underline", font.Underline.ToString());
			}

			if (font.HasStrikethrough)
			{
				_xw.WriteAttributeString("strikethrough", font.Strikethrough.ToString());
			}

			_xw.WriteAttributeString("horizontalAlignment", font.HorizontalAlignment.ToString());
			_xw.WriteAttributeString("verticalAlignment", font.VerticalAlignment.ToString());
			_xw.WriteEndElement();
		}


		//////////////////////////////////////////////////////////////////////
		private void WriteColorAttribute(string attributeName, Color color)
		{
			// Alpha is dropped and named colors are written as numbers: Color.Red becomes
			// RGB(255,0,0), the form ReadColor parses.
			_xw.WriteAttributeString(attributeName, string.Format("RGB({0},{1},{2})", color.R, color.G, color.B));
		}
	}
}
