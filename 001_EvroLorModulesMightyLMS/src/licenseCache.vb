' Wraps the licensing client for one licence key and domain. The LicensingUtility is built lazily
' on first use from the executing assembly, the key and the domain. InstallationIsValid caches
' only a positive result, in the DNN data cache for seven days under a key built from the licence
' key, so an invalid installation is checked again on every call. RemoveValidityCache clears that
' entry so the next check asks the licensing client again.
Imports System
Imports Dotcom.Modules.LicenceMaster.Client
Imports Dotcom.Modules.LicenceMaster.Client.InstallationService

Public Class licenseCache

    Private Property LicensingUtility As LicensingUtility
        Get
            If _licensingUtility Is Nothing Then


                Dim executingAssembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()

                ' Built once per licenseCache instance and reused by the status and
                ' registration-URL calls.
                _licensingUtility = New LicensingUtility(executingAssembly, _licenceKey, _domain)
            End If

            Return _licensingUtility
        End Get
        Set(value As LicensingUtility)

        End Set
    End Property


    Private _licensingUtility As LicensingUtility
    Private _licenceKey As String
    Private _domain As String

    Public Sub New(ByVal licenceKey As String, ByVal domain As String)
        _licenceKey = licenceKey
        _domain = domain
    End Sub

    Public Function InstallationIsValid() As Boolean

        ' For a key "K" the cache key is "MightyLMSClient:InstallationValid:K".
        Dim cacheKey As String = String.Format(CacheKeys.InstallationValid, _licenceKey)
        Dim installationValid As Boolean = False
        Dim cachedItem As Object = DotNetNuke.Common.Utilities.DataCache.GetCache(cacheKey)

        If cachedItem Is Nothing Then
            installationValid = LicensingUtility.InstallationIsValid

            ' A False result is not cached, so a fixed licence is recognised on the next call.
            If installationValid Then

                'Set to cache
                DotNetNuke.Common.Utilities.DataCache.SetCache(cacheKey, installationValid, New TimeSpan(7, 0, 0, 0))
            End If
        Else
            ' Any cached entry is read as valid, since only True is ever stored.
            installationValid = CBool(cachedItem)
        End If

        Return installationValid

    End Function

    Public Function GetInstallationStatus() As InstallationService.InstallationStatus
        Return LicensingUtility.GetInstallationStatus()
    End Function

    Public Function GetApplicationRegistrationUrl() As String
        Return LicensingUtility.GetApplicationRegistrationUrl()
    End Function

    Public Sub RemoveValidityCache(ByVal licenceKey As String)

        ' Takes the key as a parameter, so it can clear the entry for a key other than this
        ' instance's own.
        DotNetNuke.Common.Utilities.DataCache.RemoveCache(String.Format(CacheKeys.InstallationValid, licenceKey))

    End Sub
End Class

Public Class CacheKeys
    ''' <summary>
    ''' {0} is replaced with the licence key.
    ''' </summary>
    Public Const InstallationValid As String = "MightyLMSClient:InstallationValid:{0}"
End Class
