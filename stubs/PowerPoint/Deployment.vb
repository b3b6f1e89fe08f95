' Stand-in for ClickOnce's deployment API (System.Deployment.Application of the .NET Framework),
' which Mono's System.Deployment assembly lacks: the add-in asks it whether ClickOnce installed it.
' Nothing here is started by ClickOnce, so there is never a current deployment.

Namespace System.Deployment.Application

    ''' <summary>
    ''' The ClickOnce deployment of the running application. None exists here: no instance is ever
    ''' made, and asking for the current one throws as the .NET Framework does outside ClickOnce.
    ''' </summary>
    Public NotInheritable Class ApplicationDeployment

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Whether ClickOnce started the application: False, as there is no current deployment.
        ''' </summary>
        Public Shared ReadOnly Property IsNetworkDeployed As Boolean
            Get
                Try
                    Return CurrentDeployment IsNot Nothing
                Catch ex As InvalidDeploymentException
                    Return False
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Throws InvalidDeploymentException: the application has no ClickOnce identity.
        ''' </summary>
        Public Shared ReadOnly Property CurrentDeployment As ApplicationDeployment
            Get
                Throw New InvalidDeploymentException("Application identity is not set.")
            End Get
        End Property

        Public ReadOnly Property CurrentVersion As Global.System.Version
            Get
                Throw New InvalidDeploymentException("Application identity is not set.")
            End Get
        End Property

        Public Function CheckForDetailedUpdate() As UpdateCheckInfo
            Throw New InvalidDeploymentException("Application identity is not set.")
        End Function

        Public Function Update() As Boolean
            Throw New InvalidDeploymentException("Application identity is not set.")
        End Function

    End Class

    ''' <summary>
    ''' The result of an update check: whether a newer version is on the deployment server, and which.
    ''' Only a deployment makes one, so none is made here.
    ''' </summary>
    Public NotInheritable Class UpdateCheckInfo

        Private Sub New()
        End Sub

        Public ReadOnly Property UpdateAvailable As Boolean

        Public ReadOnly Property AvailableVersion As Global.System.Version

    End Class

    ''' <summary>
    ''' Thrown when the application's deployment is missing or not valid.
    ''' </summary>
    Public Class InvalidDeploymentException
        Inherits Global.System.SystemException

        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

    ''' <summary>
    ''' Thrown when an update could not be downloaded.
    ''' </summary>
    Public Class DeploymentDownloadException
        Inherits Global.System.SystemException
    End Class

End Namespace
