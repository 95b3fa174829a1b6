' Stands in for the maker's FenbeNix.Common constant holders clsEPLConstants, clsPeppersConstants and clsExcelColours.
' Names of servers, databases, licence holders and the sa password come from FenbeNix.settings (this machine).
Namespace FenbeNix.Common

    Public NotInheritable Class clsEPLConstants
        Public Shared ReadOnly Property LicenceName As String
            Get
                Return GetSetting("EPLLicenceName")
            End Get
        End Property
        Public Shared ReadOnly Property ServerName As String
            Get
                Return GetSetting("EPLServerName", "localhost")
            End Get
        End Property
        Public Shared ReadOnly Property ServerIP As String
            Get
                Return GetSetting("EPLServerIP", "127.0.0.1")
            End Get
        End Property
        Public Shared ReadOnly Property DatabaseName As String
            Get
                Return GetSetting("JaniceDatabase", "janice")
            End Get
        End Property
        Public Shared ReadOnly Property SaPassword As String
            Get
                Return GetSetting("SaPassword")
            End Get
        End Property
    End Class

    Public NotInheritable Class clsPeppersConstants
        Public Shared ReadOnly Property LicenceName As String
            Get
                Return GetSetting("PeppersLicenceName")
            End Get
        End Property
    End Class

    Public NotInheritable Class clsExcelColours
        ' Excel's colour index for light green.
        Public Const xlColourLightGreen As Integer = 35
    End Class

End Namespace
