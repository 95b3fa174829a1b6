' Opens a popup lookup for the active cell and writes the chosen value back into it. The button
' handler reads settings from the active workbook's custom document properties and uses the column
' heading to choose the lookup name and the value to filter by. For headings it does not know, it
' uses the page name in cell A3 instead. It then calls PopupLookup on a data-mining action object
' bound to the host Excel session, and any non-empty result goes into the cell.
Imports Microsoft.Office.Tools.Ribbon
Imports Excel = Microsoft.Office.Interop.Excel
Imports FenbeNix.Common
Imports FenbeNix.Pro
Imports FenbeNix.Net
Imports FenbeNix.Net.ssStrings

Partial Public Class ribMain
	Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

	Private Sub btnSheetMenuLookup_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnSheetMenuLookup.Click
		'bring up a lookup from the sheet ( or its workbook ).

		Dim wbCurrent As Excel.Workbook
		Dim rowHeading As Integer
		Dim colThisCell, rowThisCell As Integer
		Dim sThisFieldHeading As String
		Dim sThisFieldContents As String
		Dim sThisCellBuffer1 As String = ""
		Dim sThisCellBuffer2 As String = ""
		Dim sMapType As String = ""
		Dim sUsing As String = ""
		Dim sSearchData As String = ""
		Dim sModule As String = ""
		Dim sPage, sToken As String
		Dim iTextFromString As Short
		iTextFromString = 0
		Dim iRefFromHeading As Short = 0
		Dim bEmail As Boolean
		bEmail = False

		wbCurrent = Globals.ThisAddIn.Application.ActiveWorkbook
		Try
			' ReportCode, HeadingRow and Using are all required; if any one fails to read, the
			' user sees the error and nothing else happens.
			sMapType = wbCurrent.CustomDocumentProperties("ReportCode").value
			rowHeading = wbCurrent.CustomDocumentProperties("HeadingRow").value
			sUsing = wbCurrent.CustomDocumentProperties("Using").value
		Catch ex As Exception
			MessageBox.Show("Sorry, an error occurred getting the necessary settings to manage the update:" & vbNewLine & ex.Message, clsGlobals.gdl.AppAndVersion(clsDatalayer.eAppAndVersion.App), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			Return
		End Try

		Try
			' SearchData is optional and is only used later as the module when no Module property
			' or group override supplies one.
			sSearchData = wbCurrent.CustomDocumentProperties("SearchData").value
		Catch ex As Exception
			' Leave sSearchData empty.
		End Try
		wbCurrent = Nothing

		With Globals.ThisAddIn.Application
			rowThisCell = .ActiveCell.Row
			colThisCell = .ActiveCell.Column

			sThisFieldHeading = .Cells(rowHeading, colThisCell).text
			sThisFieldContents = .Cells(rowThisCell, colThisCell).text
			Try
				' In column A the column index becomes zero, Excel raises an error, and the buffer
				' stays empty, so filters that depend on it receive "".
				sThisCellBuffer1 = .Cells(rowThisCell, colThisCell - 1).text
			Catch ex As Exception
				' Leave sThisCellBuffer1 empty
			End Try
			Try
				sThisCellBuffer2 = .Cells(rowThisCell, colThisCell - 2).text
			Catch ex As Exception
				' Leave sThisCellBuffer2 empty
			End Try
		End With

		With Globals.ThisAddIn.Application.ActiveWorkbook
			Try
				sModule = .CustomDocumentProperties("Module").value
			Catch ex As Exception
				' Leave sModule empty
			End Try
		End With

		With Globals.ThisAddIn.Application.ActiveSheet
			Select Case sMapType
				Case "STD_IMP_ACC", "STD_IMP_ACI", "STD_IMP_ACN", "STD_IMP_LOX", "STD_UPD_ACC", "STD_UPD_ACI", "STD_UPD_ITM", "STD_SRU_DFL", "PCG_DKU_UPD", "FIN_JNL_STD"

					' Lookups run only for the listed report codes and only on columns whose
					' heading cell is light green; any other cell exits silently.
					If .Cells(rowHeading, colThisCell).interior.colorindex <> clsExcelColours.xlColourLightGreen Then Exit Sub

				Case Else
					' Not covered...
					Exit Sub

			End Select

			Select Case sThisFieldHeading
				Case "Description"
					Exit Sub

				Case "Ledger"
					sThisFieldHeading = sThisFieldHeading : sUsing = sUsing

				Case "Nominal", "Purchase Nominal", "Sales Nominal", "Stock Nominal", "CoS Nominal", "Stock To Nominal"
					sThisFieldHeading = "Nominal"

				Case "Account", "Purchase Account", "Sales Account", "Stock Account", "CoS Account", "Stock To Account"
					' Account lookups are filtered by the cell immediately to the left, so the
					' nominal code must sit one column before the account.
					sThisFieldHeading = "Account From Nominal" : sUsing = sThisCellBuffer1

				Case "2nd Account", "Purchase 2/Account", "Sales 2/Account", "Stock 2/Account", "Stock To 2/Account"
					' Second-account columns are filtered by the cell two columns to the left
					' instead.
					sThisFieldHeading = "Account 2 From Nominal" : sUsing = sThisCellBuffer2


				Case "Supplier", "Customer", "Preferred Supplier"
					sThisFieldHeading = "Account From Ledger" : sUsing = sThisCellBuffer1

				Case "UoM Group", "VAT Code", "Commodity Code", "ABC Class", "Location", "Currency"
					sThisFieldHeading = sThisFieldHeading

				Case "Override VAT Code"
					sThisFieldHeading = "VAT Code"

				Case "Item Currency"
					sThisFieldHeading = "Currency"

				Case "A/C Status"
					sThisFieldHeading = sThisFieldHeading : sUsing = sUsing

				Case "Contact Type"
					' bEmail is passed as the sixth argument of PopupLookup; it is set only for
					' Contact Type, Preference and GDPR Basis.
					sThisFieldHeading = sThisFieldHeading : sUsing = sUsing : bEmail = True

				Case "EU Country", "Country Of Origin"
					sThisFieldHeading = sThisFieldHeading : sUsing = sUsing

				Case "Parent"
					sThisFieldHeading = "Location"

				Case "Purchase UoM", "Sales UoM", "Stock UoM"
					sThisFieldHeading = "Module UoM" : sUsing = sThisCellBuffer1

				Case "Purchase Group"
					' The group headings override any Module property with a fixed module code.
					sThisFieldHeading = "Item Group" : sModule = "PU"

				Case "Stock Group"
					sThisFieldHeading = "Item Group" : sModule = "ST"

				Case "Sales Group"
					sThisFieldHeading = "Item Group" : sModule = "SA"

				Case "Sublocation"
					sThisFieldHeading = sThisFieldHeading : sUsing = sUsing

				Case "Preference"
					sThisFieldHeading = sThisFieldHeading : sUsing = sUsing : bEmail = True


				Case "GDPR Basis"
					'FENBENIX-1674
					sThisFieldHeading = sThisFieldHeading : sUsing = sUsing : bEmail = True

				Case Else
					' Something else covered.

					sPage = .cells(3, 1).text
					sUsing = ""

					If InStr(sPage, ":") > 0 Then
						sPage = ssRightOfChar(sPage, ":")

						Select Case sPage
							Case "Text Fields"
								iTextFromString = colThisCell - 1
								sUsing = "GENERIC_ITEMS"

							Case "Item Text Fields", "Item Text Fields 1-8"
								iTextFromString = colThisCell - 2
								sUsing = "ITEMS"

							Case "Item Text Fields 9-16"
								' Second item page offset: a cell in column D (4) gives 4 - 2 + 8
								' = 10, so the lookup is Text_Field_10.
								iTextFromString = colThisCell - 2 + 8
								sUsing = "ITEMS"

							Case "References"
								iRefFromHeading = colThisCell - 2
								' Reference columns look up customers when the module is SA and
								' suppliers for any other module.
								If sModule = "SA" Then
									sUsing = "CUSTOMERS"
								Else
									sUsing = "SUPPLIERS"
								End If

						End Select
					End If

					' A zero or negative index, or an unmatched page name, leaves both indexes at
					' 0, which leads to the error message.
					If iTextFromString > 0 Then
						sThisFieldHeading = "Text_Field_" & iTextFromString.ToString
					ElseIf iRefFromHeading > 0 Then
						sThisFieldHeading = "reference_" & iRefFromHeading.ToString
					Else
						MessageBox.Show("Sorry, can't identify the kind of lookup to do!", clsGlobals.gdl.AppAndVersion(clsDatalayer.eAppAndVersion.App), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
						Return
					End If

			End Select

			Dim epx As New clsExcelApp
			epx.HostApp = Globals.ThisAddIn.Application
			epx.UseHostSession()

			Dim dmAction As New FenbeNix.DataMining.clsFenbeNixDmAction(clsGlobals.gdl, epx, Nothing, clsFenbeNixCommonGlobals.gcDMRO.MyEmailAddress)
			' An empty module falls back to SearchData, which may itself be empty.
			If sModule = "" Then sModule = sSearchData
			sToken = dmAction.PopupLookup(sThisFieldHeading, sUsing, sModule, , , bEmail, Nothing)
			epx = Nothing

			' An empty token, from a cancelled or empty lookup, leaves the cell unchanged.
			If sToken <> "" Then
				.cells(rowThisCell, colThisCell) = sToken
			End If
			' Leave...
		End With
	End Sub

End Class
