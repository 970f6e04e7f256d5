// Stand-in for CrystalDecisions.CrystalReports.Engine (the Crystal Reports engine, a renderer that
// can't be had here). A report file is a plain text definition, one item a line:
//   Title: <title>            Selection: <record selection formula>      SavedData: yes|no
//   Table: <name> [| <location>]          Parameter: <name> | <prompt> | <FieldValueType> [| <value>]
//   Formula: <name> [| <text>]            Section: <name>                Subreport: <name>
// Lines indented under "Subreport:" belong to that subreport; "#" starts a comment.
// Load records the file and its definition; logon, parameter values and formula texts are kept
// as the caller sets them; Export writes a small file naming the report, the format and those
// values (the CrystalReport format and SaveAs write a definition that Load reads back).
// PrintToPrinter writes the same text to the folder in the CRYSTAL_PRINT_DIR environment
// variable (the temp folder when unset). No data is read from the database.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Linq;
using System.Text;
using CrystalDecisions.Shared;

namespace CrystalDecisions.CrystalReports.Engine
{
    public class ReportDocument : Component
    {
        private string _fileName;
        private bool _loaded;
        private bool _savedData;
        private readonly ExportOptions _exportOptions = new ExportOptions();

        public ReportDocument() { Init(); }

        private void Init()
        {
            Database = new Database();
            DataDefinition = new DataDefinition();
            SummaryInfo = new SummaryInfo();
            Subreports = new Subreports();
            ReportDefinition = new ReportDefinition();
            PrintOptions = new PrintOptions();
        }

        /// <summary>Where a derived report (ReportClass) loads its definition before first use.</summary>
        protected virtual void EnsureLoaded() { }

        internal string SubreportName { get; set; }
        public Database Database { get; private set; }
        public DataDefinition DataDefinition { get; private set; }
        public SummaryInfo SummaryInfo { get; private set; }
        public Subreports Subreports { get; private set; }
        public ReportDefinition ReportDefinition { get; private set; }
        public PrintOptions PrintOptions { get; private set; }
        public ExportOptions ExportOptions { get { return _exportOptions; } }
        public string FileName { get { EnsureLoaded(); return _fileName; } }
        public bool IsLoaded { get { EnsureLoaded(); return _loaded; } }
        public bool HasSavedData { get { EnsureLoaded(); return _savedData; } }
        /// <summary>A loaded report is taken to have records (the stand-in runs no query).</summary>
        public bool HasRecords { get { EnsureLoaded(); return _loaded; } }

        public void Load(string fileName)
        {
            if (!File.Exists(fileName)) throw new CrystalReportsException("Load report failed: " + fileName + " was not found.");
            using (var reader = new StreamReader(fileName)) Read(reader);
            _fileName = fileName;
        }

        protected void Read(TextReader reader)
        {
            Init();
            ReportDocument current = this;
            string line;
            while ((line = reader.ReadLine()) != null)
            {
                if (line.Trim() == "" || line.TrimStart().StartsWith("#")) continue;
                int colon = line.IndexOf(':');
                if (colon < 0) continue;
                string key = line.Substring(0, colon).Trim();
                string[] f = line.Substring(colon + 1).Split('|').Select(s => s.Trim()).ToArray();
                if (!char.IsWhiteSpace(line[0])) current = this;
                switch (key)
                {
                    case "Subreport":
                        current = new ReportDocument { SubreportName = f[0], _loaded = true };
                        Subreports.Add(current);
                        break;
                    case "Title": current.SummaryInfo.ReportTitle = f[0]; break;
                    case "Selection": current.DataDefinition.RecordSelectionFormula = f[0]; break;
                    case "SavedData": current._savedData = f[0] == "yes"; break;
                    case "Section": current.ReportDefinition.Sections.Add(new Section { Name = f[0] }); break;
                    case "Table":
                        current.Database.Tables.Add(new Table { Name = f[0], Location = f.Length > 1 && f[1] != "" ? f[1] : f[0] });
                        break;
                    case "Formula":
                        current.DataDefinition.FormulaFields.Add(new FormulaFieldDefinition { Name = f[0], Text = f.Length > 1 ? f[1] : "" });
                        break;
                    case "Parameter":
                        var p = new ParameterFieldDefinition { Name = f[0], PromptText = f.Length > 1 ? f[1] : f[0] };
                        if (f.Length > 2 && f[2] != "") p.ValueType = (FieldValueType)Enum.Parse(typeof(FieldValueType), f[2], true);
                        if (f.Length > 3 && f[3] != "") p.SetValue(f[3]);
                        current.DataDefinition.ParameterFields.Add(p);
                        break;
                }
            }
            _loaded = true;
        }

