' Stands in for the maker's FenbeNix.Net.ssTesting: its test modes are off on this machine and no setting turns them on.
Namespace FenbeNix.Net
    Public Module ssTesting

        Public Function AllowTestMode() As Boolean
            Return False
        End Function

        Public Function AllowPseudoTestMode() As Boolean
            Return False
        End Function

        Public Function UserIsMelviza(ByVal strUserName As String) As Boolean
            Return False
        End Function

    End Module
End Namespace
