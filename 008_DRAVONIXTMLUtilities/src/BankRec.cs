namespace DRAVONIX.TMLUtilities
{
    public static class BankRec
    {
        /// <summary>
        /// DRAVONIX SR import codes
        /// </summary>
        public enum trxTypes
        {
            Deposit = 1, // DEP
            Receipt = 2, // REC
            Check = 3, // CHK
            Withdrawal = 4, // WDL
            IncreaseAdjustment = 5, // INC
            DecreaseAdjustment = 6, // DEC
            Transfer = 7, // TRA
            ReconInterestAdjustment = 101, // Adjustments must currently not use the DEC or INC codes for others to be able to use the BankRecAdjustment.trxType column
            ReconOtherIncAdjustment = 102,
            ReconOtherDecAdjustment = 103,
            ReconServiceAdjustment = 104
        }


        public static short ToTrxType(this string trxType)
        {
            return (short) (trxTypes) System.Enum.Parse(typeof (trxTypes), trxType);
        }

        /// <summary>
        /// Sage Provide trxTypes
        /// </summary>
        public enum dravonixBankTrxTypes
        {
            DEP = 1,
            CHK = 3,
            REC = 2,
            WDL = 4,
            INC = 5,
            DEC = 6
        }

        public static dravonixBankTrxTypes ToDravonixBankTrxType(this short trxType)
        {
            return (dravonixBankTrxTypes) System.Enum.Parse(typeof (dravonixBankTrxTypes), trxType.ToString());
        }

        public static short ToTrxType(this dravonixBankTrxTypes trxType)
        {
            return (short) trxType;
        }
    }
}
