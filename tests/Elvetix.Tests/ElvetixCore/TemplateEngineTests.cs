/*
 * Renders TemplateEngine templates: a value, an each loop and an if block against a dictionary; a
 * date helper and a fractional literal under a set time zone and culture; and a log command. It
 * also checks the lexer's tokens for a short input.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Threading;
using Elvetix.Core.Templates;
using Xunit;

namespace Elvetix.Tests.ElvetixCore
{
    public class TemplateEngineTests
    {
        [Fact]
        public void TemplateRendersValuesLoopsAndConditions()
        {
            var engine = new TemplateEngine("Hello {{name}}:{{#each items}} {{label}}{{/each}}{{#if vip}} (VIP){{/if}}");
            engine.Settings.TemplateDocumentFormat = "plaintext";
            var data = new Dictionary<string, object>
            {
                { "name", "Ann" },
                { "items", new List<object> { new { label = "box" }, new { label = "letter" } } },
                { "vip", true }
            };

            // The space before {{label}} sits inside the loop, so each item adds " label", and vip
            // true adds " (VIP)".
            Assert.Equal("Hello Ann: box letter (VIP)", engine.Execute(data));
            // Without data the loop's list is unresolved: an error, as for a plain {{name}}.
            Assert.Throws<Exception>(() => new TemplateEngine("{{#each items}} {{label}}{{/each}}").Execute(null));
        }

        [Fact]
        public void LexerReadsPastSpacesBracesAndText()
        {
            var tokens = new TemplateLexer("{ 12 }x").Lex().Select(t => t.ToString());

            // The spaces inside the braces produce no tokens. "{" is an LBracket and 12 an Int;
            // the unpaired "}" and the x after it are separate Literal tokens.
            Assert.Equal(new[] { "LBracket: {", "Int: 12", "Literal: }", "Literal: x" }, tokens);
        }

        [Fact]
        public void DateHelpersAndFractionsRenderInTheEngineSettings()
        {
            // A date helper's value is already in the engine's time zone; formatting must not
            // shift it again.
            var zone = TimeZoneInfo.CreateCustomTimeZone("Plus5", TimeSpan.FromHours(5), "Plus5", "Plus5");
            var engine = new TemplateEngine("{{Tomorrow}}");
            engine.Settings.TimeZone = zone;
            engine.Settings.Culture = CultureInfo.InvariantCulture;
            // The expected text is tomorrow's date converted to the +5 zone and formatted with the
            // invariant full date-time pattern.
            Assert.Equal(TimeZoneInfo.ConvertTime(DateTime.Today.AddDays(1), zone).ToString(CultureInfo.InvariantCulture.DateTimeFormat.FullDateTimePattern), engine.Execute(null));

            // A fractional literal is read with a point, whatever the machine's culture.
            var culture = Thread.CurrentThread.CurrentCulture;
            // de-DE writes decimals with a comma, so 1.5 would not equal n if the literal followed
            // the thread culture.
            Thread.CurrentThread.CurrentCulture = new CultureInfo("de-DE");
            try
            {
                Assert.Equal("yes", new TemplateEngine("{{#if n == 1.5}}yes{{/if}}").Execute(new Dictionary<string, object> { { "n", 1.5 } }));
            }
            finally
            {
                // The finally block restores the thread culture even if the assertion fails.
                Thread.CurrentThread.CurrentCulture = culture;
            }
        }

        [Fact]
        public void LogCommandWritesToTheEngineLogger()
        {
            var engine = new TemplateEngine("{{log \"checked\"}}done");

            // The log command adds nothing to the output, which is only "done", and its message
            // shows up in the settings' Logger instead.
            Assert.Equal("done", engine.Execute(null));
            Assert.Equal("checked", engine.Settings.Logger.ToString());
        }
    }
}
