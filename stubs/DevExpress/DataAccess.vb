' Stand-in for DevExpress's SQL data source; not DevExpress. It runs its select queries against
' the SQLite database of the connection string its ConnectionName names in App.config.
Imports System.ComponentModel
Imports System.Configuration
Imports Mono.Data.Sqlite

Namespace DevExpress.DataAccess.Sql
    Public Class SqlDataSource
        Inherits Component

        Public Property ConnectionName As String
        Public Property Name As String
        Public Property ResultSchemaSerializable As String
        Public ReadOnly Property Queries As New List(Of SqlQuery)

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        ''' <summary>Runs the first query and returns its rows.</summary>
        Public Function Fill() As DataTable
            Dim query = DirectCast(Queries(0), SelectQuery)
            Dim sql = "SELECT " & String.Join(", ", query.Columns.Select(Function(c) """" & c.Expression.Table.Name & """.""" & c.Expression.ColumnName & """")) &
                      " FROM " & String.Join(", ", query.Tables.Select(Function(t) """" & t.Name & """"))
            Dim result As New DataTable(query.Name)
            Using adapter As New SqliteDataAdapter(sql, ConfigurationManager.ConnectionStrings(ConnectionName).ConnectionString)
                adapter.Fill(result)
            End Using
            Return result
        End Function
    End Class

    Public MustInherit Class SqlQuery
        Public Property Name As String
    End Class

    Public Class SelectQuery
        Inherits SqlQuery

        Public ReadOnly Property Columns As New List(Of Column)
        Public ReadOnly Property Tables As New List(Of Table)
    End Class

    Public Class Column
        Public Property Expression As ColumnExpression
    End Class

    Public Class ColumnExpression
        Public Property ColumnName As String
        Public Property Table As Table
    End Class

    Public Class Table
        Public Property Name As String
        Public Property MetaSerializable As String
    End Class
End Namespace
