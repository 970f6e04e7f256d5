/*
 * Holds the shared message text for null or empty required arguments.
 */
namespace TWO.Xml {
    internal static class Messages {
        public const string ExceptionArgument = "A required argument is null or empty.";
    }
}
