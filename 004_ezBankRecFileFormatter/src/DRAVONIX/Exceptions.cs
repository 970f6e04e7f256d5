using System;
using System.IO;

namespace DRAVONIX.Exceptions
{
    /// <summary>An input file that is not there.</summary>
    public class FileMissingException : FileNotFoundException
    {
        public FileMissingException(string message) : base(message) { }
    }

    /// <summary>A config or source value outside the set the formatter knows.</summary>
    public class OutOfRangeException : Exception
    {
        public OutOfRangeException(string message) : base(message) { }
    }
}
