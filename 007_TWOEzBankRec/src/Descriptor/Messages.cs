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
    }

    public enum TrxTypes
    {
        Deposits = 0,
        Checks = 1
    }
}
