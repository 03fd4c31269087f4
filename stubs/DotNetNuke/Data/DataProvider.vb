' Stand-in for DotNetNuke: DotNetNuke.Data.DataProvider.
' Runs the module's stored procedures on MariaDB through MySqlConnector as "CALL name(?, ?, ...)"
' with the values bound by position. The connection string is the one named "SiteSqlServer" (a process
' without a web.config, such as the tests, takes it from the environment variable MLMS_DB).
Imports System.Configuration
Imports MySqlConnector

Namespace DotNetNuke.Data

    Public Class DataProvider

        Private Shared ReadOnly _instance As New DataProvider()

        Public Shared Function Instance() As DataProvider
            Return _instance
        End Function

        ''' <summary>Runs the procedure and returns its first result set. Closing the reader closes the connection.</summary>
        Public Overridable Function ExecuteReader(procedureName As String, ParamArray commandParameters As Object()) As IDataReader
            Dim cn As MySqlConnection = Db.OpenConnection()
            Try
                Dim cmd As MySqlCommand = Db.CallCommand(cn, procedureName, commandParameters)
                Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Catch
                cn.Dispose()
                Throw
            End Try
        End Function

        ''' <summary>Runs the procedure and converts the first column of its first row to T (a NULL or no row gives T's null marker).</summary>
        Public Overridable Function ExecuteScalar(Of T)(procedureName As String, ParamArray commandParameters As Object()) As T
            Using cn As MySqlConnection = Db.OpenConnection()
                Using cmd As MySqlCommand = Db.CallCommand(cn, procedureName, commandParameters)
                    Dim result As Object = cmd.ExecuteScalar()
                    Return CType(DotNetNuke.Common.Utilities.CBO.ConvertValue(result, GetType(T)), T)
                End Using
            End Using
        End Function

        ''' <summary>Runs the procedure and returns the number of rows it affected.</summary>
        Public Overridable Function ExecuteNonQuery(procedureName As String, ParamArray commandParameters As Object()) As Integer
            Using cn As MySqlConnection = Db.OpenConnection()
                Using cmd As MySqlCommand = Db.CallCommand(cn, procedureName, commandParameters)
                    Return cmd.ExecuteNonQuery()
                End Using
            End Using
        End Function

    End Class

    ''' <summary>Connection and command helpers shared by the stand-in (not part of DNN's surface).</summary>
    Friend NotInheritable Class Db

        Private Sub New()
        End Sub

        Friend Const ConnectionStringName As String = "SiteSqlServer"

        Friend Shared Function OpenConnection() As MySqlConnection
            Dim setting As ConnectionStringSettings = ConfigurationManager.ConnectionStrings(ConnectionStringName)
            Dim connectionString As String = If(setting Is Nothing, Environment.GetEnvironmentVariable("MLMS_DB"), setting.ConnectionString)
            If String.IsNullOrEmpty(connectionString) Then
                Throw New ConfigurationErrorsException("The connection string """ & ConnectionStringName & """ is not configured.")
            End If
            Dim cn As New MySqlConnection(connectionString)
            cn.Open()
            Return cn
        End Function

        ''' <summary>Procedure names are checked, since they are put into the SQL text.</summary>
        Friend Shared Function CallCommand(cn As MySqlConnection, procedureName As String, values As Object()) As MySqlCommand
            If String.IsNullOrEmpty(procedureName) OrElse Not System.Text.RegularExpressions.Regex.IsMatch(procedureName, "^[A-Za-z0-9_]+$") Then
                Throw New ArgumentException("Not a procedure name: " & procedureName, NameOf(procedureName))
            End If
            ' MariaDB names are at most 64 characters; longer names of the code stand under their first 64.
            If procedureName.Length > 64 Then procedureName = procedureName.Substring(0, 64)
            If values Is Nothing Then values = New Object() {}
            Dim marks As String = String.Join(", ", Enumerable.Repeat("?", values.Length))
            Return Command(cn, "CALL `" & procedureName & "`(" & marks & ")", values)
        End Function

        Friend Shared Function Command(cn As MySqlConnection, sql As String, values As Object()) As MySqlCommand
            Dim cmd As New MySqlCommand(sql, cn)
            If values IsNot Nothing Then
                For Each v As Object In values
                    cmd.Parameters.Add(New MySqlParameter() With {.Value = ParameterValue(v)})
                Next
            End If
            Return cmd
        End Function

        Private Shared Function ParameterValue(v As Object) As Object
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return DBNull.Value
            If TypeOf v Is [Enum] Then Return Convert.ChangeType(v, [Enum].GetUnderlyingType(v.GetType()))
            Return v
        End Function

        ''' <summary>Runs SQL with positional (?) values and returns all rows.</summary>
        Friend Shared Function Query(sql As String, ParamArray values As Object()) As DataTable
            Using cn As MySqlConnection = OpenConnection()
                Using cmd As MySqlCommand = Command(cn, sql, values)
                    Using rd As MySqlDataReader = cmd.ExecuteReader()
                        Dim dt As New DataTable()
                        dt.Load(rd)
                        Return dt
                    End Using
                End Using
            End Using
        End Function

        Friend Shared Function Execute(sql As String, ParamArray values As Object()) As Integer
            Using cn As MySqlConnection = OpenConnection()
                Using cmd As MySqlCommand = Command(cn, sql, values)
                    Return cmd.ExecuteNonQuery()
                End Using
            End Using
        End Function

        ''' <summary>Runs an INSERT and returns the new AUTO_INCREMENT id.</summary>
        Friend Shared Function Insert(sql As String, ParamArray values As Object()) As Integer
            Using cn As MySqlConnection = OpenConnection()
                Using cmd As MySqlCommand = Command(cn, sql, values)
                    cmd.ExecuteNonQuery()
                    Return CInt(cmd.LastInsertedId)
                End Using
            End Using
        End Function

        Friend Shared Function Scalar(sql As String, ParamArray values As Object()) As Object
            Using cn As MySqlConnection = OpenConnection()
                Using cmd As MySqlCommand = Command(cn, sql, values)
                    Return cmd.ExecuteScalar()
                End Using
            End Using
        End Function

        Friend Shared Function Str(v As Object) As String
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return String.Empty
            Return Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)
        End Function

        Friend Shared Function Int(v As Object, Optional ifNull As Integer = -1) As Integer
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return ifNull
            Return Convert.ToInt32(v, Globalization.CultureInfo.InvariantCulture)
        End Function

        Friend Shared Function Bool(v As Object) As Boolean
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return False
            If TypeOf v Is Boolean Then Return CBool(v)
            Return Convert.ToInt64(v, Globalization.CultureInfo.InvariantCulture) <> 0
        End Function

    End Class

End Namespace
