/*
 * Turns a brace-delimited template string into a tree of constructs rooted at a TemplateDocument.
 * GetNextCommandToken cuts the text into {{...}} or {{{...}}} tokens, recording their "~"
 * whitespace flags, command word and parameter text. ParseTokens walks those tokens and turns the
 * text between them into StaticConstruct nodes. It keeps a current node that #if, elseif, else and
 * #each move down into and /if and /each move back out of. Parameter text goes to
 * ParseValueConstruct, which builds strings, numbers, arrays, helper calls and named arguments,
 * and hands plain names to ParseVariableConstruct for dotted and indexed chains. ExecutionEngine
 * is consulted during parsing to tell helper names from variables, and malformed input raises
 * TemplateFormatException with an offset and line number.
 */
using Elvetix.Core.Lexer;
using System;
using System.Collections;
using System.Collections.Generic;
using System.Text.RegularExpressions;
using System.IO;
using System.Linq;
using ArrayList = System.Collections.Generic.List<object>;
using Hashtable = System.Collections.Generic.Dictionary<object, object>;

namespace Elvetix.Core.Templates {
	public class TemplateParser {

		/// <summary>
		/// Reads the whole reader once; Parse works only on the stored string, so the reader is not
		/// touched again.
		/// </summary>
		public TemplateParser(TextReader template) {
			if (template == null) {
				throw new ArgumentNullException("templateText");
			}
			this._template = template.ReadToEnd();
		}

		/// <summary>
		/// Stores the text as given; a null or empty string is accepted and makes Parse return an
		/// empty TemplateDocument.
		/// </summary>
		public TemplateParser(string templateText) {
			this._template = templateText;
		}

		/// <summary>
		/// Loads the entire file into memory without parsing it; call Parse on the result.
		/// </summary>
		public static TemplateParser FromFile(string templateFilepath) {
			return new TemplateParser(File.ReadAllText(templateFilepath));
		}

		/// <summary>
		/// Queried while parsing to decide whether a bare command word is a helper, so it must be
		/// set before Parse whenever a command is not a block keyword and does not start with
		/// "this.", "./" or "(".
		/// </summary>
		public TemplateEngine ExecutionEngine { get; internal set; }

		#region Class: Block
		public class Block {
			public BlockType TokenType { get; internal set; }

			public string TokenName { get; internal set; }

			public string StartIndex { get; internal set; }

			public string EndIndex { get; internal set; }

			public string InnerStartIndex { get; internal set; }

			public string InnerEndIndex { get; internal set; }
		}
		#endregion

		#region Class: ValueConstructToken
		class ValueConstructToken {
			public int Level { get; set; }
			public int StartIndex { get; set; }
			public int EndIndex { get; set; }
			public int Length => EndIndex - StartIndex;
			public bool IsEmpty => Length == 0;
		}
		#endregion

		private string _template;
		internal const char ESCAPE_CHARACTER = '\\';
		internal const char STRING_CHARACTER = '\"';
		public static readonly char[] REQUIRES_ESCAPE = { '{' }; // For strings.

		public const string START_COMMAND = "{{";
		public const string END_COMMAND = "}}";
		public const string START_COMMAND_NOESCAPE = "{{{";
		public const string END_COMMAND_NOESCAPE = "}}}";
		/// <summary>
		/// Checked before the three-brace form, so four opening braces are an error rather than an
		/// unescaped command followed by a brace.
		/// </summary>
		public const string START_COMMAND_INVALID = "{{{{";
		/// <summary>
		/// Written just inside an opener or closer, as in "{{~x~}}", to trim whitespace from the
		/// neighbouring static text.
		/// </summary>
		public const char TRIM_WHITESPACE = '~';
		private const char ARRAY_START = '[';
		private const char ARRAY_END = ']';
		public const char HELPER_SUB_START = '(';
		public const char HELPER_SUB_END = ')';
		private const char HELPER_PARAM_SEPARATOR = ' ';
		private const char HELPER_HASHARG_SEPARATOR = '=';

		private const char INDEXER_START = '[';
		private const char INDEXER_END = ']';

		private const string COMMENT_START = "!";

		private const string BLOCK_BEGIN = "#";
		private const string BLOCK_END = "/";

		public const string LOOP_EACH_BEGIN = "#each";
		public const string LOOP_EACH_END = "/each";
		private const string LOOP_VAR_INDEX = "index";

		public const string CONDITIONAL_IF_BEGIN = "#if";
		public const string CONDITIONAL_ELSEIF = "elseif";
		public const string CONDITIONAL_ELSE = "else";
		public const string CONDITIONAL_IF_END = "/if";

		private static readonly Dictionary<string, ConditionalComparisonType> COMPARISON_OPERATORS;

		private const string VAR_CURRENTCONTEXT_PREFIX_1 = "this.";
		private const string VAR_CURRENTCONTEXT_PREFIX_2 = "./";
		private const string COMMENT_BEGIN = "!";

