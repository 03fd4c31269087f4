' Stand-in for DotNetNuke: DotNetNuke.Entities.Modules (the module control base class, module
' actions, tab-module settings in the TabModuleSettings table).
Imports System.Web
Imports System.Web.UI
Imports DotNetNuke.Data
Imports DotNetNuke.Entities.Portals
Imports DotNetNuke.Entities.Users

Namespace DotNetNuke.Entities.Modules

    ''' <summary>
    ''' Base of module controls. A control takes its ids from the request (mid, tabid) or, placed inside
    ''' another module control, from the nearest one above it; its user is the signed-in user and its
    ''' resource file lies beside its own .ascx path.
    ''' </summary>
    Public Class PortalModuleBase
        Inherits UserControl

        Private _moduleId As Integer?
        Private _tabModuleId As Integer?
        Private _userInfo As UserInfo
        Private _portalSettings As PortalSettings
        Private _localResourceFile As String

        Public Sub New()
            MyBase.New()
        End Sub

        Private ReadOnly Property ParentModule As PortalModuleBase
            Get
                Dim c As Control = Me.Parent
                While c IsNot Nothing
                    Dim m As PortalModuleBase = TryCast(c, PortalModuleBase)
                    If m IsNot Nothing Then Return m
                    c = c.Parent
                End While
                Return Nothing
            End Get
        End Property

        Private Shared Function QueryInt(name As String, fallback As Integer) As Integer
            Dim ctx As HttpContext = HttpContext.Current
            Dim n As Integer
            If ctx IsNot Nothing AndAlso Integer.TryParse(ctx.Request.QueryString(name), n) Then Return n
            Return fallback
        End Function

        ''' <summary>
        ''' Without a set value or a module control above it, the id comes from the request's mid
        ''' and is 1 when that is missing or not a number; DNN's PortalModuleBase takes it from the
        ''' module's configuration and gives -1 when there is none.
        ''' </summary>
        Public Property ModuleId As Integer
            Get
                If _moduleId.HasValue Then Return _moduleId.Value
                Dim p As PortalModuleBase = ParentModule
                If p IsNot Nothing Then Return p.ModuleId
                Return QueryInt("mid", 1)
            End Get
            Set(value As Integer)
                _moduleId = value
            End Set
        End Property

        ''' <summary>
        ''' The tab is read from the request's tabid, with 1 as the fallback, whereas DNN's class
        ''' takes it from the module's configuration.
        ''' </summary>
        Public ReadOnly Property TabId As Integer
            Get
                Dim p As PortalModuleBase = ParentModule
                If p IsNot Nothing Then Return p.TabId
                Return QueryInt("tabid", 1)
            End Get
        End Property

        Public Property TabModuleId As Integer
            Get
                If _tabModuleId.HasValue Then Return _tabModuleId.Value
                Dim p As PortalModuleBase = ParentModule
                If p IsNot Nothing Then Return p.TabModuleId
                Return ModuleId
            End Get
            Set(value As Integer)
                _tabModuleId = value
            End Set
        End Property

        ''' <summary>
        ''' A control with no module control above it always gets 0 here, whereas DNN gives the id
        ''' of the current portal's settings.
        ''' </summary>
        Public ReadOnly Property PortalId As Integer
            Get
                Dim p As PortalModuleBase = ParentModule
                If p IsNot Nothing Then Return p.PortalId
                Return 0
            End Get
        End Property

        Public ReadOnly Property UserInfo As UserInfo
            Get
                If _userInfo Is Nothing Then _userInfo = CurrentUser.GetUser()
                Return _userInfo
            End Get
        End Property

        Public ReadOnly Property UserId As Integer
            Get
                Return UserInfo.UserID
            End Get
        End Property

        Public ReadOnly Property PortalSettings As PortalSettings
            Get
                If _portalSettings Is Nothing Then
                    Dim p As PortalModuleBase = ParentModule
                    If p IsNot Nothing Then Return p.PortalSettings
                    _portalSettings = New PortalSettings(PortalId)
                End If
                Return _portalSettings
            End Get
        End Property

        ''' <summary>The control's .resx: App_LocalResources/&lt;file&gt;.ascx.resx beside the control.</summary>
        Public Property LocalResourceFile As String
            Get
                If String.IsNullOrEmpty(_localResourceFile) AndAlso Not String.IsNullOrEmpty(Me.AppRelativeVirtualPath) Then
                    Dim path As String = Me.AppRelativeVirtualPath
                    Dim slash As Integer = path.LastIndexOf("/"c)
                    Return path.Substring(0, slash + 1) & "App_LocalResources/" & path.Substring(slash + 1) & ".resx"
                End If
                Return _localResourceFile
            End Get
            Set(value As String)
                _localResourceFile = value
            End Set
        End Property

    End Class

    Public Interface IActionable
        ReadOnly Property ModuleActions As DotNetNuke.Entities.Modules.Actions.ModuleActionCollection
    End Interface

    ''' <summary>Tab-module settings, stored in the TabModuleSettings table.</summary>
    Public Class ModuleController

        Public Function GetTabModuleSettings(tabModuleId As Integer) As Hashtable
            Dim result As New Hashtable()
            For Each r As DataRow In Db.Query("SELECT SettingName, SettingValue FROM TabModuleSettings WHERE TabModuleID = ?", tabModuleId).Rows
                result(Db.Str(r("SettingName"))) = Db.Str(r("SettingValue"))
            Next
            Return result
        End Function

        ''' <summary>Adds the setting or replaces its value.</summary>
        Public Sub UpdateTabModuleSetting(tabModuleId As Integer, settingName As String, settingValue As String)
            Db.Execute("INSERT INTO TabModuleSettings (TabModuleID, SettingName, SettingValue, LastModifiedByUserID, LastModifiedOnDate) VALUES (?, ?, ?, ?, NOW()) " &
                       "ON DUPLICATE KEY UPDATE SettingValue = VALUES(SettingValue), LastModifiedByUserID = VALUES(LastModifiedByUserID), LastModifiedOnDate = NOW()",
                       tabModuleId, settingName, If(settingValue, String.Empty), CurrentUser.GetUser().UserID)
        End Sub

    End Class

End Namespace

Namespace DotNetNuke.Entities.Modules.Actions

    ''' <summary>The menu actions a module control offers (the host page shows none).</summary>
    Public Class ModuleActionCollection
        Inherits CollectionBase

        ''' <summary>
        ''' This collection has only a constructor and none of the Add overloads that DNN's
        ''' collection uses to build a module's menu actions.
        ''' </summary>
        Public Sub New()
        End Sub

    End Class

End Namespace
