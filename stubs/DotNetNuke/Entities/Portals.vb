' Stand-in for DotNetNuke: DotNetNuke.Entities.Portals.PortalSettings (one portal, id 0).
Imports DotNetNuke.Entities.Users

Namespace DotNetNuke.Entities.Portals

    Public Class PortalSettings

        Private ReadOnly _portalId As Integer

        ''' <summary>
        ''' Only this assembly can construct it here, unlike DNN's public constructors.
        ''' </summary>
        Friend Sub New(portalId As Integer)
            _portalId = portalId
        End Sub

        Public ReadOnly Property PortalId As Integer
            Get
                Return _portalId
            End Get
        End Property

        ''' <summary>The current user's id (-1 when anonymous).</summary>
        Public ReadOnly Property UserId As Integer
            Get
                Return CurrentUser.GetUser().UserID
            End Get
        End Property

    End Class

End Namespace