		private const string HELPER_LOG = "log";

		public enum BlockType {
			None,
			Conditional,
			Loop_ForEach,
			Comment
		}

		/// <summary>
		/// One command occurrence as found by GetNextCommandToken, also used by ParseTokens for the
		/// plain text between commands; StartIndex is inclusive and EndIndex exclusive, both
		/// offsets into the template.
		/// </summary>
		public class TemplateToken {
			public TemplateToken() {
				this.IsCommand = false;
				this.ExcludeLeadingWhitespace = false;
				this.ExcludeTrailingWhitespace = false;
				this.NoEscape = false;
			}

			public bool IsCommand { get; set; }

			public bool ExcludeLeadingWhitespace { get; set; }

			public bool ExcludeTrailingWhitespace { get; set; }

			public bool NoEscape { get; set; }

			public int StartIndex { get; set; }

			public int EndIndex { get; set; }

			public int Length => this.EndIndex - this.StartIndex;

			public bool IsEmpty => this.Length == 0;

			/// <summary>
			/// For a command, Value is the full text including braces and tildes, and InnerValue is
			/// what sits between them.
			/// </summary>
			public string Value { get; set; }

			public string InnerValue { get; set; }

			public string Command { get; set; }

			/// <summary>
			/// Stays null when the inner text has no space after the command word.
			/// </summary>
			public string Parameters { get; set; }

			public override string ToString() {
				return this.Value;
			}

			/// <summary>
			/// Reassembles command text from InnerValue and the flags; NoEscape with a leading trim
			/// gives "{{{~" + InnerValue + "}}}".
			/// </summary>
			public string BuildCommandText() {
				string text = string.Empty;
				if (this.NoEscape) {
					text += TemplateParser.START_COMMAND_NOESCAPE;
				} else {
					text += TemplateParser.START_COMMAND;
				}
				if (this.ExcludeLeadingWhitespace) {
					text += "~";
				}
				text += this.InnerValue;
				if (this.ExcludeTrailingWhitespace) {
					text += "~";
				}
				if (this.NoEscape) {
					text += TemplateParser.END_COMMAND_NOESCAPE;
				} else {
					text += TemplateParser.END_COMMAND;
				}
				return text;
			}
		}

		/// <summary>
		/// ParseIfConstruct tries a two-character key before its one-character prefix, so "&lt;="
		/// wins over "&lt;"; "!=" and "&lt;&gt;" both map to NotEquals.
		/// </summary>
		static TemplateParser() {
			COMPARISON_OPERATORS = new Dictionary<string, ConditionalComparisonType>();
			COMPARISON_OPERATORS.Add("==", ConditionalComparisonType.Equals);
			COMPARISON_OPERATORS.Add("!=", ConditionalComparisonType.NotEquals);
			COMPARISON_OPERATORS.Add("<>", ConditionalComparisonType.NotEquals);
			COMPARISON_OPERATORS.Add("<", ConditionalComparisonType.LessThan);
			COMPARISON_OPERATORS.Add("<=", ConditionalComparisonType.LessThanOrEquals);
			COMPARISON_OPERATORS.Add(">", ConditionalComparisonType.GreaterThan);
			COMPARISON_OPERATORS.Add(">=", ConditionalComparisonType.GreaterThanOrEquals);
		}

		/// <summary>
		/// Each call reparses the stored text from the start, since all parsing state lives in
		/// locals of ParseTokens.
		/// </summary>
		public TemplateDocument Parse() {
			return this.ParseTokens();
		}

		/// <summary>
		/// Converts a character offset in the template into the line number reported in
		/// TemplateFormatException.
		/// </summary>
		private int GetLineNumber(int currentPosition) {
			return TemplateUtils.GetLineNumber(this._template, currentPosition);
		}

