using System;
using System.Collections.Generic;
using System.Configuration;
using System.Data;
using System.Linq;
using Elvetix.Core.Templates;
using Xunit;
using Xunit.Abstractions;

namespace Elvetix.Tests.Library
{
    public class ProbeTests
    {
        private readonly ITestOutputHelper _out;
        public ProbeTests(ITestOutputHelper o) { _out = o; }

        void Try(string name, Func<object> f)
        {
            try { _out.WriteLine(name + " => [" + f() + "]"); }
            catch (Exception e) { _out.WriteLine(name + " THROWS " + e); }
        }

        [Fact]
        public void Probe()
        {
            var data = new Dictionary<string, object> { { "name", "Ann" }, { "a", 2 }, { "b", 3 }, { "d", new DateTime(2024, 1, 31) },
                { "items", new List<object> { new { label = "box" }, new { label = "letter" } } }, { "empty", new List<object>() }, { "html", "<b>" } };
            foreach (var t in new[] { "{{Upper name}}", "{{Lower \"ABC\"}}", "{{Add a b}}", "{{Multiply a 4}}", "{{Max a b}}", "{{DateAdd \"MONTH\" d 1}}",
                "{{#each items}}{{@index}}={{label}};{{/each}}", "{{#each empty}}x{{else}}none{{/each}}", "{{#if a}}yes{{else}}no{{/if}}", "{{#unless vip}}plain{{/unless}}",
                "{{html}}|{{{html}}}", "{{! comment }}ok", "{{FormatString \"{0}-{1}\" items}}", "{{#with items}}{{this.Count}}{{/with}}", "{{items.[1].label}}" })
            {
                Try(t, () => { var e = new TemplateEngine(t); return e.Execute(data); });
                Try("plain " + t, () => { var e = new TemplateEngine(t); e.Settings.TemplateDocumentFormat = "plaintext"; return e.Execute(data); });
            }
            var r = new Elvetix.Core.Templates2.Compiler.Resolvers.UpperCamelCaseExpressionNameResolver();
            foreach (var n in new[] { "sur_name", "my.property", "myProperty", "a_b.c_d" }) Try("resolve " + n, () => r.ResolveExpressionName(null, n));
            Try("html enc", () => new Elvetix.Core.Templates2.Encoders.HtmlEncoder().Encode("<a href=\"x\">é&</a>"));
            Try("country", () => string.Join(",", Elvetix.Core.CountryCodes.CountryCodesHelper.CountryCodes.Take(5)));
        }
    }
}
