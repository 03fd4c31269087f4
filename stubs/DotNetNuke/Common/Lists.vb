' Stand-in for DotNetNuke: DotNetNuke.Common.Lists (the Country and Region lists, from the Lists table).
Namespace DotNetNuke.Common.Lists

    ''' <summary>One entry of a list: Text is shown, Value is the entry's key within its list.</summary>
    Public Class ListEntryInfo
        Public Property Value As String = String.Empty
        Public Property Text As String = String.Empty
    End Class

    Public Class ListController

        ''' <summary>
        ''' Entries of a list, in sort order then text. A parent key such as "Country.US" limits
        ''' them to the children of that entry; an empty one gives all entries of the list.
        ''' Entries of portal -1 are shared by every portal.
        ''' </summary>
        Public Function GetListEntryInfoItems(listName As String, Optional parentKey As String = "", Optional portalId As Integer = -1) As IEnumerable(Of ListEntryInfo)
            Dim sql As String = "SELECT `Value`, `Text` FROM Lists WHERE ListName = ? AND (PortalID = -1 OR PortalID = ?)"
            Dim args As New List(Of Object) From {listName, portalId}
            If Not String.IsNullOrEmpty(parentKey) Then
                sql &= " AND ParentKey = ?"
                args.Add(parentKey)
            End If
            sql &= " ORDER BY SortOrder, Text"
            Dim result As New List(Of ListEntryInfo)
            For Each r As DataRow In DotNetNuke.Data.Db.Query(sql, args.ToArray()).Rows
                result.Add(New ListEntryInfo With {
                    .Value = DotNetNuke.Data.Db.Str(r("Value")),
                    .Text = DotNetNuke.Data.Db.Str(r("Text"))})
            Next
            Return result
        End Function

    End Class

End Namespace
