/*
 * Parses highlight-rule XML into a HighlightRulesCollection; LoadXml must run before Read, which
 * uses the document LoadXml stored. Read finds the first element with the given name anywhere in
 * the document and builds one HighlightRule per highlightRule child. Each rule takes conditions
 * given directly or wrapped in conditions elements, plus an appearance with an optional font. A
 * missing required condition attribute throws XmlException, and an unparsable value type or
 * operator throws ArgumentException. Unreadable colors are skipped, while unknown gradient styles
 * and alignments fall back to a default.
 */
using System;
using System.Xml;
using System.Drawing;
using System.Text.RegularExpressions;
using Elvetix.Core.Utilities;


namespace Elvetix.Core.HighlightRules
{
	public class HighlightRulesXmlReader
	{
		private XmlDocument _doc;


		//////////////////////////////////////////////////////////////////////
		public HighlightRulesXmlReader()
		{
		}


		//////////////////////////////////////////////////////////////////////
		public void LoadXml(string ruleData)
		{
			// Each call replaces any earlier document; malformed text makes XmlDocument.LoadXml
			// throw XmlException.
			_doc = new XmlDocument();
			_doc.LoadXml(ruleData);
		}


		//////////////////////////////////////////////////////////////////////
		public HighlightRulesCollection Read()
		{
			return Read("highlightRules");
		}


		//////////////////////////////////////////////////////////////////////
		public HighlightRulesCollection Read(string rulesElementName)
		{
			// The // prefix searches the whole document, and SelectSingleNode returns the first
			// match in document order.
			string xpath = "//" + rulesElementName + "";
			XmlNode node = _doc.SelectSingleNode(xpath);
			// A missing element gives null, while an element that is present but holds no rules
			// gives an empty collection.
			if (node != null)
			{
				return ReadRules(node);
			}

			//
			// default
			//
			return null;
		}


		//////////////////////////////////////////////////////////////////////
		private HighlightRulesCollection ReadRules(XmlNode rulesNode)
		{
			// Only direct children of the rules element are read, so highlightRule elements nested
			// deeper are ignored.
			HighlightRulesCollection rules = new HighlightRulesCollection();
			foreach (XmlNode node in rulesNode.ChildNodes)
			{
				// Names are compared exactly, so case must match. Comments, whitespace and other
				// elements are skipped.
				if (string.Equals(node.Name, "highlightRule"))
				{
					rules.Add(ReadRule(node));
				}
			}

			return rules;
		}


		//////////////////////////////////////////////////////////////////////
		private HighlightRule ReadRule(XmlNode ruleNode)
		{
			HighlightRule rule = new HighlightRule();
			// Direct condition elements and conditions groups may be mixed and are appended in
			// document order. If appearance occurs more than once, the last one wins.
			foreach (XmlNode node in ruleNode.ChildNodes)
			{
				if (string.Equals(node.Name, "conditions"))
				{
					ReadConditions(node, rule);
				}
				else if (string.Equals(node.Name, "condition"))
				{
					Condition condition = ReadCondition(node);
					rule.Conditions.Add(condition);
				}
				else if (string.Equals(node.Name, "appearance"))
				{
					HighlightAppearance appearance = ReadAppearance(node);
					rule.Appearance = appearance;
				}
			}

			return rule;
		}


		//////////////////////////////////////////////////////////////////////
		private void ReadConditions(XmlNode conditionsNode, HighlightRule rule)
		{
			foreach (XmlNode node in conditionsNode.ChildNodes)
			{
				if (string.Equals(node.Name, "condition"))
				{
					Condition condition = ReadCondition(node);
					rule.Conditions.Add(condition);
				}
			}
		}


