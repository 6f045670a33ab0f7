Imports System.Data.SqlClient

Namespace Global.melralin.solutions.[class].dbhelper

    ''' <summary>
    ''' Runs SQL on a connection, opening the connection first when it is closed.
    ''' </summary>
    Public Class dbHelper

        ''' <summary>
        ''' The reader comes back open and the caller closes it; every caller in these files does so
        ''' before the connection's next command.
        ''' </summary>
        Public Shared Function ExecuteReader(ByVal connection As SqlConnection, ByVal commandType As CommandType, ByVal commandText As String, ByVal ParamArray commandParameters() As SqlParameter) As SqlDataReader
            Return PrepareCommand(connection, commandType, commandText, commandParameters).ExecuteReader()
        End Function

        ''' <returns>The number of rows affected.</returns>
        Public Shared Function ExecuteNonQuery(ByVal connection As SqlConnection, ByVal commandType As CommandType, ByVal commandText As String, ByVal ParamArray commandParameters() As SqlParameter) As Integer
            ' For statements other than insert, update and delete, such as "begin transaction",
            ' the count is -1, so NotesEdit's test for 0 is true only when its update matched no
            ' row.
            Return PrepareCommand(connection, commandType, commandText, commandParameters).ExecuteNonQuery()
        End Function

        Private Shared Function PrepareCommand(ByVal connection As SqlConnection, ByVal commandType As CommandType, ByVal commandText As String, ByVal commandParameters() As SqlParameter) As SqlCommand
            ' Only the Closed state is handled, so a connection that the program has closed is
            ' opened again on its next use.
            If connection.State = ConnectionState.Closed Then connection.Open()
            Dim command As New SqlCommand(commandText, connection)
            command.CommandType = commandType
            ' An empty ParamArray adds nothing, so plain statements such as "commit transaction"
            ' run without parameters. A parameter that is already in another command's collection
            ' makes this throw.
            command.Parameters.AddRange(commandParameters)
            Return command
        End Function

    End Class

End Namespace
