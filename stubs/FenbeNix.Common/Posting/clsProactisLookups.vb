' Stands in for the maker's Proactis lookups (FenbeNix.Common.clsProactisLookups): the nominal and account
' checks of the journal sheet, read from the nominal and account tables of the replacement database.
Imports Npgsql

Namespace FenbeNix.Common

    Public Module clsProactisLookups

        ''' <summary>The nominal's category ("Normal", "Control" or "VAT"), or "" when the code is unknown.</summary>
        Public Function GetNominalCategory(dl As clsDatabaseLogon, strNominal As String) As String
            Using cn As New NpgsqlConnection(dl.ConnectString)
                cn.Open()
                Using cmd As New NpgsqlCommand("SELECT category FROM nominal WHERE code = @code", cn)
                    cmd.Parameters.AddWithValue("code", If(strNominal, ""))
                    Dim objResult As Object = cmd.ExecuteScalar()
                    If objResult Is Nothing OrElse IsDBNull(objResult) Then Return ""
                    Return CStr(objResult)
                End Using
            End Using
        End Function

        ''' <summary>
        ''' The account's type number for the nominal, as the journal check reads it: tens 20 when the account is of
        ''' the type the nominal takes and that type is 2 (posts without a flag), 10 when it is of the nominal's type 1
        ''' (flagged orange), 0 when it is not of the nominal's type (flagged red); units 3 for the CRM, Bank and
        ''' Prepayment Control ledgers (no flag), 2 for the Purchase and Nominal ledgers (orange), 0 for any other
        ''' (red). So 23 is the one clean answer; 0 when the nominal or account is unknown.
        ''' </summary>
        Public Function CheckAccountForNominal(dl As clsDatabaseLogon, strNominal As String, strAccount As String) As Integer
            Const strSQL As String =
                "SELECT CASE WHEN a.account_type <> n.account_type THEN 0 WHEN n.account_type = 2 THEN 20 ELSE 10 END" &
                " + CASE WHEN a.ledger IN ('CRM', 'Bank', 'Prepayment Control') THEN 3" &
                " WHEN a.ledger IN ('Purchase', 'Nominal') THEN 2 ELSE 0 END" &
                " FROM nominal n, account a WHERE n.code = @nominal AND a.code = @account"
            Using cn As New NpgsqlConnection(dl.ConnectString)
                cn.Open()
                Using cmd As New NpgsqlCommand(strSQL, cn)
                    cmd.Parameters.AddWithValue("nominal", If(strNominal, ""))
                    cmd.Parameters.AddWithValue("account", If(strAccount, ""))
                    Dim objResult As Object = cmd.ExecuteScalar()
                    If objResult Is Nothing OrElse IsDBNull(objResult) Then Return 0
                    Return CInt(objResult)
                End Using
            End Using
        End Function

    End Module

End Namespace
