' Stands in for the maker's PSF posting API (FenbeNix.Common.clsPSFAPIPosting): posting a journal stores its
' header and lines in the replacement database (journal_header, journal_line) under the next document number.
Imports System.Data
Imports Npgsql
Imports FenbeNix.Net

Namespace FenbeNix.Common

    Public Class clsPSFAPIPosting

        Private ReadOnly mdl As clsDatabaseLogon
        Private ReadOnly mstrLogFile As String

        Public Property RegularPayment As Boolean

        ' The system and workflow settings and the flag are what the real API is given; posting here needs none of them.
        Public Sub New(dl As clsDatabaseLogon, pxss As clsPXSystemSettings, pxwf As clsPXWorkflowSettings, blnFlag As Boolean, strLogFile As String)
            mdl = dl
            mstrLogFile = strLogFile
        End Sub

        ''' <summary>
        ''' Stores the journal (rows as GetGridData gives them; signs of the amounts reversed when blnReverse) in one
        ''' transaction, puts its document number in options.DocumentNo and answers True. Answers False, with the
        ''' reason in the posting log, when it has no rows, does not balance, is dated in the future when that is not
        ''' allowed, or cannot be stored.
        ''' </summary>
        Public Function PostJournal(dtJournal As DataTable, blnReverse As Boolean, options As clsPostingOptions, blnFlag As Boolean) As Boolean
            Dim intSign As Integer = If(blnReverse, -1, 1)
            Log("Posting journal: type " & options.PXDocType & ", date " & options.PXDocDate.ToString("yyyy-MM-dd") &
                ", year " & options.YearCode & ", period " & options.Period & ", currency " & options.DocCurrencyCode &
                If(blnReverse, ", reversed", "") & ", " & dtJournal.Rows.Count & " rows")

            If dtJournal.Rows.Count = 0 Then Return Refuse("the journal has no rows")
            Dim decTotal As Decimal = 0
            For Each dr As DataRow In dtJournal.Rows
                decTotal += Amount(dr("Value"))
            Next
            If Math.Abs(decTotal) >= 0.005D Then Return Refuse("the journal does not balance (total " & decTotal.ToString() & ")")
            If options.PXDocDate.Date > Date.Today AndAlso Not options.PostToFutureAllowed Then Return Refuse("the document date is in the future")

            Try
                Using cn As New NpgsqlConnection(mdl.ConnectString)
                    cn.Open()
                    Using tr As NpgsqlTransaction = cn.BeginTransaction()
                        Dim lngDocNo As Long
                        Using cmd As New NpgsqlCommand("SELECT nextval('journal_document_no_seq')", cn, tr)
                            lngDocNo = CLng(cmd.ExecuteScalar())
                        End Using

                        Using cmd As New NpgsqlCommand("INSERT INTO journal_header (document_no, document_type, document_date, year_code, period, currency, reversed, regular_payment, posted_by) VALUES (@no, @type, @date, @year, @period, @currency, @reversed, @regular, @user)", cn, tr)
                            cmd.Parameters.AddWithValue("no", CInt(lngDocNo))
                            cmd.Parameters.AddWithValue("type", If(options.PXDocType, ""))
                            cmd.Parameters.AddWithValue("date", NpgsqlTypes.NpgsqlDbType.Date, options.PXDocDate.Date)
                            cmd.Parameters.AddWithValue("year", If(options.YearCode, ""))
                            cmd.Parameters.AddWithValue("period", If(options.Period, ""))
                            cmd.Parameters.AddWithValue("currency", If(options.DocCurrencyCode, ""))
                            cmd.Parameters.AddWithValue("reversed", blnReverse)
                            cmd.Parameters.AddWithValue("regular", RegularPayment)
                            cmd.Parameters.AddWithValue("user", If(mdl.UserName, ""))
                            cmd.ExecuteNonQuery()
                        End Using

                        Dim intLine As Integer = 0
                        For Each dr As DataRow In dtJournal.Rows
                            intLine += 1
                            Using cmd As New NpgsqlCommand("INSERT INTO journal_line (document_no, line_no, nominal, account, description, value, user_value, vat_code, vat_value, nom_cat) VALUES (@no, @line, @nominal, @account, @description, @value, @uservalue, @vatcode, @vatvalue, @nomcat)", cn, tr)
                                cmd.Parameters.AddWithValue("no", CInt(lngDocNo))
                                cmd.Parameters.AddWithValue("line", intLine)
                                cmd.Parameters.AddWithValue("nominal", Text(dr("Nominal")))
                                cmd.Parameters.AddWithValue("account", Text(dr("Account")))
                                cmd.Parameters.AddWithValue("description", Text(dr("Description")))
                                cmd.Parameters.AddWithValue("value", intSign * Amount(dr("Value")))
                                cmd.Parameters.AddWithValue("uservalue", intSign * Amount(dr("UserValue")))
                                cmd.Parameters.AddWithValue("vatcode", Text(dr("VATCode")))
                                cmd.Parameters.AddWithValue("vatvalue", intSign * Amount(dr("VATValue")))
                                cmd.Parameters.AddWithValue("nomcat", Text(dr("NomCat")))
                                cmd.ExecuteNonQuery()
                            End Using
                        Next

                        tr.Commit()
                        options.DocumentNo = lngDocNo
                    End Using
                End Using
            Catch ex As Exception
                Return Refuse(ex.Message)
            End Try

            Log("Posted as document " & options.DocumentNo)
            Return True
        End Function

        Private Function Refuse(strReason As String) As Boolean
            Log("Journal not posted: " & strReason)
            Return False
        End Function

        Private Sub Log(strText As String)
            ssLogFiles.AddToFileWithTimestamp(mstrLogFile, strText)
        End Sub

        Private Shared Function Amount(objValue As Object) As Decimal
            If objValue Is Nothing OrElse IsDBNull(objValue) Then Return 0D
            Return CDec(objValue)
        End Function

        Private Shared Function Text(objValue As Object) As String
            If objValue Is Nothing OrElse IsDBNull(objValue) Then Return ""
            Return CStr(objValue)
        End Function

    End Class

End Namespace
