' Stands in for the maker's Dream lookups (FenbeNix.Common.clsDreamLookups): VAT rates by code and date,
' read from the vat_rate table of the replacement database.
Imports Npgsql

Namespace FenbeNix.Common

    Public Module clsDreamLookups

        ''' <summary>
        ''' The VAT code's rate in percent on the date (the latest rate effective on or before it; Date.MinValue,
        ''' as the journal check passes, means today). 0 for an unknown or blank code.
        ''' </summary>
        Public Function GetVATRateForDate(dl As clsDatabaseLogon, strVATCode As String, dtmDate As Date) As Double
            If dtmDate = Date.MinValue Then dtmDate = Date.Today
            Using cn As New NpgsqlConnection(dl.ConnectString)
                cn.Open()
                Using cmd As New NpgsqlCommand("SELECT rate FROM vat_rate WHERE code = @code AND effective_from <= @date ORDER BY effective_from DESC LIMIT 1", cn)
                    cmd.Parameters.AddWithValue("code", If(strVATCode, ""))
                    cmd.Parameters.AddWithValue("date", NpgsqlTypes.NpgsqlDbType.Date, dtmDate.Date)
                    Dim objResult As Object = cmd.ExecuteScalar()
                    If objResult Is Nothing OrElse IsDBNull(objResult) Then Return 0
                    Return CDbl(objResult)
                End Using
            End Using
        End Function

    End Module

End Namespace
