' Shared helpers for Web Forms pages: a browser check, a mapping of -1 to 0, and a startup script
' that focuses a control.
Imports System.Text

Public Class uiHelper

	Public Shared Function IsBrowserSafari(ByVal page As System.Web.UI.Page) As Boolean

		' True for any browser name that contains "safari", ignoring case.
		If page.Request.Browser.Browser.ToLower.IndexOf("safari") > -1 Then

			Return True
		Else
			Return False
		End If

	End Function

	Public Shared Function FormatNullNumber(ByVal num As Integer) As Integer

		' Only -1 becomes 0; every other value, including other negatives, passes through
		' unchanged.
		If num = -1 Then
			Return 0
		Else
			Return num
		End If

	End Function

	Public Shared Sub SetFocus(ByVal page As System.Web.UI.Page, ByVal ctrl As System.Web.UI.Control)

		Dim scriptWriter As StringBuilder = New StringBuilder()

		scriptWriter.Append("<SCRIPT language=""javascript"">" + ControlChars.CrLf)
		' The control is looked up by its rendered client ID.
		scriptWriter.Append("document.getElementById('" + ctrl.ClientID + "').focus() " + ControlChars.CrLf)
		scriptWriter.Append("</SCRIPT>" + ControlChars.CrLf)

		' Because the key "focus" is reused, a second call in the same request does not register
		' another script.
		page.ClientScript.RegisterStartupScript(page.GetType(), "focus", scriptWriter.ToString())

	End Sub

End Class
