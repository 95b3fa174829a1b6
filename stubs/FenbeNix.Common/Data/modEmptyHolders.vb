' Stands in for the maker's FenbeNix.Common holders modUserOptions, ssOfficeServices and clsCommonControls: the
' add-in imports them but uses none of their members, so they are empty.
Namespace FenbeNix.Common
    Public Module modUserOptions
    End Module

    Public Module ssOfficeServices
    End Module

    Public Module clsCommonControls
    End Module
End Namespace