		/// <summary>
		/// Builds the tree in one pass over command tokens. New children always go to current;
		/// block commands move it down and end commands move it back up. nLevel counts open blocks,
		/// so an unbalanced template fails once the loop ends.
		/// </summary>
		private TemplateDocument ParseTokens() {
			int iNextStartPosition = 0;
			TemplateToken token;
			TemplateDocument doc = new TemplateDocument();

			if (string.IsNullOrEmpty(this._template)) {
				return doc;
			}

			int nLevel = 0;
			// A zero-width starting token makes the first text run begin at offset 0 with no
			// whitespace flags.
			TemplateToken prevToken = new TemplateToken() { StartIndex = 0, EndIndex = 0 };
			ITemplateConstruct current = doc;
			while ((token = TemplateParser.GetNextCommandToken(this._template, iNextStartPosition)) != null) {
				
				// Add result for static text.
				TemplateToken textToken = new TemplateToken() { StartIndex=prevToken.EndIndex, EndIndex=token.StartIndex };
				textToken.Value = this._template.Substring(textToken.StartIndex, textToken.Length);
				textToken.InnerValue = textToken.Value;

				// Adjacent commands produce an empty run, which is skipped so no empty
				// StaticConstruct is added.
				if (!textToken.IsEmpty) {
					var staticConstruct = new StaticConstruct(textToken.Value);
					
					// In "A {{~x~}} B" the text "A " gets ExcludeTrailingWhitespace from the tilde
					// after the opener, and " B" gets ExcludeLeadingWhitespace from the tilde
					// before the previous closer.
					if (token.ExcludeLeadingWhitespace) {
						staticConstruct.ExcludeTrailingWhitespace = token.ExcludeLeadingWhitespace;
					}
					if (prevToken.ExcludeTrailingWhitespace) {
						staticConstruct.ExcludeLeadingWhitespace = prevToken.ExcludeTrailingWhitespace;
					}

					current.Children.Add(staticConstruct);
				}

				// Scanning resumes right after this command's closer.
				iNextStartPosition = token.EndIndex;
				prevToken = token;

				if (string.IsNullOrEmpty(token.Command)) {
					throw new TemplateFormatException("Invalid command exception.  The inner text cannot be empty.", token.StartIndex, this.GetLineNumber(token.StartIndex));
				}

				// Handle token being a command.
				if (token.Command.Equals(CONDITIONAL_IF_BEGIN)) {
					// The group holds the #if branch and any later elseif or else branches as
					// siblings; current moves into the branch so the body lands in its Children.
					++nLevel;
					var group = new IfGroupConstruct();
					var ifConstruct = new IfConstruct();
					
					current.Children.Add(group);
					group.Children.Add(ifConstruct);

					current = ifConstruct;
					this.ParseIfConstruct(ifConstruct, token.Parameters, token.StartIndex);

				} else if (token.Command.Equals(CONDITIONAL_ELSEIF)) {
					// Valid only while current is a branch whose Parent is an IfGroupConstruct;
					// the new branch joins that group and replaces current, which ends the
					// previous branch's body.
					if (!(current.Parent is IfGroupConstruct))
						throw new TemplateFormatException("Error parsing template.  Did not see an opening #if command before elseif.", token.StartIndex, this.GetLineNumber(token.StartIndex));

					var ifConstruct = new IfConstruct();
					((IfGroupConstruct) current.Parent).Children.Add(ifConstruct);
					current = ifConstruct;
					this.ParseIfConstruct(ifConstruct, token.Parameters, token.StartIndex);

				} else if (token.Command.Equals(CONDITIONAL_ELSE)) {
					if (!(current.Parent is IfGroupConstruct))
						throw new TemplateFormatException("Error parsing template.  Did not see an opening #if command before elseif.", token.StartIndex, this.GetLineNumber(token.StartIndex));

					var ifConstruct = new IfConstruct();
					// An else branch is stored as a branch whose only condition is the static text
					// "true".
					ifConstruct.Conditions.Add(new StaticConstruct("true"));
					((IfGroupConstruct) current.Parent).Children.Add(ifConstruct);
					current = ifConstruct;

				} else if (token.Command.Equals(CONDITIONAL_IF_END)) {
					// Steps up two levels, from the open branch past its group, back to the
					// construct that held the #if.
					--nLevel;
					current = current.Parent.Parent;

				} else if (token.Command.Equals(LOOP_EACH_BEGIN)) {
					++nLevel;
					LoopConstruct loop = new LoopConstruct();
					// #each takes one value expression, as in "{{#each items}}"; its parsed value
					// becomes the loop's ContextValue, and the loop stays current until /each.
					if (TemplateUtils.IsEmptyOrWhitespace(token.Parameters))
						throw new TemplateFormatException("You must include a valid variable name in the #each loop command block.", token.StartIndex, this.GetLineNumber(token.StartIndex));
					ValueConstructBase loopContextValue = this.ParseValueConstruct(null, token.Parameters, token.StartIndex);
					if (loopContextValue == null)
						throw new TemplateFormatException("Error parsing loop context value.", token.StartIndex, this.GetLineNumber(token.StartIndex));

					loop.ContextValue = loopContextValue;
					current.Children.Add(loop);
					current = loop;

				} else if (token.Command.Equals(LOOP_EACH_END)) {
					--nLevel;
					// The loop body's parent is the construct that held the #each.
					current = current.Parent;

				} else if (token.Command.Equals(COMMENT_START)) {
					// The comment text is kept as a node rather than dropped.
					current.Children.Add(new CommentConstruct(token.Parameters));
                    
				} else if (token.Command.Equals(HELPER_LOG)) {
					// The log arguments are parsed straight into the LogConstruct's Children.
					var logConstruct = new LogConstruct();
					this.ParseValueConstruct(logConstruct, token.Parameters, token.StartIndex);
					current.Children.Add(logConstruct);

				} else {
					// Handle any variable substitutions and helper calls.
					string refText = token.Command;
					string refArgs = token.Parameters;
					bool isHelper = false;
					ValueConstructBase variableConstruct = null;

					// A command written as "(name" is a helper; only the leading "(" and any
					// trailing ")" characters are removed from the command word.
					if (refText.StartsWith(HELPER_SUB_START.ToString())) {
						// This is a helper joined with a space.
						isHelper = true;
						refText = refText.Substring(1); // Trim the '(' off the beginning token.
						refText = refText.TrimEnd(HELPER_SUB_END); // This is a helper.
					} else if (!refText.StartsWith(VAR_CURRENTCONTEXT_PREFIX_1) 
						&& !refText.StartsWith(VAR_CURRENTCONTEXT_PREFIX_2)
					    && this.ExecutionEngine.HasHelperByName(refText)) {

					    	// Reached only for a bare word the engine reports as a helper; words
					    	// starting with "this." or "./" skip the lookup and stay variables.
					    	isHelper = true;
					    }

					// Manage and track helper expressions.
					if (isHelper) {
						// Arguments after the first space are parsed with the helper as parent, so
						// each becomes one of its Children or HashArgs.
						variableConstruct = new HelperConstruct(refText);
						
						// Make sure we pass in the remaining text (refArgs) as valid value (variable, value or helper) expressions.
						// Eg: {{my_helper this.valFromCurrentContext 10 (another_helper 34 2)}}
						if (!string.IsNullOrEmpty(token.Parameters)) {
							this.ParseValueConstruct(variableConstruct, token.Parameters, token.StartIndex);
						}

					} else {
						// Only the command word is used for a variable; any text after the first
						// space is not parsed here.
						variableConstruct = this.ParseVariableConstruct(null, new StringReader2(refText), token.StartIndex);
					}

					// Carries the triple-brace choice onto the node that produces output.
					variableConstruct.NoEscape = token.NoEscape;
					current.Children.Add(variableConstruct);

				}
			}

			// Only the net count of opens and closes is checked, and the error points at the last
			// command seen.
			if (nLevel != 0) {
				throw new TemplateFormatException(
					"An error occurred parsing the template because the number of opening and closting tags do NOT match.",
					prevToken.StartIndex,
					this.GetLineNumber(prevToken.StartIndex)
				);
			}

			// Parse last bit of text (after last command).
			if (iNextStartPosition < this._template.Length) {
				// Text after the last command goes into the construct that is current, which is
				// the document when blocks are balanced; its leading whitespace is trimmed if the
				// last command ended with "~".
				string leftOver = this._template.Substring(iNextStartPosition);
				StaticConstruct staticConstruct = new StaticConstruct(leftOver);
				staticConstruct.ExcludeLeadingWhitespace = prevToken.ExcludeTrailingWhitespace;
				current.Children.Add(staticConstruct);
			}

			return doc;
		}

