/*
 * Runs the bank-file formatter end to end. Each test writes an XML config and a comma-delimited
 * source file into its own temp folder, then calls FileProcessor on a ProcessorInfo and compares
 * the tab-delimited output file line by line. The config always maps source columns 1–6. It then
 * adds a TrxAmountColumn section that chooses one of three layouts: separate deposit and payment
 * columns, one signed amount column, or an amount column read together with a CR/DR indicator
 * column. Test parallelization is turned off for the whole assembly, so these tests run one at a
 * time.
 */
using System;
using System.IO;
using System.Windows.Forms;
using DRAVONIX.Exceptions;
using ezBankRecFileFormatter;
using TWO.Xml;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace Formatter.Tests
{
    /// <summary>
    /// xUnit makes a new instance for each test, so every test gets a fresh folder from the
    /// constructor, and Dispose deletes that folder recursively.
    /// </summary>
    public class FormatterTests : IDisposable
    {
        /// <summary>
        /// The expected first output line. Output columns put the document number before the date,
        /// while the source file has the date before the document number.
        /// </summary>
        private const string Header = "Type\tDocumentNumber\tTrxDate\tDepositAmount\tPaymentAmount\tDescription";
        /// <summary>
        /// The "N" format gives 32 hex digits with no hyphens, so each instance gets its own folder
        /// name.
        /// </summary>
        private readonly string _dir = Path.Combine(Path.GetTempPath(), "Formatter.Tests." + Guid.NewGuid().ToString("N"));

        public FormatterTests() { Directory.CreateDirectory(_dir); }
        public void Dispose() { Directory.Delete(_dir, true); }

        /// <summary>The config file: columns 1-6 (type, date, doc, deposit, payment, memo) plus the amount section given.</summary>
        private ProcessorInfo Processor(string csv, string amountColumn, string dateFormat = "MM/dd/yyyy")
        {
            // The config and source paths are the same on every call, so a second call in one test
            // overwrites the first pair of files.
            var config = Path.Combine(_dir, "config.xml");
            File.WriteAllText(config,
                "<Config Client=\"ezBankRec\" Version=\"12.0.1\"><TrxType><SourceColumnNumber>1</SourceColumnNumber>" +
                "<Translations Enabled=\"1\"><DEP><Value>DEPOSIT</Value></DEP><INC><Value>CREDIT</Value></INC><REC><Value>RECEIPT</Value></REC>" +
                "<CHK><Value>CHECK</Value><Value>CHK</Value></CHK><DEC><Value>DEBIT</Value></DEC><WDL><Value>ATM</Value></WDL><XFR><Value>XFER</Value></XFR></Translations>" +
                "<ExcludedTypes Enabled=\"1\"><Exclude>MEMO</Exclude></ExcludedTypes></TrxType>" +
                "<TrxDate><SourceColumnNumber>2</SourceColumnNumber><Format>" + dateFormat + "</Format></TrxDate>" +
                "<TrxDocumentNumber><SourceColumnNumber>3</SourceColumnNumber></TrxDocumentNumber>" +
                "<TrxDepositAmount><SourceColumnNumber>4</SourceColumnNumber></TrxDepositAmount>" +
                "<TrxPaymentAmount><SourceColumnNumber>5</SourceColumnNumber></TrxPaymentAmount>" +
                "<TrxDescription><SourceColumnNumber>6</SourceColumnNumber></TrxDescription>" + amountColumn + "</Config>");
            var source = Path.Combine(_dir, "bank.csv");
            File.WriteAllText(source, csv);
            // HeaderIncluded makes the source's own header row get skipped; the output instead
            // starts with Header. Output goes to out.txt, and rejected lines go to out_Errs.Txt
            // beside it.
            return new ProcessorInfo
            {
                ConfigInfo = new ConfigFileInfo { ConfigFile = config, Client = Messages.ConfigClient, Version = Messages.ConfigVersion },
                SourceFile = source, DestFile = Path.Combine(_dir, "out.txt"), Delimiter = new[] { "," }, HeaderIncluded = true,
            };
        }

        private string[] Output() { return File.ReadAllLines(Path.Combine(_dir, "out.txt")); }

        [Fact]
        public void TwoAmountColumns_WriteTheCanonicalTabFile_AndMalformedLinesGoToTheErrorFile()
        {
            // Traced: the quoted "1,250.00" stays one field and is written as 1250.00. The quoted
            // memo keeps its comma. CHECK becomes CHK and a one-digit month is zero-padded. The
            // memo is cut to 30 characters, ending at "with". MEMO rows are excluded. The ATM
            // row's broken quoting sends it to the error file. A blank amount is written as 0.
            var pi = Processor("Type,Date,Doc,Deposit,Payment,Memo\n" +
                               "DEPOSIT,01/15/2024,1001,\"1,250.00\",,\"Customer deposit, lockbox\"\n" +
                               "CHECK,1/16/2024,1002,,100.50,Check 1002 for a supplier with a long name\n" +
                               "MEMO,01/17/2024,X,,,ignored\n" +
                               "ATM,01/18/2024,A1,,\"20.00,Bad \"quote\" line\n" +
                               "XFER,01/19/2024,T-9,,75,Transfer out\n",
                               "<TrxAmountColumn Enabled=\"0\"><DeterminationModel Model=\"Simple\"/></TrxAmountColumn>");

            string shown = null;
            // This is a Windows Forms timer, so its Tick runs through the message loop that the
            // modal message box keeps pumping. Without it, FileProcessor would wait on the box.
            using (var closer = new Timer { Interval = 200 })
            {
                // The formatter reports parse errors in a message box: read it and close it.
                closer.Tick += (s, e) => { foreach (Form f in Application.OpenForms) { shown = f.GetType().Name; f.Close(); break; } };
                closer.Start();
                // The call stays inside the using block so the timer is still running while the
                // box is open.
                pi.FileProcessor();
            }

            Assert.Equal(new[] {
                Header,
                "DEP\t1001\t01/15/2024\t1250.00\t0\tCustomer deposit, lockbox",
                "CHK\t1002\t01/16/2024\t0\t100.50\tCheck 1002 for a supplier with",
                "XFR\tT-9\t01/19/2024\t0\t75\tTransfer out" }, Output());
            // The count is four, although only three data rows reach the output.
            Assert.Equal(4, pi.RecordsProcessed);
            Assert.StartsWith("Line #: 5 - ATM,01/18/2024", File.ReadAllText(Path.Combine(_dir, "out_Errs.Txt")));
            Assert.NotNull(shown);
        }

        [Fact]
        public void SimpleModel_SignedAmountColumn_NegativesAreWhatTheSettingSays()
        {
            // With Negatives set to Payments, a positive amount in column 4 is a deposit. A
            // negative one, such as -40.25, becomes a payment of 40.25 with the sign dropped.
            // Dates read as yyyyMMdd are written as MM/dd/yyyy.
            var pi = Processor("Type,Date,Doc,Amount,Unused,Memo\nDEPOSIT,20240115,1,250.00,,in\nCHK,20240116,2,-40.25,,out\n",
                               "<TrxAmountColumn Enabled=\"1\"><DeterminationModel Model=\"Simple\"/>" +
                               "<SimpleModel><SourceColumnNumber>4</SourceColumnNumber><Negatives>Payments</Negatives></SimpleModel></TrxAmountColumn>",
                               "yyyyMMdd");
            pi.FileProcessor();

            Assert.Equal(new[] { Header, "DEP\t1\t01/15/2024\t250.00\t0\tin", "CHK\t2\t01/16/2024\t0\t40.25\tout" }, Output());

            // Negatives meaning deposits makes the positive amounts payments; a blank date reads as 1900-01-01.
            pi = Processor("Type,Date,Doc,Amount,Unused,Memo\nDEPOSIT,20240115,1,-250.00,,in\nCHK,,2,40.25,,out\n",
                           "<TrxAmountColumn Enabled=\"1\"><DeterminationModel Model=\"Simple\"/>" +
                           "<SimpleModel><SourceColumnNumber>4</SourceColumnNumber><Negatives>Deposits</Negatives></SimpleModel></TrxAmountColumn>",
                           "yyyyMMdd");
            // This second run overwrites the files from the first, so the assertion below sees
            // only the new output.
            pi.FileProcessor();

            Assert.Equal(new[] { Header, "DEP\t1\t01/15/2024\t250.00\t0\tin", "CHK\t2\t01/01/1900\t0\t40.25\tout" }, Output());
        }

        /// <summary>
        /// The amount comes from column 4. Column 5 serves as the indicator for both sides: CR
        /// marks a deposit and DR a payment.
        /// </summary>
        private const string Complex =
            "<TrxAmountColumn Enabled=\"1\"><DeterminationModel Model=\"Complex\"/><SingleColumnSourceColumn>4</SingleColumnSourceColumn>" +
            "<ComplexModel><FieldIndicator Enabled=\"1\"/>" +
            "<Deposits><SourceColumnNumber>5</SourceColumnNumber><Values><Value>CR</Value></Values></Deposits>" +
            "<Payments><SourceColumnNumber>5</SourceColumnNumber><Values><Value>DR</Value></Values></Payments></ComplexModel></TrxAmountColumn>";

        [Fact]
        public void ComplexModel_IndicatorColumnChoosesDepositOrPayment()
        {
            var pi = Processor("Type,Date,Doc,Amount,CrDr,Memo\nDEPOSIT,01/15/2024,1,250.00,CR,in\nCHECK,01/16/2024,2,40.25,DR,out\n", Complex);
            pi.FileProcessor();

            Assert.Equal(new[] { Header, "DEP\t1\t01/15/2024\t250.00\t0\tin", "CHK\t2\t01/16/2024\t0\t40.25\tout" }, Output());
        }

        [Fact]
        public void ComplexModel_UnknownIndicator_Aborts()
        {
            // An indicator in neither value list stops the whole run with an exception. The row
            // does not go to the error file.
            var pi = Processor("Type,Date,Doc,Amount,CrDr,Memo\nDEPOSIT,01/15/2024,1,250.00,XX,in\n", Complex);
            Assert.Throws<OutOfRangeException>(() => pi.FileProcessor());
        }

        [Fact]
        public void UnknownModelOrUntranslatedTypeOrMissingSource_Abort()
        {
            // WIRE has no entry under Translations. xUnit's Assert.Throws matches the exact type,
            // so this must be a plain Exception and not a subclass.
            var pi = Processor("Type,Date,Doc,Deposit,Payment,Memo\nWIRE,01/15/2024,1,5,,in\n",
                               "<TrxAmountColumn Enabled=\"0\"><DeterminationModel Model=\"Simple\"/></TrxAmountColumn>");
            Assert.Contains("Invalid translation or missing translation for: WIRE", Assert.Throws<Exception>(() => pi.FileProcessor()).Message);

            // The same settings are reused with a source path that does not exist.
            pi.SourceFile = Path.Combine(_dir, "none.csv");
            Assert.Throws<FileMissingException>(() => pi.FileProcessor());

            // The source holds only a header, so the unknown model name alone causes the
            // OutOfRangeException.
            pi = Processor("Type\n", "<TrxAmountColumn Enabled=\"1\"><DeterminationModel Model=\"Other\"/></TrxAmountColumn>");
            Assert.Throws<OutOfRangeException>(() => pi.FileProcessor());
        }
    }
}
