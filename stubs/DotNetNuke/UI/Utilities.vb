' Stand-in for DotNetNuke: DotNetNuke.UI.Utilities.ClientAPI (client script registration on the page).
Imports System.Web.UI

Namespace DotNetNuke.UI.Utilities

    Public Class ClientAPI

        Public Enum ClientNamespaceReferences
            dnn = 0
        End Enum

        ''' <summary>Registers, once per page, the script that defines the client namespace (window.dnn).</summary>
        Public Shared Sub RegisterClientReference(objPage As Page, eRef As ClientNamespaceReferences)
            If objPage Is Nothing Then Return
            Dim name As String = eRef.ToString()
            objPage.ClientScript.RegisterClientScriptBlock(GetType(ClientAPI), "ns:" & name,
                "window." & name & " = window." & name & " || {};", True)
        End Sub

        ''' <summary>
        ''' Registers a script block once per page under the key. Without a script, the key names a
        ''' script library of the dnn namespace (e.g. "dnn.controls.js"), and the block declares that
        ''' library's namespace object.
        ''' </summary>
        Public Shared Sub RegisterClientScriptBlock(objPage As Page, key As String, Optional strScript As String = Nothing)
            If objPage Is Nothing OrElse String.IsNullOrEmpty(key) Then Return
            If objPage.ClientScript.IsClientScriptBlockRegistered(GetType(ClientAPI), key) Then Return
            Dim script As String = strScript
            If String.IsNullOrEmpty(script) Then
                Dim ns As String = If(key.EndsWith(".js", StringComparison.OrdinalIgnoreCase), key.Substring(0, key.Length - 3), key)
                Dim parts As String() = ns.Split("."c)
                Dim sb As New Text.StringBuilder()
                Dim path As String = "window"
                For Each part As String In parts
                    If Not Text.RegularExpressions.Regex.IsMatch(part, "^[A-Za-z_$][A-Za-z0-9_$]*$") Then Exit For
                    path &= "." & part
                    sb.Append(path).Append(" = ").Append(path).Append(" || {}; ")
                Next
                script = sb.ToString()
            End If
            Dim addTags As Boolean = script.IndexOf("<script", StringComparison.OrdinalIgnoreCase) < 0
            objPage.ClientScript.RegisterClientScriptBlock(GetType(ClientAPI), key, script, addTags)
        End Sub

    End Class

End Namespace
