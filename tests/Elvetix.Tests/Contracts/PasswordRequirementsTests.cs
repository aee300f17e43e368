/*
 * Checks that CheckRequirements returns a flags value holding exactly the failure reasons a
 * password breaks: one password fails two rules at once, another fails only one.
 */
using Elvetix.Contracts.Data.Groups;
using Xunit;

namespace Elvetix.Tests.Contracts
{
    // The change password dialog names the rules that CheckRequirements finds broken.
    public class PasswordRequirementsTests
    {
        [Fact]
        public void EachBrokenRuleIsNamedAndNoOther()
        {
            var reqs = new PasswordRequirements { MinLength = 8, MinRequiredSpecialCharacters = 1, DenyConsecutiveCharacters = true };

            // At 3 characters, "abc" misses the minimum of 8 and has no special character. Its run
            // of different letters is expected not to count as consecutive.
            var shortPlain = reqs.CheckRequirements("abc");
            Assert.Equal(PasswordRequirementsFailureReasons.MinLengthNotMet | PasswordRequirementsFailureReasons.MinRequiredSpecialCharsNotMet, shortPlain);
            Assert.False(shortPlain.HasFlag(PasswordRequirementsFailureReasons.ConsecutiveCharactersNotAllowed));
            // Nine characters with one "!" meet the length and special-character rules, so only
            // the repeated "ccc" is reported.
            var repeated = reqs.CheckRequirements("abccc!xyz");
            Assert.Equal(PasswordRequirementsFailureReasons.ConsecutiveCharactersNotAllowed, repeated);
            Assert.False(repeated.HasFlag(PasswordRequirementsFailureReasons.MinLengthNotMet));
        }
    }
}
