// Stand-in for CrystalDecisions.Shared (Crystal Reports' shared types): connection and logon
// info, parameter values, export and print options. Only the members the project calls.
using System;
using System.Collections.Generic;
using System.Drawing.Printing;

namespace CrystalDecisions.Shared
{
    public class ConnectionInfo
    {
        public string ServerName { get; set; }
        public string DatabaseName { get; set; }
        public string UserID { get; set; }
        public string Password { get; set; }
        public bool IntegratedSecurity { get; set; }
        public bool AllowCustomConnection { get; set; }
        public ConnectionInfo Clone() { return (ConnectionInfo)MemberwiseClone(); }
    }

    public class TableLogOnInfo
    {
        public ConnectionInfo ConnectionInfo { get; set; } = new ConnectionInfo();
    }

    /// <summary>Value kinds of report fields and parameters (the numbers the viewer's callers store).</summary>
    public enum FieldValueType
    {
        NumberField = 6, CurrencyField = 7, BooleanField = 8, DateField = 9, TimeField = 10,
        StringField = 11, DateTimeField = 15
    }

    public abstract class ParameterValue { }

    public class ParameterDiscreteValue : ParameterValue
    {
        public object Value { get; set; }
    }

    public class ParameterValues : List<ParameterValue> { }

    public enum ExportFormatType
    {
        NoFormat = 0, CrystalReport = 1, WordForWindows = 3, Excel = 4, PortableDocFormat = 5,
        ExcelRecord = 8, EditableRTF = 9, Text = 10, CharacterSeparatedValues = 11, TabSeperatedText = 12, Xml = 14
    }

    public enum ExportDestinationType { NoDestination = 0, DiskFile = 1 }

    public class DiskFileDestinationOptions
    {
        public string DiskFileName { get; set; }
    }

    /// <summary>
    /// These option classes are empty here. Crystal Reports' own ones hold export settings, such as
    /// the page range (FirstPageNumber, LastPageNumber, UsePageRange) of PdfRtfWordFormatOptions,
    /// which callers cannot set on these.
    /// </summary>
    public class PdfFormatOptions { }
    public class PdfRtfWordFormatOptions { }
    public class ExcelFormatOptions { }
    public class EditableRTFExportFormatOptions { }
    public class XmlExportFormatOptions { }
    public class CharacterSeparatedValuesFormatOptions { }
    public class TextFormatOptions
    {
        public float CharactersPerInch { get; set; }
        public int LinesPerPage { get; set; }
    }

    public class ExportOptions
    {
        public object ExportDestinationOptions { get; set; }
        public object ExportFormatOptions { get; set; }
        public ExportFormatType ExportFormatType { get; set; }
        public ExportDestinationType ExportDestinationType { get; set; }

        public static PdfFormatOptions CreatePdfFormatOptions() { return new PdfFormatOptions(); }
        public static PdfRtfWordFormatOptions CreatePdfRtfWordFormatOptions() { return new PdfRtfWordFormatOptions(); }
        public static ExcelFormatOptions CreateExcelFormatOptions() { return new ExcelFormatOptions(); }
        public static EditableRTFExportFormatOptions CreateEditableRTFExportFormatOptions() { return new EditableRTFExportFormatOptions(); }
        public static XmlExportFormatOptions CreateXmlExportFormatOptions() { return new XmlExportFormatOptions(); }
        public static TextFormatOptions CreateTextFormatOptions() { return new TextFormatOptions(); }
        public static CharacterSeparatedValuesFormatOptions CreateCharacterSeparatedValuesFormatOptions() { return new CharacterSeparatedValuesFormatOptions(); }
        public static DiskFileDestinationOptions CreateDiskFileDestinationOptions() { return new DiskFileDestinationOptions(); }
    }

    /// <summary>The report's printer and page settings, exchanged with the print dialogs.</summary>
    public class PrintOptions
    {
        private PageSettings _page;
        public string PrinterName { get; set; } = "";

        /// <summary>
        /// Only the printer name and the landscape flag pass between the report and the dialogs
        /// here. Crystal Reports' PrintOptions also keeps the paper size, orientation and page
        /// margins of the report.
        /// </summary>
        public void CopyTo(PrinterSettings printer, PageSettings page)
        {
            if (printer != null && PrinterName != "") printer.PrinterName = PrinterName;
            if (page != null && _page != null) page.Landscape = _page.Landscape;
        }

        public void CopyFrom(PrinterSettings printer, PageSettings page)
        {
            if (printer != null) PrinterName = printer.PrinterName;
            if (page != null) _page = (PageSettings)page.Clone();
        }
    }

    public class RequestContext { }

    public class CrystalReportsException : Exception
    {
        public CrystalReportsException(string message) : base(message) { }
    }
}
