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
                ' Read row by row into Object columns, named as a data adapter names them: the provider types
                ' a column it can't map (DECIMAL (13, 2), SUM(...)) by its first row's value.
                Using reader = cmd.ExecuteReader()
                    Do
                        If reader.FieldCount = 0 Then Continue Do
                        Dim table = ds.Tables.Add("Table" & If(ds.Tables.Count = 0, "", CStr(ds.Tables.Count)))
                        For i = 0 To reader.FieldCount - 1
                            Dim name = reader.GetName(i), unique = name, n = 0
                            While table.Columns.Contains(unique)
                                n += 1
                                unique = name & n
                            End While
                            table.Columns.Add(unique, GetType(Object))
                        Next
                        Dim values(reader.FieldCount - 1) As Object
                        While reader.Read()
                            reader.GetValues(values)
                            table.Rows.Add(values)
                        End While
                    Loop While reader.NextResult()
                End Using
            End Using
        End Using
        Return ds
    End Function
End Class