		//////////////////////////////////////////////////////////////////////
		private Condition ReadCondition(XmlNode conditionNode)
		{
			Condition condition = new Condition();

			XmlAttribute attr = conditionNode.Attributes["field"];
			if (attr == null)
			{
				throw new XmlException("Required attribute missing.  'Condition' element has no 'field' attribute.");
			}

			condition.Field = attr.Value;


			//
			// valueType
			//
			attr = conditionNode.Attributes["valueType"];
			if (attr == null)
			{
				throw new XmlException("Required attribute missing.  'Condition' element has no 'valueType' attribute.");
			}
			HighlightValueType valueType;
			if (EnumEx.TryParse<HighlightValueType>(attr.Value, true, out valueType))
			{
				condition.ValueType = valueType;
			}
			else
			{
				// Bad enum text throws ArgumentException rather than XmlException, so callers
				// catching only XmlException will not see it.
				throw new ArgumentException("Invalid HighlightValueType: " + attr.Value);
			}


			//
			// operator
			//
			attr = conditionNode.Attributes["operator"];
			if (attr == null)
			{
				throw new XmlException("Required attribute missing.  'Condition' element has no 'operator' attribute.");
			}

			ConditionComparisonOperator ccOperator;
			if (EnumEx.TryParse<ConditionComparisonOperator>(attr.Value, true, out ccOperator))
			{
				condition.ComparisonOperator = ccOperator;
			}
			else
			{
				throw new ArgumentException("Invalid ConditionComparisonOperator: " + attr.Value);
			}


			//
			// field
			//
			attr = conditionNode.Attributes["field"];
			if (attr == null)
			{
				throw new XmlException("Required attribute missing.  'Condition' element has no 'field' attribute.");
			}

			condition.Field = attr.Value;


			//
			// stringComparisonType
			//
			attr = conditionNode.Attributes["stringComparisonType"];
			// stringComparisonType and value are optional; when either is absent, the condition
			// keeps whatever its constructor set.
			if (attr != null)
			{
				StringComparison strCompareType;
				if (EnumEx.TryParse<StringComparison>(attr.Value, true, out strCompareType))
				{
					condition.StringComparisonType = strCompareType;
				}
				else
				{
					throw new ArgumentException("Invalid StringComparisonType: " + attr.Value);
				}
			}

			
			//
			// value
			//
			attr = conditionNode.Attributes["value"];
			if (attr != null)
			{
				condition.Value = attr.Value;
			}


			// The returned condition always has Field, ValueType and ComparisonOperator set, since
			// each is required above.
			return condition;
		}


