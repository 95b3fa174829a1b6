' Stands in for the maker's FenbeNix.Common settings classes clsSystemSettings, clsPXSystemSettings,
' clsPXNetworkLocations, clsPXWorkflowSettings, clsCompanyWorkflow and clsFenbeNixUserOptions: each reads its
' table of the replacement database (or the registry, for the user options).
Imports FenbeNix.Net

Namespace FenbeNix.Common

    ' Main system settings of a company (table system_settings; company_code '' applies to every company).
    Public Class clsSystemSettings
        Public Property ConnectString As String = ""
        Public Property Company As String = ""
        Public Property DreamIsPSF As Boolean

        Public Sub SetDefaults()
            DreamIsPSF = False
        End Sub

        Public Function Retrieve() As Boolean
            Try
                Dim dt As DataTable = QueryTable(ConnectString,
                    "SELECT setting_name, setting_value FROM system_settings WHERE company_code IN ('', @company) ORDER BY company_code",
                    "@company", Company)
                For Each dr As DataRow In dt.Rows
                    If CStr(dr("setting_name")) = "DreamIsPSF" Then DreamIsPSF = IsYes(CStr(dr("setting_value")))
                Next
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        Friend Shared Function IsYes(ByVal strValue As String) As Boolean
            Select Case strValue.Trim().ToUpperInvariant()
                Case "Y", "YES", "TRUE", "1" : Return True
                Case Else : Return False
            End Select
        End Function
    End Class

    ' Proactis Extra system settings (table px_system_settings).
    Public Class clsPXSystemSettings
        Public Property DatabaseLogon As clsDatabaseLogon
        Public Property ErrorMessage As String = ""
        Public Property SmtpServer As String = ""

        Public Function Retrieve() As Boolean
            ErrorMessage = ""
            Try
                For Each dr As DataRow In QueryTable(DatabaseLogon.ConnectString, "SELECT setting_name, setting_value FROM px_system_settings").Rows
                    If CStr(dr("setting_name")) = "SmtpServer" Then SmtpServer = CStr(dr("setting_value"))
                Next
                Return True
            Catch ex As Exception
                ErrorMessage = ex.Message
                Return False
            End Try
        End Function
    End Class

    ' Proactis Extra network locations (table px_network_locations).
    Public Class clsPXNetworkLocations
        Private ReadOnly mdicLocations As New Dictionary(Of String, String)
        Public Property DatabaseLogon As clsDatabaseLogon
        Public Property DebugLog As String = ""
        Public Property ErrorMessage As String = ""

        Public Function Retrieve() As Boolean
            Try
                mdicLocations.Clear()
                For Each dr As DataRow In QueryTable(DatabaseLogon.ConnectString, "SELECT location_name, location_path FROM px_network_locations").Rows
                    mdicLocations(CStr(dr("location_name"))) = CStr(dr("location_path"))
                Next
                Return True
            Catch ex As Exception
                ErrorMessage = ex.Message
                If DebugLog <> "" Then ssLogFiles.AddToFileWithTimestamp(DebugLog, "Network locations: " & ex.Message)
                Return False
            End Try
        End Function
    End Class

    ' Proactis Extra workflow settings (table px_workflow_settings).
    Public Class clsPXWorkflowSettings
        Public Property DatabaseLogon As clsDatabaseLogon
        Public Property UseCorporatePackageInvoices As String = "N"

        Public Function Retrieve() As Boolean
            Try
                For Each dr As DataRow In QueryTable(DatabaseLogon.ConnectString, "SELECT setting_name, setting_value FROM px_workflow_settings").Rows
                    If CStr(dr("setting_name")) = "UseCorporatePackageInvoices" Then UseCorporatePackageInvoices = CStr(dr("setting_value"))
                Next
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function
    End Class

    ' The company's options (table system_settings). The user-count licence stays in force: never unlimited.
    Public Class clsCompanyWorkflow
        Private ReadOnly mdl As clsDatabaseLogon
        Private ReadOnly mdicOptions As New Dictionary(Of String, String)

        Public Sub New(ByVal dl As clsDatabaseLogon)
            mdl = dl
        End Sub

        Public Sub GetCompanyOptions()
            mdicOptions.Clear()
            Try
                For Each dr As DataRow In QueryTable(mdl.ConnectString,
                        "SELECT setting_name, setting_value FROM system_settings WHERE company_code IN ('', @company) ORDER BY company_code",
                        "@company", mdl.CompanyCode).Rows
                    mdicOptions(CStr(dr("setting_name"))) = CStr(dr("setting_value"))
                Next
            Catch ex As Exception
                If mdl.ErrorLogFile <> "" Then ssLogFiles.AddToFileWithTimestamp(mdl.ErrorLogFile, "Company options: " & ex.Message)
            End Try
        End Sub

        Public ReadOnly Property HasUnlimitedUsers As Boolean
            Get
                Return False
            End Get
        End Property
    End Class

    ' The user's P-Ex options, from the registry settings of the logon program.
    Public Class clsFenbeNixUserOptions
        Private ReadOnly mdl As clsDatabaseLogon
        Public Property UDIShowHiddenAsHidden As String = "Y"

        Public Sub New(ByVal dl As clsDatabaseLogon)
            mdl = dl
        End Sub

        Public Sub LoadFromRegistry()
            UDIShowHiddenAsHidden = ssRegistryServices.ssGetSetting(mdl.LogonProgram, "Options", "UDI Show Hidden", UDIShowHiddenAsHidden)
        End Sub
    End Class

End Namespace
