' Holds the fields of a partial Office ribbon class derived from RibbonBase: the ribbon controls
' it exposes, plus private state for a connection, user roles and permission tables. Because the
' class is Partial, these members are shared with every other declaration of ribMain in the
' project. Each control field is declared WithEvents, so handler methods can attach to its events
' through Handles clauses. Those handlers can then read and set the private fields as state shared
' between events.
Imports System.Web.Services.Protocols
Imports System.Deployment.Application
Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel


Partial Public Class ribMain
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    ''' <summary>
    ''' WithEvents means that assigning a different control object to one of these fields moves any
    ''' Handles-bound handlers to the new object. Friend makes the field reachable across the
    ''' assembly, not only inside this class.
    ''' </summary>
    Friend WithEvents grpUtilities As Microsoft.Office.Tools.Ribbon.RibbonGroup
    ''' <summary>
    ''' Edit boxes hold text typed on the ribbon, and their values are read through the string Text
    ''' property.
    ''' </summary>
    Friend WithEvents ebServer As Microsoft.Office.Tools.Ribbon.RibbonEditBox
    Friend WithEvents ebDatabase As Microsoft.Office.Tools.Ribbon.RibbonEditBox
    Friend WithEvents ebUsername As Microsoft.Office.Tools.Ribbon.RibbonEditBox
    Friend WithEvents btnConnect As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnHelp As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents grpReportsTrader As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents btnAbout As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents chkAutoConnect As Microsoft.Office.Tools.Ribbon.RibbonCheckBox
    Friend WithEvents chkClearDefs As Microsoft.Office.Tools.Ribbon.RibbonCheckBox
    ''' <summary>
    ''' Drop-downs present a list of items, and the chosen entry is available through SelectedItem
    ''' when SelectionChanged fires.
    ''' </summary>
    Friend WithEvents ddBespoke As Microsoft.Office.Tools.Ribbon.RibbonDropDown
    Friend WithEvents ddAnalysis As Microsoft.Office.Tools.Ribbon.RibbonDropDown
    Friend WithEvents ddItems As Microsoft.Office.Tools.Ribbon.RibbonDropDown
    Friend WithEvents ddStock As Microsoft.Office.Tools.Ribbon.RibbonDropDown
    Friend WithEvents ddUtilitiesSupport As Microsoft.Office.Tools.Ribbon.RibbonDropDown
    Friend WithEvents ddUtilitiesSysAdmin As Microsoft.Office.Tools.Ribbon.RibbonDropDown
    Friend WithEvents ddUtilitiesData As Microsoft.Office.Tools.Ribbon.RibbonDropDown
    Friend WithEvents btnOptions As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents ddUtilitiesSS As Microsoft.Office.Tools.Ribbon.RibbonDropDown
    Friend WithEvents btnShowDistributionLog As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents chkIntegrated As Microsoft.Office.Tools.Ribbon.RibbonCheckBox
    Friend WithEvents grpSheet As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents btnSheetMenuImport As Microsoft.Office.Tools.Ribbon.RibbonButton
    ''' <summary>
    ''' tabFinance is the only RibbonTab among these fields; the other containers declared here are
    ''' RibbonGroup instances.
    ''' </summary>
    Friend WithEvents tabFinance As Microsoft.Office.Tools.Ribbon.RibbonTab
    Friend WithEvents grpReportsFinance As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents ddFinance As Microsoft.Office.Tools.Ribbon.RibbonDropDown
    Friend WithEvents grpDream As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents btnDreamJournal As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnDreamFuncs As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnDreamPost As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents grpMAM As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents btnMAMUpdate As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnMAMMaintain As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnMAMOptions As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents chkShowOrHideSheetMenu As Microsoft.Office.Tools.Ribbon.RibbonCheckBox
    Friend WithEvents btnSheetMenuLookup As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents ddOperations As Microsoft.Office.Tools.Ribbon.RibbonDropDown
    Friend WithEvents ddJanice As Microsoft.Office.Tools.Ribbon.RibbonDropDown
    Friend WithEvents ddListings As Microsoft.Office.Tools.Ribbon.RibbonDropDown
    Friend WithEvents ddFinListings As Microsoft.Office.Tools.Ribbon.RibbonDropDown
    Friend WithEvents ddFinUtils As Microsoft.Office.Tools.Ribbon.RibbonDropDown
    Friend WithEvents btnRestore As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnDisconnect As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnSheetMenuDC As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnSheetMenuUpdate As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents ddReplenishment As Microsoft.Office.Tools.Ribbon.RibbonDropDown
    Friend WithEvents ddDKUtilities As Microsoft.Office.Tools.Ribbon.RibbonDropDown

    ''' <summary>
    ''' Boolean fields start as False on each new ribbon instance, so every flag begins cleared
    ''' until code sets it.
    ''' </summary>
    Private mblnAdminGroup As Boolean
    Private mblnAdminUser As Boolean
    Private mblnConnectClicked As Boolean
    Private mblnConnected As Boolean
    Private mblnDMLicence As Boolean
    Private mblnMAM As Boolean
    Private mblnMulticompany As Boolean
    Private mblnSkipProcedure As Boolean
    Private mblnSupportUser As Boolean
    ''' <summary>
    ''' These DataTable fields have no initializer and start as Nothing, so code must assign them
    ''' before reading their rows or columns.
    ''' </summary>
    Private mdtMenuPermissions As DataTable
    Private mdtReportPermissions As DataTable
    Private mdtReports As DataTable
    Private mdtReportsInGroup As DataTable
    ''' <summary>
    ''' Initializing these strings to an empty string lets members such as Length be used before the
    ''' first real assignment. mstrPassword has no initializer and starts as Nothing instead.
    ''' </summary>
    Private mstrEditingWorkbook As String = ""
    Private mstrPassword As String
    Private mstrSystem As String = ""
    Private mstrUserName As String = ""
    ''' <summary>
    ''' These counts are instance fields with starting values, not constants, so code can change
    ''' them at run time. A fresh instance starts with 2 for the utility count, 9 for the general
    ''' count and 3 for the finance count.
    ''' </summary>
    Private mintUtilitySecurityGroupCount As Integer = 2
    Private mintSecurityGroupCount As Integer = 9
    Private mintFinanceSecurityGroupCount As Integer = 3

End Class
