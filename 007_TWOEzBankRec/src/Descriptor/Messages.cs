/*
 * Holds the XML element names that ProcessConfig looks up for date matching and connection
 * settings, plus a log format string.
 */
namespace TWO.EzBankRec.Descriptor
{
    public static class Messages
    {
        public static string TagDateMatching = "DateMatching";
        public static string TagDeposits = "Deposits";
        public static string TagChecks = "Checks";
        public static string TagDaysWarning = "DaysWarningDayCount";
        public static string TagConnection = "Connection";
        public static string TagTimeout = "Timeout";
        /// <summary>Log line at the start of a method: {0} its name, {1} its class.</summary>
        public static string LogStartMethod = "Starting - {0} Class {1}";
    }

    /// <summary>
    /// Chooses which DateMatching child and which default GetDaysWarning uses.
    /// </summary>
    public enum TrxTypes
    {
        Deposits = 0,
        Checks = 1
    }
}
