/*
 * Renders small templates with the first template engine to cover helper calls, if/elseif/else
 * branches, truthiness, loop indexes, and escaped versus raw output. It then checks the second
 * engine's name resolver and HTML encoder separately.
 */
using System;
using System.Collections.Generic;
using Elvetix.Core.Templates;
using Elvetix.Core.Templates2.Compiler.Resolvers;
using Elvetix.Core.Templates2.Encoders;
using Xunit;

namespace Elvetix.Tests.Library
{
    public class TemplateTests
    {
        [Fact]
        public void HelpersBranchesAndLoopIndexRender()
        {
            var data = new Dictionary<string, object>
            {
                { "name", "Ann" }, { "a", 2 }, { "b", 3 }, { "note", "<b>" },
                { "items", new List<object> { new { label = "box" }, new { label = "letter" } } }
            };
            // Each call builds a new engine from the template text and runs it against the same
            // data dictionary.
            Func<string, string> run = t => new TemplateEngine(t).Execute(data);

            // With a=2 and b=3, Add gives 5 and Max gives 3.
            Assert.Equal("ANN 5 3", run("{{Upper name}} {{Add a b}} {{Max a b}}"));
            Assert.Equal("B", run("{{#if a == 3}}A{{elseif b == 3}}B{{else}}N{{/if}}"));
            Assert.Equal("N", run("{{#if a == 3}}A{{elseif b == 4}}B{{else}}N{{/if}}"));
            Assert.Equal("A", run("{{#if a}}A{{else}}N{{/if}}"));
            // Neither nickname nor alias is in the data. The two missing names compare equal, so
            // != is false and the else branch renders.
            Assert.Equal("N", run("{{#if nickname != alias}}A{{else}}N{{/if}}"));
            Assert.Equal("0=box;1=letter;", run("{{#each items}}{{@index}}={{label}};{{/each}}"));
            // Double braces HTML-encode the value, while triple braces write it as is.
            Assert.Equal("&lt;b&gt;|<b>", run("{{note}}|{{{note}}}"));
        }

        [Fact]
        public void Templates2MapsNamesToMembersAndEncodesHtml()
        {
            var resolver = new UpperCamelCaseExpressionNameResolver();
            // Underscores are dropped and the following letter is upper-cased. Each dot-separated
            // part is capitalised on its own.
            Assert.Equal("SurName", resolver.ResolveExpressionName(null, "sur_name"));
            Assert.Equal("My.Property", resolver.ResolveExpressionName(null, "my.property"));
            // The é becomes a decimal character reference. The emoji below is encoded as one
            // reference for its whole code point, 128512, not one per surrogate half.
            Assert.Equal("&lt;a href=&quot;x&quot;&gt;&#233;&amp;", new HtmlEncoder().Encode("<a href=\"x\">\u00e9&"));
            Assert.Equal("&#128512;", new HtmlEncoder().Encode("\U0001F600"));
        }
    }
}
