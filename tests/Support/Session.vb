' Test support: the logon steps a person takes on the ribbon, and reads of the replacement database.
Imports System.Windows.Forms
Imports FenbeNix.DataMining
Imports Npgsql

Public Module Session

    Public Const AdminUser As String = "sqsdba"
    Public Const AdminPassword As String = "Admin-Local-2024"
    Public Const ClerkUser As String = "clerk"
    Public Const ClerkPassword As String = "Clerk-Local-2024"

    Public ReadOnly Property Rib As ribMain
        Get
            Return Globals.Ribbons.ribMain
        End Get
    End Property

    ''' <summary>Types the logon into the ribbon, clicks Connect and answers the password prompt.</summary>
    Public Sub Connect(user As String, password As String, Optional database As String = "pexdm", Optional thenAnswer As String = Nothing)
        Ui.Start()
        Ui.Run(Sub()
                   If Rib.chkAutoConnect.Checked Then Rib.chkAutoConnect.PerformClick()
                   If Rib.chkIntegrated.Checked Then Rib.chkIntegrated.PerformClick()
                   Rib.ebServer.Text = "localhost"
                   Rib.ebDatabase.Text = database
                   Rib.ebUsername.Text = user
               End Sub)
        ExpectPassword(password)
        If thenAnswer IsNot Nothing Then Ui.Expect(thenAnswer)
        Ui.Run(Sub() Rib.btnConnect.PerformClick())
    End Sub

    ''' <summary>Queues the answer to the password prompt: the password typed, then OK.</summary>
    Public Sub ExpectPassword(password As String)
        Ui.Expect("OK", Sub(f) Ui.AllControls(f).OfType(Of TextBox).First().Text = password)
    End Sub

    Public Sub ConnectAsAdmin()
        Connect(AdminUser, AdminPassword)
    End Sub

    ''' <summary>One value from the database; values are passed as @p0, @p1 ...</summary>
    Public Function Scalar(sql As String, Optional database As String = "pexdm") As Object
        Return Scalar(sql, database, New Object() {})
    End Function

    Public Function Scalar(sql As String, database As String, ParamArray values As Object()) As Object
        Using cn As New NpgsqlConnection("Host=localhost;Database=" & database & ";Username=sa;Password=Sa-Local-2024")
            cn.Open()
            Using cmd As New NpgsqlCommand(sql, cn)
                For i = 0 To values.Length - 1
                    cmd.Parameters.AddWithValue("p" & i, values(i))
                Next
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>Picks a drop-down item by its tag, as a person choosing it would.</summary>
    Public Sub Choose(dd As Microsoft.Office.Tools.Ribbon.RibbonDropDown, tag As String)
        Dim index = dd.Items.ToList().FindIndex(Function(i) CStr(i.Tag) = tag)
        If index < 0 Then Throw New ArgumentException(tag & " is not in " & dd.Name)
        Ui.Run(Sub() dd.PerformSelect(index))
    End Sub

End Module
