Public Class dataUtility

    Public Shared Function GetNull(ByVal Field As Object) As Object
        ' Booleans pass through unchanged, so False is stored rather than turned into a database
        ' null.
        If TypeOf Field Is Boolean Then
            ' return false on nulls is no value field sql boolean type
            If Field Is Nothing Then
                Return DBNull.Value
            Else
                Return Field
            End If
        End If
        ' Anything else uses the DotNetNuke null markers, such as -1 for Integer or "" for String,
        ' and sends those as DBNull.
        Return DotNetNuke.Common.Utilities.Null.GetNull(Field, DBNull.Value)
    End Function

End Class
