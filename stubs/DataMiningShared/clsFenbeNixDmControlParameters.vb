' Stands in for the maker's FenbeNix.DataMining.clsFenbeNixDmControlParameters: the run context handed to every
' shared DataMining menu, form and report. It keeps what it is given; nothing else.
Imports FenbeNix.Common
Imports Excel = Microsoft.Office.Interop.Excel

Namespace FenbeNix.DataMining

    Public Class clsFenbeNixDmControlParameters

        Public ReadOnly Property DatabaseLogon As clsDatabaseLogon
        Public ReadOnly Property ReportingOptions As clsFenbeNixDmReportingOptions
        Public ReadOnly Property SystemKey As String
        Public ReadOnly Property EmailAddress As String
        Public ReadOnly Property IsPSF As Boolean
        Public ReadOnly Property ExcelApplication As Excel.Application

        Public Sub New(dl As clsDatabaseLogon, options As clsFenbeNixDmReportingOptions, systemKey As String,
                       emailAddress As String, isPSF As Boolean, app As Excel.Application)
            DatabaseLogon = dl
            ReportingOptions = options
            Me.SystemKey = systemKey
            Me.EmailAddress = emailAddress
            Me.IsPSF = isPSF
            ExcelApplication = app
        End Sub

    End Class

End Namespace