		/// <summary>
		/// Parses a possible multipart var name (eg.: parent.child)
		/// </summary>
		private VariableConstruct ParseVariableConstruct(ITemplateConstruct parent, StringReader2 var, int startIndex) {
			// Variable names Must NOT start with a number.
			string varName = "";
			// Builds one VariableConstruct per dotted segment, each later segment a child of the
			// one before, and returns the first. For "this.user.name" the prefix gives "user" a
			// RelativeContextLevel of -1, and its child "name" gets 0. A space or ")" stops the
			// walk without being consumed. Null is returned when nothing follows the prefix, as
			// with "this." alone.
			VariableConstruct top = null;
			// Set to -1 for "this." and left at 0 for "./" and unprefixed names; only the first
			// segment receives it, and later segments get 0.
			int relativeContext = 0;

			if (parent == null) {

				// Handle relative contexts.
				if (var.StartsWith(VAR_CURRENTCONTEXT_PREFIX_1)) {
                    relativeContext = -1;
                    var.Read(VAR_CURRENTCONTEXT_PREFIX_1.Length); // Discard 'this.'
                } else if(var.StartsWith(VAR_CURRENTCONTEXT_PREFIX_2)) {
                    relativeContext = 0;
                    var.Read(VAR_CURRENTCONTEXT_PREFIX_2.Length); // Discard './'
                } else if (var.StartsWith("../")) {
					// "../" is consumed and then rejected with NotSupportedException rather than
					// TemplateFormatException.
					var.Read("../".Length); // Discard '../'

					throw new NotSupportedException("Calling the parent context is not yet supported.");
				}

			}

			// The regex is tested against one character at a time: letters, digits, underscore
			// and the '@' of names such as @index (IsNameValid checks where it stands).
			var validCharacters = new Regex("^[a-zA-Z0-9_@]$");

			while (!var.IsEnd) {
                char c = var.Peek();

				// In "a[0]" the name "a" ends at the bracket, and the bracket text goes to
				// ParseValueConstruct with the new construct as parent, where "[" routes the value
				// into that construct's Indexer; whatever follows is then parsed as children of
				// the same construct.
				if (c == ARRAY_START) {
					if (!TemplateParser.IsNameValid(varName)) {
						throw new TemplateFormatException("Invalid var name: '" + varName + "'", startIndex + var.Position, this.GetLineNumber(startIndex + var.Position));
					}

					top = new VariableConstruct(varName);
					top.RelativeContextLevel = relativeContext;
					relativeContext = 0;

					this.ParseValueConstruct(top, var, true, startIndex);

					if (!top.Indexer.HasIndexer) {
						throw new TemplateFormatException("An indexer was found, however, we could not parse the value inside of it.", startIndex + var.Position, this.GetLineNumber(startIndex + var.Position));
					}

					if (parent != null) {
						parent.Children.Add(top);
					}
					this.ParseVariableConstruct(top, var, startIndex);

					return top;
				} else if (c == ARRAY_END) {
					var.ReadChar();
				} else if (c == '.') {
					// Support consecutive indexer separators [0][1][2]
					if (var.PrevChar == ARRAY_END) {
						var.ReadChar();
						continue;
					}

					// A dot closes the current segment, and the rest of the text is parsed
					// recursively with this segment as parent.
					top = new VariableConstruct(varName);
					top.RelativeContextLevel = relativeContext;
                    relativeContext = 0;

					if (parent != null) {
						parent.Children.Add(top);
					}
					

                    var.ReadChar();
                    this.ParseVariableConstruct(top, var, startIndex);

                    varName = "";
                    return top;
				} else if (c == HELPER_PARAM_SEPARATOR || c == HELPER_SUB_END) {

					// The separator is left in the reader, so a caller in ParseValueConstruct can
					// move on to the next argument or close a nested helper.
					if (!TemplateParser.IsNameValid(varName)) {
						throw new TemplateFormatException("Invalid var name: '" + varName + "'", startIndex + var.Position, this.GetLineNumber(startIndex + var.Position));
					}

					top = new VariableConstruct(varName);
					top.RelativeContextLevel = relativeContext;
                    relativeContext = 0;

					if (parent != null) {
						parent.Children.Add(top);
					}

					varName = "";
					return top;
				} else {

					// Each character is tested on its own against the one-character pattern, so a
					// "-" in a name throws at that character's position.
					if (!validCharacters.IsMatch(c.ToString())) {
						throw new TemplateFormatException("Invalid variable name character: '" + c.ToString() + "'.", startIndex + var.Position, this.GetLineNumber(startIndex + var.Position));
					}

					varName += c.ToString();
					var.ReadChar();
				}
			}

			// At end of input the last segment is validated and attached to the parent, if there
			// is one.
			if (!string.IsNullOrEmpty(varName)) {
				if (!TemplateParser.IsNameValid(varName)) {
					throw new TemplateFormatException("The variable name : '" + varName + "' has an invalid character in it", startIndex + var.Position, this.GetLineNumber(startIndex + var.Position));
				}

				top = new VariableConstruct(varName);
				top.RelativeContextLevel = relativeContext;
                relativeContext = 0;

				AddChildConstructToParent(parent, top);
			}

			return top;
		}