		//////////////////////////////////////////////////////////////////////
		private HighlightAppearance ReadAppearance(XmlNode appearanceNode)
		{
			HighlightAppearance appearance = new HighlightAppearance();
			XmlAttribute attr = null;


			//
			// backColor
			//
			attr = appearanceNode.Attributes["backColor1"];
			// The backColor1 attribute fills BackColor. A color that ReadColor cannot read comes
			// back as Color.Empty and leaves the property untouched.
			if (attr != null)
			{
				Color color = ReadColor(attr.Value);
				if (color != Color.Empty)
				{
					appearance.BackColor = color;
				}
			}


			//
			// backColor2
			//
			attr = appearanceNode.Attributes["backColor2"];
			if (attr != null)
			{
				Color backColor2 = ReadColor(attr.Value);
				if (backColor2 != Color.Empty)
				{
					appearance.BackColor2 = backColor2;
				}
			}


			//
			// backGradientStyle
			//
			attr = appearanceNode.Attributes["backGradientStyle"];
			if (attr != null)
			{
				HighlightGradientStyle grStyle;
				if (EnumEx.TryParse<HighlightGradientStyle>(attr.Value, true, out grStyle))
				{
				}
				else
				{
					// An unknown style falls back to None instead of throwing, unlike the
					// condition enums.
					grStyle = HighlightGradientStyle.None;
				}
				appearance.BackGradientStyle = grStyle;
			}


			//
			// font
			//
			foreach (XmlNode node in appearanceNode.ChildNodes)
			{
				// Only the first font child is read.
				if (string.Equals(node.Name, "font"))
				{
					appearance.Font = ReadFont(node);
					break;
				}
			}


			return appearance;
		}
		//////////////////////////////////////////////////////////////////////
		private AppearanceText ReadFont(XmlNode fontNode)
		{
			AppearanceText font = new AppearanceText();
			XmlAttribute attr = null;

			//
			// color
			//
			attr = fontNode.Attributes["color"];
			if (attr != null)
			{
				Color color = ReadColor(attr.Value);
				if (color != Color.Empty)
				{
					font.Color = color;
				}
			}


			//
			// size
			//
			attr = fontNode.Attributes["size"];
			if (attr != null)
			{
				// Convert.ToSingle parses with the current culture, so the decimal separator must
				// match it; non-numeric text throws FormatException.
				font.Size = Convert.ToSingle(attr.Value);
			}
			

			//
			// name
			//
			attr = fontNode.Attributes["name"];
			if (attr != null)
			{
				font.FontName = attr.Value;
			}


			//
			// bold
			//
			attr = fontNode.Attributes["bold"];
			if (attr != null)
			{
				font.Bold = Convert2.ToBoolean(attr.Value);
			}
			

			//
			// strikethrough
			//
			attr = fontNode.Attributes["strikethrough"];
			if (attr != null)
			{
				font.Strikethrough = Convert2.ToBoolean(attr.Value);
			}


			//
			// underline
			//
			attr = fontNode.Attributes["underline"];
			if (attr != null)
			{
				font.Underline = Convert2.ToBoolean(attr.Value);
			}


			//
			// horizontalAlignment
			//
			attr = fontNode.Attributes["horizontalAlignment"];
			if (attr != null)
			{
				HAlign hAlign=HAlign.Default;
				// An unknown alignment becomes Default, while an absent attribute leaves the
				// property as constructed.
				if(EnumEx.TryParse<HAlign>(attr.Value,true,out hAlign))
				{
					font.HorizontalAlignment = hAlign;
				}
				else
				{
					font.HorizontalAlignment = HAlign.Default;
				}
			}

			//
			// verticalAlignment
			//
			attr = fontNode.Attributes["verticalAlignment"];
			if (attr != null)
			{
				VAlign vAlign=VAlign.Default;
				if(EnumEx.TryParse<VAlign>(attr.Value,true,out vAlign))
				{
					font.VerticalAlignment =vAlign;
				}
				else
				{
					font.VerticalAlignment =VAlign.Default;
				}
			}

			return font;
		}


		//////////////////////////////////////////////////////////////////////
		private Color ReadColor(string text)
		{
			if (string.IsNullOrEmpty(text))
			{
				return Color.Empty;
			}

			
			// Accepts RGB(r,g,b) in any letter case, with spaces around the numbers. "rgb( 10, 200
			// ,30 )" gives the opaque color 10,200,30. "RGB(300,0,0)" passes the regex but fails
			// the 255 check and gives Color.Empty.
			if (text.StartsWith("RGB(", StringComparison.OrdinalIgnoreCase))
			{
				const string expression = "^\\s*RGB\\(\\s*(?<R>\\d{1,3})\\s*,\\s*(?<G>\\d{1,3})\\s*,\\s*(?<B>\\d{1,3})\\s*\\)\\s*$";
				Match match = Regex.Match(text, expression, RegexOptions.IgnoreCase);
				if (!match.Success)
				{
					return Color.Empty;
				}
				int r = Convert.ToInt32(match.Groups["R"].Value);
				int g = Convert.ToInt32(match.Groups["G"].Value);
				int b = Convert.ToInt32(match.Groups["B"].Value);
				if (r > 255 || g > 255 || b > 255)
				{
					return Color.Empty;
				}
				return Color.FromArgb(r, g, b);
			}
			else
			{
				try
				{
					// Any other text is taken as a color name, for example "Red". An exception
					// from the lookup is swallowed and Color.Empty is returned.
					return Color.FromName(text);
				}
				catch
				{
				}
			}

			return Color.Empty;
		}
	}
}
