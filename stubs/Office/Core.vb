' Stands in for the Office core library (office.dll): the ribbon control size and the ribbon UI interface.
Namespace Microsoft.Office.Core

    Public Enum RibbonControlSize
        RibbonControlSizeRegular = 0
        RibbonControlSizeLarge = 1
    End Enum

    Public Interface IRibbonUI
        Sub ActivateTab(ControlID As String)
    End Interface

End Namespace
