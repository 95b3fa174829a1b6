' The add-in's start: Excel creates ThisAddIn, hands it the Application and asks it for its ribbons;
' Globals gives the rest of the add-in the add-in, its ribbons and the factory the ribbon is built with.
Public Class ThisAddIn
    Inherits Microsoft.Office.Tools.Excel.AddInBase

    Protected Overrides Function CreateRibbonObjects() As Microsoft.Office.Tools.Ribbon.RibbonBase()
        Globals.ThisAddIn = Me
        Globals.Ribbons = New ThisRibbonCollection(Globals.Factory.GetRibbonFactory())
        Return New Microsoft.Office.Tools.Ribbon.RibbonBase() {New ribMain()}
    End Function

End Class

Friend NotInheritable Class Globals

    Friend Shared ThisAddIn As ThisAddIn
    Friend Shared Ribbons As ThisRibbonCollection

    Friend Shared ReadOnly Property Factory As Microsoft.Office.Tools.Excel.ApplicationFactory
        Get
            Return ThisAddIn.Factory
        End Get
    End Property

End Class
