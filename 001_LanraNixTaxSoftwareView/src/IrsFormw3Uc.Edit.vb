' Handles editing on the W-3 user control and copies its field values into the view model when
' saving. SetEventHandlers attaches shared change, click and key handlers. The click and MouseUp
' handlers read the parent DataList form's filing-method combo and allow an edit only when its
' text contains "Paper"; otherwise they undo the click and show a message. The payer and employer
' checkbox groups behave as single-choice groups through the two Reset methods. Save copies the
' controls into Vm and validates it, and only an empty error dictionary leads to Vm.UpdateTaxData
' and a cleared BChange.
Imports LanraNix.TaxSoftware.Enums
Imports LanraNix.TaxSoftware.ViewModel
Imports LanraNix.Utilities

Partial Public Class IrsFormw3Uc
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Each AddHandler adds another subscription, so calling this more than once makes every
    ''' handler run that many times per event.
    ''' </summary>
    Private Sub SetEventHandlers()
        AddHandler Is941CheckBox.CheckedChanged, AddressOf CheckBox_CheckedChanged
        AddHandler cbIsMilitary.CheckedChanged, AddressOf CheckBox_CheckedChanged
        AddHandler Is943CheckBox.CheckedChanged, AddressOf CheckBox_CheckedChanged
        AddHandler Is944CheckBox.CheckedChanged, AddressOf CheckBox_CheckedChanged
        AddHandler IsCt1CheckBox.CheckedChanged, AddressOf CheckBox_CheckedChanged
        AddHandler IsHouseholdCheckBox.CheckedChanged, AddressOf CheckBox_CheckedChanged
        AddHandler cbIsMedicare.CheckedChanged, AddressOf CheckBox_CheckedChanged

        AddHandler cbIsNoneApply.CheckedChanged, AddressOf CheckBox_CheckedChanged
        AddHandler cbIs501c.CheckedChanged, AddressOf CheckBox_CheckedChanged
        AddHandler cbIsStateLocalNon501c.CheckedChanged, AddressOf CheckBox_CheckedChanged
        AddHandler cbIsStateLocal501c.CheckedChanged, AddressOf CheckBox_CheckedChanged
        AddHandler cbIsFederal.CheckedChanged, AddressOf CheckBox_CheckedChanged
        AddHandler cbIsThirdPartySickPay.CheckedChanged, AddressOf CheckBox_CheckedChanged

        AddHandler txtControlNumber.TextChanged, AddressOf TextBox_TextChanged

        AddHandler txtContactPerson.TextChanged, AddressOf TextBox_TextChanged
        AddHandler txtPhoneNum.TextChanged, AddressOf TextBox_TextChanged
        AddHandler FaxNumTextBox.TextChanged, AddressOf TextBox_TextChanged
        AddHandler txtEmail.TextChanged, AddressOf TextBox_TextChanged
        AddHandler txtThirdPartySickPay.TextChanged, AddressOf TextBox_TextChanged
        AddHandler txtIncomeBySickPay.TextChanged, AddressOf TextBox_TextChanged


        ' All payer boxes share one MouseUp handler, which unchecks the other boxes in
        ' _kindOfPayers and keeps the clicked one checked.
        AddHandler Is941CheckBox.MouseUp, AddressOf cbKindOfPayers_MouseUp
        AddHandler cbIsMilitary.MouseUp, AddressOf cbKindOfPayers_MouseUp
        AddHandler Is943CheckBox.MouseUp, AddressOf cbKindOfPayers_MouseUp
        AddHandler Is944CheckBox.MouseUp, AddressOf cbKindOfPayers_MouseUp
        AddHandler IsCt1CheckBox.MouseUp, AddressOf cbKindOfPayers_MouseUp
        AddHandler IsHouseholdCheckBox.MouseUp, AddressOf cbKindOfPayers_MouseUp
        AddHandler cbIsMedicare.MouseUp, AddressOf cbKindOfPayers_MouseUp

        ' Employer boxes get the same single-choice behaviour through _kindOfEmployers.
        AddHandler cbIsNoneApply.MouseUp, AddressOf cbKindOfEmployers_MouseUp
        AddHandler cbIs501c.MouseUp, AddressOf cbKindOfEmployers_MouseUp
        AddHandler cbIsStateLocalNon501c.MouseUp, AddressOf cbKindOfEmployers_MouseUp
        AddHandler cbIsStateLocal501c.MouseUp, AddressOf cbKindOfEmployers_MouseUp
        AddHandler cbIsFederal.MouseUp, AddressOf cbKindOfEmployers_MouseUp

        AddHandler txtIncomeBySickPay.Leave, AddressOf AmtBox_Leave
        ' This is wired to MouseUp, not CheckedChanged, so it reacts only to mouse clicks, and by
        ' then the click has already flipped the box.
        AddHandler cbIsThirdPartySickPay.MouseUp, AddressOf cbIsThirdPartySickPay_CheckedChanged

        'Adding handlers for the text click event for the ContactPersonUC textboxes (If not Efiled Checked)
        AddHandler txtContactPerson.Click, AddressOf ReadOnly_Click
        ' Clicking a box re-checks the filing method and locks or unlocks the contact and tax
        ' fields together; the sick-pay amount unlocks only while third-party sick pay is checked.
        AddHandler txtPhoneNum.Click, AddressOf ReadOnly_Click
        AddHandler FaxNumTextBox.Click, AddressOf ReadOnly_Click
        AddHandler txtEmail.Click, AddressOf ReadOnly_Click
        AddHandler txtOtherEIN.Click, AddressOf ReadOnly_Click
        AddHandler txtEstablishmentNumber.Click, AddressOf ReadOnly_Click
        AddHandler txtControlNumber.Click, AddressOf ReadOnly_Click
        AddHandler txtIncomeBySickPay.Click, AddressOf ReadOnly_Click


        ' These key filters only limit typed characters; pasted text and values set from code are
        ' not filtered.
        AddHandler txtEstablishmentNumber.KeyPress, AddressOf Numeric_KeyPress
        AddHandler txtControlNumber.KeyPress, AddressOf Numeric_KeyPress
        AddHandler txtIncomeBySickPay.KeyPress, AddressOf AmtBox_KeyPress
        AddHandler txtOtherEIN.KeyPress, AddressOf TaxId_KeyPress
    End Sub

