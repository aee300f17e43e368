/*
 * Looks up GB and US in CountryCodesHelper's list. Checks the display text "name: +dial code" and
 * that US's dial code equals CODE_US.
 */
using System.Linq;
using Elvetix.Core.CountryCodes;
using Xunit;

namespace Elvetix.Tests.Library
{
    public class CountryCodesTests
    {
        [Fact]
        public void CountryCodesLoadFromTheEmbeddedList()
        {
            var gb = CountryCodesHelper.CountryCodes.Single(c => c.Code == "GB");
            Assert.Equal("United Kingdom: +44", gb.ToString());
            Assert.Equal(CountryCodesHelper.CODE_US, CountryCodesHelper.CountryCodes.Single(c => c.Code == "US").DialCode);
        }
    }
}
