' Stands in for the maker's FenbeNix.DataMining.clsFenbeNixDmAction: the imports, updates and admin tasks the add-in
' runs on a sheet, and the lookup pick list. Each is one call into the one DataMining stand-in (DmStandIn.vb): the
' imports and updates report what they were given (with the data rows under the heading row of the active sheet)
' and answer the user's OK (True) or Cancel (False); PopupLookup is a real pick list from the database.
Imports FenbeNix.Common
Imports FenbeNix.Pro

Namespace FenbeNix.DataMining

    Public Class clsFenbeNixDmAction

        Private ReadOnly mDl As clsDatabaseLogon
        Private ReadOnly mExcel As clsExcelApp
        Private ReadOnly mCriteria As clsFenbeNixDmActionCriteria
        Private ReadOnly mEmail As String

        Public Sub New(dl As clsDatabaseLogon, excel As clsExcelApp, criteria As clsFenbeNixDmActionCriteria, emailAddress As String)
            mDl = dl
            mExcel = excel
            mCriteria = criteria
            mEmail = emailAddress
        End Sub

        Private Function Act(what As String, reportCode As String, headingRow As Integer, ParamArray args As String()) As Boolean
            Return DmStandIn.Act(what, mDl, mExcel, mCriteria, mEmail, reportCode, headingRow, args)
        End Function

        Public Function DoSysAdminTask(action As String) As Boolean
            Return Act("DoSysAdminTask", "", 0, "Task: " & action)
        End Function

        Public Function UpdateDatabaseByScript(scriptKey As String) As Boolean
            Return Act("UpdateDatabaseByScript", "", 0, "Script: " & scriptKey)
        End Function

        Public Function ImportSpecialItems(key As String) As Boolean
            Return Act("ImportSpecialItems", "", 0, "Key: " & key)
        End Function

        ' message comes back saying what was done.
        Public Function DoForceUpdateAveragePrice(method As String, fieldQty As Integer, itemId As String, newPrice As Object, ByRef message As String) As Boolean
            Dim ok = Act("DoForceUpdateAveragePrice", "", 0, "Method: " & method, "Fields: " & fieldQty, "Item: " & itemId, "New price: " & Convert.ToString(newPrice))
            message = "Average price update (" & method & If(ok, "): done.", "): cancelled.")
            Return ok
        End Function

        Public Function DoCalculateAVPSheet(fieldQty As Integer) As Boolean
            Return Act("DoCalculateAVPSheet", "", 0, "Fields: " & fieldQty)
        End Function

        Public Function ImportAccountsOrAccountItems(reportCode As String, headingRow As Integer, moduleName As String, usingValue As String) As Boolean
            Return Act("ImportAccountsOrAccountItems", reportCode, headingRow, "Module: " & moduleName, "Using: " & usingValue)
        End Function

        Public Function ImportContacts(reportCode As String, headingRow As Integer, usingValue As String) As Boolean
            Return Act("ImportContacts", reportCode, headingRow, "Using: " & usingValue)
        End Function

        Public Function ImportItemGroups(reportCode As String, headingRow As Integer, usingValue As String) As Boolean
            Return Act("ImportItemGroups", reportCode, headingRow, "Using: " & usingValue)
        End Function

        Public Function ImportItems(reportCode As String, headingRow As Integer) As Boolean
            Return Act("ImportItems", reportCode, headingRow)
        End Function

        Public Function ImportLocations(reportCode As String, headingRow As Integer, usingValue As String, recycling As Boolean) As Boolean
            Return Act("ImportLocations", reportCode, headingRow, "Using: " & usingValue, "Recycling: " & recycling)
        End Function

        Public Function ImportPriceListItems(reportCode As String, headingRow As Integer, fxRate As Double, includeDescriptions As Boolean) As Boolean
            Return Act("ImportPriceListItems", reportCode, headingRow, "FX rate: " & fxRate, "Include descriptions: " & includeDescriptions)
        End Function

        Public Function ImportReferenceLookups(reportCode As String, headingRow As Integer, usingValue As String, reportFormat As String, templates As String) As Boolean
            Return Act("ImportReferenceLookups", reportCode, headingRow, "Using: " & usingValue, "Report format: " & reportFormat, "Templates: " & templates)
        End Function

        Public Function UpdateDatabaseFromExcel(reportCode As String, headingRow As Integer, usingValue As String, fieldQty As Integer,
                                                moduleName As String, pass As Integer) As Boolean
            Return Act("UpdateDatabaseFromExcel", reportCode, headingRow, "Using: " & usingValue, "Fields: " & fieldQty, "Module: " & moduleName, "Pass: " & pass)
        End Function

        ' The add-in calls PopupLookup(field, using, module, , , email, Nothing); owner, when a window, owns the list.
        Public Function PopupLookup(fieldHeading As String, usingValue As String, moduleName As String,
                                    Optional extra1 As Object = Nothing, Optional extra2 As Object = Nothing,
                                    Optional email As Boolean = False, Optional owner As Object = Nothing) As String
            Return DmStandIn.Lookup(mDl, fieldHeading, usingValue, moduleName, owner)
        End Function

    End Class

End Namespace
