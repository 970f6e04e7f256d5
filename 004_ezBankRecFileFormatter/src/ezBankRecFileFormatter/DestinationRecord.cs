namespace ezBankRecFileFormatter
{
    /// <summary>
    /// Local class to manage a record as it is processed.  This will be the basis of the
    /// data that will be written to the export file.
    /// </summary>
    public class DestinationRecord : System.ICloneable
    {
        public string TrxType { get; set; }
        public string DocumentNumber { get; set; }
        public string TrxDate { get; set; }
        public string DepositAmount { get; set; }
        public string PaymentAmount { get; set; }
        public string Description { get; set; }

        /// <summary>
        /// Allow the class to be cloned to maintain a set of data.
        /// </summary>
        /// <returns></returns>
        public object Clone()
        {
            return MemberwiseClone();
        }
    }
}
