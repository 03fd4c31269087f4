' STAND-IN for the vendor's licence client (Dotcom.Modules.LicenceMaster.Client). The real client asks the
' vendor's licence server, which cannot be had here. This stand-in always refuses: no key, setting or date
' makes an installation valid.
Imports System.Reflection

Namespace Dotcom.Modules.LicenceMaster.Client

    Public Class InstallationService
        Public Enum InstallationStatus
            Valid
            RegistrationPending
            VerificationPending
            Invalid
        End Enum
    End Class

    Public Class LicensingUtility

        Public Sub New(ByVal assembly As Assembly, ByVal licenceKey As String, ByVal host As String)
        End Sub

        ''' <summary>The stand-in answers at once; it is always reachable.</summary>
        Public Function CanConnect() As Boolean
            Return True
        End Function

        Public Function GetInstallationStatus() As InstallationService.InstallationStatus
            Return InstallationService.InstallationStatus.Invalid
        End Function

        ''' <summary>There is no registration service behind the stand-in.</summary>
        Public Function GetApplicationRegistrationUrl() As String
            Return String.Empty
        End Function

        Public ReadOnly Property InstallationIsValid As Boolean
            Get
                Return False
            End Get
        End Property

    End Class

End Namespace
