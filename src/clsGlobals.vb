' The add-in's own global state, shared by the ribbon, modMain and the forms.
Public Module clsGlobals

    ''' <summary>
    ''' Connect passes gdl to ConnectToDatabase for the server and database typed on the ribbon. jdl
    ''' is connected only when the licence company name matches clsEPLConstants.LicenceName.
    ''' </summary>
    Public gdl As clsDatabaseLogon
    Public jdl As clsDatabaseLogon

    Public gcDMIO As clsFenbeNixDmInterfaceOptions
    Public gstrAppTitle As String = ""
    Public gstrShortTitle As String = ""
    Public gstrAppURLStem As String = ""
    ''' <summary>
    ''' Upper bound 4, so this holds five elements, indexes 0 to 4.
    ''' </summary>
    Public gstrAppVersion(4) As String
    Public gstrSupportStatus As String = ""
    Public gblnTesting As Boolean
    Public gstrDMPermissions() As String

    Public gcCWF As clsCompanyWorkflow
    Public gcCU As clsProactisCurrentUser
    Public gcPXNL As clsPXNetworkLocations
    Public gcLicence As clsProactisLicence
    Public gcLicenceDetails As clsLicenceDetails
    Public gcUO As clsFenbeNixUserOptions
    ''' <summary>
    ''' Connect sets a default only while this is empty, so an earlier value survives reconnects.
    ''' </summary>
    Public gstrDefaultTranType As String = ""
    Public gblnDreamPostingPossible As Boolean

    Public gblnConnectedToJanice As Boolean
    Public gcJaniceEmployee As FenbeNix.Janbo.clsJaniceEmployee
    Public gcJaniceUserGroup As FenbeNix.Janbo.clsJaniceUserGroup
    Public gcSecondaryJaniceUserGroup As FenbeNix.Janbo.clsJaniceUserGroup

End Module
