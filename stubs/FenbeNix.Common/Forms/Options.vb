' Stands in for the shared DataMining options classes clsFenbeNixDmReportingOptions and clsFenbeNixDmInterfaceOptions:
' the add-in's settings kept under HKCU\Software\<key> (see FenbeNix.Net.ssRegistryServices).
Imports System.Windows.Forms
Imports FenbeNix.Net.ssRegistryServices

Namespace FenbeNix.DataMining

    ' Reporting options: the values frmOptions.SaveSettings writes under gstrSystemKeys(1).
    Public Class clsFenbeNixDmReportingOptions
        Public Property MyEmailAddress As String = ""
        Public Property SaveReports As Boolean = False
        Public Property OverwriteReports As Boolean = False
        Public Property SaveLocation As String = ""
        Public Property FontFace As Object = "Arial"
        Public Property FontSize As Double = 10
        Public Property NewWorkbook As String = "N"
        Public Property ZoomPort As String = "100"
        Public Property ZoomLand As String = "100"
        Public Property DPsOnQty As Integer = 2
        Public Property DPsOnQtyMask As String = "0.00"

        ' Reads the stored values under strSettingsKey; a value not stored keeps its default.
        Public Sub RetrieveSettings(ByVal strSettingsKey As String, ByVal strTitle As String)
            Try
                MyEmailAddress = ssReadKeyInHKCU(strSettingsKey, "My Email Address", MyEmailAddress, False)
                SaveReports = CBool(ssReadKeyInHKCU(strSettingsKey, "Save Reports", SaveReports.ToString, False))
                OverwriteReports = CBool(ssReadKeyInHKCU(strSettingsKey, "Overwrite Reports", OverwriteReports.ToString, False))
                SaveLocation = ssReadKeyInHKCU(strSettingsKey, "Save Location", SaveLocation, False)
                FontFace = ssReadKeyInHKCU(strSettingsKey, "Font Face", CStr(FontFace), False)
                FontSize = CDbl(ssReadKeyInHKCU(strSettingsKey, "Font Size", FontSize.ToString, False))
                NewWorkbook = ssReadKeyInHKCU(strSettingsKey, "New Workbook", NewWorkbook, False)
                ZoomPort = ssReadKeyInHKCU(strSettingsKey, "Zoom Portrait", ZoomPort, False)
                ZoomLand = ssReadKeyInHKCU(strSettingsKey, "Zoom Landscape", ZoomLand, False)
                DPsOnQty = CInt(ssReadKeyInHKCU(strSettingsKey, "DPs on Quantity", DPsOnQty.ToString, False))
            Catch ex As InvalidCastException
                MessageBox.Show("A stored setting could not be read: " & ex.Message, strTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
            ' The same mask rule as frmOptions: one zero per decimal place, "0" for none.
            If DPsOnQty >= 1 AndAlso DPsOnQty <= 4 Then
                DPsOnQtyMask = "0." & New String("0"c, DPsOnQty)
            Else
                DPsOnQtyMask = "0"
            End If
        End Sub
    End Class

    ' Interface options: the logon under gstrSystemKeys(0) (also written by clsDatabaseLogon.Connect)
    ' and the tab nicknames under gstrSystemKeys(1) (written by frmOptions).
    Public Class clsFenbeNixDmInterfaceOptions
        Public Property ServerName As String = ""
        Public Property DatabaseName As String = ""
        Public Property UserName As String = ""
        Public Property IntegratedLogon As Boolean = False
        Public Property LogonCaption As String = "Enter Password"
        Public Property ProgramNickname As String = ""
        Public Property FinanceNickname As String = ""
        Public Property ShowWeekendHumour As Boolean = False

        ' "Y" or "N"; stored by Save (the ribbon's Auto-connect box calls Save when ticked or cleared).
        Public Property AutoConnect As String = "N"

        Public Sub RetrieveSettings()
            Dim strKey As String = ConnectionKey()
            ServerName = ssReadKeyInHKCU(strKey, "Server", "", False)
            DatabaseName = ssReadKeyInHKCU(strKey, "Database", "", False)
            UserName = ssReadKeyInHKCU(strKey, "User Name", "", False)
            IntegratedLogon = CBool(ssReadKeyInHKCU(strKey, "Integrated Logon", "False", False))
            AutoConnect = ssReadKeyInHKCU(strKey, "Auto Connect", "N", False)
            LogonCaption = ssReadKeyInHKCU(strKey, "Logon Caption", LogonCaption, False)
            strKey = SettingsKey()
            ProgramNickname = ssReadKeyInHKCU(strKey, "Program Nickname", "", False)
            FinanceNickname = ssReadKeyInHKCU(strKey, "Finance Nickname", "", False)
            ShowWeekendHumour = CBool(ssReadKeyInHKCU(strKey, "Weekend Humour", "False", False))
        End Sub

        Public Sub Save()
            Dim strKey As String = ConnectionKey()
            ssWriteKeyInHKCU(strKey, "Server", ServerName)
            ssWriteKeyInHKCU(strKey, "Database", DatabaseName)
            ssWriteKeyInHKCU(strKey, "User Name", UserName)
            ssWriteKeyInHKCU(strKey, "Integrated Logon", IntegratedLogon)
            ssWriteKeyInHKCU(strKey, "Auto Connect", AutoConnect)
            ssWriteKeyInHKCU(strKey, "Logon Caption", LogonCaption)
            strKey = SettingsKey()
            ssWriteKeyInHKCU(strKey, "Program Nickname", ProgramNickname)
            ssWriteKeyInHKCU(strKey, "Finance Nickname", FinanceNickname)
            ssWriteKeyInHKCU(strKey, "Weekend Humour", ShowWeekendHumour)
        End Sub

        Private Function ConnectionKey() As String
            Return FenbeNix.Common.clsFenbeNixCommonGlobals.gstrSystemKeys(0)
        End Function

        Private Function SettingsKey() As String
            Return FenbeNix.Common.clsFenbeNixCommonGlobals.gstrSystemKeys(1)
        End Function
    End Class

End Namespace