        /// <summary>
        /// Only the loaded flag is cleared here: tables, parameters and formulas stay in memory.
        /// Crystal's Close releases the loaded report.
        /// </summary>
        public void Close() { _loaded = false; }

        public object Clone()
        {
            EnsureLoaded();
            var copy = new ReportDocument();
            using (var reader = new StringReader(Describe(null, true))) copy.Read(reader);
            copy._fileName = _fileName;
            copy._savedData = _savedData;
            foreach (var pair in copy.AllTables().Zip(AllTables(), (c, o) => new { c, o }))
                pair.c.ApplyLogOnInfo(new TableLogOnInfo { ConnectionInfo = pair.o.LogOnInfo.ConnectionInfo.Clone() });
            return copy;
        }

        /// <summary>Drops saved data, so the next output is generated anew.</summary>
        public void Refresh() { EnsureLoaded(); _savedData = false; }

        public void SetDatabaseLogon(string user, string password, string server, string database)
        {
            SetDatabaseLogon(user, password, server, database, false);
        }

        public void SetDatabaseLogon(string user, string password, string server, string database, bool ignoreCase)
        {
            EnsureLoaded();
            foreach (Table t in Database.Tables)
                t.ApplyLogOnInfo(new TableLogOnInfo { ConnectionInfo = new ConnectionInfo { ServerName = server, DatabaseName = database, UserID = user, Password = password } });
        }

        public void SetParameterValue(string name, object value)
        {
            EnsureLoaded();
            DataDefinition.ParameterFields[name].SetValue(value);
        }

        /// <summary>Every table must have been given a server to log on to.</summary>
        public void VerifyDatabase()
        {
            // Only checks that every table, subreports included, has a server name. Crystal's
            // VerifyDatabase checks the report's tables against the database itself, which this
            // never contacts.
            EnsureLoaded();
            foreach (var t in AllTables())
                if (string.IsNullOrEmpty(t.LogOnInfo.ConnectionInfo.ServerName))
                    throw new CrystalReportsException("Failed to open the connection: no logon for table " + t.Name + ".");
        }

        public void Export(ExportOptions options)
        {
            EnsureLoaded();
            if (!_loaded) throw new CrystalReportsException("Export failed: the report is not loaded.");
            // Only a disk file destination is accepted. Crystal can also export to its other
            // destination types, such as a mail or Exchange destination.
            var disk = options.ExportDestinationOptions as DiskFileDestinationOptions;
            if (options.ExportDestinationType != ExportDestinationType.DiskFile || disk == null || string.IsNullOrEmpty(disk.DiskFileName))
                throw new CrystalReportsException("Export failed: no disk file destination.");
            File.WriteAllText(disk.DiskFileName, Render(options.ExportFormatType));
        }

        public void SaveAs(string fileName, bool saveDataWithReport)
        {
            EnsureLoaded();
            File.WriteAllText(fileName, Describe(ExportFormatType.CrystalReport, true) + "SavedData: " + (saveDataWithReport ? "yes" : "no") + Environment.NewLine);
        }

