Imports System.Configuration

''' <summary>
''' What the program's parts share: the connection string of its SQLite database.
''' </summary>
Public Class Base
    ''' <summary>The App.config connection string named TaxSoftware_2025.</summary>
    Public Shared ReadOnly Property DataConnString As String
        Get
            Return ConfigurationManager.ConnectionStrings("TaxSoftware_2025").ConnectionString
        End Get
    End Property
End Class
