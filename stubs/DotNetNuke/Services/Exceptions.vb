' Stand-in for DotNetNuke: DotNetNuke.Services.Exceptions.Exceptions.
Imports System.Web
Imports System.Web.UI
Imports DotNetNuke.Entities.Modules
Imports DotNetNuke.Entities.Portals
Imports DotNetNuke.Entities.Users
Imports DotNetNuke.Services.Log.EventLog
Imports DotNetNuke.UI.Skins.Controls

Namespace DotNetNuke.Services.Exceptions

    Public Class Exceptions

        ''' <summary>Logs the exception in the event log and shows it as an error message of the module.</summary>
        Public Shared Sub ProcessModuleLoadException(ctrl As Control, exc As Exception)
            Dim hostModule As PortalModuleBase = Nothing
            Dim c As Control = ctrl
            While c IsNot Nothing AndAlso hostModule Is Nothing
                hostModule = TryCast(c, PortalModuleBase)
                c = c.Parent
            End While
            Dim settings As PortalSettings = If(hostModule IsNot Nothing, hostModule.PortalSettings, New PortalSettings(0))
            Dim where As String = "(no control)"
            If ctrl IsNot Nothing Then
                ' A control compiled from markup (namespace ASP) is named by its code-behind class.
                Dim t As Type = ctrl.GetType()
                If t.Namespace = "ASP" AndAlso t.BaseType IsNot Nothing Then t = t.BaseType
                where = t.FullName
            End If
            Try
                Call New EventLogController().AddLog("Module load exception in " & where, If(exc Is Nothing, "", exc.ToString()),
                                                     settings, CurrentUser.GetUser().UserID, EventLogController.EventLogType.MODULE_LOAD_EXCEPTION)
            Catch logFailure As Exception
                ' The message below still shows the original error when the log cannot be written.
                Diagnostics.Trace.WriteLine("Event log not written: " & logFailure.Message)
            End Try
            If ctrl IsNot Nothing Then
                Dim text As String = "An error has occurred in " & HttpUtility.HtmlEncode(where) & ": " &
                                     HttpUtility.HtmlEncode(If(exc Is Nothing, "", exc.Message))
                DotNetNuke.UI.Skins.Skin.AddModuleMessage(ctrl, text, ModuleMessage.ModuleMessageType.RedError)
            End If
        End Sub

    End Class

End Namespace
