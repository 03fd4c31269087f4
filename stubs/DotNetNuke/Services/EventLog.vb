' Stand-in for DotNetNuke: DotNetNuke.Services.Log.EventLog.EventLogController (rows in the
' EventLog table).
Imports System.Web
Imports DotNetNuke.Data
Imports DotNetNuke.Entities.Portals

Namespace DotNetNuke.Services.Log.EventLog

    Public Class EventLogController

        ''' <summary>The kind of an entry; callers pass numbers (the table keeps the number).</summary>
        Public Enum EventLogType
            ''' <summary>An exception, as logged by Exceptions.ProcessModuleLoadException.</summary>
            MODULE_LOAD_EXCEPTION = 0
        End Enum

        ''' <summary>Adds an entry: property name and value, portal, user and type.</summary>
        Public Sub AddLog(propertyName As String, propertyValue As String, portalSettings As PortalSettings, userID As Integer, logType As EventLogType)
            Dim portalId As Integer = If(portalSettings Is Nothing, -1, portalSettings.PortalId)
            Dim server As String = Environment.MachineName
            Dim url As String = Nothing
            If HttpContext.Current IsNot Nothing Then url = HttpContext.Current.Request.RawUrl
            Db.Execute("INSERT INTO EventLog (LogTypeID, LogTypeName, PortalID, UserID, PropertyName, PropertyValue, ServerName, RequestUrl, LogCreateDate) VALUES (?, ?, ?, ?, ?, ?, ?, ?, NOW())",
                       CInt(logType), [Enum].GetName(GetType(EventLogType), logType), portalId, userID, propertyName, propertyValue, server, url)
        End Sub

    End Class

End Namespace