		/// <summary>
		/// Splits the #if parameters at the first comparison operator found outside double quotes,
		/// sets Comparison, and parses each side into the branch's Conditions. For "a &gt;= 5" the
		/// scan at offset 2 sees "&gt;=", giving left "a " and right " 5". With no operator the
		/// whole text becomes one condition and Comparison is not set. A blank right side is
		/// skipped, leaving a single condition.
		/// </summary>
		private void ParseIfConstruct(IfConstruct ifConstruct, string parameters, int startIndex) {
			// Look for a comparison operator outside of quoted strings, eg.: {{#if this.CompareMode == "string" }}
			// The expression is split between two constructs.
			bool inString = false;
			// The window is two characters wide, so the loop stops one short of the end; when the
			// pair is not an operator, its first character alone is tried.
			for (int index = 0; index < parameters.Length - 1; index++) {
				string comparisionSymbol = parameters.Substring(index, 2);
				// A quote toggles the in-string state unless a backslash precedes it, so an
				// operator inside quotes does not split the expression.
				if (parameters[index] == STRING_CHARACTER && (index <= 0 || parameters[index - 1] != ESCAPE_CHARACTER)) {
					inString = !inString;
				}
				if (!COMPARISON_OPERATORS.ContainsKey(comparisionSymbol)) {
					comparisionSymbol = comparisionSymbol.Substring(0, 1);
				}

				if (!inString && COMPARISON_OPERATORS.ContainsKey(comparisionSymbol)) {
					ifConstruct.Comparison = COMPARISON_OPERATORS[comparisionSymbol];
					string left = parameters.Substring(0, index);
					string right = parameters.Substring(index + comparisionSymbol.Length);

					// Errors on either side are reported at the operator's offset.
					if (this.ParseValueConstruct(ifConstruct, left, startIndex + index) == null) {
						throw new TemplateFormatException(
							"An error occurred while attempting to parse the if statement",
							startIndex + index,
							this.GetLineNumber(startIndex + index));
					}
					if (!TemplateUtils.IsEmptyOrWhitespace(right)) {
						if (this.ParseValueConstruct(ifConstruct, right, startIndex + index) == null) {
							throw new TemplateFormatException(
								"An error occurred while attempting to parse the if statement",
								startIndex + index,
								this.GetLineNumber(startIndex + index));
						}
					}
					return;
				}
			}

			if (this.ParseValueConstruct(ifConstruct, parameters.Trim(), startIndex) == null) {
				throw new TemplateFormatException(
					"An error occurred while attempting to parse the if statement",
					startIndex,
					this.GetLineNumber(startIndex));
			}
		}

