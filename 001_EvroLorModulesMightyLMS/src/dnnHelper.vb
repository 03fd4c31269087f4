''' <summary>
''' Basic DNN functionality
''' </summary>
''' <remarks></remarks>
Public Class dnnHelper

    ''' <summary>
    ''' Load the DotNetNuke UserInfo object by its UserId
    ''' </summary>
    ''' <param name="portalId"></param>
    ''' <param name="userId"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetDnnUserInfoByUserId(ByVal portalId As Integer, ByVal userId As Integer) As DotNetNuke.Entities.Users.UserInfo

        ' A new controller is created on each call, so nothing is cached here between lookups.
        Dim uc As New DotNetNuke.Entities.Users.UserController
        Return uc.GetUser(portalId, userId)

    End Function

End Class
