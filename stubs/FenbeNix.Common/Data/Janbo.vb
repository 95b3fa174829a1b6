' Stands in for the maker's FenbeNix.Janbo library (clsJaniceEmployee, clsJaniceUserGroup, clsJaniceLookups): the
' staff system's employees, user groups and roles, read from the Janice database (tables employees, user_groups,
' user_group_roles).
Imports FenbeNix.Common

Namespace FenbeNix.Janbo

    Public Class clsJaniceEmployee
        Private mintEmployeeId As Integer
        Public Property DatabaseLogon As clsDatabaseLogon
        Public Property WindowsLogin As String = ""
        Public Property EmployeeCode As String = ""
        Public Property LastLogonDM As Date
        Public Property LastVersionDM As String = ""
        Public Property UserGroupID As Integer
        Public Property SecondaryUserGroupID As Integer
        Public Property ErrorMessage As String = ""

        ' Finds the employee whose Windows login is WindowsLogin (without regard to case).
        Public Function RetrieveFromLogin() As Boolean
            ErrorMessage = ""
            Try
                Dim dt As DataTable = QueryTable(DatabaseLogon.ConnectString,
                    "SELECT employee_id, employee_code, user_group_id, secondary_user_group_id FROM employees WHERE lower(windows_login) = lower(@login)",
                    "@login", WindowsLogin)
                If dt.Rows.Count = 0 Then Return False
                Dim dr As DataRow = dt.Rows(0)
                mintEmployeeId = CInt(dr("employee_id"))
                EmployeeCode = CStr(dr("employee_code"))
                UserGroupID = CInt(dr("user_group_id"))
                SecondaryUserGroupID = CInt(dr("secondary_user_group_id"))
                Return True
            Catch ex As Exception
                ErrorMessage = ex.Message
                Return False
            End Try
        End Function

        Public Function Save() As Boolean
            ErrorMessage = ""
            Try
                Return Execute(DatabaseLogon.ConnectString,
                    "UPDATE employees SET employee_code = @code, last_logon_dm = @logon, last_version_dm = @version WHERE employee_id = @id",
                    "@code", EmployeeCode, "@logon", LastLogonDM, "@version", LastVersionDM, "@id", mintEmployeeId) = 1
            Catch ex As Exception
                ErrorMessage = ex.Message
                Return False
            End Try
        End Function
    End Class

    Public Class clsJaniceUserGroup
        Public Property DatabaseLogon As clsDatabaseLogon
        Public Property Id As Integer
        Public Property Active As Integer
        Public Property ErrorMessage As String = ""

        Public Function Retrieve() As Boolean
            ErrorMessage = ""
            Try
                Dim dt As DataTable = QueryTable(DatabaseLogon.ConnectString, "SELECT active FROM user_groups WHERE id = @id", "@id", Id)
                If dt.Rows.Count = 0 Then
                    ErrorMessage = "User group " & Id & " does not exist."
                    Return False
                End If
                Active = CInt(dt.Rows(0)("active"))
                Return True
            Catch ex As Exception
                ErrorMessage = ex.Message
                Return False
            End Try
        End Function
    End Class

    Public NotInheritable Class clsJaniceLookups
        ' Whether the employee's primary or secondary user group (either may be Nothing) has the role.
        Public Shared Function UserHasRole(ByVal cPrimary As clsJaniceUserGroup, ByVal cSecondary As clsJaniceUserGroup,
                                           ByVal cEmployee As clsJaniceEmployee, ByVal strRole As String) As Boolean
            Dim lstIds As New List(Of Integer)
            If cPrimary IsNot Nothing Then lstIds.Add(cPrimary.Id)
            If cSecondary IsNot Nothing Then lstIds.Add(cSecondary.Id)
            If lstIds.Count = 0 OrElse cEmployee Is Nothing Then Return False
            Return QueryTable(cEmployee.DatabaseLogon.ConnectString,
                "SELECT 1 FROM user_group_roles WHERE user_group_id = ANY(@ids) AND lower(role_name) = lower(@role)",
                "@ids", lstIds.ToArray(), "@role", strRole).Rows.Count > 0
        End Function
    End Class

End Namespace
