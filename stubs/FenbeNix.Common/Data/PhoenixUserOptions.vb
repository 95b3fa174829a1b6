' Stands in for the maker's Phoenix.Common.clsUserOptions: the user's Phoenix options, from the registry
' (HKCU\Software\Melviza\Phoenix\Common\ Settings).
Imports FenbeNix.Net

Namespace Phoenix.Common
    Public Class clsUserOptions
        Public Const REGISTRY_KEY As String = "Melviza\Phoenix\Common\ Settings"
        Public Property MyTraderName As String = ""

        Public Sub LoadFromRegistry()
            MyTraderName = ssRegistryServices.ssReadKeyInHKCU(REGISTRY_KEY, "My Trader Name", "", False)
        End Sub
    End Class
End Namespace
