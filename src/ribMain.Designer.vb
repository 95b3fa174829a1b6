Partial Class ribMain
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        If (container IsNot Nothing) Then
            container.Add(Me)
        End If

    End Sub

    Public Sub New()
        MyBase.New(Globals.Factory.GetRibbonFactory())
        InitializeComponent()
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Tab1 = Me.Factory.CreateRibbonTab
        Me.tabDataMining = Me.Factory.CreateRibbonTab
        Me.grpConnection = Me.Factory.CreateRibbonGroup
        Me.ebServer = Me.Factory.CreateRibbonEditBox
        Me.ebDatabase = Me.Factory.CreateRibbonEditBox
        Me.ebUsername = Me.Factory.CreateRibbonEditBox
        Me.chkIntegrated = Me.Factory.CreateRibbonCheckBox
        Me.chkAutoConnect = Me.Factory.CreateRibbonCheckBox
        Me.chkShowOrHideSheetMenu = Me.Factory.CreateRibbonCheckBox
        Me.btnRestore = Me.Factory.CreateRibbonButton
        Me.btnConnect = Me.Factory.CreateRibbonButton
        Me.btnDisconnect = Me.Factory.CreateRibbonButton
        Me.chkClearDefs = Me.Factory.CreateRibbonCheckBox
        Me.grpOptions = Me.Factory.CreateRibbonGroup
        Me.btnOptions = Me.Factory.CreateRibbonButton
        Me.grpUtilities = Me.Factory.CreateRibbonGroup
        Me.ddUtilitiesSupport = Me.Factory.CreateRibbonDropDown
        Me.ddUtilitiesSysAdmin = Me.Factory.CreateRibbonDropDown
        Me.ddUtilitiesData = Me.Factory.CreateRibbonDropDown
        Me.grpSheet = Me.Factory.CreateRibbonGroup
        Me.btnSheetMenuDC = Me.Factory.CreateRibbonButton
        Me.btnSheetMenuLookup = Me.Factory.CreateRibbonButton
        Me.btnSheetMenuImport = Me.Factory.CreateRibbonButton
        Me.btnSheetMenuUpdate = Me.Factory.CreateRibbonButton
        Me.grpReportsTrader = Me.Factory.CreateRibbonGroup
        Me.ddOperations = Me.Factory.CreateRibbonDropDown
        Me.ddAnalysis = Me.Factory.CreateRibbonDropDown
        Me.ddItems = Me.Factory.CreateRibbonDropDown
        Me.ddStock = Me.Factory.CreateRibbonDropDown
        Me.ddReplenishment = Me.Factory.CreateRibbonDropDown
        Me.ddListings = Me.Factory.CreateRibbonDropDown
        Me.grpReportsBespoke = Me.Factory.CreateRibbonGroup
        Me.ddBespoke = Me.Factory.CreateRibbonDropDown
        Me.ddDKUtilities = Me.Factory.CreateRibbonDropDown
        Me.ddJanice = Me.Factory.CreateRibbonDropDown
        Me.grpMAM = Me.Factory.CreateRibbonGroup
        Me.btnMAMMaintain = Me.Factory.CreateRibbonButton
        Me.btnMAMUpdate = Me.Factory.CreateRibbonButton
        Me.btnMAMOptions = Me.Factory.CreateRibbonButton
        Me.grpHelp = Me.Factory.CreateRibbonGroup
        Me.btnShowDistributionLog = Me.Factory.CreateRibbonButton
        Me.btnHelp = Me.Factory.CreateRibbonButton
        Me.btnAbout = Me.Factory.CreateRibbonButton
        Me.tabFinance = Me.Factory.CreateRibbonTab
        Me.grpReportsFinance = Me.Factory.CreateRibbonGroup
        Me.ddFinance = Me.Factory.CreateRibbonDropDown
        Me.ddFinListings = Me.Factory.CreateRibbonDropDown
        Me.ddFinUtils = Me.Factory.CreateRibbonDropDown
        Me.grpDream = Me.Factory.CreateRibbonGroup
        Me.btnDreamJournal = Me.Factory.CreateRibbonButton
        Me.btnDreamFuncs = Me.Factory.CreateRibbonButton
        Me.btnDreamPost = Me.Factory.CreateRibbonButton
        Me.ddUtilitiesSS = Me.Factory.CreateRibbonDropDown
        Me.Tab1.SuspendLayout
        Me.tabDataMining.SuspendLayout
        Me.grpConnection.SuspendLayout
        Me.grpOptions.SuspendLayout
        Me.grpUtilities.SuspendLayout
        Me.grpSheet.SuspendLayout
        Me.grpReportsTrader.SuspendLayout
        Me.grpReportsBespoke.SuspendLayout
        Me.grpMAM.SuspendLayout
        Me.grpHelp.SuspendLayout
        Me.tabFinance.SuspendLayout
        Me.grpReportsFinance.SuspendLayout
        Me.grpDream.SuspendLayout
        Me.SuspendLayout
        '
        'Tab1
        '
        Me.Tab1.ControlId.ControlIdType = Microsoft.Office.Tools.Ribbon.RibbonControlIdType.Office
        Me.Tab1.Label = "TabAddIns"
        Me.Tab1.Name = "Tab1"
        '
        'tabDataMining
        '
        Me.tabDataMining.Groups.Add(Me.grpConnection)
        Me.tabDataMining.Groups.Add(Me.grpOptions)
        Me.tabDataMining.Groups.Add(Me.grpUtilities)
        Me.tabDataMining.Groups.Add(Me.grpSheet)
        Me.tabDataMining.Groups.Add(Me.grpReportsTrader)
        Me.tabDataMining.Groups.Add(Me.grpReportsBespoke)
        Me.tabDataMining.Groups.Add(Me.grpMAM)
        Me.tabDataMining.Groups.Add(Me.grpHelp)
        Me.tabDataMining.Label = "P-Ex Data Mining"
        Me.tabDataMining.Name = "tabDataMining"
        '
        'grpConnection
        '
        Me.grpConnection.Items.Add(Me.ebServer)
        Me.grpConnection.Items.Add(Me.ebDatabase)
        Me.grpConnection.Items.Add(Me.ebUsername)
        Me.grpConnection.Items.Add(Me.chkIntegrated)
        Me.grpConnection.Items.Add(Me.chkAutoConnect)
        Me.grpConnection.Items.Add(Me.chkShowOrHideSheetMenu)
        Me.grpConnection.Items.Add(Me.btnRestore)
        Me.grpConnection.Items.Add(Me.btnConnect)
        Me.grpConnection.Items.Add(Me.btnDisconnect)
        Me.grpConnection.Items.Add(Me.chkClearDefs)
        Me.grpConnection.Label = "Connection"
        Me.grpConnection.Name = "grpConnection"
        '
        'ebServer
        '
        Me.ebServer.Image = My.Resources.Resources.application_server_stop16
        Me.ebServer.Label = "Server"
        Me.ebServer.Name = "ebServer"
        Me.ebServer.ScreenTip = "Connection"
        Me.ebServer.ShowImage = true
        Me.ebServer.SizeString = "sqlhost.example"
        Me.ebServer.SuperTip = "Enter the name of the server to connect to."
        Me.ebServer.Text = Nothing
        '
        'ebDatabase
        '
        Me.ebDatabase.Image = My.Resources.Resources.data_yellow16
        Me.ebDatabase.Label = "Database"
        Me.ebDatabase.Name = "ebDatabase"
        Me.ebDatabase.ScreenTip = "Connection"
        Me.ebDatabase.ShowImage = true
        Me.ebDatabase.SizeString = "sqlhost.example"
        Me.ebDatabase.SuperTip = "Enter the name of the database to connect to."
        Me.ebDatabase.Text = Nothing
        '
        'ebUsername
        '
        Me.ebUsername.Image = My.Resources.Resources.user216
        Me.ebUsername.Label = "User Name"
        Me.ebUsername.Name = "ebUsername"
        Me.ebUsername.ScreenTip = "Connection"
        Me.ebUsername.ShowImage = true
        Me.ebUsername.SizeString = "sqlhost.example"
        Me.ebUsername.SuperTip = "Enter your username for this database."
        Me.ebUsername.Text = Nothing
        '
        'chkIntegrated
        '
        Me.chkIntegrated.Label = "Integrated"
        Me.chkIntegrated.Name = "chkIntegrated"
        Me.chkIntegrated.ScreenTip = "Use Windows Integrated Authentication"
        Me.chkIntegrated.SuperTip = "Use Windows Integrated Authentication to connect to the database"
        '
        'chkAutoConnect
        '
        Me.chkAutoConnect.Label = "Auto-connnect"
        Me.chkAutoConnect.Name = "chkAutoConnect"
        Me.chkAutoConnect.ScreenTip = "Connection"
        Me.chkAutoConnect.SuperTip = "Tick this box to automatically connect in future."
        '
        'chkShowOrHideSheetMenu
        '
        Me.chkShowOrHideSheetMenu.Label = "Show DB Buttons"
        Me.chkShowOrHideSheetMenu.Name = "chkShowOrHideSheetMenu"
        Me.chkShowOrHideSheetMenu.ScreenTip = "Show the Database buttons"
        Me.chkShowOrHideSheetMenu.SuperTip = "Show the button(s) for database loolkups and import/update"
        '
        'btnRestore
        '
        Me.btnRestore.Image = My.Resources.Resources.clipboard_next16
        Me.btnRestore.Label = "Restore"
        Me.btnRestore.Name = "btnRestore"
        Me.btnRestore.ShowImage = true
        Me.btnRestore.SuperTip = "Click to restore your server, database and other settings"
        '
        'btnConnect
        '
        Me.btnConnect.Image = My.Resources.Resources.data_next16
        Me.btnConnect.Label = "Connect"
        Me.btnConnect.Name = "btnConnect"
        Me.btnConnect.ScreenTip = "Connection"
        Me.btnConnect.ShowImage = true
        Me.btnConnect.SuperTip = "Click to connect. You will be prompted for your password."
        '
        'btnDisconnect
        '
        Me.btnDisconnect.Image = My.Resources.Resources.data_error16
        Me.btnDisconnect.Label = "Disconnect"
        Me.btnDisconnect.Name = "btnDisconnect"
        Me.btnDisconnect.ScreenTip = "Disconnection"
        Me.btnDisconnect.ShowImage = true
        Me.btnDisconnect.SuperTip = "Click to disconnect"
        '
        'chkClearDefs
        '
        Me.chkClearDefs.Label = "Clear defaults"
        Me.chkClearDefs.Name = "chkClearDefs"
        Me.chkClearDefs.ScreenTip = "Clear default company"
        Me.chkClearDefs.SuperTip = "Tick this box to show the companies list when you connect"
        '
        'grpOptions
        '
        Me.grpOptions.Items.Add(Me.btnOptions)
        Me.grpOptions.Label = "Options"
        Me.grpOptions.Name = "grpOptions"
        '
        'btnOptions
        '
        Me.btnOptions.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnOptions.Description = "Other Options"
        Me.btnOptions.Image = My.Resources.Resources.wrench32
        Me.btnOptions.Label = "Program Options"
        Me.btnOptions.Name = "btnOptions"
        Me.btnOptions.ScreenTip = "Program Options"
        Me.btnOptions.ShowImage = true
        Me.btnOptions.SuperTip = "Check and set options not displayed here"
        '
        'grpUtilities
        '
        Me.grpUtilities.Items.Add(Me.ddUtilitiesSupport)
        Me.grpUtilities.Items.Add(Me.ddUtilitiesSysAdmin)
        Me.grpUtilities.Items.Add(Me.ddUtilitiesData)
        Me.grpUtilities.Label = "Utilities"
        Me.grpUtilities.Name = "grpUtilities"
        '
        'ddUtilitiesSupport
        '
        Me.ddUtilitiesSupport.Image = My.Resources.Resources.user_headset16
        Me.ddUtilitiesSupport.Label = "Support"
        Me.ddUtilitiesSupport.Name = "ddUtilitiesSupport"
        Me.ddUtilitiesSupport.ScreenTip = "Utilities"
        Me.ddUtilitiesSupport.ShowImage = true
        Me.ddUtilitiesSupport.SizeString = "Report Name String"
        Me.ddUtilitiesSupport.SuperTip = "Utilities available to the program authors and support personnel."
        '
        'ddUtilitiesSysAdmin
        '
        Me.ddUtilitiesSysAdmin.Image = My.Resources.Resources.window_key16
        Me.ddUtilitiesSysAdmin.Label = "Admin"
        Me.ddUtilitiesSysAdmin.Name = "ddUtilitiesSysAdmin"
        Me.ddUtilitiesSysAdmin.ScreenTip = "Utilities"
        Me.ddUtilitiesSysAdmin.ShowImage = true
        Me.ddUtilitiesSysAdmin.SizeString = "<Select XXXXXXXX Utility>"
        Me.ddUtilitiesSysAdmin.SuperTip = "Utilities available to System Administrators"
        '
        'ddUtilitiesData
        '
        Me.ddUtilitiesData.Image = My.Resources.Resources.import16
        Me.ddUtilitiesData.Label = "Import"
        Me.ddUtilitiesData.Name = "ddUtilitiesData"
        Me.ddUtilitiesData.ScreenTip = "Utilities"
        Me.ddUtilitiesData.ShowImage = true
        Me.ddUtilitiesData.SizeString = "<Select XXXXXXXX Utility>"
        Me.ddUtilitiesData.SuperTip = "Select a utility function to run. What you see depends on your login, your licen"& _
            "ce and the database selected."
        '
        'grpSheet
        '
        Me.grpSheet.Items.Add(Me.btnSheetMenuDC)
        Me.grpSheet.Items.Add(Me.btnSheetMenuLookup)
        Me.grpSheet.Items.Add(Me.btnSheetMenuImport)
        Me.grpSheet.Items.Add(Me.btnSheetMenuUpdate)
        Me.grpSheet.Label = "Database"
        Me.grpSheet.Name = "grpSheet"
        '
        'btnSheetMenuDC
        '
        Me.btnSheetMenuDC.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnSheetMenuDC.Image = My.Resources.Resources.remotecontrol_preferences32
        Me.btnSheetMenuDC.Label = "DC"
        Me.btnSheetMenuDC.Name = "btnSheetMenuDC"
        Me.btnSheetMenuDC.ScreenTip = "Double Click"
        Me.btnSheetMenuDC.ShowImage = true
        Me.btnSheetMenuDC.SuperTip = "This button replaces the double-click on certain cells"
        '
        'btnSheetMenuLookup
        '
        Me.btnSheetMenuLookup.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnSheetMenuLookup.Image = My.Resources.Resources.find_next32
        Me.btnSheetMenuLookup.Label = "Lookup"
        Me.btnSheetMenuLookup.Name = "btnSheetMenuLookup"
        Me.btnSheetMenuLookup.ScreenTip = "Lookup Values"
        Me.btnSheetMenuLookup.ShowImage = true
        Me.btnSheetMenuLookup.SuperTip = "Lookup Values for import sheets"
        '
        'btnSheetMenuImport
        '
        Me.btnSheetMenuImport.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnSheetMenuImport.Image = My.Resources.Resources.import32
        Me.btnSheetMenuImport.Label = "Import"
        Me.btnSheetMenuImport.Name = "btnSheetMenuImport"
        Me.btnSheetMenuImport.ScreenTip = "Import data"
        Me.btnSheetMenuImport.ShowImage = true
        Me.btnSheetMenuImport.SuperTip = "Import data from the current sheet"
        '
        'btnSheetMenuUpdate
        '
        Me.btnSheetMenuUpdate.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnSheetMenuUpdate.Image = My.Resources.Resources.replace232
        Me.btnSheetMenuUpdate.Label = "Update"
        Me.btnSheetMenuUpdate.Name = "btnSheetMenuUpdate"
        Me.btnSheetMenuUpdate.ScreenTip = "Update Data"
        Me.btnSheetMenuUpdate.ShowImage = true
        Me.btnSheetMenuUpdate.SuperTip = "Update your database with data from the current sheet"
        '
        'grpReportsTrader
        '
        Me.grpReportsTrader.Items.Add(Me.ddOperations)
        Me.grpReportsTrader.Items.Add(Me.ddAnalysis)
        Me.grpReportsTrader.Items.Add(Me.ddItems)
        Me.grpReportsTrader.Items.Add(Me.ddStock)
        Me.grpReportsTrader.Items.Add(Me.ddReplenishment)
        Me.grpReportsTrader.Items.Add(Me.ddListings)
        Me.grpReportsTrader.Label = "ReplaceMain Reports"
        Me.grpReportsTrader.Name = "grpReportsTrader"
        '
        'ddOperations
        '
        Me.ddOperations.Image = My.Resources.Resources.clipboard216
        Me.ddOperations.Label = "Operations"
        Me.ddOperations.Name = "ddOperations"
        Me.ddOperations.ScreenTip = "Reports"
        Me.ddOperations.ShowImage = true
        Me.ddOperations.SizeString = "Report Name String"
        Me.ddOperations.SuperTip = "Operational Reports"
        '
        'ddAnalysis
        '
        Me.ddAnalysis.Image = My.Resources.Resources.document_chart16
        Me.ddAnalysis.Label = "Analysis"
        Me.ddAnalysis.Name = "ddAnalysis"
        Me.ddAnalysis.ScreenTip = "Reports"
        Me.ddAnalysis.ShowImage = true
        Me.ddAnalysis.SizeString = "Report Name String"
        Me.ddAnalysis.SuperTip = "Reports relating to documents."
        '
        'ddItems
        '
        Me.ddItems.Image = My.Resources.Resources.barcode16
        Me.ddItems.Label = "Items"
        Me.ddItems.Name = "ddItems"
        Me.ddItems.ScreenTip = "Reports"
        Me.ddItems.ShowImage = true
        Me.ddItems.SizeString = "Report Name String"
        Me.ddItems.SuperTip = "Reports relating to items."
        '
        'ddStock
        '
        Me.ddStock.Image = My.Resources.Resources.package16
        Me.ddStock.Label = "Stock"
        Me.ddStock.Name = "ddStock"
        Me.ddStock.ScreenTip = "Reports"
        Me.ddStock.ShowImage = true
        Me.ddStock.SizeString = "Report Name String"
        Me.ddStock.SuperTip = "Reports relating to stock levels."
        '
        'ddReplenishment
        '
        Me.ddReplenishment.Image = My.Resources.Resources.funnel_new16
        Me.ddReplenishment.Label = "Replenishment"
        Me.ddReplenishment.Name = "ddReplenishment"
        Me.ddReplenishment.ShowImage = true
        Me.ddReplenishment.SizeString = "Report Name String"
        Me.ddReplenishment.SuperTip = "Reports and Utilities for stock replenishment"
        '
        'ddListings
        '
        Me.ddListings.Image = My.Resources.Resources.folder2_blue16
        Me.ddListings.Label = "Listings"
        Me.ddListings.Name = "ddListings"
        Me.ddListings.ShowImage = true
        Me.ddListings.SizeString = "Report Name String"
        Me.ddListings.SuperTip = "Lists of master files, e.g. items"
        '
        'grpReportsBespoke
        '
        Me.grpReportsBespoke.Items.Add(Me.ddBespoke)
        Me.grpReportsBespoke.Items.Add(Me.ddDKUtilities)
        Me.grpReportsBespoke.Items.Add(Me.ddJanice)
        Me.grpReportsBespoke.Label = "Bespoke Reports"
        Me.grpReportsBespoke.Name = "grpReportsBespoke"
        '
        'ddBespoke
        '
        Me.ddBespoke.Image = My.Resources.Resources.folder_lock16
        Me.ddBespoke.Label = "Bespoke"
        Me.ddBespoke.Name = "ddBespoke"
        Me.ddBespoke.ScreenTip = "Reports"
        Me.ddBespoke.ShowImage = true
        Me.ddBespoke.SizeString = "Report Name String"
        Me.ddBespoke.SuperTip = "Reports relating to your organisation. Your system licence number determines what"& _
            " you see."
        '
        'ddDKUtilities
        '
        Me.ddDKUtilities.Image = My.Resources.Resources.component_blue16
        Me.ddDKUtilities.Label = "DK Utilities"
        Me.ddDKUtilities.Name = "ddDKUtilities"
        Me.ddDKUtilities.ScreenTip = "DK Utilities"
        Me.ddDKUtilities.ShowImage = true
        Me.ddDKUtilities.SizeString = "Report Name String"
        Me.ddDKUtilities.SuperTip = "Utilities to maintain the DK system"
        '
        'ddJanice
        '
        Me.ddJanice.Image = My.Resources.Resources.pylon16
        Me.ddJanice.Label = "Janice"
        Me.ddJanice.Name = "ddJanice"
        Me.ddJanice.ScreenTip = "Janice Reports"
        Me.ddJanice.ShowImage = true
        Me.ddJanice.SizeString = "Report Name String"
        Me.ddJanice.SuperTip = "Reports on Janice data"
        '
        'grpMAM
        '
        Me.grpMAM.Items.Add(Me.btnMAMMaintain)
        Me.grpMAM.Items.Add(Me.btnMAMUpdate)
        Me.grpMAM.Items.Add(Me.btnMAMOptions)
        Me.grpMAM.Label = "MAM Utilities"
        Me.grpMAM.Name = "grpMAM"
        '
        'btnMAMMaintain
        '
        Me.btnMAMMaintain.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnMAMMaintain.Image = My.Resources.Resources.index_edit32
        Me.btnMAMMaintain.Label = "Maintain Indexes"
        Me.btnMAMMaintain.Name = "btnMAMMaintain"
        Me.btnMAMMaintain.ScreenTip = "Maintain MAM Indexes"
        Me.btnMAMMaintain.ShowImage = true
        Me.btnMAMMaintain.SuperTip = "Maintain MAM Indexes in a new spreadsheet"
        '
        'btnMAMUpdate
        '
        Me.btnMAMUpdate.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnMAMUpdate.Image = My.Resources.Resources.index_preferences32
        Me.btnMAMUpdate.Label = "Update Indexes"
        Me.btnMAMUpdate.Name = "btnMAMUpdate"
        Me.btnMAMUpdate.ScreenTip = "Update MAM Indexes"
        Me.btnMAMUpdate.ShowImage = true
        Me.btnMAMUpdate.SuperTip = "Update MAM Indexes in the open spreadsheet"
        '
        'btnMAMOptions
        '
        Me.btnMAMOptions.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnMAMOptions.Image = My.Resources.Resources.toolbox32
        Me.btnMAMOptions.Label = "Options"
        Me.btnMAMOptions.Name = "btnMAMOptions"
        Me.btnMAMOptions.ScreenTip = "Set Reporting Options"
        Me.btnMAMOptions.ShowImage = true
        Me.btnMAMOptions.SuperTip = "Set Reporting Options"
        '
        'grpHelp
        '
        Me.grpHelp.Items.Add(Me.btnShowDistributionLog)
        Me.grpHelp.Items.Add(Me.btnHelp)
        Me.grpHelp.Items.Add(Me.btnAbout)
        Me.grpHelp.Label = "Help"
        Me.grpHelp.Name = "grpHelp"
        '
        'btnShowDistributionLog
        '
        Me.btnShowDistributionLog.Image = My.Resources.Resources.document16
        Me.btnShowDistributionLog.Label = "Distribution log"
        Me.btnShowDistributionLog.Name = "btnShowDistributionLog"
        Me.btnShowDistributionLog.ScreenTip = "Help and Support"
        Me.btnShowDistributionLog.ShowImage = true
        Me.btnShowDistributionLog.SuperTip = "Show the system distribution log file"
        '
        'btnHelp
        '
        Me.btnHelp.Image = My.Resources.Resources.help16
        Me.btnHelp.Label = "ReplaceMe Help"
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.ScreenTip = "Help and Support"
        Me.btnHelp.ShowImage = true
        Me.btnHelp.SuperTip = "Go to the ReplaceMe help website."
        '
        'btnAbout
        '
        Me.btnAbout.Image = My.Resources.Resources.about16
        Me.btnAbout.Label = "About ReplaceMe"
        Me.btnAbout.Name = "btnAbout"
        Me.btnAbout.ScreenTip = "Help and Support"
        Me.btnAbout.ShowImage = true
        Me.btnAbout.SuperTip = "Display system and diagnostic information about ReplaceMe."
        '
        'tabFinance
        '
        Me.tabFinance.Groups.Add(Me.grpReportsFinance)
        Me.tabFinance.Groups.Add(Me.grpDream)
        Me.tabFinance.Label = "Finance"
        Me.tabFinance.Name = "tabFinance"
        '
        'grpReportsFinance
        '
        Me.grpReportsFinance.Items.Add(Me.ddFinance)
        Me.grpReportsFinance.Items.Add(Me.ddFinListings)
        Me.grpReportsFinance.Items.Add(Me.ddFinUtils)
        Me.grpReportsFinance.Label = "Finance Reports"
        Me.grpReportsFinance.Name = "grpReportsFinance"
        '
        'ddFinance
        '
        Me.ddFinance.Image = My.Resources.Resources.symbol_pound16
        Me.ddFinance.Label = "Finance"
        Me.ddFinance.Name = "ddFinance"
        Me.ddFinance.ScreenTip = "Reports"
        Me.ddFinance.ShowImage = true
        Me.ddFinance.SizeString = "Report Name String"
        Me.ddFinance.SuperTip = "Reports relating to Dream or PSF."
        '
        'ddFinListings
        '
        Me.ddFinListings.Image = My.Resources.Resources.cabinet_open16
        Me.ddFinListings.Label = "Listings"
        Me.ddFinListings.Name = "ddFinListings"
        Me.ddFinListings.ShowImage = true
        Me.ddFinListings.SizeString = "Report Name String"
        Me.ddFinListings.SuperTip = "Listings e.g. Chart of Accounts"
        '
        'ddFinUtils
        '
        Me.ddFinUtils.Image = My.Resources.Resources.astrologer32
        Me.ddFinUtils.Label = "Utilities"
        Me.ddFinUtils.Name = "ddFinUtils"
        Me.ddFinUtils.ShowImage = true
        Me.ddFinUtils.SizeString = "Report Name String"
        Me.ddFinUtils.SuperTip = "Utilities such as auto-allocation"
        '
        'grpDream
        '
        Me.grpDream.Items.Add(Me.btnDreamJournal)
        Me.grpDream.Items.Add(Me.btnDreamFuncs)
        Me.grpDream.Items.Add(Me.btnDreamPost)
        Me.grpDream.Label = "Dream"
        Me.grpDream.Name = "grpDream"
        '
        'btnDreamJournal
        '
        Me.btnDreamJournal.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnDreamJournal.Image = My.Resources.Resources.import32
        Me.btnDreamJournal.Label = "Journal Sheet"
        Me.btnDreamJournal.Name = "btnDreamJournal"
        Me.btnDreamJournal.ShowImage = true
        '
        'btnDreamFuncs
        '
        Me.btnDreamFuncs.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnDreamFuncs.Image = My.Resources.Resources.text_sum32
        Me.btnDreamFuncs.Label = "Show Functions"
        Me.btnDreamFuncs.Name = "btnDreamFuncs"
        Me.btnDreamFuncs.ShowImage = true
        '
        'btnDreamPost
        '
        Me.btnDreamPost.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnDreamPost.Image = My.Resources.Resources.server_mail_upload32
        Me.btnDreamPost.Label = "Post to Dream"
        Me.btnDreamPost.Name = "btnDreamPost"
        Me.btnDreamPost.ShowImage = true
        '
        'ddUtilitiesSS
        '
        Me.ddUtilitiesSS.Image = My.Resources.Resources.user_headset16
        Me.ddUtilitiesSS.Label = "Support"
        Me.ddUtilitiesSS.Name = "ddUtilitiesSS"
        Me.ddUtilitiesSS.ScreenTip = "Utilities"
        Me.ddUtilitiesSS.ShowImage = true
        Me.ddUtilitiesSS.SizeString = "Melviza Utilities"
        Me.ddUtilitiesSS.SuperTip = "Utilities available to the program authors and support personnel."
        '
        'ribMain
        '
        Me.Name = "ribMain"
        Me.RibbonType = "Microsoft.Excel.Workbook"
        Me.Tabs.Add(Me.Tab1)
        Me.Tabs.Add(Me.tabDataMining)
        Me.Tabs.Add(Me.tabFinance)
        Me.Tab1.ResumeLayout(false)
        Me.Tab1.PerformLayout
        Me.tabDataMining.ResumeLayout(false)
        Me.tabDataMining.PerformLayout
        Me.grpConnection.ResumeLayout(false)
        Me.grpConnection.PerformLayout
        Me.grpOptions.ResumeLayout(false)
        Me.grpOptions.PerformLayout
        Me.grpUtilities.ResumeLayout(false)
        Me.grpUtilities.PerformLayout
        Me.grpSheet.ResumeLayout(false)
        Me.grpSheet.PerformLayout
        Me.grpReportsTrader.ResumeLayout(false)
        Me.grpReportsTrader.PerformLayout
        Me.grpReportsBespoke.ResumeLayout(false)
        Me.grpReportsBespoke.PerformLayout
        Me.grpMAM.ResumeLayout(false)
        Me.grpMAM.PerformLayout
        Me.grpHelp.ResumeLayout(false)
        Me.grpHelp.PerformLayout
        Me.tabFinance.ResumeLayout(false)
        Me.tabFinance.PerformLayout
        Me.grpReportsFinance.ResumeLayout(false)
        Me.grpReportsFinance.PerformLayout
        Me.grpDream.ResumeLayout(false)
        Me.grpDream.PerformLayout
        Me.ResumeLayout(false)

End Sub

    Friend WithEvents Tab1 As Microsoft.Office.Tools.Ribbon.RibbonTab
    Friend WithEvents tabDataMining As Microsoft.Office.Tools.Ribbon.RibbonTab
    Friend WithEvents grpConnection As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents grpHelp As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents grpOptions As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents grpReportsBespoke As Microsoft.Office.Tools.Ribbon.RibbonGroup
End Class
