' Runs a data import from the active worksheet when the ribbon's sheet import button is clicked.
' The kind of import comes from a report code stored in the workbook's custom document properties,
' and the sheet title can override that code. A Select Case on the code picks one import method on
' clsFenbeNixDmAction. Every branch builds the same pieces in the same order: a clsExcelApp
' wrapper is given the running Excel application and told to use its session, then a criteria
' object with NeedsUnlock set is created, and the criteria may also get a ledger and account. An
' unrecognised code shows a warning and nothing is imported.
Imports Microsoft.Office.Tools.Ribbon
Imports FenbeNix.Net
Imports FenbeNix.Pro

Partial Public Class ribMain
    Inherits RibbonBase

    ''' <summary>
    ''' The heading row, the "Using" value and the report code are read once here and shared by all
    ''' the import branches below.
    ''' </summary>
    Private Sub btnSheetMenuImport_Click(sender As Object, e As RibbonControlEventArgs) Handles btnSheetMenuImport.Click
        Dim lcStoryCode As String = ""
        Dim lnHeadingRow As Integer
        Dim lcUsing As String = ""
        Dim lcTitle As String, lcRecycling As String
        Dim lcTemplates As String, lcReportFormat As String
        Dim lnFXRate As Double, llIncludeDescriptions As Boolean
        With Globals.ThisAddIn.Application.ActiveWorkbook
            Try
                ' All three properties share one Try, so if any of them is missing, the handler
                ' shows a single warning for the whole group. Assigning HeadingRow to an Integer
                ' converts the property value implicitly.
                lcStoryCode = .CustomDocumentProperties("ReportCode").Value
                lnHeadingRow = .CustomDocumentProperties("HeadingRow").Value
                lcUsing = .CustomDocumentProperties("Using").Value
            Catch ex As Exception
                ' Exiting here means no sheet is read and no import starts when the settings
                ' cannot be loaded.
                MessageBox.Show("Sorry, an error occurred getting the necessary settings to manage the update:" + vbCrLf + ex.Message, clsGlobals.gdl.AppAndVersion(clsDatalayer.eAppAndVersion.App), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End Try
        End With


        With Globals.ThisAddIn.Application.ActiveSheet
            'Base the import type on the sheet title
            lcTitle = .Cells(2, 1).text
            Try
                ' The code becomes EPL_UAI only when the text that ssRightOfChar returns for ":"
                ' equals "EPL_UAI " followed by the app version string. Any error in this check is
                ' swallowed, and the code read from the properties is kept. No Case below lists
                ' EPL_UAI, so that code reaches Case Else.
                If ssStrings.ssRightOfChar(lcTitle, ":") = "EPL_UAI " & clsGlobals.jdl.AppVersion(3) Then
                    lcStoryCode = "EPL_UAI"
                End If
            Catch ex As Exception
            End Try
            Select Case lcStoryCode
                ' Both the account and account item codes share this branch; lcStoryCode itself
                ' tells ImportAccountsOrAccountItems which of the two to do.
                Case "STD_IMP_ACC", "STD_IMP_ACI"
                    Dim lcLedger As String = ""
                    Dim lcAccount As String = ""
                    Dim lcModule As String = ""
                    With Globals.ThisAddIn.Application.ActiveWorkbook
                        ' Each optional property has its own Try, so a missing Ledger, Account or
                        ' Module just stays an empty string and does not stop the import.
                        Try
                            lcLedger = .CustomDocumentProperties("Ledger").Value
                        Catch ex As Exception
                        End Try
                        Try
                            lcAccount = .CustomDocumentProperties("Account").Value
                        Catch ex As Exception
                        End Try
                        Try
                            lcModule = .CustomDocumentProperties("Module").Value
                        Catch ex As Exception
                        End Try
                    End With
                    Dim objHostApp As New clsExcelApp
                    ' HostApp is always set before UseHostSession is called, in this branch and in
                    ' every other one.
                    objHostApp.HostApp = Globals.ThisAddIn.Application
                    objHostApp.UseHostSession()
                    Dim loCriterias As New clsFenbeNixDmActionCriteria
                    loCriterias.NeedsUnlock = True
                    loCriterias.Ledger = lcLedger
                    loCriterias.Account = lcAccount
                    ' The action takes the global data layer, the host wrapper, the criteria and
                    ' the current user's email address from gcDMRO.
                    Dim loDmAction As New clsFenbeNixDmAction(clsGlobals.gdl, objHostApp, loCriterias, clsFenbeNixCommonGlobals.gcDMRO.MyEmailAddress)
                    ' The Boolean result is tested, but the If body is empty, so True and False
                    ' both end the branch the same way.
                    If Not loDmAction.ImportAccountsOrAccountItems(lcStoryCode, lnHeadingRow, lcModule, lcUsing) Then
                    End If
                    ' Clearing the variable only drops this local reference to the wrapper.
                    objHostApp = Nothing
                Case "STD_IMP_ACN"
                    Dim lcLedger As String = ""
                    Dim lcAccount As String = ""
                    With Globals.ThisAddIn.Application.ActiveWorkbook
                        Try
                            lcLedger = .CustomDocumentProperties("Ledger").Value
                        Catch ex As Exception
                        End Try
                        Try
                            lcAccount = .CustomDocumentProperties("Account").Value
                        Catch ex As Exception
                        End Try
                    End With
                    Dim objHostApp As New clsExcelApp
                    objHostApp.HostApp = Globals.ThisAddIn.Application
                    objHostApp.UseHostSession()
                    Dim loCriterias As New clsFenbeNixDmActionCriteria
                    loCriterias.NeedsUnlock = True
                    loCriterias.Ledger = lcLedger
                    loCriterias.Account = lcAccount
                    Dim loDmAction As New clsFenbeNixDmAction(clsGlobals.gdl, objHostApp, loCriterias, clsFenbeNixCommonGlobals.gcDMRO.MyEmailAddress)
                    ' Contacts use Ledger and Account like the accounts branch, but they take no
                    ' Module value.
                    If Not loDmAction.ImportContacts(lcStoryCode, lnHeadingRow, lcUsing) Then
                    End If
                    objHostApp = Nothing
                Case "STD_IMP_IGP"
                    Dim objHostApp As New clsExcelApp
                    objHostApp.HostApp = Globals.ThisAddIn.Application
                    objHostApp.UseHostSession()
                    ' Item groups, items and the later branches set only NeedsUnlock on the
                    ' criteria, with no ledger or account.
                    Dim loCriterias As New clsFenbeNixDmActionCriteria
                    loCriterias.NeedsUnlock = True
                    Dim loDmAction As New clsFenbeNixDmAction(clsGlobals.gdl, objHostApp, loCriterias, clsFenbeNixCommonGlobals.gcDMRO.MyEmailAddress)
                    loDmAction.ImportItemGroups(lcStoryCode, lnHeadingRow, lcUsing)
                    objHostApp = Nothing
                Case "STD_IMP_ITM"
                    Dim objHostApp As New clsExcelApp
                    objHostApp.HostApp = Globals.ThisAddIn.Application
                    objHostApp.UseHostSession()
                    Dim loCriterias As New clsFenbeNixDmActionCriteria
                    loCriterias.NeedsUnlock = True
                    Dim loDmAction As New clsFenbeNixDmAction(clsGlobals.gdl, objHostApp, loCriterias, clsFenbeNixCommonGlobals.gcDMRO.MyEmailAddress)
                    ' Item import is the only call here that does not receive the Using value.
                    loDmAction.ImportItems(lcStoryCode, lnHeadingRow)
                    objHostApp = Nothing
                Case "STD_IMP_LOX"
                    With Globals.ThisAddIn.Application.ActiveWorkbook
                        ' This read has no Try around it. If the Recycling property is missing,
                        ' the exception leaves the click handler without a message box.
                        lcRecycling = .CustomDocumentProperties("Recycling").Value
                    End With
                    Dim objHostApp As New clsExcelApp
                    objHostApp.HostApp = Globals.ThisAddIn.Application
                    objHostApp.UseHostSession()
                    Dim loCriterias As New clsFenbeNixDmActionCriteria
                    loCriterias.NeedsUnlock = True
                    Dim loDmAction As New clsFenbeNixDmAction(clsGlobals.gdl, objHostApp, loCriterias, clsFenbeNixCommonGlobals.gcDMRO.MyEmailAddress)
                    ' The recycling flag is True only when the property text equals "Y"; for
                    ' example, "N" or an empty string gives False.
                    loDmAction.ImportLocations(lcStoryCode, lnHeadingRow, lcUsing, lcRecycling = "Y")
                    objHostApp = Nothing
                Case "STD_IMP_PLM"
                    With Globals.ThisAddIn.Application.ActiveWorkbook
                        lnFXRate = Convert.ToDouble(.CustomDocumentProperties("FXRate").Value)
                        ' Convert.ToBoolean turns a Boolean property or a string such as "True"
                        ' into the flag for including descriptions.
                        llIncludeDescriptions = Convert.ToBoolean(.CustomDocumentProperties("UseDescriptions").Value)
                    End With
                    Dim objHostApp As New clsExcelApp
                    objHostApp.HostApp = Globals.ThisAddIn.Application
                    objHostApp.UseHostSession()
                    Dim loCriterias As New clsFenbeNixDmActionCriteria
                    loCriterias.NeedsUnlock = True
                    Dim loDmAction As New clsFenbeNixDmAction(clsGlobals.gdl, objHostApp, loCriterias, clsFenbeNixCommonGlobals.gcDMRO.MyEmailAddress)
                    loDmAction.ImportPriceListItems(lcStoryCode, lnHeadingRow, lnFXRate, llIncludeDescriptions)
                    objHostApp = Nothing
                Case "STD_IMP_REF"
                    With Globals.ThisAddIn.Application.ActiveWorkbook
                        ' Neither the Templates read nor the ReportFormat read is wrapped in a
                        ' Try, so a missing property throws out of the handler.
                        lcTemplates = .CustomDocumentProperties("Templates").Value
                        lcReportFormat = .CustomDocumentProperties("ReportFormat").Value
                    End With
                    Dim objHostApp As New clsExcelApp
                    objHostApp.HostApp = Globals.ThisAddIn.Application
                    objHostApp.UseHostSession()
                    Dim loCriterias As New clsFenbeNixDmActionCriteria
                    loCriterias.NeedsUnlock = True
                    Dim loDmAction As New clsFenbeNixDmAction(clsGlobals.gdl, objHostApp, loCriterias, clsFenbeNixCommonGlobals.gcDMRO.MyEmailAddress)
                    loDmAction.ImportReferenceLookups(lcStoryCode, lnHeadingRow, lcUsing, lcReportFormat, lcTemplates)
                    objHostApp = Nothing
                Case Else
                    ' This message is reached by any code that does not match a Case above,
                    ' including an empty code.
                    MessageBox.Show("Sorry, can't identify the kind of import to perform!", clsGlobals.gdl.AppAndVersion(clsDatalayer.eAppAndVersion.App), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
            End Select
        End With
    End Sub

End Class
