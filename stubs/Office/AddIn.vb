' Stands in for the VSTO Excel add-in base (Microsoft.Office.Tools.Excel.AddInBase) and its application factory:
' the host starts the add-in through Start.
Namespace Microsoft.Office.Tools.Excel

    Public Class ApplicationFactory
        Private ReadOnly mRibbonFactory As New Microsoft.Office.Tools.Ribbon.RibbonFactory()

        Friend Sub New()
        End Sub

        Public Function GetRibbonFactory() As Microsoft.Office.Tools.Ribbon.RibbonFactory
            Return mRibbonFactory
        End Function
    End Class

    Public MustInherit Class AddInBase
        Public Property Application As Microsoft.Office.Interop.Excel.Application
        Public ReadOnly Property Factory As New ApplicationFactory()

        ' The ribbons the add-in shows; the add-in overrides this.
        Protected Overridable Function CreateRibbonObjects() As Microsoft.Office.Tools.Ribbon.RibbonBase()
            Return New Microsoft.Office.Tools.Ribbon.RibbonBase() {}
        End Function

        ' What Excel does when it loads the add-in: hands it the application, builds its ribbons and raises their Load.
        Public Function Start(app As Microsoft.Office.Interop.Excel.Application) As Microsoft.Office.Tools.Ribbon.RibbonBase()
            Application = app
            Dim ribbons = CreateRibbonObjects()
            For Each rb In ribbons
                rb.RaiseLoad()
            Next
            Return ribbons
        End Function
    End Class

End Namespace
