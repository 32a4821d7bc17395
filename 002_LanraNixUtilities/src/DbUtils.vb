Imports Mono.Data.Sqlite

''' <summary>
''' Runs SQL text on the program's SQLite database.
''' </summary>
Public Class DbUtils
    ''' <summary>
    ''' Runs the text, several statements allowed, and returns what they select. Values named in
    ''' the text as @Name are given in parameters, keyed by that name.
    ''' </summary>
    Public Shared Function ExecuteSqLiteDataset(connectionString As String, sql As String,
                                                Optional parameters As Dictionary(Of String, Object) = Nothing) As DataSet
        Dim ds As New DataSet
        Using conn As New SqliteConnection(connectionString)
            conn.Open()
            Using cmd As New SqliteCommand(sql, conn)
                If parameters IsNot Nothing Then
                    For Each p In parameters
                        cmd.Parameters.AddWithValue(p.Key, If(p.Value, DBNull.Value))
                    Next
                End If
                Using adapter As New SqliteDataAdapter(cmd)
                    adapter.Fill(ds)
                End Using
            End Using
        End Using
        Return ds
    End Function
End Class
