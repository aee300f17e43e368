using System;
using System.Collections.Generic;
using System.Linq;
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

            Assert.Equal("Hello Ann: box letter (VIP)", engine.Execute(data));
            // Without data the loop's list is unresolved: an error, as for a plain {{name}}.
            Assert.Throws<Exception>(() => new TemplateEngine("{{#each items}} {{label}}{{/each}}").Execute(null));
        }

        [Fact]
        public void LexerReadsPastSpacesBracesAndText()
        {
            var tokens = new TemplateLexer("{ 12 }x").Lex().Select(t => t.ToString());

            Assert.Equal(new[] { "LBracket: {", "Int: 12", "Literal: }", "Literal: x" }, tokens);
        }

        [Fact]
        public void LogCommandWritesToTheEngineLogger()
        {
            var engine = new TemplateEngine("{{log \"checked\"}}done");

            Assert.Equal("done", engine.Execute(null));
            Assert.Equal("checked", engine.Settings.Logger.ToString());
        }
    }
}
