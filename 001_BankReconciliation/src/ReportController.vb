Imports System.Reflection
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Namespace Global.TWO.ECR.Common.Descriptor

    ''' <summary>
    ''' The output formats stored in TWO_Crystal_Documents_MSTRs.EmailDocumentFormat, from Crystal
    ''' at 1 to Comma at 10 (the report viewer's numbering).
    ''' </summary>
    Public Enum CrystalOutputTypes As Short
        Crystal = 1
        Excel
        ExcelData
        PDF
        RTF
        Text
        Word
        XML
        Tab
        Comma
    End Enum

    ''' <summary>How ReportController runs a report: ExportOnly writes the export file and shows nothing.</summary>
    Public Enum RunReportModeTypes
        ExportOnly
    End Enum

End Namespace

Namespace Global.TWO.EzBankRec.RAL.Controllers

    ''' <summary>
    ''' Runs one bank report of TWO_Crystal_Documents_MSTRs (card "*") for a reconciliation: loads
    ''' its Crystal source file (or, without one, the report compiled into this program under the
    ''' report's name), logs it on to the connection's database, gives the report's parameters
    ''' named like the reconciliation's members their values, and exports it to the
    ''' destination file with its [@…] tokens replaced, in the record's output format.
    ''' </summary>
    Public Class ReportController
        Private ReadOnly _connection As TWO.Connection.Connection
        Private ReadOnly _reconciliation As DataModel.Models.Reconciliation
        Private ReadOnly _reportName As String

        Public Sub New(ByVal connection As TWO.Connection.Connection, ByVal reconciliation As DataModel.Models.Reconciliation, ByVal reportName As String)
            _connection = connection
            _reconciliation = reconciliation
            _reportName = reportName
        End Sub

        Public Property RunReportMode As ECR.Common.Descriptor.RunReportModeTypes

        ''' <summary>The file the last Run exported to.</summary>
        Public Property ExportedFile As String

        Public Sub Run()
            Dim crm As New BankReconciliation.CRReportMasterRecord With {.ConnCls = CType(_connection.Clone(), TWO.Connection.Connection)}
            crm.getCRReportMasterInfo(_reportName, "*")
            If String.IsNullOrEmpty(crm.ReportName) Then Throw New ApplicationException("The report " & _reportName & " is not set up for the bank accounts.")
            crm.ControlID = _reconciliation.CheckBookID

            Using report As ReportDocument = LoadReport(crm.SourceFile.Trim())
                report.SetDatabaseLogon(_connection.User, TWO.Authentication.Security.ConvertToUnsecureString(_connection.Password), _connection.Server, _connection.Database)
                For Each p As ParameterFieldDefinition In report.DataDefinition.ParameterFields
                    Dim value = ReconciliationValue(p.Name)
                    If value IsNot Nothing Then report.SetParameterValue(p.Name, value)
                Next

                ' The tokens are in the file name; the folder is taken as it is written.
                Dim folder = IO.Path.GetDirectoryName(crm.DestinationFile.Trim())
                ExportedFile = IO.Path.Combine(folder, crm.replaceVariables(IO.Path.GetFileName(crm.DestinationFile.Trim()), CStr(_reconciliation.ReconNumber), _reconciliation.CheckBookID, _reconciliation.StatementDate))
                If Not String.IsNullOrEmpty(folder) Then IO.Directory.CreateDirectory(folder)
                Dim options = report.ExportOptions
                options.ExportDestinationType = ExportDestinationType.DiskFile
                options.ExportDestinationOptions = New DiskFileDestinationOptions With {.DiskFileName = ExportedFile}
                options.ExportFormatType = ExportFormat(crm.OutputType)
                report.Export(options)
            End Using
        End Sub

        Private Function LoadReport(ByVal sourceFile As String) As ReportDocument
            If sourceFile <> String.Empty Then
                Dim report As New ReportDocument
                report.Load(sourceFile)
                Return report
            End If
            Dim compiled = GetType(ReportController).Assembly.GetType("BankReconciliation." & _reportName.Replace(" ", ""))
            If compiled Is Nothing OrElse Not GetType(ReportClass).IsAssignableFrom(compiled) Then Throw New ApplicationException("The report " & _reportName & " has no source file.")
            Return CType(Activator.CreateInstance(compiled), ReportDocument)
        End Function

        ''' <summary>The reconciliation member of that name (a leading @ or ? ignored), or Nothing.</summary>
        Private Function ReconciliationValue(ByVal name As String) As Object
            Dim member = GetType(DataModel.Models.Reconciliation).GetProperty(name.TrimStart("@"c, "?"c), BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
            If member Is Nothing Then Return Nothing
            Return member.GetValue(_reconciliation, Nothing)
        End Function

        Private Shared Function ExportFormat(ByVal output As ECR.Common.Descriptor.CrystalOutputTypes) As ExportFormatType
            Select Case output
                Case ECR.Common.Descriptor.CrystalOutputTypes.Crystal : Return ExportFormatType.CrystalReport
                Case ECR.Common.Descriptor.CrystalOutputTypes.Excel : Return ExportFormatType.Excel
                Case ECR.Common.Descriptor.CrystalOutputTypes.ExcelData : Return ExportFormatType.ExcelRecord
                Case ECR.Common.Descriptor.CrystalOutputTypes.PDF : Return ExportFormatType.PortableDocFormat
                Case ECR.Common.Descriptor.CrystalOutputTypes.RTF : Return ExportFormatType.EditableRTF
                Case ECR.Common.Descriptor.CrystalOutputTypes.Text : Return ExportFormatType.Text
                Case ECR.Common.Descriptor.CrystalOutputTypes.Word : Return ExportFormatType.WordForWindows
                Case ECR.Common.Descriptor.CrystalOutputTypes.XML : Return ExportFormatType.Xml
                Case ECR.Common.Descriptor.CrystalOutputTypes.Tab : Return ExportFormatType.TabSeperatedText
                Case ECR.Common.Descriptor.CrystalOutputTypes.Comma : Return ExportFormatType.CharacterSeparatedValues
                Case Else : Throw New ApplicationException("File output type invalid: " & CInt(output))
            End Select
        End Function
    End Class

End Namespace
