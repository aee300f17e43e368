using System;
using JetBrains.Annotations;

namespace Elvetix.Core.Templates2.Compiler.Resolvers
{
    /// <summary>
    /// Maps template names to upper camel case: underscores are dropped and the letter after each
    /// one is raised, and the letter after each dot is raised too.
    /// </summary>
    public class UpperCamelCaseExpressionNameResolver : IExpressionNameResolver
    {
        public string ResolveExpressionName(object instance, string expressionName)
        {
            if (string.IsNullOrEmpty(expressionName))
            {
                return expressionName;
            }
            // eg 'sur_name' => 'SurName'
            // or 'my.property' => 'My.Property'
            // 'MyProperty' => 'MyProperty'

            // contains underscore - needs camel
            bool containUnderscore = expressionName.IndexOf("_", StringComparison.OrdinalIgnoreCase) >= 0;
            // contains dot - needs case manipulation
            bool containsDot = expressionName.IndexOf(".", StringComparison.OrdinalIgnoreCase) >= 0;

            // nothing to do - no-op
            bool oneLevel = !containUnderscore && !containsDot;
            // Exits early only for an already capitalised single-level name. "myProperty" goes on
            // and comes back as "MyProperty".
            if (Char.IsUpper(expressionName[0]) && oneLevel)
            {
                return expressionName;
            }

            char[] carMain = expressionName.ToCharArray();

            // Same length as the input. Dropped underscores leave trailing '\0' slots, so
            // "sur_name" (8 chars) fills 7 of them as "SurName".
            char[] camels = new char[carMain.Length];

            if (containUnderscore)
            {
                int camelIndex = 0;
                // first char is to uppercase
                carMain[0] = Char.ToUpperInvariant(carMain[0]);

                // start camel up if '_' in match
                for (int i = 0; i < carMain.Length; i++)
                {
                    bool hasMore = i + 1 < carMain.Length;
                    bool startUnderscore = carMain[i] == '_';

                    // A trailing underscore has nothing after it to raise, so it is kept: "name_"
                    // becomes "Name_".
                    if (hasMore && startUnderscore)
                    {
                        // camel the next entry up
                        carMain[i + 1] = Char.ToUpperInvariant(carMain[i + 1]);
                    }
                    else// if it was the underscore - don't add it
                    {
                        camels[camelIndex++] = carMain[i];
                    }
                }
                carMain = camels;
            }

            // check for . only
            carMain[0] = Char.ToUpperInvariant(carMain[0]);
            // Dots are kept. "my.property" becomes "My.Property".
            for (int i = 0; i < carMain.Length; i++)
            {
                bool hasMore = i + 1 < carMain.Length;

                if (carMain[i] == '.' && hasMore)
                {
                    // camel the next character
                    carMain[i + 1] = Char.ToUpperInvariant(carMain[i + 1]);
                }
            }
            // Removes the '\0' padding left by the dropped underscores.
            return new string(carMain).TrimEnd('\0');
        }
    }
}
