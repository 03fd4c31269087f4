''' <summary>
''' Typed get and set wrappers over the page's session state, keyed by names the caller supplies;
''' the getters return a fallback value instead of Nothing when the key is absent.
''' </summary>
Public Class sessionHelper

    Public Shared Property IntegerValue(ByVal page As System.Web.UI.Page, ByVal key As String) As Integer
        Get
            If page.Session(key) Is Nothing Then
                ' Sentinel for an absent key; a stored -999999 reads back the same way.
                Return -999999
            End If
            Return CType(page.Session(key), Integer)

        End Get
        Set(value As Integer)
            page.Session(key) = value
        End Set

    End Property

    Public Shared Property StringValue(ByVal page As System.Web.UI.Page, ByVal key As String) As String
        Get
            If page.Session(key) Is Nothing Then
                Return ""
            End If

            Return CType(page.Session(key), String)

        End Get
        Set(value As String)
            page.Session(key) = value
        End Set
    End Property

End Class
