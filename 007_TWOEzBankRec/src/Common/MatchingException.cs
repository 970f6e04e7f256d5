using System;

namespace TWO.EzBankRec.Common.Exceptions
{
    /// <summary>
    /// Linked lines whose totals do not match, so they cannot be matched (cleared) together.
    /// Difference is the amount by which the two sides differ, when the thrower knows it.
    /// </summary>
    public class MatchingException : Exception
    {
        public decimal Difference { get; private set; }

        public MatchingException() { }

        public MatchingException(string message) : base(message) { }

        public MatchingException(string message, decimal difference) : base(message) { Difference = difference; }

        public MatchingException(string message, Exception inner) : base(message, inner) { }

        public MatchingException(string message, decimal difference, Exception inner) : base(message, inner) { Difference = difference; }
    }
}