		/// <summary>
		/// The string overloads trim the text and wrap it in a new reader; the reader overloads
		/// share the caller's reader, so nested calls advance one common position.
		/// </summary>
		private ValueConstructBase ParseValueConstruct(ITemplateConstruct parentConstruct, string parameters, bool bIsIndexer, int startIndex) {
			return this.ParseValueConstruct(parentConstruct, new StringReader2(parameters.Trim()), bIsIndexer, startIndex);
		}

		private ValueConstructBase ParseValueConstruct(ITemplateConstruct parentConstruct, string parameters, int startIndex) {
			return this.ParseValueConstruct(parentConstruct, new StringReader2(parameters.Trim()), startIndex);
		}

		private ValueConstructBase ParseValueConstruct(ITemplateConstruct parentConstruct, StringReader2 parameters, int startIndex) {
			return this.ParseValueConstruct(parentConstruct, parameters, false, startIndex);
		}

		/// <summary>
		/// Consumes value expressions from the shared reader and attaches each through
		/// AddChildConstructToParent, so the parent decides where they land. It returns the last
		/// string, number, indexer value or variable built; helpers opened with "(" are attached
		/// but not returned. Empty input returns StaticConstruct.Null without attaching it. A "]"
		/// ends the call, which is how an indexer's nested call hands control back.
		/// </summary>
		private ValueConstructBase ParseValueConstruct(ITemplateConstruct parentConstruct, StringReader2 parameters, bool bIsIndexer, int startIndex) {
			// Parse a variable construct until a closing paren ')' is found.
			if (parameters.IsNullOrEmpty()) {
				return StaticConstruct.Null;
			} else {
				ValueConstructBase construct = null;

				// Anchored at the reader's current text; it accepts an optional minus and an
				// optional fraction, such as "-3" or "2.50", but not ".5".
				Regex numeric = new Regex(@"^(?<number>-?\d+(\.\d+)?)");

				// Holds the last character handled other than skipped whitespace, so a quote right
				// after a backslash does not start a string.
				char prevChar = '\0';
				while (!parameters.IsEnd) {
					char c = parameters.Peek();
					if (char.IsWhiteSpace(c)) {
						// Skip whitespace outside of context.
						parameters.ReadChar();
						continue;
					} else if (c == STRING_CHARACTER && prevChar != ESCAPE_CHARACTER) {
						parameters.ReadChar();

						// Reads through the closing quote, decodes the text and then cuts that
						// quote off its end, so "hi" in quotes becomes hi.
						string text = parameters.ReadThrough(new string[] { STRING_CHARACTER.ToString(), ESCAPE_CHARACTER.ToString() });
						text = TemplateUtils.DecodeTemplateString(text);
						text = text.Substring(0, text.Length - STRING_CHARACTER.ToString().Length);
						construct = new StaticConstruct(text);
						this.AddChildConstructToParent(parentConstruct, construct);

					} else {
						if (c == HELPER_SUB_START) {
							parameters.ReadChar();

							// Helper param separator.
							string text = parameters.ReadThrough(new char[] { ' ', ')' });
							HelperConstruct inlineHelper = null;
							if (text.EndsWith(HELPER_SUB_END.ToString())) {
								// This is a single helper.
								text = text.TrimEnd(HELPER_SUB_END);
								inlineHelper = new HelperConstruct(text);
								this.AddChildConstructToParent(parentConstruct, inlineHelper);

							} else if (text.EndsWith(HELPER_PARAM_SEPARATOR.ToString())) {
								text = text.TrimEnd(HELPER_PARAM_SEPARATOR);
								inlineHelper = new HelperConstruct(text);
								this.AddChildConstructToParent(parentConstruct, inlineHelper);

								// This could be a nested argument, keep on keeping on.
								this.ParseValueConstruct(inlineHelper, parameters, startIndex);
							}

						} else if (c == HELPER_SUB_END) {
							// Completing a nested helper, discard.
							parameters.ReadChar();

						} else if (parentConstruct is HelperConstruct && c == ARRAY_START) {
							// Inside a helper call a "[" starts an array literal whose elements
							// are parsed as its children.
							var arrayValues = new ArrayValueConstruct();
							parameters.ReadChar();
							this.AddChildConstructToParent(parentConstruct, arrayValues);

							this.ParseValueConstruct(arrayValues, parameters, startIndex);

						} else if (parentConstruct is ArrayValueConstruct && c == ARRAY_END) {
							// Finish this construct. Read past array end, since next read will be a comma, or something else.
							parameters.ReadChar();

						} else if (c == ARRAY_START) {
							// Any other "[" is an indexer: parentConstruct must implement
							// IValueConstruct, and the value parsed inside becomes a child of its
							// Indexer.
							parameters.ReadChar();
							construct = this.ParseValueConstruct(((IValueConstruct) parentConstruct).Indexer, parameters, startIndex);

						} else if (c == ARRAY_END) {
							// Discard this final array character.
							bIsIndexer = false;
							// Leaving the loop ends this nesting level; the calling level
							// continues after the "]".
							parameters.ReadChar();
							break;

						} else if (numeric.IsMatch(parameters.CurrentString)) {
							// Numeric match...
							string num = numeric.Match(parameters.CurrentString).Groups["number"].Value;
							parameters.Read(num.Length);
							object number = null;

							// Decimals become double using the invariant culture; whole numbers
							// become int, or long when int overflows, so "42" is an int and
							// "3000000000" a long. A value beyond long's range still throws
							// OverflowException.
							if (num.Contains(".")) {
								number = Convert.ToDouble(num, System.Globalization.CultureInfo.InvariantCulture);
							} else {
								try {
									number = int.Parse(num);
								} catch (OverflowException) {
									number = long.Parse(num);
								}
							}

							NumberConstruct numConst = new NumberConstruct(number);
							construct = numConst;
							this.AddChildConstructToParent(parentConstruct, numConst);

						} else {
							// Named arguments such as "sep=" are recognised only when the parent
							// is a helper; the value after "=" is parsed into a HashArgConstruct
							// added to the helper's HashArgs.
							parameters.TrimStart();

							// Handle named args.
							if (parentConstruct is HelperConstruct && parameters.IsMatch(@"^[a-zA-Z][a-zA-Z0-9_\.]*=")) {
								string arg = parameters.ReadUntil(new[] { HELPER_HASHARG_SEPARATOR });
								parameters.ReadChar(); // read the '=' char.

								var he = (HelperConstruct) parentConstruct;
								var hashArg = new HelperConstruct.HashArgConstruct(arg);
								he.HashArgs.Add(hashArg);

								this.ParseValueConstruct(hashArg, parameters, startIndex);
								continue;

							} else {

								// We encountered a regular variable construct.
								construct = this.ParseVariableConstruct(null, parameters, startIndex);
								// Other text is read as a variable chain, which stops at a space
								// or ")" so the loop can continue with the next argument.
								this.AddChildConstructToParent(parentConstruct, construct);

							}
						}
					}

					prevChar = c;
				}

				return construct;
			}

		}

