' Stands in for the maker's FenbeNix.DataMining.clsFenbeNixDmActionCriteria: the settings an action is run with,
' as the add-in sets and reads them. Plain properties; the DataMining stand-in reports the ones that are set.

Namespace FenbeNix.DataMining

    Public Class clsFenbeNixDmActionCriteria
        Public Property Action As String = ""
        Public Property ItemID As String = ""
        Public Property NewPrice As Double
        Public Property NeedsUnlock As Boolean
        Public Property NeedsSQL As Boolean
        Public Property Ledger As String = ""
        Public Property Account As String = ""
        Public Property ReportCodeSub As String = ""
        Public Property UpdateColumn As Integer
        Public Property Batched As Boolean
        Public Property ExcludeReplaced As Boolean
        Public Property ForceUpdate As Boolean
        Public Property UpdateMaster As Boolean
        Public Property UpdateCos As Boolean
        Public Property TargetValue As Double
        Public Property ZeroValue As Boolean
    End Class

End Namespace
