' Fills and guards the W-3 entry control. FillData copies the first filer row into the current
' recipient's parent filer view model and into the filer boxes. FillTaxData copies the first tax
' row into the totals boxes and blanks zero amounts. The Load handler sets colours, attaches
' handlers, shows the tax year and builds the payer and employer checkbox lists. BChange is the
' shared dirty flag: the change handlers set it, and Load and FillTaxData clear it after their own
' writes. KeyPress handlers filter typed characters, and AmtBox_Leave reformats amounts.
Imports LanraNix.TaxSoftware.Enums
Imports LanraNix.Utilities
Imports LanraNix.Utilities.View.WinForms
Imports LanraNix.TaxSoftware.ViewModel
Imports LanraNix.TaxSoftware.ViewModel.BaseIrsFormVm
Imports LanraNix.TaxSoftware.ViewModel.BaseVm
Partial Public Class IrsFormw3Uc
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Only row 0 of DtFiler is read. When the table is empty, no box, view-model field or
    ''' _selectedKindOfPayer is touched, but an empty CurrRecipientVm may still have been created.
    ''' </summary>
    Private Sub FillData(ByVal filerId As String)
        ' Later steps dereference CurrRecipientVm and its ParentFilerVm, so each is created on
        ' demand rather than assumed to exist.
        If Vm.CurrRecipientVm Is Nothing Then
            Vm.CurrRecipientVm = New RecipientVm
        End If
        If DtFiler.Rows.Count > 0 Then

            If Vm.CurrRecipientVm.ParentFilerVm Is Nothing Then
                Vm.CurrRecipientVm.ParentFilerVm = New FilerVm
            End If

            Vm.CurrRecipientVm.ParentFilerVm.Id = filerId
            ' The tax id is decrypted before it is stored, so both the view model and txtFilerEIN
            ' hold the readable value.
            Vm.CurrRecipientVm.ParentFilerVm.TaxId = DataEncryption.Decrypt(DtFiler.Rows(0)("TaxId").ToString)

            Vm.CurrRecipientVm.ParentFilerVm.EntityName1 = DtFiler.Rows(0)("EntityName1").ToString
            Vm.CurrRecipientVm.ParentFilerVm.EntityName2 = DtFiler.Rows(0)("EntityName2").ToString
            txtFilerEIN.Text = Vm.CurrRecipientVm.ParentFilerVm.TaxId
            ' The two name parts are joined with one space. An empty EntityName2 leaves a trailing
            ' space.
            txtFilerName.Text = Vm.CurrRecipientVm.ParentFilerVm.EntityName1 + " " + Vm.CurrRecipientVm.ParentFilerVm.EntityName2

            FaxNumTextBox.Text = DtFiler.Rows(0)("Fax").ToString
            ' txtEmail is written again from CompContactEmail below, so the contact email is the
            ' value left on screen.
            txtEmail.Text = DtFiler.Rows(0)("Email").ToString
            Vm.CurrRecipientVm.ParentFilerVm.AddressLine1 = DtFiler.Rows(0)("AddressStreetLine1").ToString
            txtFilerAddressLine1.Text = Vm.CurrRecipientVm.ParentFilerVm.AddressLine1
            Vm.CurrRecipientVm.ParentFilerVm.AddressLine2 = DtFiler.Rows(0)("AddressStreetLine2").ToString
            txtFilerAddressLine2.Text = Vm.CurrRecipientVm.ParentFilerVm.AddressLine2
            Vm.CurrRecipientVm.ParentFilerVm.City = DtFiler.Rows(0)("AddressCity").ToString
            Vm.CurrRecipientVm.ParentFilerVm.CountryCode = DtFiler.Rows(0)("AddressCountryCode").ToString
            Vm.CurrRecipientVm.ParentFilerVm.StateOrProvince = DtFiler.Rows(0)("AddressStateOrProvince").ToString
            Vm.CurrRecipientVm.ParentFilerVm.PostalCode = DtFiler.Rows(0)("AddressPostalCode").ToString
            Dim strCountry As String
            ' UCase makes the test case-insensitive, so "us" also counts as domestic and gets no
            ' country part.
            If Not UCase(Vm.CurrRecipientVm.ParentFilerVm.CountryCode) = "US" Then
                strCountry = ", " + BaseIrsFormVm.GetCountryName(Vm.CurrRecipientVm.ParentFilerVm.CountryCode) + ", "
            Else
                strCountry = ""
            End If
            ' Worked example: City "Austin", state "TX", code "US", postal "78701" gives "Austin,
            ' TX 78701". For a non-US code the country name sits between commas, giving "City, ST
            ' , <name>, postal", where <name> is whatever GetCountryName returns.
            txtFilerAddressCityStateZip.Text = Vm.CurrRecipientVm.ParentFilerVm.City + ", " + Vm.CurrRecipientVm.ParentFilerVm.StateOrProvince + " " + strCountry + Vm.CurrRecipientVm.ParentFilerVm.PostalCode

            Vm.CurrRecipientVm.ParentFilerVm.ContactPerson = DtFiler.Rows(0)("CompContactName").ToString
            txtContactPerson.Text = Vm.CurrRecipientVm.ParentFilerVm.ContactPerson
            Vm.CurrRecipientVm.ParentFilerVm.ContactEmail = DtFiler.Rows(0)("CompContactEmail").ToString
            txtEmail.Text = Vm.CurrRecipientVm.ParentFilerVm.ContactEmail

            ' Phone is a nested view model, so it is created before Number is assigned.
            If Vm.CurrRecipientVm.ParentFilerVm.Phone Is Nothing Then
                Vm.CurrRecipientVm.ParentFilerVm.Phone = New PhoneNumberVm
            End If
            Vm.CurrRecipientVm.ParentFilerVm.Phone.Number = DtFiler.Rows(0)("Phone").ToString
            txtFilerPhone.Text = Vm.CurrRecipientVm.ParentFilerVm.Phone.Number
            ' The same number is shown in two boxes.
            txtPhoneNum.Text = Vm.CurrRecipientVm.ParentFilerVm.Phone.Number
            Vm.CurrRecipientVm.ParentFilerVm.KindOfPayer = DtFiler.Rows(0)("CompKindOfPayer").ToString
            ' The stored text is matched against enum descriptions. The first match checks one
            ' box, and an unmatched value checks none. Boxes are only set here and never cleared,
            ' so a box checked earlier stays checked.
            If Vm.CurrRecipientVm.ParentFilerVm.KindOfPayer = EnumUtil.GetEnumDescription(KindOfPayerEnum.F941) Then
                Is941CheckBox.CheckState = CheckState.Checked
            ElseIf Vm.CurrRecipientVm.ParentFilerVm.KindOfPayer = EnumUtil.GetEnumDescription(KindOfPayerEnum.Military) Then
                cbIsMilitary.CheckState = CheckState.Checked
            ElseIf Vm.CurrRecipientVm.ParentFilerVm.KindOfPayer = EnumUtil.GetEnumDescription(KindOfPayerEnum.F943) Then
                Is943CheckBox.CheckState = CheckState.Checked
            ElseIf Vm.CurrRecipientVm.ParentFilerVm.KindOfPayer = EnumUtil.GetEnumDescription(KindOfPayerEnum.F944) Then
                Is944CheckBox.CheckState = CheckState.Checked
            ElseIf Vm.CurrRecipientVm.ParentFilerVm.KindOfPayer = EnumUtil.GetEnumDescription(KindOfPayerEnum.CT_1) Then
                IsCt1CheckBox.CheckState = CheckState.Checked
            ElseIf Vm.CurrRecipientVm.ParentFilerVm.KindOfPayer = EnumUtil.GetEnumDescription(KindOfPayerEnum.Household) Then
                IsHouseholdCheckBox.CheckState = CheckState.Checked
            ElseIf Vm.CurrRecipientVm.ParentFilerVm.KindOfPayer = EnumUtil.GetEnumDescription(KindOfPayerEnum.Medicare) Then
                cbIsMedicare.CheckState = CheckState.Checked
            End If

            Vm.CurrRecipientVm.ParentFilerVm.KindOfEmployer = DtFiler.Rows(0)("CompKindOfEmployer").ToString
            ' Employer kind follows the same rule as payer kind: a description match checks one
            ' box, and anything else leaves the boxes as they were.
            If Vm.CurrRecipientVm.ParentFilerVm.KindOfEmployer = EnumUtil.GetEnumDescription(KindOfEmployerEnum.None) Then
                cbIsNoneApply.CheckState = CheckState.Checked
            ElseIf Vm.CurrRecipientVm.ParentFilerVm.KindOfEmployer = EnumUtil.GetEnumDescription(KindOfEmployerEnum.f501Ncompany) Then
                cbIs501c.CheckState = CheckState.Checked
            ElseIf Vm.CurrRecipientVm.ParentFilerVm.KindOfEmployer = EnumUtil.GetEnumDescription(KindOfEmployerEnum.StateOrLocalNon501) Then
                cbIsStateLocalNon501c.CheckState = CheckState.Checked
            ElseIf Vm.CurrRecipientVm.ParentFilerVm.KindOfEmployer = EnumUtil.GetEnumDescription(KindOfEmployerEnum.f501Ccompany) Then
                cbIsStateLocal501c.CheckState = CheckState.Checked
            ElseIf Vm.CurrRecipientVm.ParentFilerVm.KindOfEmployer = EnumUtil.GetEnumDescription(KindOfEmployerEnum.Federal) Then
                cbIsFederal.CheckState = CheckState.Checked
            End If
            ' Keeps the stored payer kind as text, even when it matched no checkbox.
            _selectedKindOfPayer = Vm.CurrRecipientVm.ParentFilerVm.KindOfPayer
        End If

    End Sub

    ''' <summary>
    ''' The order matters. Handlers are attached before the checkbox lists are built, and BChange is
    ''' cleared last so that nothing raised during setup counts as a user edit.
    ''' </summary>
    Private Sub IrsFormw3Uc_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Style.ChangeFormColors(Me)
        Style.ChangeControlColors(Me)

        SetEventHandlers()

        lblFormYear.Text = SoftwareTaxYear.ToString()
        LoadCheckBoxes()
        BChange = False
    End Sub

    ''' <summary>
    ''' These lists hold the same boxes FillData checks, seven payer kinds and five employer kinds.
    ''' A new kind therefore needs both a list entry here and a branch in FillData.
    ''' </summary>
    Private Sub LoadCheckBoxes()
        ' if add a new kind of payer/employer, add it to the _kindOfPayers/_kindOfEmployers
        ' KindOfPayer List
        _kindOfPayers.Add(Is941CheckBox)
        _kindOfPayers.Add(cbIsMilitary)
        _kindOfPayers.Add(Is943CheckBox)
        _kindOfPayers.Add(Is944CheckBox)
        _kindOfPayers.Add(IsCt1CheckBox)
        _kindOfPayers.Add(IsHouseholdCheckBox)
        _kindOfPayers.Add(cbIsMedicare)
        ' KindOfEmployers List
        _kindOfEmployers.Add(cbIsNoneApply)
        _kindOfEmployers.Add(cbIs501c)
        _kindOfEmployers.Add(cbIsStateLocal501c)
        _kindOfEmployers.Add(cbIsStateLocalNon501c)
        _kindOfEmployers.Add(cbIsFederal)
    End Sub

    Private Sub LoadStates()
        Try
            ' Unbinding first keeps an earlier state list from staying visible when the new table
            ' has one row or fewer. Any exception in this method is swallowed silently.
            cbbState.DataSource = Nothing
            ' The combo stays unbound unless the table has more than one row. Its members are set
            ' first, so the change event of the binding already reads an Id.
            If Vm.DtTaxStates.Rows.Count > 1 Then
                cbbState.DisplayMember = "StateCode"
                cbbState.ValueMember = "Id"
                cbbState.DataSource = Vm.DtTaxStates
                If cbbState.Items.Contains(1) Then cbbState.SelectedItem = 1
            End If
        Catch ex As Exception
        End Try

    End Sub
    Private Sub FillTaxData()
        Try
            ' Only row 0 is used. When FilerId is empty, no box is filled, but BChange is still
            ' reset.
            If DtTax.Rows.Count > 0 Then
                If DtTax.Rows(0)("FilerId").ToString <> String.Empty Then
                    ' Vm.Id takes the filer id from the tax row, not from the filer table.
                    Vm.Id = DtTax.Rows(0)("FilerId").ToString

                    txtControlNumber.Text = DtTax.Rows(0)("ControlNo").ToString
                    _cbIsThirdPartySickPay.CheckState = If(CBool(DtTax.Rows(0)("IsSickPay")), CheckState.Checked, CheckState.Unchecked)

                    txtTotalNumber.Text = DtTax.Rows(0)("W2Num").ToString

                    txtEstablishmentNumber.Text = DtTax.Rows(0)("Establishment").ToString

                    ' GetNumEmpty's output is tested with Val further down.
                    txtWages.Text = GetNumEmpty(DtTax.Rows(0)("SumWages").ToString)

                    txtFedIncomeTWH.Text = GetNumEmpty(DtTax.Rows(0)("SumFedIncomeTWH").ToString)
                    txtSSWages.Text = GetNumEmpty(DtTax.Rows(0)("SumSSWages").ToString)
                    txtSSTWH.Text = GetNumEmpty(DtTax.Rows(0)("SumSSTWH").ToString)
                    txtMedicareWagesTips.Text = GetNumEmpty(DtTax.Rows(0)("SumMedicareWagesTips").ToString)
                    txtMedicareTWH.Text = GetNumEmpty(DtTax.Rows(0)("SumMedicareTWH").ToString)
                    txtSSTips.Text = GetNumEmpty(DtTax.Rows(0)("SumSSTips").ToString)

                    txtAllocatedTips.Text = GetNumEmpty(DtTax.Rows(0)("SumAllocatedTips").ToString)
                    txtDependentCareBenefits.Text = GetNumEmpty(DtTax.Rows(0)("SumDependentCareBenefits").ToString)

                    txtNonqualifiedPlans.Text = GetNumEmpty(DtTax.Rows(0)("SumNonqualifiedPlans").ToString)

                    ' Control number, count, establishment, third-party sick pay text and other
                    ' EIN are copied verbatim. They are neither normalised by GetNumEmpty nor
                    ' blanked when zero.
                    txtThirdPartySickPay.Text = DtTax.Rows(0)("ThirdPartySickPay").ToString

                    txtIncomeBySickPay.Text = GetNumEmpty(DtTax.Rows(0)("AmtThirdPartyIncomeTax").ToString)
                    txtOtherEIN.Text = DtTax.Rows(0)("OtherEIN").ToString

                    txtDeferredCompensation.Text = GetNumEmpty(DtTax.Rows(0)("SumDeferred").ToString)
                    ' Val reads only the leading numeric part. "0.00" gives 0, so the box is
                    ' blanked, while "1,250.00" stops at the comma, gives 1 and is kept. Income
                    ' tax by sick pay is not in this blanking set.
                    If Val(txtWages.Text) = 0 Then
                        txtWages.Text = String.Empty
                    End If
                    If Val(txtFedIncomeTWH.Text) = 0 Then
                        txtFedIncomeTWH.Text = String.Empty
                    End If
                    If Val(txtSSWages.Text) = 0 Then
                        txtSSWages.Text = String.Empty
                    End If
                    If Val(txtSSTWH.Text) = 0 Then
                        txtSSTWH.Text = String.Empty
                    End If
                    If Val(txtMedicareWagesTips.Text) = 0 Then
                        txtMedicareWagesTips.Text = String.Empty
                    End If
                    If Val(txtMedicareTWH.Text) = 0 Then
                        txtMedicareTWH.Text = String.Empty
                    End If
                    If Val(txtSSTips.Text) = 0 Then
                        txtSSTips.Text = String.Empty
                    End If
                    If Val(txtAllocatedTips.Text) = 0 Then
                        txtAllocatedTips.Text = String.Empty
                    End If
                    If Val(txtDependentCareBenefits.Text) = 0 Then
                        txtDependentCareBenefits.Text = String.Empty
                    End If
                    If Val(txtNonqualifiedPlans.Text) = 0 Then
                        txtNonqualifiedPlans.Text = String.Empty
                    End If
                    If Val(txtDeferredCompensation.Text) = 0 Then
                        txtDeferredCompensation.Text = String.Empty
                    End If
                End If
                ' The text writes above fire the change handlers, so the dirty flag is cleared
                ' after them.
                BChange = False
            Else
                ' With no tax row, every totals box and the sick-pay checkbox are cleared, but
                ' BChange is left as it was.
                txtControlNumber.Text = String.Empty
                _cbIsThirdPartySickPay.CheckState = CheckState.Unchecked
                txtTotalNumber.Text = String.Empty
                txtEstablishmentNumber.Text = String.Empty
                txtWages.Text = String.Empty
                txtFedIncomeTWH.Text = String.Empty
                txtSSWages.Text = String.Empty
                txtSSTWH.Text = String.Empty
                txtMedicareWagesTips.Text = String.Empty
                txtMedicareTWH.Text = String.Empty
                txtSSTips.Text = String.Empty
                txtAllocatedTips.Text = String.Empty
                txtDependentCareBenefits.Text = String.Empty
                txtNonqualifiedPlans.Text = String.Empty
                txtThirdPartySickPay.Text = String.Empty
                txtIncomeBySickPay.Text = String.Empty
                txtOtherEIN.Text = String.Empty
                txtDeferredCompensation.Text = String.Empty
            End If
        Catch ex As Exception
            ' Any failure while reading the row is shown to the user, for example CBool on a
            ' DBNull IsSickPay. The fill stops at that point, leaving earlier boxes filled.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal, "W-3")
        End Try
    End Sub


    Private Sub lblInstruction_Click(sender As Object, e As EventArgs) Handles lblInstruction.Click
        ' The instruction file path is built from the application directory plus two view-model
        ' folder and file names, then handed to WebApiCall.OpenSite.
        WebApiCall.OpenSite(My.Application.Info.DirectoryPath + "\" + Vm.StrFolder + "\" + Vm.Fw2Instruction)
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' This handler and the KeyPress and Leave handlers below have no Handles clause, so they only
    ''' run once attached at run time.
    ''' </summary>
    Private Sub TextBox_TextChanged(sender As Object, e As EventArgs)
        BChange = True
    End Sub

    Private Sub CheckBox_CheckedChanged(sender As Object, e As EventArgs)
        BChange = True
    End Sub
    Private Sub Numeric_KeyPress(sender As Object, e As KeyPressEventArgs)
        ' Backspace gets through, so editing still works. Char.IsNumber also accepts non-ASCII
        ' numeric characters.
        If Not Char.IsNumber(e.KeyChar) AndAlso Not e.KeyChar = ChrW(Keys.Back) Then
            ' Marking the key as handled drops the character, so the box only receives digits and
            ' backspace, with no decimal point or sign.
            e.Handled = True
        End If
    End Sub

    Private Sub TaxId_KeyPress(sender As Object, e As KeyPressEventArgs)
        ' Numbers and hyphen chracter are allowed.
        If Not Char.IsNumber(e.KeyChar) AndAlso Not e.KeyChar = ChrW(Keys.Back) AndAlso Not e.KeyChar = "-"c Then
            ' The hyphen is accepted at any position and any number of times. The shape of the id
            ' is not checked here.
            e.Handled = True
        End If
    End Sub

    Private Sub AmtBox_KeyPress(sender As Object, e As KeyPressEventArgs)
        ' Numbers and dot characters are allowed.
        If Not Char.IsNumber(e.KeyChar) AndAlso Not e.KeyChar = ChrW(Keys.Back) AndAlso Not e.KeyChar = "."c Then
            ' More than one dot can be typed. The Leave handler's formatting is what normalises
            ' the value.
            e.Handled = True
        End If
    End Sub

    Private Sub AmtBox_Leave(sender As Object, e As EventArgs)
        ' CType throws if the handler is attached to anything other than a TextBox.
        Dim txtBox As TextBox = CType(sender, TextBox)
        Dim strValue As String = txtBox.Text
        ' MaxLength limits later typing only. It does not cut the formatted text assigned on the
        ' next line.
        txtBox.MaxLength = 16
        txtBox.Text = ValidationList.FormatNumber(strValue, False)
    End Sub

    ''' <summary>
    ''' Only the six filer display boxes are cleared. Fax, email, contact, the second phone box, the
    ''' checkboxes and the view model keep their values.
    ''' </summary>
    Private Sub ResetPayerAndRecipientData()
        txtFilerEIN.Text = String.Empty
        txtFilerName.Text = String.Empty
        txtFilerAddressLine1.Text = String.Empty
        txtFilerAddressLine2.Text = String.Empty
        txtFilerAddressCityStateZip.Text = String.Empty
        txtFilerPhone.Text = String.Empty
    End Sub
End Class
