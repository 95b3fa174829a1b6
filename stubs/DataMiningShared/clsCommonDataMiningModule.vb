' Stands in for the maker's FenbeNix.DataMining.clsCommonDataMiningModule: only the module number the add-in uses
' to index gstrSystemKeys (every other caller passes 4 in the same place).

Namespace FenbeNix.DataMining

    Public Class clsCommonDataMiningModule
        Public Enum DataMiningModule
            eDM = 4
        End Enum
    End Class

End Namespace