        /// <summary>Writes the report text to the print folder; page range 0 to 0 means all pages.</summary>
        public void PrintToPrinter(int copies, bool collated, int startPage, int endPage)
        {
            // The collated, startPage and endPage arguments are not used, and copies is only
            // written into the text. Crystal sends the chosen pages and copies to a printer.
            EnsureLoaded();
            string dir = Environment.GetEnvironmentVariable("CRYSTAL_PRINT_DIR");
            if (string.IsNullOrEmpty(dir)) dir = Path.GetTempPath();
            Directory.CreateDirectory(dir);
            string name = Path.GetFileNameWithoutExtension(_fileName ?? GetType().Name);
            string file = Path.Combine(dir, name + "-" + DateTime.Now.ToString("yyyyMMddHHmmssfff") + ".prn");
            File.WriteAllText(file, "Printer: " + (PrintOptions.PrinterName == "" ? "(default)" : PrintOptions.PrinterName)
                + Environment.NewLine + "Copies: " + copies + Environment.NewLine + Describe(null, false));
        }

        private IEnumerable<Table> AllTables()
        {
            return Database.Tables.Cast<Table>().Concat(Subreports.Cast<ReportDocument>().SelectMany(s => s.Database.Tables.Cast<Table>()));
        }

        private string Render(ExportFormatType format)
        {
            string text = Describe(format, format == ExportFormatType.CrystalReport);
            if (format != ExportFormatType.TabSeperatedText && format != ExportFormatType.CharacterSeparatedValues) return text;
            // Delimited formats: each line as a quoted key and value.
            string sep = format == ExportFormatType.TabSeperatedText ? "\t" : ",";
            var sb = new StringBuilder();
            foreach (string l in text.Split(new[] { Environment.NewLine }, StringSplitOptions.RemoveEmptyEntries))
            {
                int colon = l.IndexOf(':');
                sb.Append('"').Append(l.Substring(0, colon).Trim()).Append('"').Append(sep)
                  .Append('"').Append(l.Substring(colon + 1).Trim().Replace("\"", "\"\"")).Append('"').AppendLine();
            }
            return sb.ToString();
        }

        /// <summary>The report as text: what it is, the format, and the values given to it.</summary>
        internal string Describe(ExportFormatType? format, bool definitionOnly)
        {
            var sb = new StringBuilder();
            if (SubreportName == null && !definitionOnly)
            {
                sb.AppendLine("Report: " + (_fileName ?? GetType().Name));
                if (format.HasValue) sb.AppendLine("Format: " + format.Value);
            }
            else if (SubreportName == null && format.HasValue)
                sb.AppendLine("# Report " + (_fileName ?? GetType().Name) + " saved as " + format.Value);
            string ind = SubreportName == null ? "" : "  ";
            if (SubreportName != null) sb.AppendLine("Subreport: " + SubreportName);
            if (!string.IsNullOrEmpty(SummaryInfo.ReportTitle)) sb.AppendLine(ind + "Title: " + SummaryInfo.ReportTitle);
            if (!string.IsNullOrEmpty(DataDefinition.RecordSelectionFormula)) sb.AppendLine(ind + "Selection: " + DataDefinition.RecordSelectionFormula);
            foreach (Section s in ReportDefinition.Sections) sb.AppendLine(ind + "Section: " + s.Name);
            foreach (Table t in Database.Tables)
            {
                var c = t.LogOnInfo.ConnectionInfo;
                sb.Append(ind + "Table: " + t.Name + " | " + t.Location);
                if (!definitionOnly && !string.IsNullOrEmpty(c.ServerName))
                    sb.Append(" | logon server=" + c.ServerName + " database=" + c.DatabaseName + " user=" + c.UserID
                              + (string.IsNullOrEmpty(c.Password) ? "" : " password=(given)") + (c.IntegratedSecurity ? " integrated" : ""));
                sb.AppendLine();
            }
            foreach (ParameterFieldDefinition p in DataDefinition.ParameterFields)
                sb.AppendLine(ind + "Parameter: " + p.Name + " | " + p.PromptText + " | " + p.ValueType + " | " + p.CurrentValueText);
            foreach (FormulaFieldDefinition f in DataDefinition.FormulaFields)
                sb.AppendLine(ind + "Formula: " + f.Name + " | " + f.Text);
            foreach (ReportDocument sub in Subreports) sb.Append(sub.Describe(null, definitionOnly));
            return sb.ToString();
        }
    }

