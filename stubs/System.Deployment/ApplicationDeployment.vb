' Stand-in for System.Deployment (ClickOnce), which Mono does not ship. The program is never
' network deployed here, so asking for the current deployment fails as it does outside ClickOnce.
Namespace System.Deployment.Application

    Public Class ApplicationDeployment
        Public Shared ReadOnly Property CurrentDeployment As ApplicationDeployment
            Get
                Throw New InvalidDeploymentException("La aplicación no se instaló por red.")
            End Get
        End Property

        Public ReadOnly Property CurrentVersion As Version
            Get
                Return Nothing
            End Get
        End Property
    End Class

    Public Class InvalidDeploymentException
        Inherits SystemException
        Public Sub New(mensaje As String)
            MyBase.New(mensaje)
        End Sub
    End Class

End Namespace
