Imports System.Configuration
Imports System.Security.Cryptography

Public Class W3TransmittalTests
    Private ReadOnly filer As Long

    ''' <summary>A payer with paper W-2s in DE and PA, and W-2s the W-3 leaves out.</summary>
    Public Sub New()
        FreshDatabase()
        ' The payer's tax id is stored encrypted with the configured key, so the form showing the
        ' plain id proves it was decrypted. Kind 941 makes Is941CheckBox start checked.
        Dim entity = Run("INSERT INTO BusinessEntity (TaxId, EntityName1, EntityName2, AddressStreetLine1, AddressCity,
            AddressStateOrProvince, AddressCountryCode, AddressPostalCode, CompContactName, Phone, CompContactEmail, CompKindOfPayer,
            CompKindOfEmployer) VALUES (@p0, 'Acme Inc', 'Payroll', '1 Main St', 'Dover', 'DE', 'US', '19901', 'Pat Lee',
            '(302) 555-0100', 'pat@acme.example', '941', 'None apply'); SELECT last_insert_rowid();", Encrypt("12-3456789")).Rows(0)(0)
        filer = CLng(Run("INSERT INTO Filer (FilerEntityId) VALUES (@p0); SELECT last_insert_rowid();", entity).Rows(0)(0))
        ' Only the first two rows are paper, finished and unvoided. Of the rest, one is void, one
        ' unfinished and one e-filed; the totals tests below depend on this split.
        W2("Ann", 50000D, "DE", "DE-111", efile:=0)
        W2("Bo", 40000D, "PA", "PA-222", efile:=0)
        W2("Cy", 7000D, "PA", "PA-222", efile:=0, void:=1)
        W2("Di", 9000D, "PA", "PA-222", efile:=0, finished:=0)
        W2("Ed", 30000D, "DE", "DE-111", efile:=1)
    End Sub

    ''' <summary>
    ''' Encrypts with AES, using a key and IV read as hex from the config, and returns the result as
    ''' Base64, so the program's decryption of TaxId gives back the plain id.
    ''' </summary>
    Private Shared Function Encrypt(text As String) As String
        Using aes As Aes = Aes.Create()
            aes.Key = Hex(ConfigurationManager.AppSettings("TaxIdKey"))
            aes.IV = Hex(ConfigurationManager.AppSettings("TaxIdIV"))
            Dim data = System.Text.Encoding.UTF8.GetBytes(text)
            Return Convert.ToBase64String(aes.CreateEncryptor().TransformFinalBlock(data, 0, data.Length))
        End Using
    End Function

    ''' <summary>
    ''' Reads two hex digits per byte, so "0aff" gives {10, 255}; an odd last digit is dropped.
    ''' </summary>
    Private Shared Function Hex(text As String) As Byte()
        Return Enumerable.Range(0, text.Length \ 2).Select(Function(i) Convert.ToByte(text.Substring(i * 2, 2), 16)).ToArray()
    End Function

    ''' <summary>
    ''' Every amount comes from the wages. For example, 50000 gives federal tax 5000, state wages
    ''' 50000 and state tax 2500, plus a code D amount of 100.
    ''' </summary>
    Private Sub W2(first As String, wages As Decimal, state As String, stateId As String, efile As Integer,
                   Optional void As Integer = 0, Optional finished As Integer = 1)
        Dim person = Run("INSERT INTO BusinessEntity (TaxId, PersNameFirst, PersNameLast) VALUES ('x', @p0, 'Doe'); SELECT last_insert_rowid();", first).Rows(0)(0)
        Dim recipient = Run("INSERT INTO Recipient (FilerId, RecipientEntityId) VALUES (@p0, @p1); SELECT last_insert_rowid();", filer, person).Rows(0)(0)
        Run("INSERT INTO IrsFormDataW2 (RecipientId, AmtWages, AmtFedIncomeTWH, CodeB, AmtB, StateCode1, StateId1, AmtStateWages1,
            AmtStateIncome1, IsFinished, IsVoid, IsEFile) VALUES (@p0, @p1, @p1 / 10, 'D', 100, @p2, @p3, @p1, @p1 / 20, @p4, @p5, @p6)",
            recipient, wages, state, stateId, finished, void, efile)
    End Sub

    ''' <summary>
    ''' Calls Control's protected On method by reflection, so the control's own handlers run as if
    ''' the user had acted.
    ''' </summary>
    Private Shared Sub Raise(target As Control, method As String, args As EventArgs)
        GetType(Control).GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, {args})
    End Sub

    ''' <summary>
    ''' Shows a new DataList so that its W3 control is loaded as a user would see it.
    ''' </summary>
    Private Shared Function Opened() As DataList
        Dim dialog As New DataList
        dialog.Show()
        Return dialog
    End Function

    <Fact>
    Public Sub LoadsAPayerSwitchesStatesAndSavesWhatAReloadShows()
        Dim dialog = Opened()
        Dim w3 = dialog.W3

        Assert.Equal("12-3456789", w3.txtFilerEIN.Text)
        Assert.Equal("Acme Inc Payroll", w3.txtFilerName.Text)
        Assert.Equal("Dover, DE 19901", w3.txtFilerAddressCityStateZip.Text)
        ' 90000 is 50000 + 40000 from the two paper W-2s; the void 7000 and the unfinished 9000
        ' are left out. 200.00 is their two code D amounts of 100.
        Assert.Equal("90000.00", w3.txtWages.Text)
        Assert.Equal("2", w3.txtTotalNumber.Text)
        Assert.Equal("200.00", w3.txtDeferredCompensation.Text)
        Assert.Equal(CheckState.Checked, w3.Is941CheckBox.CheckState)
        Assert.Equal({"All", "DE", "PA"}, w3.Vm.DtTaxStates.Rows.Cast(Of DataRow).Select(Function(r) r("StateCode").ToString()))

        ' Index 2 is PA. Wages become 40000, state tax is 40000 / 20 = 2000, and the parent's grid
        ' shows one row.
        w3.cbbState.SelectedIndex = 2
        Assert.Equal("40000.00", w3.txtWages.Text)
        Assert.Equal("PA-222", w3.txtStateId.Text)
        Assert.Equal("2000.00", w3.txtStateIncome.Text)
        Assert.Equal(1, dialog.dgvRecipFormsReadyForFiling.Rows.Count)

        w3.txtControlNumber.Text = "12345"
        w3.txtStateId.Text = "PA-777"
        w3.txtContactPerson.Text = "Kim Boss"
        w3.Is941CheckBox.Checked = False
        w3.Is944CheckBox.Checked = True
        ' An empty result from Save means no rule failed and the values were written.
        Assert.Empty(w3.Save())
        dialog.Close()

        Dim reloaded = Opened().W3
        Assert.Equal("12345", reloaded.txtControlNumber.Text)
        Assert.Equal("Kim Boss", reloaded.txtContactPerson.Text)
        Assert.Equal(CheckState.Checked, reloaded.Is944CheckBox.CheckState)
        Assert.Equal(CheckState.Unchecked, reloaded.Is941CheckBox.CheckState)

        reloaded.txtContactPerson.Text = "Nobody"
        reloaded.txtOtherEIN.Text = "12-34"
        ' The invalid other EIN makes Save return only that key and write nothing, so the database
        ' still holds the contact name saved earlier.
        Assert.Equal({"OtherEin"}, reloaded.Save().Keys)
        Assert.Equal("Kim Boss", Run("SELECT CompContactName FROM BusinessEntity WHERE Id = (SELECT FilerEntityId FROM Filer WHERE Id = @p0)", filer).Rows(0)(0))
        ' The row joins as the control number, an empty other EIN and the edited state id.
        Assert.Equal("12345||PA-777", String.Join("|", Run("SELECT ControlNo, OtherEIN, StateId FROM TempW3 WHERE FilerId = @p0", filer).Rows(0).ItemArray))
    End Sub

    <Fact>
    Public Sub EfiledW2sOfOneStateShowAndSaveUnderAnEfileItem()
        Dim host = LanraNix.TaxSoftware.View.My.MyProject.Forms.MdiHost
        host.Show()
        host.mnuW3.PerformClick()
        Dim dialog = host.MdiChildren.OfType(Of DataList).Single()
        Dim w3 = dialog.W3
        ' The menu opens the DataList as an MDI child with All selected.
        Assert.Equal("All", w3.cbbState.Text)

        w3.cbbState.SelectedIndex = w3.cbbState.FindStringExact("DE")
        ' Method item 0 is E-File. Under DE, only the e-filed 30000 W-2 counts, giving one form
        ' and state wages of 30000.
        dialog.cbGetEfile.SelectedIndex = 0

        Assert.Equal({"E-File", "DE", "30000.00", "1", "30000.00"},
                     {dialog.cbGetEfile.Text, w3.cbbState.Text, w3.txtWages.Text, w3.txtTotalNumber.Text, w3.txtStateWages.Text})
        Assert.Equal("Ed", dialog.dgvRecipFormsReadyForFiling.Rows.Cast(Of DataGridViewRow).Single().Cells(0).Value)
        Assert.Empty(w3.Save())
        Assert.Equal("True|30000|30000", String.Join("|", Run("SELECT IsEfile, SumWages, SumStateWages FROM TempW3 WHERE FilerId = @p0", filer).Rows(0).ItemArray))
        host.Close()
    End Sub

    ''' <summary>
    ''' Method 1 is paper, 0 is e-file and 2 is both. Method 2 gives 50000 + 40000 + 30000 = 120000
    ''' over three forms, and with DE it gives 50000 + 30000 = 80000. The void and unfinished W-2s
    ''' never count.
    ''' </summary>
    <Theory>
    <InlineData(1, "", 90000.0, 2L)>
    <InlineData(0, "", 30000.0, 1L)>
    <InlineData(2, "", 120000.0, 3L)>
    <InlineData(1, "PA", 40000.0, 1L)>
    <InlineData(2, "DE", 80000.0, 2L)>
    Public Sub TotalsTakeFinishedUnvoidedW2sOfTheMethodAndState(method As Integer, state As String, wages As Double, forms As Long)
        ' Calls the view model directly, built with Nothing, and passes an empty state id.
        Dim tax = New IrsFormW3Vm(Nothing).RetrieveTaxData(CInt(filer), method, state, "").Rows(0)

        Assert.Equal(wages, CDbl(tax("SumWages")))
        Assert.Equal(forms, tax("W2Num"))
    End Sub

    <Fact>
    Public Sub KindsAndContactBoxesChangeOnlyUnderThePaperMethod()
        Dim dialog = Opened()
        Dim w3 = dialog.W3
        w3.cbbState.SelectedIndex = w3.cbbState.FindStringExact("DE")
        ' Item 0 is the e-file method, under which the kind boxes and the contact box refuse
        ' edits.
        dialog.cbGetEfile.SelectedIndex = 0

        w3.cbIsMilitary.Checked = True
        ' Checking the box and then releasing the mouse runs the refusal: a message is shown and
        ' the box is unchecked again.
        Dim refused = Answered(Sub() Raise(w3.cbIsMilitary, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)), {dialog})
        Assert.False(w3.cbIsMilitary.Checked)
        Assert.Equal({"W-3: The 'Paper' filing method must be selected in order to edit this field."}, refused)
        Answered(Sub() Raise(w3.txtContactPerson, "OnClick", EventArgs.Empty), {dialog})
        Assert.True(w3.txtContactPerson.ReadOnly)

        dialog.cbGetEfile.SelectedIndex = 1
        Raise(w3.txtContactPerson, "OnClick", EventArgs.Empty)
        Assert.False(w3.txtContactPerson.ReadOnly)
        w3.Is943CheckBox.Checked = True
        ' Under paper, checking 943 clears 941, so the kinds act as a single choice; a second
        ' mouse-up leaves 943 checked.
        Raise(w3.Is943CheckBox, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
        Assert.True(w3.Is943CheckBox.Checked)
        Assert.False(w3.Is941CheckBox.Checked)
        Raise(w3.Is943CheckBox, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
        Assert.True(w3.Is943CheckBox.Checked)
        dialog.Close()
    End Sub

    <Fact>
    Public Sub PhoneBoxesFormatAsTheyAreTyped()
        Dim w3 = Opened().W3
        ' Key down is raised before the text changes, the order a real keystroke gives; the
        ' Backspace case shows that the pressed key decides what is added.
        Dim typed = Sub(text As String, key As Keys)
                        Raise(w3.txtPhoneNum, "OnKeyDown", New KeyEventArgs(key))
                        w3.txtPhoneNum.Text = text
                    End Sub

        ' A "(" is added before the first digit, ") " after the third and "-" after the sixth;
        ' Backspace leaves the text as typed.
        typed("3", Keys.D3)
        Assert.Equal("(3", w3.txtPhoneNum.Text)
        typed("(302", Keys.D2)
        Assert.Equal("(302) ", w3.txtPhoneNum.Text)
        typed("(302) 555", Keys.D5)
        Assert.Equal("(302) 555-", w3.txtPhoneNum.Text)
        typed("(302)", Keys.Back)
        Assert.Equal("(302)", w3.txtPhoneNum.Text)
    End Sub

    ''' <summary>
    ''' Each row breaks one property of an otherwise valid view model and expects only that key. The
    ''' last row gives a valid other EIN, with a dash after two digits, and expects no errors.
    ''' </summary>
    <Theory>
    <InlineData("KindOfPayer", "", "KindOfPayer")>
    <InlineData("KindOfEmployer", "", "KindOfEmployer")>
    <InlineData("OtherEin", "123456789", "OtherEin")>
    <InlineData("Email", "pat@", "Email")>
    <InlineData("FaxNum", "302-555-0100", "FaxNum")>
    <InlineData("StateWages", "12a", "StateWages")>
    <InlineData("OtherEin", "12-3456789", Nothing)>
    Public Sub ValidatorNamesEachBrokenRule(field As String, value As String, expected As String)
        Dim vm As New IrsFormW3Vm(Nothing) With {.KindOfPayer = "941", .KindOfEmployer = "None apply", .Email = "pat@acme.example",
                                                  .PhoneNum = "(302) 555-0100", .Wages = "90000.00"}
        GetType(IrsFormW3Vm).GetProperty(field).SetValue(vm, value)

        Dim errors = New W3Validator().Valid(vm)

        Assert.Equal(If(expected Is Nothing, {}, {expected}), errors.Keys.ToArray())
    End Sub
End Class