    /// <summary>A report compiled into an assembly: its definition is the embedded resource FullResourceName.</summary>
    public class ReportClass : ReportDocument
    {
        private bool _resourceRead;
        public virtual string ResourceName { get; set; }
        public virtual bool NewGenerator { get; set; }
        public virtual string FullResourceName { get; set; }

        protected override void EnsureLoaded()
        {
            if (_resourceRead) return;
            _resourceRead = true;
            var stream = GetType().Assembly.GetManifestResourceStream(FullResourceName);
            if (stream == null) throw new CrystalReportsException("Load report failed: resource " + FullResourceName + " was not found.");
            using (var reader = new StreamReader(stream)) Read(reader);
        }
    }

    public class SummaryInfo { public string ReportTitle { get; set; } }

    public class DataDefinition
    {
        public string RecordSelectionFormula { get; set; }
        public FormulaFieldDefinitions FormulaFields { get; } = new FormulaFieldDefinitions();
        public ParameterFieldDefinitions ParameterFields { get; } = new ParameterFieldDefinitions();
    }

    public class Database { public Tables Tables { get; } = new Tables(); }

    public class Table
    {
        private TableLogOnInfo _logOnInfo = new TableLogOnInfo();
        public string Name { get; set; }
        public string Location { get; set; }
        public TableLogOnInfo LogOnInfo { get { return _logOnInfo; } }
        public void ApplyLogOnInfo(TableLogOnInfo info) { _logOnInfo = new TableLogOnInfo { ConnectionInfo = info.ConnectionInfo ?? new ConnectionInfo() }; }
    }

    public class FormulaFieldDefinition
    {
        public string Name { get; set; }
        public string Text { get; set; }
    }

    public class ParameterFieldDefinition
    {
        private ParameterValues _current = new ParameterValues();
        public string Name { get; set; }
        public string PromptText { get; set; }
        public FieldValueType ValueType { get; set; } = FieldValueType.StringField;
        public void ApplyCurrentValues(ParameterValues values) { _current = values ?? new ParameterValues(); }
        internal void SetValue(object value) { _current = new ParameterValues { new ParameterDiscreteValue { Value = value } }; }
        internal string CurrentValueText
        {
            get { return string.Join(";", _current.OfType<ParameterDiscreteValue>().Select(v => Convert.ToString(v.Value))); }
        }
    }

    public class Section { public string Name { get; set; } }

    public class ReportDefinition { public Sections Sections { get; } = new Sections(); }

    /// <summary>Base of the engine's collections: by position, by name, Count and For Each.</summary>
    public class EngineCollection<T> : IEnumerable
    {
        protected readonly List<T> Items = new List<T>();
        public int Count { get { return Items.Count; } }
        public T this[int index] { get { return Items[index]; } }
        internal void Add(T item) { Items.Add(item); }
        public IEnumerator GetEnumerator() { return Items.GetEnumerator(); }
    }

    public class Tables : EngineCollection<Table> { }
    public class Sections : EngineCollection<Section> { }
    public class Subreports : EngineCollection<ReportDocument> { }
    public class FormulaFieldDefinitions : EngineCollection<FormulaFieldDefinition> { }

    public class ParameterFieldDefinitions : EngineCollection<ParameterFieldDefinition>
    {
        public ParameterFieldDefinition this[string name]
        {
            get
            {
                var p = Items.FirstOrDefault(i => string.Equals(i.Name, name, StringComparison.OrdinalIgnoreCase));
                if (p == null) throw new InvalidArgumentException("Invalid parameter field name: " + name);
                return p;
            }
        }
    }

    public class InvalidArgumentException : CrystalReportsException
    {
        public InvalidArgumentException(string message) : base(message) { }
    }
}
