' Stands in for the maker's FenbeNix.Common.clsPostingOptions: the options of one posting, given to
' clsPSFAPIPosting.PostJournal, which hands back the new document number in DocumentNo.
Imports FenbeNix.Net

Namespace FenbeNix.Common

    Public Class clsPostingOptions

        Public Property PostToPSF As Boolean
        Public Property PXDocType As String
        Public Property PXDocNum As Long
        Public Property PostToFutureAllowed As Boolean
        Public Property PXDocDate As Date
        Public Property YearCode As String
        Public Property Period As String
        Public Property DocCurrencyCode As String
        Public Property IncUFs As Boolean
        ''' <summary>The document number the journal was posted as (0 until posted).</summary>
        Public Property DocumentNo As Long

        Public Sub PopulateDefaults()
            PostToPSF = False
            PXDocType = "JNL"
            PXDocNum = 0
            PostToFutureAllowed = False
            PXDocDate = Date.Today
            YearCode = ""
            Period = ""
            DocCurrencyCode = "GBP"
            IncUFs = False
            DocumentNo = 0
        End Sub

        ''' <summary>Reads the user's posting settings under the add-in's Settings key (gstrSystemKeys(1)), keeping the current value where none is saved.</summary>
        Public Sub GetFromRegistry()
            Dim strKey As String = clsFenbeNixCommonGlobals.gstrSystemKeys(1)
            If String.IsNullOrEmpty(strKey) Then Exit Sub
            PXDocType = ssReadKeyInHKCU(strKey, "Posting Document Type", PXDocType, False)
            DocCurrencyCode = ssReadKeyInHKCU(strKey, "Posting Currency", DocCurrencyCode, False)
            PostToFutureAllowed = CBool(ssReadKeyInHKCU(strKey, "Post To Future Allowed", PostToFutureAllowed.ToString(), False))
            IncUFs = CBool(ssReadKeyInHKCU(strKey, "Posting Include User Fields", IncUFs.ToString(), False))
        End Sub

    End Class

End Namespace