#Region "Methods"
    ''' <summary>
    ''' BChange is cleared after both resets, so the control ends up unmarked whatever the change
    ''' events raised while the fields were cleared.
    ''' </summary>
    Public Sub ResetWithoutRecipient()
        Me.Enabled = False
        ResetPayerAndRecipientData()
        ResetTaxData()
        Me.BChange = False
    End Sub

    ''' <summary>
    ''' Returns the validator's dictionary either way, and callers treat an empty one as success. If
    ''' validation returns, say, two entries, Vm still holds the copied values, but UpdateTaxData is
    ''' skipped and BChange keeps its previous value.
    ''' </summary>
    Public Function Save() As Dictionary(Of String, String)
        CopyViewToVm()
        Dim errs = New ViewModel.W3Validator().Valid(Vm)
        If errs.Count > 0 Then
            Return errs
        Else
            Vm.UpdateTaxData()
            BChange = False
            Return errs
        End If
    End Function

    ''' <summary>
    ''' Copies the controls into Vm. Identifiers are trimmed, while amounts and office-only text are
    ''' passed as typed, so the validator sees the raw text.
    ''' </summary>
    Private Sub CopyViewToVm()

        Vm.ControlNo = txtControlNumber.Text.Trim
        ' In a boolean context CheckState.Unchecked (0) counts as false and any other state counts
        ' as true; the If tests below rely on the same rule.
        Vm.IsThirdPartySickPay = cbIsThirdPartySickPay.CheckState
        ' The first checked box in this order wins. If no payer box is checked, KindOfPayer is
        ' cleared only when third-party sick pay is checked; otherwise it keeps the value Vm
        ' already had.
        If Is941CheckBox.CheckState Then
            Vm.KindOfPayer = EnumUtil.GetEnumDescription(KindOfPayerEnum.F941)
        ElseIf cbIsMilitary.CheckState Then
            Vm.KindOfPayer = EnumUtil.GetEnumDescription(KindOfPayerEnum.Military)
        ElseIf Is943CheckBox.CheckState Then
            Vm.KindOfPayer = EnumUtil.GetEnumDescription(KindOfPayerEnum.F943)
        ElseIf Is944CheckBox.CheckState Then
            Vm.KindOfPayer = EnumUtil.GetEnumDescription(KindOfPayerEnum.F944)
        ElseIf IsCt1CheckBox.CheckState Then
            Vm.KindOfPayer = EnumUtil.GetEnumDescription(KindOfPayerEnum.CT_1)
        ElseIf IsHouseholdCheckBox.CheckState Then
            Vm.KindOfPayer = EnumUtil.GetEnumDescription(KindOfPayerEnum.Household)
        ElseIf cbIsMedicare.CheckState Then
            Vm.KindOfPayer = EnumUtil.GetEnumDescription(KindOfPayerEnum.Medicare)
        ElseIf Vm.IsThirdPartySickPay = True Then
            Vm.KindOfPayer = String.Empty
        End If


        ' If no employer box is checked, KindOfEmployer keeps whatever value Vm already held.
        If cbIsNoneApply.CheckState Then
            Vm.KindOfEmployer = EnumUtil.GetEnumDescription(KindOfEmployerEnum.None)
        ElseIf cbIs501c.CheckState Then
            Vm.KindOfEmployer = EnumUtil.GetEnumDescription(KindOfEmployerEnum.f501Ncompany)
        ElseIf cbIsStateLocalNon501c.CheckState Then
            Vm.KindOfEmployer = EnumUtil.GetEnumDescription(KindOfEmployerEnum.StateOrLocalNon501)
        ElseIf cbIsStateLocal501c.CheckState Then
            Vm.KindOfEmployer = EnumUtil.GetEnumDescription(KindOfEmployerEnum.f501Ccompany)
        ElseIf cbIsFederal.CheckState Then
            Vm.KindOfEmployer = EnumUtil.GetEnumDescription(KindOfEmployerEnum.Federal)
        End If

        Vm.Establishment = txtEstablishmentNumber.Text.Trim
        Vm.OtherEin = txtOtherEIN.Text.Trim
        Vm.ContactPerson = txtContactPerson.Text.Trim
        Vm.PhoneNum = txtPhoneNum.Text.Trim
        Vm.FaxNum = FaxNumTextBox.Text.Trim
        Vm.Email = txtEmail.Text.Trim
        Vm.OfficeOnly = txtOfficeOnly.Text
        Vm.Wages = txtWages.Text
        Vm.FedTax = txtFedIncomeTWH.Text
        Vm.SsWages = txtSSWages.Text
        Vm.SsTax = txtSSTWH.Text
        Vm.MedicareWagesTips = txtMedicareWagesTips.Text
        Vm.MedicareTax = txtMedicareTWH.Text
        Vm.SsTips = txtSSTips.Text
        Vm.AllocatedTips = txtAllocatedTips.Text
        Vm.DependentCareBenefits = txtDependentCareBenefits.Text
        Vm.NonqualifiedPlans = txtNonqualifiedPlans.Text
        Vm.DeferredCompensation = txtDeferredCompensation.Text
        Vm.IncomeBySickPay = txtIncomeBySickPay.Text
        Vm.StateWages = txtStateWages.Text
        Vm.StateIncome = txtStateIncome.Text
        Vm.LocalWages = txtLocalWages.Text
        Vm.LocalIncome = txtLocalIncome.Text
        ' The state is read from the combo's display Text, while ResetTaxData clears it through
        ' SelectedValue.
        Vm.StateCode = cbbState.Text
        Vm.StateId = txtStateId.Text.Trim
        Vm.TotalW2 = txtTotalNumber.Text
    End Sub


#End Region


    ''' <summary>
    ''' Replaces Vm with a new instance built from _currentRecipientVm before clearing the fields,
    ''' so the earlier view model is dropped rather than cleared. Each cleared field still raises
    ''' the change handlers wired in SetEventHandlers.
    ''' </summary>
    Private Sub ResetTaxData()
        Vm = New ViewModel.IrsFormW3Vm(_currentRecipientVm)
        txtControlNumber.Text = String.Empty
        ResetKindOfPayer()
        ResetKindOfEmployers()
        cbIsThirdPartySickPay.CheckState = CheckState.Unchecked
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
        txtDeferredCompensation.Text = String.Empty
        txtThirdPartySickPay.Text = String.Empty
        txtIncomeBySickPay.Text = String.Empty
        txtOtherEIN.Text = String.Empty
        txtStateId.Text = String.Empty
        txtStateWages.Text = String.Empty
        txtStateIncome.Text = String.Empty
        txtLocalWages.Text = String.Empty
        txtLocalIncome.Text = String.Empty
        txtContactPerson.Text = String.Empty
        txtPhoneNum.Text = String.Empty
        FaxNumTextBox.Text = String.Empty
        txtEmail.Text = String.Empty
        txtOfficeOnly.Text = String.Empty
        txtTotalNumber.Text = String.Empty
        cbbState.SelectedValue = String.Empty
    End Sub
    ''' <summary>
    ''' Boxes are matched by caption text, not by reference. Passing Nothing unchecks every payer
    ''' box. Passing the clicked box unchecks all the others, and any box sharing its caption also
    ''' stays as it is.
    ''' </summary>
    Public Sub ResetKindOfPayer(Optional checkedCb As CheckBox = Nothing)
        For Each cb As CheckBox In _kindOfPayers
            If checkedCb Is Nothing OrElse cb.Text <> checkedCb.Text Then
                cb.CheckState = CheckState.Unchecked
            End If
        Next
    End Sub
    Public Sub ResetKindOfEmployers(Optional checkedCb As CheckBox = Nothing)
        For Each cb As CheckBox In _kindOfEmployers
            If checkedCb Is Nothing OrElse cb.Text <> checkedCb.Text Then
                cb.CheckState = CheckState.Unchecked
            End If
        Next
    End Sub
    ''' <summary>
    ''' This requires the control to be hosted in a DataList form, because a failed TryCast yields
    ''' Nothing and the member access would then throw.
    ''' </summary>
    Private Sub cbKindOfPayers_MouseUp(sender As Object, e As EventArgs)
        If Not TryCast(ParentForm, DataList).cbGetEfile.Text.Contains("Paper") Then
            'Undo Check if NOT ALLOWED
            sender.checked = Not sender.checked
            MsgBox("The 'Paper' filing method must be selected in order to edit this field.", vbExclamation, "W-3")
            Exit Sub
        End If

        Dim cb As CheckBox = sender
        ResetKindOfPayer(cb)
        ' Re-checking is needed because clicking the box that is already checked unchecks it. For
        ' example, clicking a checked 944 box leaves it unchecked until this line checks it again,
        ' so the group never ends up empty through a click.
        cb.CheckState = CheckState.Checked
    End Sub
    Private Sub cbKindOfEmployers_MouseUp(sender As Object, e As EventArgs)
        If Not TryCast(ParentForm, DataList).cbGetEfile.Text.Contains("Paper") Then
            'Undo Check if NOT ALLOWED
            sender.checked = Not sender.checked
            MsgBox("The 'Paper' filing method must be selected in order to edit this field.", vbExclamation, "W-3")
            Exit Sub
        End If

        Dim cb As CheckBox = sender
        ResetKindOfEmployers(cb)
        cb.CheckState = CheckState.Checked
    End Sub
    Private Sub cbIsThirdPartySickPay_CheckedChanged(sender As Object, e As EventArgs)
        If Not TryCast(ParentForm, DataList).cbGetEfile.Text.Contains("Paper") Then
            'Undo Check if NOT ALLOWED
            sender.checked = Not sender.checked
            MsgBox("The 'Paper' filing method must be selected in order to edit this field.", vbExclamation, "W-3")
            Exit Sub
        End If
        ' Checking unlocks and enables the income box, but unchecking only makes it read-only and
        ' leaves it enabled. A disabled sick-pay box always keeps the income box read-only.
        If cbIsThirdPartySickPay.Enabled Then
            If cbIsThirdPartySickPay.CheckState Then
                txtIncomeBySickPay.ReadOnly = False
                txtIncomeBySickPay.Enabled = True
            Else
                txtIncomeBySickPay.ReadOnly = True
            End If
        Else
            txtIncomeBySickPay.ReadOnly = True
        End If
    End Sub

    Private Sub PaperSelected_CheckedChanged(sender As Object, e As EventArgs)
        'Readd check if user checks efile (for Contact Person UC)
        If Not TryCast(ParentForm, DataList).cbGetEfile.Text.Contains("Paper") Then
            MsgBox("The 'Paper' filing method must be selected in order to edit this field.", vbExclamation, "W-3")
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Reformats whatever was typed when focus leaves, so the stored value is the formatted form
    ''' that CopyViewToVm later trims.
    ''' </summary>
    Private Sub txtOtherEIN_Leave(sender As Object, e As EventArgs) Handles txtOtherEIN.Leave
        txtOtherEIN.Text = StringUtil.GetFormattedTaxId(txtOtherEIN.Text, False)
    End Sub

    Private Sub cbbState_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbState.SelectedIndexChanged
    End Sub
    Private Sub txtPhone_KeyPress(sender As Object, e As KeyPressEventArgs) Handles FaxNumTextBox.KeyPress, txtPhoneNum.KeyPress
        ' Only digits, Backspace and '.' get through. Parentheses, spaces and dashes cannot be
        ' typed by hand, because txtPhone_TextChanged inserts them.
        If Not Char.IsNumber(e.KeyChar) AndAlso (e.KeyChar <> ChrW(Keys.Back)) AndAlso e.KeyChar <> "."c Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtPhone_TextChanged(sender As Object, e As EventArgs) Handles FaxNumTextBox.TextChanged, txtPhoneNum.TextChanged
        ' Skips formatting while Backspace is the last key, so deleting past a
        ' separator does not add it back. Typing builds "(555) 123-": one digit becomes "(5",
        ' length 4 appends ") ", length 9 appends "-".
        If Not (_lastKeyCode = Keys.Back Or String.IsNullOrEmpty(sender.text)) Then
            If sender.text.Length = 1 And sender.text.StartsWith("(") = False Then
                sender.text = "(" + sender.text
                sender.SelectionStart = Len(sender.Text)
            End If
            ' Assigning sender.text here raises TextChanged again. The nested call sees the new
            ' length, for example 6 for "(555) ", matches none of the three lengths, and returns,
            ' so there is no loop. Pasted text that jumps past lengths 1, 4 or 9 is left
            ' unformatted.
            If sender.text.Length = 4 And Len(sender.text) - Len(Replace(sender.text, ") ", "")) = 0 Then
                sender.text = sender.text + ") "
                sender.SelectionStart = Len(sender.Text)
            End If
            ' The count of "-" must be zero, so retyping after a deleted dash adds it again only
            ' when the length is exactly 9.
            If sender.text.Length = 9 And Len(sender.text) - Len(Replace(sender.text, "-", "")) = 0 Then
                sender.text = sender.text + "-"
                sender.SelectionStart = Len(sender.Text)
            End If
        End If
    End Sub

    Private Sub txtPhone_KeyDown(sender As Object, e As KeyEventArgs) Handles FaxNumTextBox.KeyDown, txtPhoneNum.KeyDown
        ' KeyDown fires before TextChanged, so _lastKeyCode holds the key behind the current text
        ' change.
        _lastKeyCode = e.KeyCode
    End Sub

    ''' <summary>
    ''' Clicking any of these eight boxes re-checks the filing method each time, so switching the
    ''' parent form to or from Paper takes effect on the next click.
    ''' </summary>
    Private Sub ReadOnly_Click(sender As Object, e As EventArgs)
        Dim dialog As DataList = TryCast(ParentForm, DataList)
        Dim strFirstPart As String = "The 'Paper' filing method must be selected"
        Dim strSecondPart As String = " in order to edit this field."
        Dim strThirdPart As String = " and Third-party Sick pay must be checked"

        If Not dialog.cbGetEfile.Text.Contains("Paper") Then
            ' The income box gets a longer message because it also depends on the sick-pay
            ' checkbox.
            If sender.name = "txtIncomeBySickPay" Then
                MsgBox(strFirstPart & strThirdPart & strSecondPart, vbExclamation, "W-3")
            Else
                MsgBox(strFirstPart & strSecondPart, vbExclamation, "W-3")
            End If
            With Me
                'ContactPerson and Tax Data
                .txtContactPerson.ReadOnly = True
                .txtPhoneNum.ReadOnly = True
                .FaxNumTextBox.ReadOnly = True
                .txtEmail.ReadOnly = True
                .txtOtherEIN.ReadOnly = True
                .txtEstablishmentNumber.ReadOnly = True
                .txtControlNumber.ReadOnly = True
                .txtIncomeBySickPay.ReadOnly = True
                ' BChange is also cleared here, so a blocked click leaves the control unmarked.
                BChange = False
            End With
        Else
            With Me
                'ContactPerson
                .txtContactPerson.ReadOnly = False
                .txtPhoneNum.ReadOnly = False
                .FaxNumTextBox.ReadOnly = False
                .txtEmail.ReadOnly = False
                .txtOtherEIN.ReadOnly = False
                .txtEstablishmentNumber.ReadOnly = False
                .txtControlNumber.ReadOnly = False
                ' The income box stays read-only while third-party sick pay is unchecked, even
                ' though it is enabled below like the other fields.
                .txtIncomeBySickPay.ReadOnly = Not cbIsThirdPartySickPay.Checked
                .txtContactPerson.Enabled = True
                .txtPhoneNum.Enabled = True
                .FaxNumTextBox.Enabled = True
                .txtEmail.Enabled = True
                .txtOtherEIN.Enabled = True
                .txtEstablishmentNumber.Enabled = True
                .txtControlNumber.Enabled = True
                .txtIncomeBySickPay.Enabled = True
            End With
        End If
    End Sub

    Private Sub txtControlNumber_TextChanged(sender As Object, e As EventArgs) Handles txtControlNumber.TextChanged

    End Sub

    Private Sub txtEmail_TextChanged(sender As Object, e As EventArgs) Handles txtEmail.TextChanged

    End Sub
End Class
