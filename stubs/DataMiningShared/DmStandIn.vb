' Stands in for the maker's shared DataMining menus, criteria forms, reports, imports and updates: the ONE plain
' piece of code that every Show_*/Run_*/ShowForm_*/RunReport_* member and every import/update of
' clsFenbeNixDmAction calls in one line. It shows the code it was asked for and what it was given (frmDmStandIn)
' and answers from the user's choice. On OK, where the real one opens a report, it opens a workbook in the host
' named after the code, carrying the custom properties the add-in's sheet menu reads (table ReportSheets below).
' PopupLookup is a real pick list from the replacement database.
Imports System.Globalization
Imports System.Windows.Forms
Imports FenbeNix.Common
Imports FenbeNix.Pro
Imports Npgsql
Imports Excel = Microsoft.Office.Interop.Excel

Namespace FenbeNix.DataMining

    Friend Module DmStandIn

        ' Codes whose real counterpart runs a utility or form and opens no report workbook.
        Private ReadOnly NoWorkbook As New HashSet(Of String) From {
            "SYS_JAN_CAL", "SYS_JAN_XML", "SYS_QRY", "SYS_SEC", "PCG_DKU_BOM", "FIN_ALL", "F1M_Options",
            "SUD_AHJ", "SUD_SSU", "SUD_STI", "SUD_PRP", "CDG_MTR", "CDG_UDR", "CDG_MRS", "CDG_MRB", "CDG_MRA", "CDG_MRR", "HTM_HLO"}

        ' The report workbooks the add-in's sheet menu works on (double-click, Lookup, Import, Update
        ' and journal posting): code | heading row | Using | flags set to "Y" (the others "N") | other properties |
        ' page title (cell A3 is "code:page") | column titles in the heading row, "*" = lookup column (light green).
        ' {today}/{year}/{period} are today's date, year and month.
        Private ReadOnly ReportSheets As String() = {
            "SYS_ADM_CLN | 5 | Clean      | DC Update        | ReportCodeSub=SYS_ADM_CLN_REQ;UpdateCol=5 | Requisitions | Requisition,Description,Status,Action?,Update?",
            "SYS_ADM_OBS | 5 | Obsolete   | DC Update        | UpdateCol=3;Batched=False | Items | Item,Description,Obsolete",
            "SYS_ADM_AVP | 5 | Slow       | Update           | FieldsQty=5;TargetValue=0;ZeroValue=False;ExcludeReplaced=True;ForceUpdate=False;UpdateMaster=True;UpdateCos=False | Average Prices | Item,Description,Average Cost,Latest Price,New Average",
            "STD_IMP_ACC | 5 | ACCOUNTS   | Lookup Import    | Ledger=Purchase;Account=;Module=PU | Accounts | Account,Name,Ledger*,Nominal*,VAT Code*,Currency*,A/C Status*",
            "STD_IMP_ACI | 5 | ITEMS      | Lookup Import    | Ledger=Purchase;Account=;Module=PU | Account Items | Item,Description,Purchase Nominal*,Purchase Account*,Override VAT Code*",
            "STD_IMP_ACN | 5 | CONTACTS   | Lookup Import    | Ledger=CRM;Account= | Contacts | Account,Contact,E-mail,Contact Type*,Preference*,GDPR Basis*",
            "STD_IMP_IGP | 5 | GROUPS     | Import           | | Item Groups | Module,Group,Description",
            "STD_IMP_ITM | 5 | ITEMS      | Import           | | Items | Item,Description,Purchase Group,Stock Group,Sales Group",
            "STD_IMP_LOX | 5 | LOCATIONS  | DC Lookup Import | Recycling=N | Location Exclusions | Item,Location*,Sublocation*,Status",
            "STD_IMP_PLM | 5 | MARGINS    | DC Import        | FXRate=1;UseDescriptions=True | Planning Margins | Item,Description,Margin,Include",
            "STD_IMP_REF | 5 | SUPPLIERS  | Import           | Templates=N;ReportFormat=Standard | References | Code,Reference,Description",
            "STD_UPD_ACC | 5 | SUPPLIERS  | Lookup Update    | Ledger=Purchase;Module=PU | References | Account,Name,Reference 1*,Reference 2*,A/C Status*",
            "STD_UPD_ACI | 5 | ITEMS      | DC Lookup Update | Ledger=CRM;Module=SA | Account Items | Account,Item,Sales Nominal*,Sales Account*,VAT Code*,Delete?",
            "STD_UPD_ITM | 5 | ITEMS      | Lookup Update    | PostProcess=False;FieldsQty=5;Module=ST | Item Text Fields 1-8 | Item,Description,Text 1*,Text 2*,Stock Group*,Commodity Code*,ABC Class*",
            "STD_SRU_DFL | 5 | DEFAULTS   | Lookup Update    | | Replenishment Defaults | Item,Location*,Ledger*,Preferred Supplier*,Min,Max",
            "STD_SRU_MNE | 5 | MINMAX     | Update           | | Min and Max | Item,Location,Min,Max",
            "STD_SRU_UTL | 5 | UPLOAD     | DC Update        | | Replenishment Upload | Item,Location,Upload,New Min,Suggested Min",
            "PCG_DKU_UPD | 5 | DKU        | Lookup Update    | | Items | Item,Description,Location*,Currency*",
            "FIN_JNL_STD | 5 | JOURNAL    | Lookup           | DocumentType=JNL;DocumentDate={today};YearCode={year};Period={period};Currency=GBP;Reverse=False | Journal | Nominal*,Account*,Description,Value,User Value,VAT Code*,VAT Value,Category"}

        Private Const LightGreen As Integer = 35

        ' ---------------------------------------------------------------- menus, forms and reports

        ' A menu (Show_*/Run_*): True on OK, after opening the report workbook where the real one opens one.
        Friend Function Menu(code As String, p As clsFenbeNixDmControlParameters, ParamArray args As String()) As Boolean
            If Ask(code, Describe(code, p, args)) = 0 Then Return False
            OpenReport(code, p?.ExcelApplication)
            Return True
        End Function

        ' The Average Price menu: 1 or 2 for its two choices (1 opens the price sheet), 0 and Nothing on Cancel.
        Friend Function Choice(code As String, p As clsFenbeNixDmControlParameters, ByRef crit As clsFenbeNixDmActionCriteria) As Integer
            Dim answer = Ask(code, Describe(code, p), {"Show Avg Cost and Latest Prices", "Adjust Average Price"})
            If answer = 0 Then crit = Nothing
            If answer = 1 Then OpenReport(code, p?.ExcelApplication)
            If answer = 2 AndAlso crit IsNot Nothing Then crit.Action = code
            Return answer
        End Function

        ' A criteria form (ShowForm_*): new criteria for that code on OK, Nothing on Cancel.
        Friend Function Criteria(code As String, p As clsFenbeNixDmControlParameters, ParamArray args As String()) As clsFenbeNixDmActionCriteria
            If Ask(code, Describe(code, p, args)) = 0 Then Return Nothing
            Return New clsFenbeNixDmActionCriteria With {.Action = code}
        End Function

        ' A report form (ShowForm_*): the report structure on OK, Nothing on Cancel.
        Friend Function ReportForm(code As String, p As clsFenbeNixDmControlParameters) As clsFenbeNixDmReportStructure
            If Ask(code, Describe(code, p)) = 0 Then Return Nothing
            Return New clsFenbeNixDmReportStructure With {.ReportCode = code, .Parameters = p}
        End Function

        ' RunReport_*: opens the structure's report in the host; answers the workbook's name.
        Friend Function RunReport(excel As clsExcelApp, rs As clsFenbeNixDmReportStructure) As String
            Dim wb = OpenReport(rs.ReportCode, SessionOf(excel))
            Return If(wb Is Nothing, "", wb.Name)
        End Function

        ' ---------------------------------------------------------------- imports, updates and other actions

        ' An action of clsFenbeNixDmAction (or clsMAM): reports what it was given, with the number of data rows under
        ' the heading row of the active sheet; True on OK.
        Friend Function Act(what As String, dl As clsDatabaseLogon, excel As clsExcelApp, crit As clsFenbeNixDmActionCriteria,
                            email As String, reportCode As String, headingRow As Integer, ParamArray args As String()) As Boolean
            Dim lines As New List(Of String) From {"Action: " & what, "Database: " & DatabaseOf(dl), "E-mail: " & email}
            If reportCode <> "" Then lines.Add("Report code: " & reportCode)
            If headingRow > 0 Then
                lines.Add("Heading row: " & headingRow)
                lines.Add("Data rows: " & DataRows(SessionOf(excel), headingRow))
            End If
            lines.Add("Criteria: " & DescribeCriteria(crit))
            lines.AddRange(args)
            Return Ask(what, lines) <> 0
        End Function

        ' ---------------------------------------------------------------- the pick list

        ' A pick list of code and description from the replacement database, chosen by the field name the add-in
        ' passes; the chosen code, or "" when cancelled.
        Friend Function Lookup(dl As clsDatabaseLogon, field As String, usingValue As String, moduleName As String, owner As Object) As String
            Dim sql As String
            Select Case field
                Case "Nominal"
                    sql = "SELECT code, description FROM nominal ORDER BY code"
                Case "VAT Code"
                    sql = "SELECT code, description FROM vat_code ORDER BY code"
                Case "Ledger"
                    sql = "SELECT DISTINCT ledger, ledger FROM account ORDER BY 1"
                Case "Account From Nominal", "Account 2 From Nominal"
                    ' Accounts of the nominal's account type (Using is the nominal code beside the cell); all when blank.
                    sql = "SELECT code, name FROM account WHERE @using = '' OR account_type = " &
                          "(SELECT account_type FROM nominal WHERE code = @using) ORDER BY code"
                Case "Account From Ledger"
                    sql = "SELECT code, name FROM account WHERE @using = '' OR ledger = @using ORDER BY code"
                Case Else
                    ' lookup_value.module is '' (any), a module (PU/ST/SA) or the scope the add-in passes as Using.
                    sql = "SELECT code, description FROM lookup_value WHERE field_name = @field " &
                          "AND module IN ('', @module, @using) ORDER BY code"
            End Select

            Dim rows As New List(Of String())
            Using cn As New NpgsqlConnection(dl.ConnectString)
                cn.Open()
                Using cmd As New NpgsqlCommand(sql, cn)
                    cmd.Parameters.Add(New NpgsqlParameter("field", If(field, "")))
                    cmd.Parameters.Add(New NpgsqlParameter("using", If(usingValue, "")))
                    cmd.Parameters.Add(New NpgsqlParameter("module", If(moduleName, "")))
                    Using rdr = cmd.ExecuteReader()
                        While rdr.Read()
                            rows.Add({rdr.GetValue(0).ToString(), rdr.GetValue(1).ToString()})
                        End While
                    End Using
                End Using
            End Using

            Using frm As New frmDmLookup(field, "Using: " & usingValue & "  Module: " & moduleName, rows)
                If frm.ShowDialog(TryCast(owner, IWin32Window)) <> DialogResult.OK Then Return ""
                Return frm.SelectedCode
            End Using
        End Function

        ' ---------------------------------------------------------------- inside

        ' The dialog: 0 = Cancel, 1 = OK or the first choice, 2 = the second choice.
        Private Function Ask(code As String, details As IEnumerable(Of String), Optional choices As String() = Nothing) As Integer
            Using frm As New frmDmStandIn(code, details, choices)
                frm.ShowDialog()
                Return frm.Answer
            End Using
        End Function

        Private Function Describe(code As String, p As clsFenbeNixDmControlParameters, ParamArray args As String()) As List(Of String)
            Dim lines As New List(Of String) From {"Code: " & code}
            If p IsNot Nothing Then
                lines.Add("Database: " & DatabaseOf(p.DatabaseLogon))
                lines.Add("E-mail: " & p.EmailAddress)
                lines.Add("PSF: " & p.IsPSF)
            End If
            lines.AddRange(args)
            Return lines
        End Function

        Private Function DatabaseOf(dl As clsDatabaseLogon) As String
            Return If(dl Is Nothing, "(none)", dl.Database)
        End Function

        ' The criteria's properties that differ from a new criteria object, as "Name=Value; ...".
        Private Function DescribeCriteria(crit As clsFenbeNixDmActionCriteria) As String
            If crit Is Nothing Then Return "(none)"
            Dim blank As New clsFenbeNixDmActionCriteria
            Dim parts As New List(Of String)
            For Each prop In GetType(clsFenbeNixDmActionCriteria).GetProperties()
                Dim v = prop.GetValue(crit)
                If Not Equals(v, prop.GetValue(blank)) Then parts.Add(prop.Name & "=" & Convert.ToString(v, CultureInfo.InvariantCulture))
            Next
            Return If(parts.Count = 0, "(defaults)", String.Join("; ", parts))
        End Function

        Private Function SessionOf(excel As clsExcelApp) As Excel.Application
            Return If(excel Is Nothing, Nothing, If(excel.Session, excel.HostApp))
        End Function

        ' Rows under the heading row of the active sheet, down to the first blank cell in column A.
        Private Function DataRows(app As Excel.Application, headingRow As Integer) As String
            If app Is Nothing OrElse app.ActiveSheet Is Nothing Then Return "(no sheet)"
            Dim sheet As Object = app.ActiveSheet
            Dim row = headingRow + 1
            While sheet.Cells(row, 1).Text <> ""
                row += 1
            End While
            Return (row - headingRow - 1).ToString()
        End Function

        ' A new workbook named after the code, with ReportCode and, for the sheet menu's codes, the properties and
        ' heading row of ReportSheets. Nothing where the code opens no workbook or there is no host.
        Private Function OpenReport(code As String, app As Excel.Application) As Excel.Workbook
            If app Is Nothing OrElse NoWorkbook.Contains(code) Then Return Nothing
            Dim wb = app.Workbooks.Add(code)
            Dim sheet As Object = wb.ActiveSheet
            AddProperty(wb, "ReportCode", code)
            sheet.Cells(1, 1) = code

            Dim spec = ReportSheets.Select(Function(s) s.Split("|"c).Select(Function(f) f.Trim()).ToArray()).
                                    FirstOrDefault(Function(f) f(0) = code)
            If spec Is Nothing Then Return wb

            Dim headingRow = CInt(spec(1))
            AddProperty(wb, "HeadingRow", headingRow)
            AddProperty(wb, "Using", spec(2))
            Dim flags = spec(3).Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
            For Each flag In {"DC", "Lookup", "Import", "Update"}
                AddProperty(wb, flag, If(flags.Contains(flag), "Y", "N"))
            Next
            For Each pair In spec(4).Split({";"c}, StringSplitOptions.RemoveEmptyEntries)
                Dim kv = pair.Split("="c)
                AddProperty(wb, kv(0), Typed(kv(1)))
            Next
            sheet.Cells(3, 1) = code & ":" & spec(5)
            Dim titles = spec(6).Split(","c)
            For col = 1 To titles.Length
                sheet.Cells(headingRow, col) = titles(col - 1).TrimEnd("*"c)
                If titles(col - 1).EndsWith("*") Then sheet.Cells(headingRow, col).Interior.ColorIndex = LightGreen
            Next
            Return wb
        End Function

        ' Office's property types: 1 number, 2 Boolean, 3 date, 4 string, 5 float.
        Private Sub AddProperty(wb As Excel.Workbook, name As String, value As Object)
            Dim propType = If(TypeOf value Is Integer, 1, If(TypeOf value Is Boolean, 2, If(TypeOf value Is Date, 3, If(TypeOf value Is Double, 5, 4))))
            wb.CustomDocumentProperties.Add(name, False, propType, value)
        End Sub

        Private Function Typed(text As String) As Object
            Dim n As Integer
            Select Case text
                Case "{today}" : Return Date.Today
                Case "{year}" : Return Date.Today.Year.ToString()
                Case "{period}" : Return Date.Today.Month.ToString()
            End Select
            If Integer.TryParse(text, NumberStyles.Integer, CultureInfo.InvariantCulture, n) Then Return n
            Return text
        End Function

    End Module

End Namespace
