/*
 * Converts a delimited bank file into a tab-separated transaction file with a fixed header line.
 * FileProcessor loads ImportMappings from the config and hands them to ParseFile. ParseFile reads
 * each row with TextFieldParser, strips unwanted characters with ScrubStringArray, maps columns
 * into a DestinationRecord with ResolveMapping and drops excluded types. It then writes the
 * translated type, document number, formatted date, deposit, payment and description. Malformed
 * lines go to an error file next to the output instead of stopping the run, and a message box
 * reports them at the end.
 */
using Microsoft.VisualBasic.FileIO;

using System;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using System.IO;
using System.Reflection;
using System.Windows.Forms;

using TWO.Shared;
using TWO.Xml;

using ezBankRecFileFormatter.BAL;
using ezBankRecFileFormatter.Shared;

using DRAVONIX.Exceptions;

using static ezBankRecFileFormatter.Descriptor;

namespace ezBankRecFileFormatter
{
    public static class ProcessFiles
    {

        /// <summary>
        /// The config is parsed before ParseFile opens any file, so a config error aborts the run
        /// before the output is touched.
        /// </summary>
        public static void FileProcessor(this ProcessorInfo processorInfo)
        {
            ImportMappings imp = processorInfo.ConfigInfo.GetConfigProperties();

            ParseFile(processorInfo, imp);

        }

