namespace Elvetix.Core.Templates
{
    /// <summary>A node of the template tree.</summary>
    public interface ITemplateConstruct
    {
        ITemplateConstruct Parent { get; set; }
        TemplateConstructCollection Children { get; }
        TemplateDocument RootDocument { get; }
        ITemplateContextConstruct Context { get; }
        string Apply();
    }

    /// <summary>A construct that yields a value.</summary>
    public interface IValueConstruct : ITemplateConstruct
    {
        IndexerConstruct Indexer { get; }
        bool NoEscape { get; set; }
        object Evaluate();
    }

    /// <summary>A construct that opens a scope in which names are looked up.</summary>
    public interface ITemplateContextConstruct : ITemplateConstruct
    {
        bool IsRootContext { get; }
        IValueConstruct ContextValue { get; set; }
        ITemplateExecutionContext ExecutionContext { get; set; }
    }

    /// <summary>The values of one scope while a template is applied.</summary>
    public interface ITemplateExecutionContext
    {
        object Value { get; set; }
        object ExecutionValue { get; set; }
        int LoopIndex { get; set; }
        TemplateEngine ExecutionEngine { get; }
        bool TryGetValue(IValueConstruct valueConstruct, out object result);
        bool TryGetValue(object value, IValueConstruct valueConstruct, out object result);
    }

    public interface ITemplateLogger
    {
        void Write(string text);
        void Clear();
    }

    /// <summary>The kind of output a helper suits.</summary>
    public enum HelperContext
    {
        Any = 0,
        Html
    }

    public enum ConditionalComparisonType
    {
        None = 0,
        Equals,
        NotEquals,
        GreaterThan,
        GreaterThanOrEquals,
        LessThan,
        LessThanOrEquals
    }
}

namespace Elvetix.Core.Templates.IO
{
    using System;
    using System.Collections.Generic;
    using Elvetix.Core.Lexer;

    public partial class TemplateReader
    {
        /// <summary>
        /// Reads the rest of an expression after "{{": its text as one Value token, then the closing
        /// "}}" (an unclosed expression takes the rest of the template).
        /// </summary>
        private IEnumerable<TemplateToken> ParseCommand(StringReader2 sr)
        {
            int startPosition = sr.Position;
            bool endFound;
            string value = sr.ReadUntil(out endFound, COMMAND_END);
            if (!string.IsNullOrEmpty(value))
                yield return new TemplateToken(TokenType.Value, value, startPosition);
            if (endFound)
            {
                int endPosition = sr.Position;
                sr.Read(2);
                _startTokens.Pop();
                yield return new TemplateToken(TokenType.ExpressionEnd, COMMAND_END, endPosition);
            }
        }

        public void Dispose()
        {
            _sr = null;
        }
    }
}
