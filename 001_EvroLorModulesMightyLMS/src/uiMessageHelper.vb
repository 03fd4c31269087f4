Public Class uiMessageHelper

	''' <summary>
	''' The trailing space lets callers append the rest of the sentence.
	''' </summary>
	Public Const MESSAGE_STUDENTS_REGISTERED As String = "Sorry, since Students have already registered for this Course "

	Private Shared messages As New List(Of String)
	Private Shared executingPages As New Hashtable

	Public Shared Function BuildJSAlertMsg(ByVal msg As String) As String
		' The message sits inside double quotes, so it must pass through CleanJSMessage first.
		Return "alert(""" & CleanJSMessage(msg) & """)"
	End Function

	Public Shared Function CleanJSMessage(ByVal msg As String) As String
		' Backslashes and real tabs and line breaks become script escapes. Double quotes
		' become \' so they cannot end the alert string.
		Return msg.Replace("\", "\\").Replace(vbTab, "\t").Replace(vbLf, "\n").Replace(vbCr, "\r").Replace("'", "\'").Replace("""", "\'")
	End Function

	Public Shared Function CleanEvalField(ByVal tooltip As String) As String
		Return tooltip
	End Function
End Class