        /// <summary>
        /// Expects pi.Delimiter to hold at least one entry and imp to come from
        /// GetConfigProperties. Output goes to pi.DestFile, which is appended to or overwritten
        /// according to pi.AppendFile.
        /// </summary>
        public static void ParseFile(ProcessorInfo pi, ImportMappings imp)
        {

            //=========================================================
            // Compile the regular expression.
            //=========================================================
            const RegexOptions options = RegexOptions.IgnoreCase | RegexOptions.IgnorePatternWhitespace | RegexOptions.CultureInvariant;
            // Matches any character outside the printable ASCII range from space to tilde, plus
            // single quotes, backticks and double quotes. ScrubStringArray deletes every match
            // from each field.
            Regex rgx = new Regex(@"[^ -~]|['`""]", options);
            //---------------------------------------
            // Find all the values to work with
            //---------------------------------------
            bool isErrorOccured = false;
            // Read only when pi.HeaderIncluded is set, so that the first physical line is skipped
            // exactly once.
            bool isRecordOne = true;


            // Initialize Directories
            //-----------------------
            string appPath = Path.GetDirectoryName(pi.DestFile);
            // The error log sits beside the output and shares its base name, so bank.txt gives
            // bank_Errs.Txt. Any old log is deleted first so the file holds only this run's
            // errors.
            string _outputErrorFile = Path.Combine(appPath, Path.GetFileNameWithoutExtension(pi.DestFile) + "_Errs.Txt");
            if (File.Exists(_outputErrorFile))
            {
                File.Delete(_outputErrorFile);
            }

            //---------------------------------------
            // Verify the incomming file exists.
            if (!File.Exists(pi.SourceFile))
            {
                // This check runs before the output writer opens, so a missing source file leaves
                // the destination file as it was.
                throw new FileMissingException(pi.SourceFile + " - " + Messages.FileNotFoundError);
            }

            //---------------------------------------
            // Check for a non_existant output file.
            if (!File.Exists(pi.DestFile))
            {
                File.Delete(pi.DestFile);
            }

            using (var parser = new TextFieldParser(pi.SourceFile))
            {

                //================================================
                // Parser Initialation

                var _unicodeTabDelimiter = char.ConvertFromUtf32(9);

                // The header is written at the start of every call, so with AppendFile set each
                // run adds another header line before its rows.
                using (var writer = new StreamWriter(pi.DestFile, pi.AppendFile))
                {


                    //---------------------------------------------
                    // We're on a new input file.  Write the header
                    ExportHeader(writer);

                    parser.TextFieldType = FieldType.Delimited;
                    //--------------------------------------
                    // Set sent in delimiter character
                    parser.Delimiters = pi.Delimiter;
                    // Quoted fields are honoured unless the first delimiter is a tab. A comma file
                    // may therefore quote fields that contain commas, while quotes in tab files
                    // stay literal until the scrub regex removes them.
                    parser.HasFieldsEnclosedInQuotes = (pi.Delimiter[0] == _unicodeTabDelimiter) ? false : true;
                    parser.TrimWhiteSpace = true;

                    //---------------------------------------
                    // Create an instance to warehouse the 
                    // source values
                    DestinationRecord tempMap = new DestinationRecord();
                    var currentRecord = new string[] { };
                    //---------------------------------------
                    while (!parser.EndOfData)
                    {
                        try
                        {
                            //=================================================================
                            // Pull a recordset out of the input file, skipping the
                            // first line when it is a header record.
                            //=================================================================
                            StringBuilder sb = new StringBuilder();
                            // The header line is consumed with ReadLine inside the try block, and
                            // continue re-enters the loop, which re-checks EndOfData. A file
                            // holding only a header therefore produces no data rows.
                            if (pi.HeaderIncluded)
                            {
                                if (isRecordOne)
                                {
                                    string head = parser.ReadLine();
                                    isRecordOne = false;
                                    continue;

                                }
                            }
                            // RecordsProcessed counts every data row read, including rows later
                            // skipped as excluded. It does not count the header or lines where
                            // ReadFields throws MalformedLineException.
                            currentRecord = parser.ReadFields();
                            pi.RecordsProcessed++;


                            //===========================================================================================
                            // Populate a class for easy accessibility and do a replace of any unreadable characters.
                            //===========================================================================================
                            currentRecord = currentRecord.ScrubStringArray(rgx);



                            // ResolveMapping indexes fields by the 1-based config columns. A row
                            // with fewer fields than a mapped column throws
                            // IndexOutOfRangeException, which is not caught here and ends the run.
                            tempMap = currentRecord.ResolveMapping(imp);

                            // Exclusions are matched against the scrubbed source type as read,
                            // case-sensitively and before translation.
                            if (imp.ExcludedTypes.Contains(tempMap.TrxType))
                            {
                                continue;
                            }

                            //===========================================================================================
                            // Set a record string from the index
                            //===========================================================================================
                            sb.Append(tempMap.TrxType.ToBankRecType(imp.Translations));
                            // Values are written in the same order as the names in ExportHeader,
                            // separated by tabs.
                            sb.Append(_unicodeTabDelimiter);
                            sb.Append(tempMap.DocumentNumber);
                            sb.Append(_unicodeTabDelimiter);
                            // The date is rewritten as MM/dd/yyyy. When the format has no
                            // separator and the value fails to parse, ToDateTime returns its 1900
                            // fallback instead of throwing.
                            sb.Append(tempMap.TrxDate.ToDateTime(imp.DateIncommingFormat).ToString("MM/dd/yyyy"));
                            sb.Append(_unicodeTabDelimiter);
                            // Each amount goes through Common.ToNumeric and is written with
                            // decimal ToString, which uses the current culture.
                            sb.Append(Common.ToNumeric(tempMap.DepositAmount).ToString());
                            sb.Append(_unicodeTabDelimiter);
                            sb.Append(Common.ToNumeric(tempMap.PaymentAmount).ToString());
                            sb.Append(_unicodeTabDelimiter);
                            sb.Append(tempMap.Description);

                            writer.WriteLine(sb.ToString());
                        }
                        catch (MalformedLineException)
                        {
                            // Only malformed lines are logged and skipped. Any other exception,
                            // such as an untranslatable type, leaves the loop, and the using
                            // blocks still close the parser and the writer.
                            using (StreamWriter text = new StreamWriter(_outputErrorFile, true))
                            {
                                text.WriteLine("Line #: " + parser.ErrorLineNumber + " - " + parser.ErrorLine);
                                isErrorOccured = true;
                            }
                        }
                    }

                    writer.Close();
                }

                parser.Close();

            }
            // The message box is shown only after both files are closed, and the call blocks until
            // the user dismisses it.
            if (isErrorOccured)
            {
                MessageBox.Show(string.Format(Messages.ParserErrorsFound, _outputErrorFile));
            }

        }

        /// <summary>
        /// Writes the six column names, tab-separated, in the same order ParseFile uses for each
        /// row.
        /// </summary>
        public static void ExportHeader(StreamWriter sw)
        {

            var _unicodeTabDelimiter = char.ConvertFromUtf32(9);
            //--------------------------------------
            // Create a stringbuilder and add the
            // required items.
            StringBuilder sb = new StringBuilder();

            //---------------------------------------
            // Build header
            //---------------------------------------
            sb.Append("Type");
            sb.Append(_unicodeTabDelimiter);
            sb.Append("DocumentNumber");
            sb.Append(_unicodeTabDelimiter);
            sb.Append("TrxDate");
            sb.Append(_unicodeTabDelimiter);
            sb.Append("DepositAmount");
            sb.Append(_unicodeTabDelimiter);
            sb.Append("PaymentAmount");
            sb.Append(_unicodeTabDelimiter);
            sb.Append("Description");
            //---------------------------------------
            // Send through the stream writer
            sw.WriteLine(sb.ToString());
        }

