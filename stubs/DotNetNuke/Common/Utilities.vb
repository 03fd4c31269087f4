' Stand-in for DotNetNuke: DotNetNuke.Common.Utilities (CBO, Null, DataCache).
Imports System.Globalization
Imports System.Reflection
Imports System.Web
Imports System.Web.Caching

Namespace DotNetNuke.Common.Utilities

    ''' <summary>
    ''' Fills Info objects from a data reader: each column sets the public writable property of the
    ''' same name (case-insensitive, leading underscores included). A NULL column gives the property
    ''' type's null marker (see Null). Both methods close the reader.
    ''' </summary>
    Public Class CBO

        Public Shared Function FillObject(Of T)(dr As IDataReader) As T
            Try
                If dr Is Nothing OrElse Not dr.Read() Then Return Nothing
                Return CType(CreateObject(GetType(T), dr, ColumnMap(GetType(T), dr)), T)
            Finally
                If dr IsNot Nothing Then dr.Close()
            End Try
        End Function

        Public Shared Function FillCollection(Of T)(dr As IDataReader) As List(Of T)
            Dim result As New List(Of T)
            Try
                If dr Is Nothing Then Return result
                Dim map As PropertyInfo() = Nothing
                While dr.Read()
                    If map Is Nothing Then map = ColumnMap(GetType(T), dr)
                    result.Add(CType(CreateObject(GetType(T), dr, map), T))
                End While
            Finally
                If dr IsNot Nothing Then dr.Close()
            End Try
            Return result
        End Function

        ''' <summary>For each column of the reader, the property it fills (Nothing when none).</summary>
        Private Shared Function ColumnMap(objType As Type, dr As IDataReader) As PropertyInfo()
            Dim props As New Dictionary(Of String, PropertyInfo)(StringComparer.OrdinalIgnoreCase)
            For Each p As PropertyInfo In objType.GetProperties(BindingFlags.Public Or BindingFlags.Instance)
                If p.CanWrite AndAlso p.GetSetMethod() IsNot Nothing AndAlso p.GetIndexParameters().Length = 0 AndAlso Not props.ContainsKey(p.Name) Then
                    props.Add(p.Name, p)
                End If
            Next
            Dim map(dr.FieldCount - 1) As PropertyInfo
            For i As Integer = 0 To dr.FieldCount - 1
                Dim p As PropertyInfo = Nothing
                If props.TryGetValue(dr.GetName(i), p) Then map(i) = p
            Next
            Return map
        End Function

        ''' <summary>
        ''' Every object is filled by matching column names to property names, whereas DNN's CBO
        ''' hands the reader to the object's own Fill method when the type implements IHydratable.
        ''' </summary>
        Private Shared Function CreateObject(objType As Type, dr As IDataReader, map As PropertyInfo()) As Object
            Dim obj As Object = Activator.CreateInstance(objType)
            For i As Integer = 0 To map.Length - 1
                Dim p As PropertyInfo = map(i)
                If p Is Nothing Then Continue For
                Dim raw As Object
                If dr.IsDBNull(i) Then raw = DBNull.Value Else raw = dr.GetValue(i)
                Try
                    p.SetValue(obj, ConvertValue(raw, p.PropertyType), Nothing)
                Catch ex As Exception
                    Throw New InvalidCastException(String.Format("Column {0} ({1}) cannot fill {2}.{3} As {4}: {5}",
                        dr.GetName(i), If(raw Is DBNull.Value, "NULL", raw.GetType().Name), objType.Name, p.Name, p.PropertyType.Name, ex.Message), ex)
                End Try
            Next
            Return obj
        End Function

        ''' <summary>Converts a database value to the given type; NULL gives the type's null marker.</summary>
        Friend Shared Function ConvertValue(value As Object, targetType As Type) As Object
            Dim underlying As Type = Nullable.GetUnderlyingType(targetType)
            If value Is Nothing OrElse TypeOf value Is DBNull Then
                If underlying IsNot Nothing Then Return Nothing
                Return Null.NullValueFor(targetType)
            End If
            If underlying IsNot Nothing Then targetType = underlying
            If targetType.IsInstanceOfType(value) Then Return value
            If targetType Is GetType(Object) Then Return value
            If targetType Is GetType(String) Then
                If TypeOf value Is Byte() Then Return Text.Encoding.UTF8.GetString(CType(value, Byte()))
                Return Convert.ToString(value, CultureInfo.CurrentCulture)
            End If
            If targetType Is GetType(Boolean) Then
                If TypeOf value Is String Then
                    Dim s As String = CStr(value).Trim()
                    Dim n As Long
                    If Long.TryParse(s, n) Then Return n <> 0
                    Return Boolean.Parse(s)
                End If
                Return Convert.ToDecimal(value, CultureInfo.InvariantCulture) <> 0D
            End If
            If targetType.IsEnum Then
                If TypeOf value Is String Then Return [Enum].Parse(targetType, CStr(value), True)
                Return [Enum].ToObject(targetType, Convert.ChangeType(value, [Enum].GetUnderlyingType(targetType), CultureInfo.InvariantCulture))
            End If
            If targetType Is GetType(Date) AndAlso TypeOf value Is String Then
                Return Date.Parse(CStr(value), CultureInfo.CurrentCulture)
            End If
            If targetType Is GetType(Guid) Then
                If TypeOf value Is Byte() Then Return New Guid(CType(value, Byte()))
                Return New Guid(Convert.ToString(value, CultureInfo.InvariantCulture))
            End If
            If TypeOf value Is Boolean AndAlso targetType.IsPrimitive Then
                value = If(CBool(value), 1, 0)
            End If
            Return Convert.ChangeType(value, targetType, CultureInfo.InvariantCulture)
        End Function

    End Class

    ''' <summary>
    ''' DNN's null markers: the values that stand for a database NULL in Info objects
    ''' (Integer -1, String "", Boolean False, Single/Double/Decimal MinValue, Date MinValue, Guid.Empty).
    ''' </summary>
    Public Class Null

        Public Shared ReadOnly Property NullDate As Date
            Get
                Return Date.MinValue
            End Get
        End Property

        ''' <summary>Gives objDBNull when objField is Nothing or the null marker of its type; otherwise objField.</summary>
        Public Shared Function GetNull(objField As Object, objDBNull As Object) As Object
            If objField Is Nothing OrElse TypeOf objField Is DBNull Then Return objDBNull
            If IsNullMarker(objField) Then Return objDBNull
            Return objField
        End Function

        Friend Shared Function IsNullMarker(v As Object) As Boolean
            Select Case True
                Case TypeOf v Is Integer : Return CInt(v) = -1
                Case TypeOf v Is Short : Return CShort(v) = -1
                Case TypeOf v Is Long : Return CLng(v) = -1
                Case TypeOf v Is String : Return CStr(v).Length = 0
                Case TypeOf v Is Boolean : Return CBool(v) = False
                Case TypeOf v Is Single : Return CSng(v) = Single.MinValue
                Case TypeOf v Is Double : Return CDbl(v) = Double.MinValue
                Case TypeOf v Is Decimal : Return CDec(v) = Decimal.MinValue
                Case TypeOf v Is Date : Return CDate(v) = Date.MinValue
                Case TypeOf v Is Guid : Return CType(v, Guid) = Guid.Empty
            End Select
            Return False
        End Function

        Friend Shared Function NullValueFor(t As Type) As Object
            Select Case True
                Case t Is GetType(Integer) : Return -1
                Case t Is GetType(Short) : Return CShort(-1)
                Case t Is GetType(Long) : Return -1L
                Case t Is GetType(String) : Return String.Empty
                Case t Is GetType(Boolean) : Return False
                Case t Is GetType(Single) : Return Single.MinValue
                Case t Is GetType(Double) : Return Double.MinValue
                Case t Is GetType(Decimal) : Return Decimal.MinValue
                Case t Is GetType(Date) : Return Date.MinValue
                Case t Is GetType(Guid) : Return Guid.Empty
                Case t.IsValueType : Return Activator.CreateInstance(t)
            End Select
            Return Nothing
        End Function

    End Class

    ''' <summary>The ASP.NET cache of the application.</summary>
    Public Class DataCache

        Public Shared Function GetCache(cacheKey As String) As Object
            Return HttpRuntime.Cache.Get(cacheKey)
        End Function

        Public Shared Sub SetCache(cacheKey As String, objObject As Object, slidingExpiration As TimeSpan)
            If objObject Is Nothing Then
                HttpRuntime.Cache.Remove(cacheKey)
            Else
                HttpRuntime.Cache.Insert(cacheKey, objObject, Nothing, Cache.NoAbsoluteExpiration, slidingExpiration)
            End If
        End Sub

        Public Shared Sub RemoveCache(cacheKey As String)
            HttpRuntime.Cache.Remove(cacheKey)
        End Sub

    End Class

End Namespace
