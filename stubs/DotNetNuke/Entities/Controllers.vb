' Stand-in for DotNetNuke: DotNetNuke.Entities.Controllers.HostController (host settings, from the
' HostSettings table).
Imports DotNetNuke.Data

Namespace DotNetNuke.Entities.Controllers

    Public Class HostController

        Private Shared ReadOnly _instance As New HostController()

        Private Sub New()
        End Sub

        Public Shared ReadOnly Property Instance As HostController
            Get
                Return _instance
            End Get
        End Property

        ''' <summary>Every host setting by name (a NULL value gives "").</summary>
        Public Function GetSettingsDictionary() As Dictionary(Of String, String)
            Dim result As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each r As DataRow In Db.Query("SELECT SettingName, SettingValue FROM HostSettings").Rows
                result(Db.Str(r("SettingName"))) = Db.Str(r("SettingValue"))
            Next
            Return result
        End Function

    End Class

End Namespace