        /// <summary>
        /// Builds a DestinationRecord from one scrubbed row. Amounts come from the complex model,
        /// the simple model or the two separate columns, in that order of priority.
        /// </summary>
        public static DestinationRecord ResolveMapping(this string[] record, ImportMappings imp)
        {
            DestinationRecord tempMap = new DestinationRecord();
            tempMap.TrxType = record[imp.TrxType.SourceColumn - 1];
            tempMap.TrxDate = record[imp.TrxDate.SourceColumn - 1];
            // Mid keeps at most the first 20 characters of the document number and the first 30 of
            // the description, and leaves shorter values whole.
            tempMap.DocumentNumber = (record[imp.Docnumber.SourceColumn - 1]).Mid(0, 20);
            tempMap.Description = (record[imp.Description.SourceColumn - 1]).Mid(0, 30);

            //=========================================================================================
            // Look for complex types involved
            if (imp.ComplexTypeUsed || imp.SimpleTypeUsed)
            {
                if (imp.ComplexTypeUsed)
                {
                    // The deposit indicator column is checked first, so a value listed under both
                    // Deposits and Payments counts as a deposit. The amount always comes from the
                    // shared SourceColumn, and the other amount field stays null.
                    if (imp.ComplexModel.Deposits.Values.TryParse(record[imp.ComplexModel.Deposits.SourceColumn - 1]) != null)
                    {
                        tempMap.DepositAmount = record[imp.ComplexModel.SourceColumn - 1];
                    }
                    else if (imp.ComplexModel.Payments.Values.TryParse(record[imp.ComplexModel.Payments.SourceColumn - 1]) != null)
                    {
                        tempMap.PaymentAmount = record[imp.ComplexModel.SourceColumn - 1];
                    }
                    else
                    {
                        // Neither value list contains the row's indicator value, so the row is
                        // rejected with an OutOfRangeException that ParseFile does not catch.
                        throw new OutOfRangeException(record[imp.ComplexModel.Deposits.SourceColumn - 1] +
                                                    record[imp.ComplexModel.Deposits.SourceColumn - 1] + ": " +
                                                    Messages.ValueNotFound + " - " + MethodInfo.GetCurrentMethod().Name.Trim());
                    }
                }
                else
                {
                    // Common.ToNumeric parses the signed amount. The amounts written out are
                    // absolute values; the sign only chooses the side.
                    decimal dectemp = Common.ToNumeric(record[imp.SimpleModel.SimpleType.SourceColumn - 1]);
                    // With Negatives "Payments", -12.50 gives a payment of 12.50 and a deposit of
                    // 0, while 40 gives a deposit of 40. With any other Negatives value the sides
                    // swap. Zero is not negative, so it becomes a zero deposit with "Payments" and
                    // a zero payment otherwise.
                    if ((dectemp < 0) == (imp.SimpleModel.SimpleType.Negatives == Messages.PaymentsTag))
                    {

                        tempMap.PaymentAmount = Math.Abs(dectemp).ToString();
                        tempMap.DepositAmount = "0";
                    }
                    else
                    {
                        tempMap.PaymentAmount = "0";
                        tempMap.DepositAmount = Math.Abs(dectemp).ToString();
                    }
                }
            }
            else
            {
                // With no single-column model, both raw strings are copied here and converted
                // later by Common.ToNumeric in ParseFile.
                tempMap.DepositAmount = record[imp.DepositAmount.SourceColumn - 1];
                tempMap.PaymentAmount = record[imp.CheckAmount.SourceColumn - 1];
            }

            return tempMap;
        }

        /// <summary>
        /// Returns a new array in which every regex match has been removed from each field, so the
        /// field it's becomes its.
        /// </summary>
        public static string[] ScrubStringArray(this string[] strArray, Regex rgx)
        {
            return Array.ConvertAll(strArray, delegate (string i)
            {
                return rgx.Replace(i, string.Empty);
            }
            );
        }
    }
}