		/// <summary>
		/// Sends a value to an IfConstruct's Conditions or to any other parent's Children; with a
		/// null parent the value is only returned to the caller.
		/// </summary>
		private void AddChildConstructToParent(ITemplateConstruct parent, ValueConstructBase child) {
			if (parent == null) return;
			if (parent is IfConstruct) {
				((IfConstruct) parent).Conditions.Add(child);
			} else {
				parent.Children.Add(child);
			}
		}

		/// <summary>
		/// For each character in requiresEscape, the segment before it loses half its trailing run
		/// of escape characters, rounded up, using the run length from IsEscaped; one or two
		/// escapes lose one, and three lose two. The character itself is then kept. Null or empty
		/// input is returned unchanged.
		/// </summary>
		public static string RemoveEscapeChars(string source, char escapeChar, params char[] requiresEscape) {
			if (string.IsNullOrEmpty(source)) {
				return source;
			}

			string output = string.Empty;
			StringReader2 read = new StringReader2(source);
			do {
				string s = read.ReadUntil(requiresEscape);
				int nConsecutiveEscapeChars = 0;
				read.IsEscaped(escapeChar, out nConsecutiveEscapeChars);
				
				if(nConsecutiveEscapeChars > 0) {
					// Trim escape characters off the end of the string.
					int nTrimEscapeChars = (int) Math.Ceiling((double) nConsecutiveEscapeChars / 2);
					s = s.Substring(0, s.Length - nTrimEscapeChars);
				}

				if (!read.IsEnd) {
					s += read.ReadChar().ToString(); // Read past this character that needed to be escaped.
				}
				output += s;

			} while (!read.IsEnd);

			return output;
		}

