' Stands in for the maker's FenbeNix.Common.clsFenbeNixCommonGlobals: the shared option, settings and key holders.
Namespace FenbeNix.Common
    Public Module clsFenbeNixCommonGlobals
        Public gcDMRO As FenbeNix.DataMining.clsFenbeNixDmReportingOptions
        Public gcSS As clsSystemSettings
        Public gstrSystemKeys As String() = New String(9) {}
        Public gcPXSS As clsPXSystemSettings
        Public gcPXWF As clsPXWorkflowSettings
    End Module
End Namespace
