/*
 * Plain data classes that hold the column mappings and amount models built by GetConfigProperties
 * and read by ResolveMapping and ParseFile for each row. ImportMappings is the root object.
 * Single-column amounts use either ComplexModel or SimpleModel, as shown by its two flags.
 * Translations exposes its seven TranslationType entries as a sequence, which ToBankRecType
 * enumerates.
 */
using System.Collections.Generic;
using static ezBankRecFileFormatter.Descriptor;


namespace ezBankRecFileFormatter
{
    /// <summary>
    /// This is the one object used to pass processing info around.
    /// </summary>
    public class ImportMappings
    {
        /// <summary>
        /// Every SourceColumn in these classes is a 1-based position in the source row, so a value
        /// of 3 reads record[2].
        /// </summary>
        public Mapping TrxType { get; set; }
        public Mapping Docnumber { get; set; }
        public Mapping TrxDate { get; set; }
        public Mapping DepositAmount { get; set; }
        public Mapping CheckAmount { get; set; }
        public Mapping Description { get; set; }

        /// <summary>
        /// GetConfigProperties sets at most one of these flags, and ResolveMapping checks
        /// ComplexTypeUsed first.
        /// </summary>
        public bool ComplexTypeUsed { get; set; }

        public bool SimpleTypeUsed { get; set; }

        public ComplexModel ComplexModel { get; set; }
        public SimpleModel SimpleModel { get; set; }

        public Translations Translations { get; set; }

        /// <summary>
        /// Holds raw source type codes, not bank rec codes, because ParseFile checks them before
        /// translation.
        /// </summary>
        public List<string> ExcludedTypes { get; set; }

        public ImportMappings()
        {
            // Starts as an empty list so that ParseFile's Contains check works when no excludes
            // are configured.
            ExcludedTypes = new List<string>();
        }

        public string DateIncommingFormat { get; set; }
    }

    public class Translations : IEnumerable<TranslationType>
    {
        public TranslationType Increase { get; set; }
        public TranslationType Deposit { get; set; }
        public TranslationType Receipt { get; set; }
        public TranslationType Check { get; set; }
        public TranslationType Decrease { get; set; }
        public TranslationType Withdrawl { get; set; }
        public TranslationType Transfer { get; set; }

        /// <summary>
        /// Yields all seven entries in this fixed order, including any that were left null.
        /// </summary>
        public IEnumerator<TranslationType> GetEnumerator()
        {
            yield return Deposit;
            yield return Increase;
            yield return Receipt;
            yield return Check;
            yield return Decrease;
            yield return Withdrawl;
            yield return Transfer;
        }

        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }
    }

    public class TranslationType
    {
        public List<string> Source { get; set; }
        public BankRecTypes BankRecType { get; set; }
    }

    public class Mapping
    {
        public int SourceColumn { get; set; }
        public FieldTypes DestColumn { get; set; }
    }

    public class ComplexModel
    {
        public ComplexType Deposits { get; set; }
        public ComplexType Payments { get; set; }
        public int SourceColumn { get; set; }
    }

    public class SimpleModel
    {
        public SimpleType SimpleType { get; set; }
    }

    public class ComplexType
    {
        public int SourceColumn { get; set; }
        public List<string> Values { get; set; }
    }

    public class SimpleType
    {
        public string Negatives { get; set; }
        public int SourceColumn { get; set; }
    }
}
