Imports System.Web.UI.WebControls

Public Class DatetimeChooser
    Inherits System.Web.UI.UserControl

#Region " Public Enums"

    Public Enum DisplayMode As Integer
        showDateOnly = 0
        showTimeOnly = 1
        showDateAndTime = 2
    End Enum

#End Region

#Region " Variables"
    Private _displayMode As DisplayMode = DisplayMode.showDateAndTime

#End Region

#Region " Properties"
    Public Property Enabled() As Boolean
        Get
            If ViewState("EnabledControl") Is Nothing Then
                Return True
            Else
                ' The setter stores a Boolean. CType turns it into "True" or "False", which
                ' Boolean.Parse reads back. When nothing is stored, the control is enabled.
                Return Boolean.Parse(CType(ViewState("EnabledControl"), String))
            End If
        End Get
        Set(ByVal value As Boolean)
            ViewState("EnabledControl") = value
            Call setEnabled(value)
        End Set
    End Property
    Public Property Display() As DisplayMode
        Get
            Return _displayMode
        End Get
        Set(ByVal value As DisplayMode)
            _displayMode = value
            configureDisplay()
        End Set
    End Property

    Private Sub setEnabled(ByVal isEnabled As Boolean)
        txtDate.Enabled = isEnabled
        ddlHour.Enabled = isEnabled
        ddlMinute.Enabled = isEnabled
        optAmPm.Enabled = isEnabled
    End Sub

    Public Property SelectedDate() As DateTime
        Get
            Try
                ' Parsing uses the current culture. Blank or unreadable text gives
                ' DateTime.MinValue, so callers should check IsValidDate or compare against
                ' MinValue.
                Return DateTime.Parse(txtDate.Text.Trim)
            Catch ex As Exception
                Return DateTime.MinValue
            End Try
        End Get
        Set(ByVal value As DateTime)
            ' ToShortDateString writes in the current culture, so the getter reads it back as long
            ' as the culture stays the same.
            txtDate.Text = value.ToShortDateString
        End Set
    End Property
    Public Property SelectedTime() As DateTime
        Get
            Try
                ' getTimeAsText gives text like "3:07 pm". Parsing a time with no date attaches
                ' today's date, so only the time part is meaningful.
                Return DateTime.Parse(getTimeAsText)
            Catch ex As Exception
                Return DateTime.MinValue
            End Try
        End Get
        Set(ByVal value As DateTime)
            Dim hour As Integer = value.Hour
            Dim minute As Integer = value.Minute
            ' Converts 24-hour time to the 12-hour list. For example, 13:05 selects hour 1, minute
            ' "05" and pm, 12:30 stays hour 12 with pm, and 0:30 selects hour 12 with am.
            If hour >= 12 Then
                ' the time is in the afternoon
                If hour > 12 Then hour -= 12
                optAmPm.SelectedIndex = 1
            Else
                ' the time is in the morning
                If hour = 0 Then hour = 12
                optAmPm.SelectedIndex = 0
            End If

            ' find the item in the hour drop down list that matches the hour.
            Dim li As ListItem = ddlHour.Items.FindByValue(hour.ToString)
            ' If no item matches, the hour list is left as it was. SelectedIndex also clears the
            ' item selected before (e.g. the one posted back), so only one item is selected.
            If Not li Is Nothing Then ddlHour.SelectedIndex = ddlHour.Items.IndexOf(li)

            ' find the item in the minute drop down list that matches the minute.
            li = ddlMinute.Items.FindByValue(minute.ToString("00"))
            ' Minute values are two digits, matching the "00" to "59" entries from loadMinutes.
            If Not li Is Nothing Then ddlMinute.SelectedIndex = ddlMinute.Items.IndexOf(li)
        End Set
    End Property
    Public Property SelectedDateAndTime() As DateTime
        Get
            Try
                Return DateTime.Parse(txtDate.Text & " " & getTimeAsText)
            Catch ex As Exception
                Return DateTime.MinValue
            End Try
        End Get
        Set(ByVal value As DateTime)
            Me.SelectedDate = value
            Me.SelectedTime = value
        End Set
    End Property

#End Region

#Region " Public Functions"

    Public Function IsValidDateAndTime() As Boolean
        Return Me.IsValidDate And Me.IsValidTime
    End Function
    Public Function IsValidDate() As Boolean
        Try
            Dim dt As Date = DateTime.Parse(txtDate.Text.Trim)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function IsValidTime() As Boolean
        Try
            Dim t As Date = DateTime.Parse(getTimeAsText())
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

#Region " Event Handlers"

    Protected Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init

        ' Init runs before the host's Load, so the minutes are there when the host sets the time.
        ' On postback the minute items come back from view state. Loading them again would add a
        ' second set of 60.
        If Not IsPostBack Then
            loadMinutes()
            configureDisplay()
        End If

    End Sub

#End Region

#Region " Private Functions"

    Private Function getTimeAsText() As String
        Dim strAmPm As String
        ' Any value other than "am", including no selection, is treated as pm.
        If optAmPm.SelectedValue = "am" Then
            strAmPm = " am"
        Else
            strAmPm = " pm"
        End If

        Return ddlHour.SelectedValue & ":" & ddlMinute.SelectedValue & strAmPm
    End Function
    Private Sub loadMinutes()
        For i As Integer = 0 To 59
            Dim li As New ListItem(i.ToString("00"), i.ToString("00"))
            ddlMinute.Items.Add(li)
        Next
    End Sub
    ''' <summary>
    ''' A value outside the three modes leaves visibility unchanged.
    ''' </summary>
    Private Sub configureDisplay()
        Select Case _displayMode
            Case DisplayMode.showDateAndTime
                phDate.Visible = True
                phSeparator.Visible = True
                phTime.Visible = True
            Case DisplayMode.showDateOnly
                phDate.Visible = True
                phSeparator.Visible = False
                phTime.Visible = False
            Case DisplayMode.showTimeOnly
                phDate.Visible = False
                phSeparator.Visible = False
                phTime.Visible = True
        End Select
    End Sub

#End Region

End Class
