namespace ezBankRecFileFormatter
{
    public static class Descriptor
    {
        /// <summary>The bank-rec transaction types written to the output file.</summary>
        public enum BankRecTypes { DEP, INC, REC, CHK, DEC, WDL, XFR }

        /// <summary>The output fields a source column maps to.</summary>
        public enum FieldTypes { TrxType, TrxDate, DocumentNumber, Description, DepositAmount, CheckAmount }

        /// <summary>Whether a config tag is an attribute or an element.</summary>
        public enum TagTypes { Attribute, Element }
    }
}
