/*
 * Central string constants: the XML element and attribute names used to read the schema file, the
 * two DeterminationModel values, and user-facing error and status text. Some of the messages
 * contain {0} placeholders that are filled with string.Format.
 */
namespace ezBankRecFileFormatter
{
    public class Messages
    {
        public static string ConfigClient = "ezBankRec";
        public static string ConfigVersion = "12.0.1";
        /// <summary>
        /// Tag values must match the schema file's element and attribute names exactly, because XML
        /// names are case-sensitive.
        /// </summary>
        public static string ConfigTag = "Config";
        public static string TrxTypeTag = "TrxType";
        public static string TrxDateTag = "TrxDate";
        public static string DateFormatTag = "Format";
        public static string TrxDocumentTag = "TrxDocumentNumber";
        public static string TrxDepositAmtTag = "TrxDepositAmount";
        public static string TrxPaymentAmtTag = "TrxPaymentAmount";
        public static string TrxDescriptionTag = "TrxDescription";
        public static string TrxAmountColumnTag = "TrxAmountColumn";
        public static string DeterminationModelTag = "DeterminationModel";
        public static string ModelAttribTag = "Model";
        public static string SimpleModelTag = "SimpleModel";
        public static string NegativesTag = "Negatives";
        public static string ComplexModelTag = "ComplexModel";
        public static string FieldIndicatorTag = "FieldIndicator";
        public static string DepositsTag = "Deposits";
        /// <summary>
        /// PaymentsTag also serves as the Negatives value that, in ResolveMapping, sends negative
        /// simple-model amounts to the payment side; any other Negatives text sends them to
        /// deposits.
        /// </summary>
        public static string PaymentsTag = "Payments";
        public static string ValuesTag = "Values";
        public static string ValueTag = "Value";
        public static string SourceColumnNumberTag = "SourceColumnNumber";
        public static string SingleColumnSourceTag = "SingleColumnSourceColumn";
        public static string EnabledTag = "Enabled";
        public static string TranslationsTag = "Translations";
        public static string ExcludedTypesTag = "ExcludedTypes";
        public static string ExcludeTag = "Exclude";
        /// <summary>
        /// These seven codes name the per-type elements under TrxType that PopulateTranslations
        /// reads into the Translations object.
        /// </summary>
        public static string DEPTag = "DEP";
        public static string INCTag = "INC";
        public static string RECTag = "REC";
        public static string CHKTag = "CHK";
        public static string DECTag = "DEC";
        public static string WDLTag = "WDL";
        public static string XFRTag = "XFR";
        /// <summary>
        /// These hold the same text as the case labels in GetConfigProperties, whose switch uses
        /// string literals rather than these fields.
        /// </summary>
        public static string ModelComplex = "Complex";
        public static string ModelSimple = "Simple";

        public static string InvalidConfigFile = "You must indicate a valid Schema File first.";
        public static string ValueNotFound = "The value in the source file is not setup in the schema file for a complex model.";
        public static string FileNotFoundError = "File was not found.";
        /// <summary>
        /// ParseFile fills {0} with the path of the error log.
        /// </summary>
        public static string ParserErrorsFound = "Errors were found during parsing.  Please check the {0} file for error messages.";
        public static string RecordsProcessesdParm1 = "Records Processed: {0}";
        /// <summary>
        /// ToBankRecType fills {0} with the source type that has no translation; the exception
        /// stops the whole run.
        /// </summary>
        public static string ExceptionInvalidTranslateParm1 = "Invalid translation or missing translation for: {0}.  Conversion Aborted.";
        public static string ExceptionConfigFileMissingTag = "Config file is missing element";
        /// <summary>
        /// PopulateExcludes throws with this text when the ExcludedTypes element cannot be found.
        /// </summary>
        public static string ExceptionConfigExcludesSectionMissing = "Config file is missing ExcludedTypes section";

        public Messages()
        {
        }
    }
    
}
