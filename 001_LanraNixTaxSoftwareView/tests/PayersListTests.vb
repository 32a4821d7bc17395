''' <summary>
''' Checks the printed payers list. Two payers are written through SQL, and MasterPayers.ShowPreview
''' opens a form named Preview. The lines of that form's single text box must then hold the title,
''' each tax id and second name, the joined street lines, each city line, the payer count and
''' today's date.
''' </summary>
Public Class PayersListTests
    Public Sub New()
        FreshDatabase()
    End Sub

    ''' <summary>
    ''' Adds a BusinessEntity row with a fixed first street line, state and postal code, then a
    ''' Filer row that points at it through the id from last_insert_rowid.
    ''' </summary>
    Private Shared Sub Payer(taxId As String, name1 As String, name2 As String, address2 As String, city As String)
        Dim entity = Run("INSERT INTO BusinessEntity (TaxId, EntityName1, EntityName2, AddressStreetLine1, AddressStreetLine2,
            AddressCity, AddressStateOrProvince, AddressPostalCode, CompContactName, Phone) VALUES (@p0, @p1, @p2, '1 Main St', @p3, @p4, 'DE', '19901', 'Pat', '555');
            SELECT last_insert_rowid();", taxId, name1, name2, address2, city).Rows(0)(0)
        Run("INSERT INTO Filer (FilerEntityId) VALUES (@p0)", entity)
    End Sub

    <Fact>
    Public Sub PreviewListsEachPayerAndTheCount()
        Payer("12-3456789", "Acme Inc", "Payroll Dept", "Suite 5", "Dover")
        Payer("98-7654321", "Beta LLC", "", "", "Newark")

        ' ShowPreview returns while the preview is still open, so the preview can be found by its
        ' name afterwards.
        Call New MasterPayers().ShowPreview()

        Dim preview = Application.OpenForms.Cast(Of Form).Single(Function(f) f.Name = "Preview")
        Dim lines = preview.Controls.OfType(Of TextBox).Single().Lines
        preview.Close()
        Assert.Equal("Payers List", lines(0))
        Assert.Contains("12-3456789", lines)
        Assert.Contains("Payroll Dept", lines)
        Assert.Contains("1 Main St Suite 5", lines)
        Assert.Contains("Dover, DE 19901", lines)
        Assert.Contains("Beta LLC", lines)
        Assert.Contains("Newark, DE 19901", lines)
        Assert.Contains("Total Payers:  2", lines)
        Assert.Contains(Date.Today.ToString("MM/dd/yyyy"), lines)
    End Sub
End Class
