' Stands in for ClickOnce (System.Deployment.Application): the add-in is never network-deployed here.
Namespace System.Deployment.Application

    Public NotInheritable Class ApplicationDeployment
        Private Sub New()
        End Sub

        Public Shared ReadOnly Property IsNetworkDeployed As Boolean
            Get
                Return False
            End Get
        End Property

        ' As in .NET, asking for the deployment of an application that is not network-deployed throws.
        Public Shared ReadOnly Property CurrentDeployment As ApplicationDeployment
            Get
                Throw New InvalidOperationException("Application identity is not set: the application is not network deployed.")
            End Get
        End Property

        Public ReadOnly Property UpdateLocation As Uri
    End Class

End Namespace