		internal static bool IsNameValid(string name) {
			if (string.IsNullOrEmpty(name) || string.IsNullOrEmpty(name.Trim())) {
				return false;
			} else {
				return (Regex.IsMatch(name, @"^((./)|(../))?\@?[a-zA-Z][a-zA-Z0-9_\.]*$") && name.Length <= 100);
			}
		}

		/// <summary>
		/// Same test as IsNameValid, except the name must end in a bracketed part holding at least
		/// one character, as in "items[0]".
		/// </summary>
		internal static bool HasIndexer(string name) {
			if (string.IsNullOrEmpty(name) || string.IsNullOrEmpty(name.Trim())) {
				return false;
			} else {
				return (Regex.IsMatch(name, @"^((./)|(../))?\@?[a-zA-Z][a-zA-Z0-9_\.]*\[.+\]$") && name.Length <= 100);
			}
		}

		/// <summary>
		/// Gets the next command in the token starting at the specified start index.  If no command is
		/// found, then null is returned.  The text regarding the next command starting at startIndex
		/// is returned in the result token parameter.
		/// </summary>
		public static TemplateToken GetNextCommandToken(string text, int startIndex) {
			// Uses its own reader positioned at startIndex, so a caller continues scanning by
			// passing back the previous token's EndIndex.
			StringReader2 read = new StringReader2(text);
			read.Position = startIndex;

			if (read.IsEnd) {
				return null;
            }

			// Find the next start command token...
			read.ReadUntil(START_COMMAND, ESCAPE_CHARACTER);

			// No opener left means the rest is plain text for the caller to handle.
			if (read.IsEnd) {
				return null;
			}

			if (read.StartsWith(START_COMMAND_INVALID)) {
				throw new TemplateFormatException("Invalid start commmand.", read.Position, TemplateUtils.GetLineNumber(text, read.Position));
			}

			// We found a starting command, keep on going...
			TemplateToken token = new TemplateToken();
			token.StartIndex = read.Position;
			string closeCommand = TemplateParser.END_COMMAND;

			// Check if this is the "NoEscape" command so that HTML-escaping isn't applied to the text.
			if (read.StartsWith(START_COMMAND_NOESCAPE)) {
				// The closer must match the opener, so "{{{" needs "}}}".
				closeCommand = END_COMMAND_NOESCAPE;
				token.NoEscape = true;
			}

			token.Value = read.ReadThrough(closeCommand, ESCAPE_CHARACTER);
			// With no closer the reader runs to the end, and this check throws.
			if (!token.Value.EndsWith(closeCommand)) {
				throw new TemplateFormatException(
					"You have an opening sequence but no closing sequence, please make sure you either close the command or escape the start command.",
					read.Position,
					TemplateUtils.GetLineNumber(text, read.Position)
				);
			}

			token.EndIndex = read.Position;

			// Parse for handlebars condition (begin and end)...
			int start = closeCommand.Length;
			// Opener and closer have the same length, so both are cut using closeCommand.Length.
			// For "{{~name~}}" start 2 and length 6 become start 3 and length 4, giving "name".
			int length = token.Value.Length - closeCommand.Length * 2;
			if (token.Value.Substring(start, 1).Equals(TRIM_WHITESPACE.ToString())) {
				token.ExcludeLeadingWhitespace = true;
				++start;
				--length;
			}
			if (token.Value.Substring(token.Value.Length - closeCommand.Length - 1, 1).Equals(TRIM_WHITESPACE.ToString())) {
				token.ExcludeTrailingWhitespace = true;
				--length;
			}

			token.InnerValue = token.Value.Substring(start, length);
			
			string command = null;
			// The command word is everything before the first space; with no space the whole inner
			// text is the command. "{{#if a == b}}" gives "#if" with parameters "a == b".
			int ndxParam = token.InnerValue.IndexOf(' ');
			int ndxName = 0;

			if (ndxParam < 0) {
				ndxParam = token.InnerValue.Length;
			}

			command = token.InnerValue.Substring(ndxName, ndxParam);
			token.Command = command;

			// Inner text that starts with a space, or "{{}}", gives an empty command and throws
			// here.
			if (string.IsNullOrEmpty(command) || string.IsNullOrEmpty(command.Trim())) {
				throw new TemplateFormatException("The command cannot be empty.", token.StartIndex, TemplateUtils.GetLineNumber(text, token.StartIndex));
			}

			if (ndxParam < token.InnerValue.Length) {

				string parms = null;
				int ndx = token.InnerValue.IndexOf(' ');
				if (ndx >= 0) {
					// Extra spaces after the first one are dropped; trailing text is kept as
					// written.
					parms = token.InnerValue.Substring(ndx + 1).TrimStart();
					token.Parameters = parms;
				}
			}

			return token;

		}
	}
}
