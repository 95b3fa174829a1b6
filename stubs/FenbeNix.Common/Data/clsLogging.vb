' Stands in for the maker's FenbeNix.Common.clsLogging: audit entries in the replacement database (table audit_log).
Imports System.Windows.Forms
Imports FenbeNix.Net

Namespace FenbeNix.Common
    Public NotInheritable Class clsLogging

        ' strAction: U = update database, R = report, and so on. A failure goes to strLogFile (and a message when asked).
        Public Shared Sub AddObjectAuditEntry(ByVal dl As clsDatabaseLogon, ByVal strAction As String, ByVal objObjectCode As Object,
                                              ByVal strLogFile As String, ByVal blnShowError As Boolean)
            Try
                Execute(dl.ConnectString,
                    "INSERT INTO audit_log (user_name, action_code, object_code, computer, application) VALUES (@user, @action, @object, @computer, @app)",
                    "@user", dl.UserName, "@action", strAction, "@object", CStr(objObjectCode), "@computer", Environment.MachineName, "@app", dl.LogonProgram)
            Catch ex As Exception
                If Not String.IsNullOrEmpty(strLogFile) Then
                    ssLogFiles.AddToFileWithTimestamp(strLogFile, "*** Audit entry " & strAction & " " & CStr(objObjectCode) & " failed: " & ex.Message)
                End If
                If blnShowError Then MessageBox.Show("Could not write the audit entry: " & ex.Message, dl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Sub

    End Class
End Namespace
