' Stands in for the maker's FenbeNix.DataMining.clsFenbeNixDmReportStructure: what a criteria form hands to
' clsFenbeNixDmReport. Here it carries the report code and the run context the form was given.

Namespace FenbeNix.DataMining

    Public Class clsFenbeNixDmReportStructure
        Public Property ReportCode As String = ""
        Public Property Parameters As clsFenbeNixDmControlParameters
    End Class

End Namespace
