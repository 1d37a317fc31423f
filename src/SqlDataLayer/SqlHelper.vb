Imports System.Configuration
Imports MySqlConnector

Namespace Cylaza.Mediware.CAS.SqlDataLayer
    ''' <summary>
    ''' Opens a connection from the "MLCConnection" connection string and runs one command on it.
    ''' Every value goes in as a parameter.
    ''' </summary>
    Public NotInheritable Class SqlHelper
        ''' <summary>
        ''' The private constructor keeps code outside the class from creating instances; every
        ''' member is Shared.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>
        ''' Each call opens a new connection that the caller owns and must dispose, which the Using
        ''' blocks below do. A connection-string entry missing from configuration fails here, before
        ''' any SQL runs.
        ''' </summary>
        Private Shared Function Open() As MySqlConnection
            Dim connection As New MySqlConnection(ConfigurationManager.ConnectionStrings("MLCConnection").ConnectionString)
            connection.Open()
            Return connection
        End Function

        ''' <summary>
        ''' Binds the given parameters to the command; an empty ParamArray adds none, so plain SQL
        ''' runs unchanged.
        ''' </summary>
        Private Shared Function CreateCommand(connection As MySqlConnection, sql As String, parameters() As MySqlParameter) As MySqlCommand
            Dim command As New MySqlCommand(sql, connection)
            command.Parameters.AddRange(parameters)
            Return command
        End Function

        Public Shared Function GetDataTable(sql As String, ParamArray parameters() As MySqlParameter) As DataTable
            ' The Using list disposes adapter, command and connection after Fill, and the filled
            ' DataTable stays usable after the connection closes.
            Using connection = Open(), command = CreateCommand(connection, sql, parameters), adapter As New MySqlDataAdapter(command)
                Dim table As New DataTable()
                adapter.Fill(table)
                Return table
            End Using
        End Function

        ''' <summary>
        ''' Returns the first column of the first row, or Nothing when there is no row. The callers
        ''' shown use ToString on the result, so their queries always yield one row, as COUNT,
        ''' CURDATE and COALESCE(MAX) do.
        ''' </summary>
        Public Shared Function ExecuteScalar(sql As String, ParamArray parameters() As MySqlParameter) As Object
            Using connection = Open(), command = CreateCommand(connection, sql, parameters)
                Return command.ExecuteScalar()
            End Using
        End Function

        ''' <summary>
        ''' Returns the affected-row count. SaveMlcEntry treats zero as nothing written, which is
        ''' how an ignored duplicate INSERT or an UPDATE of a missing number shows.
        ''' </summary>
        Public Shared Function ExecuteNonQuery(sql As String, ParamArray parameters() As MySqlParameter) As Integer
            Using connection = Open(), command = CreateCommand(connection, sql, parameters)
                Return command.ExecuteNonQuery()
            End Using
        End Function
    End Class
End Namespace
