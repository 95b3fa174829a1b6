Imports System.Windows.Forms
Imports Excel = Microsoft.Office.Interop.Excel
Imports FenbeNix.Common
Imports FenbeNix.Common.clsProactisLookups
Imports FenbeNix.Common.clsDreamLookups
Imports FenbeNix.Net
Imports FenbeNix.DataMining.clsGlobals


Partial Public Class ribMain
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    ''' <summary>
    ''' Returns True only when no cell was flagged. Every row loop runs from the row below the
    ''' heading and stops at the first blank cell in column 1.
    ''' </summary>
    Private Function OrganiseJournal(ByVal intHeadingRow As Integer) As Boolean

        Dim blnOnTrack As Boolean = True
        Dim intX As Integer
        Dim strReportType As String
        Dim strBatch As String
        Dim strAccount As String
        Dim strNominal As String
        Dim intAccountType As Integer
        Dim intLastDataRow As Integer
        Dim intLastNormalRow As Integer
        Dim dblTotalValue As Double
        Dim strVATStatus As String
        Dim dblNominalTotal As Double
        Dim dblTransAmount As Double
        Dim dblVATRate As Double
        Dim dblVATAmount As Double
        Dim dblControlValue As Double
        Dim dblRowValue As Double
        Dim intVATRow As Integer
        Dim intRowCount As Integer
        Dim intVATCount(1) As Integer
        Dim xlSheet As Object

        Try

            xlSheet = Globals.ThisAddIn.Application.ActiveWorkbook.ActiveSheet
            xlSheet.Unprotect(ssStrings.ssEncryptionKey)

            ' Rows after a gap in column 1 are never read, because this and every later loop stop
            ' at the first blank.
            intX = intHeadingRow + 1

            'format heading and summary line bits
            Do Until xlSheet.cells(intX, 1).text = ""

                'background
                For intRowCount = 1 To 8
                    ' Clears the fill on columns 1 to 8 so that flags from an earlier run do not
                    ' carry over.
                    xlSheet.cells(intX, intRowCount).interior.pattern = Excel.Constants.xlNone
                Next
                strBatch = xlSheet.cells(intX, 1).text
                strAccount = xlSheet.cells(intX, 2).text
                'only taking notice of programme and batch here
                strNominal = GetNominalCategory(gdl, strBatch)
                ' This runs after the lookup, so it overrides whatever category the lookup
                ' returned.
                If gdl.Database = "SUDDEN" And strBatch = "200612" Then strNominal = "Control"

                ' Column 8 is left unchanged here, so the later passes still read that cell's old
                ' text as its report type.
                If strNominal = "" Then 'code needs to be added to the lookups file
                    xlSheet.cells(intX, 8).interior.color = Drawing.Color.Tomato
                    blnOnTrack = False
                Else
                    'update payment distribution
                    xlSheet.cells(intX, 8) = strNominal

                    'check nominal's category here (for error catching)
                    intAccountType = CheckAccountForNominal(gdl, strBatch, strAccount)

                    ' Only account type 23 gets past both checks with no flag. For example, 13
                    ' passes the column 2 check but still marks column 1 orange.
                    Select Case intAccountType
                        Case 20, 23 'refunds and drawings, don't adjust background
                        Case 10, 13
                            xlSheet.cells(intX, 1).interior.color = Drawing.Color.Orange
                            blnOnTrack = False
                        Case Else
                            xlSheet.cells(intX, 1).interior.color = Drawing.Color.Tomato
                            blnOnTrack = False
                    End Select

                    Select Case intAccountType
                        Case 3, 13, 23 'crm, bank, prepayment control, don't worry about vat
                        Case 2, 12, 22 'purchase ledger and nominal ledger
                            xlSheet.cells(intX, 2).interior.color = Drawing.Color.Orange
                            blnOnTrack = False
                        Case Else
                            xlSheet.cells(intX, 2).interior.color = Drawing.Color.Tomato
                            blnOnTrack = False
                    End Select
                End If

                intX += 1

            Loop

            'intX is now holding the row number of the first empty row.
            intLastDataRow = intX - 1

            'counting control and vat rows
            intX = intHeadingRow + 1
            intVATCount(0) = 0
            intVATCount(1) = 0
            Do Until xlSheet.cells(intX, 1).text = ""
                ' Column 8 now holds this run's categories, so these counts follow the lookups.
                strReportType = xlSheet.cells(intX, 8).text
                If strReportType = "Control" Then intVATCount(0) += 1
                If strReportType = "VAT" Then intVATCount(1) += 1
                intX += 1
            Loop

            'there mustn't be more than one vat payment row
            If intVATCount(1) > 1 Then
                intX = intHeadingRow + 1
                Do Until xlSheet.cells(intX, 1).text = ""
                    strReportType = xlSheet.cells(intX, 8).text

                    If strReportType = "VAT" Then
                        xlSheet.cells(intX, 8).interior.color = Drawing.Color.Tomato
                        blnOnTrack = False
                    End If

                    intX += 1
                Loop
            End If

            ' The VAT row's column 4 acts as the control. With no VAT row, the control stays 0 and
            ' no VAT is worked out.
            If intVATCount(1) = 1 Then
                intX = intHeadingRow + 1
                Do Until xlSheet.cells(intX, 1).text = ""
                    strReportType = xlSheet.cells(intX, 8).text
                    If strReportType = "VAT" Then
                        'need to store vat row number for later (summing the values now would mean that the order would get fouled)
                        intVATRow = intX
                        dblControlValue = xlSheet.cells(intX, 4).value
                    End If
                    intX += 1
                Loop
            End If

            intX = intHeadingRow + 1

            'calc sum of value column values (the total that is missing from the bottom of each row type)
            'Also need to check vat treatment
            dblTotalValue = 0
            Do Until xlSheet.cells(intX, 1).text = ""

                strReportType = xlSheet.cells(intX, 8).text
                strVATStatus = xlSheet.cells(intX, 6).text

                If strReportType = "Normal" Then dblTotalValue += xlSheet.cells(intX, 4).value
                If intVATCount(1) = 1 Then
                    If strReportType = "Normal" Then
                        If strVATStatus = "" Then
                            xlSheet.cells(intX, 6).interior.color = Drawing.Color.Tomato
                            blnOnTrack = False
                        End If
                    End If
                End If
                intX += 1

            Loop

            If intVATCount(1) = 1 Then xlSheet.cells(intVATRow, 5) = dblTotalValue

            intX = intHeadingRow + 1
            dblTransAmount = 0

            'make sure that the value row is within 1/10 penny of vat plus normal (plus control)
            If intVATCount(1) = 1 Then
                ' Uses the first data row's column 4, not the VAT row's. For example, -120 + 100
                ' Normal + 20 control gives 0 and passes.
                dblRowValue = xlSheet.cells(intX, 4).Value
                dblTransAmount = Math.Round(dblRowValue + dblTotalValue + dblControlValue, 2)
            Else
                dblTransAmount = Math.Round(dblTotalValue, 2)
            End If

            ' After rounding to 2 places, only 0.00 passes. A result of 0.004 rounds to 0.00, but
            ' anything that rounds to 0.01 or more gets flagged.
            If dblTransAmount > 0.005 Or dblTransAmount < -0.005 Then
                xlSheet.cells(intX, 4).interior.color = Drawing.Color.Tomato
                blnOnTrack = False
            Else

            End If


            If intVATCount(1) = 1 Then
                intX = intHeadingRow + 1
                dblTransAmount = 0

                Do Until xlSheet.cells(intX, 1).text = ""

                    strReportType = xlSheet.cells(intX, 8).text

                    If strReportType = "Normal" Then
                        'set vat amount in excel
                        strVATStatus = xlSheet.cells(intX, 6).text
                        dblNominalTotal = xlSheet.cells(intX, 4).value
                        dblVATRate = GetVATRateForDate(gdl, strVATStatus, DateTime.MinValue)
                        ' Math.Round defaults to half-to-even, so 0.625 at rate 20 gives 0.125,
                        ' which rounds to 0.12, not 0.13.
                        dblVATAmount = Math.Round(dblNominalTotal * dblVATRate / 100, 2)
                        xlSheet.cells(intX, 7) = dblVATAmount
                        dblTransAmount += dblVATAmount
                        intLastNormalRow = intX
                    End If
                    intX += 1
                Loop

                'line up the vat on the last Normal row with the control
                If dblTransAmount <> dblControlValue Then
                    dblVATAmount = xlSheet.cells(intLastNormalRow, 7).value
                    dblVATAmount -= (dblTransAmount - dblControlValue)
                    xlSheet.cells(intLastNormalRow, 7) = dblVATAmount
                End If
            End If

            ' Uses the same key as the unprotect at the start.
            xlSheet.Protect(DrawingObjects:=True, Contents:=True, Scenarios:=True, Password:=ssStrings.ssEncryptionKey)

            'release all remaining object references
            xlSheet = Nothing

            Return blnOnTrack

        Catch oErr As Exception
            MessageBox.Show("Error preparing journal:" & vbNewLine & oErr.Message, gdl.AppAndVersion(clsDatalayer.eAppAndVersion.App), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End Try

    End Function

End Class
