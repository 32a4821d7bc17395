''' <summary>
''' A database made fresh from the shipped schema, in a folder of its own.
''' </summary>
Public Class TestDb
    Public ReadOnly ConnString As String

    Public Sub New()
        Dim file = Path.Combine(Path.GetTempPath(), "qb-" & Guid.NewGuid().ToString("N") & ".db")
        ConnString = "Data Source=" & file & ";Version=3;"
        Dim schema = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Database", "TaxSoftware_2025.sql")
        Run(IO.File.ReadAllText(schema))
    End Sub

    Public Function Run(sql As String, ParamArray values() As Object) As DataTable
        Dim params As New Dictionary(Of String, Object)
        For i = 0 To values.Length - 1
            params("@p" & i) = values(i)
        Next
        Dim ds = DbUtils.ExecuteSqLiteDataset(ConnString, sql, params)
        Return If(ds.Tables.Count > 0, ds.Tables(0), New DataTable)
    End Function

    Public Function Scalar(sql As String, ParamArray values() As Object) As Object
        Return Run(sql, values).Rows(0)(0)
    End Function

    ''' <summary>Adds a business entity and returns its Id.</summary>
    Public Function Entity(taxId As String, name1 As String, Optional name2 As String = Nothing,
                           Optional country As String = "US", Optional phone As String = "5551234567") As Long
        Return CLng(Scalar("INSERT INTO BusinessEntity (TaxId, EntityName1, EntityName2, PersNameFirst, PersNameLast,
            AddressStreetLine1, AddressCity, AddressStateOrProvince, AddressCountryCode, AddressPostalCode, Phone, CompIsSelfComp)
            VALUES (@p0, @p1, @p2, @p1, @p2, '1 Main St', 'Dover', 'DE', @p3, '19901', @p4, 0); SELECT last_insert_rowid();",
            taxId, name1, name2, country, phone))
    End Function

    Public Function Filer(name As String, Optional taxId As String = "12-3456789") As Long
        Return CLng(Scalar("INSERT INTO Filer (FilerEntityId) VALUES (@p0); SELECT last_insert_rowid();", Entity(taxId, name)))
    End Function

    Public Function Recipient(filerId As Long, first As String, last As String, Optional country As String = "US") As Long
        Return CLng(Scalar("INSERT INTO Recipient (FilerId, RecipientEntityId) VALUES (@p0, @p1); SELECT last_insert_rowid();",
                           filerId, Entity("123-45-6789", first, last, country)))
    End Function
End Class
