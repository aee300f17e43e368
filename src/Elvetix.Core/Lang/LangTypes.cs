/*
 * Declares the token kinds used by the lexers and a backtracking stream that a parser reads items
 * from, plus small enums and an interface for process automation, triggers and templates. The
 * stream loads all items once through its extractor and walks them by index. A parser saves the
 * index before trying a match, then either rolls back to it on failure or commits on success.
 */
using System;
using System.Collections.Generic;

namespace Elvetix.Core
{
    /// <summary>Kinds of token of the lexers (query language, conditions, templates).</summary>
    public enum TokenType
    {
        /// <summary>
        /// EOF is zero, so an unset TokenType reads as EOF.
        /// </summary>
        EOF = 0,
        WhiteSpace,
        /// <summary>
        /// Whitespace has the same value as WhiteSpace, so both names denote one token kind.
        /// </summary>
        Whitespace = WhiteSpace,
        Int,
        Float,
        QuotedString,
        LBracket,
        Literal,
        // conditions
        StartGroup,
        EndGroup,
        ConditionName,
        StartConditionParameters,
        EndConditionParameters,
        Parameter,
        ParameterSeparator,
        LogicalOperator,
        TrueOrFalse,
        // templates
        CommentStart,
        BlockStart,
        ExpressionStart,
        ExpressionEnd,
        Value
    }
}

namespace Elvetix.Core.Lang.Lexer
{
    /// <summary>
    /// A stream of items read one at a time, with snapshots of the position that a failed match
    /// rolls back to.
    /// </summary>
    public abstract class TokenizableStreamBase<T> where T : class
    {
        /// <summary>
        /// Each entry is a saved Index, and snapshots nest. Every TakeSnapshot needs exactly one
        /// RollbackSnapshot or CommitSnapshot, because popping an empty stack throws
        /// InvalidOperationException.
        /// </summary>
        private readonly Stack<int> _snapshots = new Stack<int>();

        /// <summary>
        /// The extractor runs only once, here, and the list it returns becomes Items.
        /// </summary>
        protected TokenizableStreamBase(Func<List<T>> extractor)
        {
            Items = extractor();
            Index = 0;
        }

        protected List<T> Items { get; private set; }

        public int Index { get; private set; }

        public virtual T Current
        {
            // Past the end, this returns null instead of throwing, which the class constraint on T
            // allows.
            get { return IsEnd ? null : Items[Index]; }
        }

        public bool IsEnd
        {
            get { return Index >= Items.Count; }
        }

        public void Consume()
        {
            // Consume does not check IsEnd, so Index can pass Items.Count. Current and IsEnd still
            // treat that position as the end.
            Index++;
        }

        public void TakeSnapshot()
        {
            _snapshots.Push(Index);
        }

        public void RollbackSnapshot()
        {
            // Returns to the position saved by the most recent TakeSnapshot.
            Index = _snapshots.Pop();
        }

        public void CommitSnapshot()
        {
            // Drops the most recent snapshot and keeps the current position.
            _snapshots.Pop();
        }
    }
}

namespace Elvetix.Core.ProcessAutomation
{
    public enum ExpressionTokenType
    {
        Literal,
        StartCommand,
        CommandName,
        EndCommand
    }

    /// <summary>Something that sets variables later steps can read.</summary>
    public interface IOutputVariables
    {
        ValueDescriptions OutputVariables { get; }
    }
}

namespace Elvetix.Core.ProcessAutomation.Actions
{
    public enum MathOperation
    {
        Add,
        Subtract,
        Multiply,
        Divide
    }

    public enum NotificationType
    {
        None,
        BuiltIn,
        Vibration
    }

    public enum BuiltInNotification
    {
        Default
    }
}

namespace Elvetix.Core.ProcessAutomation.Triggers
{
    using System.ComponentModel;

    public enum EventType
    {
        /// <summary>
        /// The Description text is the readable name of each event.
        /// </summary>
        [Description("After Screen Load")] AfterScreenLoad,
        [Description("Before Add Item To Manifest")] BeforeAddItemToManifest,
        [Description("Before Submit Manifest")] BeforeSubmitManifest
    }
}

namespace Elvetix.Core.Templates.IO
{
    public enum CommandType
    {
        Expression,
        Block,
        Comment
    }
}
