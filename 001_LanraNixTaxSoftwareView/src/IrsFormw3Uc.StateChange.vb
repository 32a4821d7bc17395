' A state-selection handler in a user control. It looks up the chosen state's row in the view
' model's state table, reloads tax data through the view model, and shows that row's amounts. A
' second, separate step then sets the parent DataList's filing-method combo from the combo's
' selected index.
Partial Public Class IrsFormw3Uc
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Runs on every state change. It loads the matching row's totals, showing any error, then
    ''' sets the parent's filing method even when loading fails.
    ''' </summary>
    Private Sub cbbState_SelectedValueChanged(sender As Object, e As EventArgs) Handles cbbState.SelectedValueChanged
        Try
            If Vm.DtTaxStates IsNot Nothing Then
                For Each objDataValueRow As DataRow In Vm.DtTaxStates.Rows
                    ' Every row is scanned rather than stopping at the first match, so each row
                    ' whose Id equals the selected value is applied in turn.
                    If objDataValueRow("Id") = cbbState.SelectedValue Then
                        txtStateId.Text = objDataValueRow("StateId").ToString
                        ' Selected value 0 reloads with an empty state name and id, and the
                        ' returned table is ignored.
                        If cbbState.SelectedValue = 0 Then
                            Vm.RetrieveTaxData(_filer, _notEfileFiling, "", "")
                        Else
                            Dim dtState As DataTable = Vm.RetrieveTaxData(_filer, _notEfileFiling, cbbState.Text, txtStateId.Text)
                            If dtState IsNot Nothing Then
                                ' The parent is told about the change only when it is a DataList
                                ' and retrieval returned a table.
                                Dim dialog As DataList = TryCast(ParentForm, DataList)
                                If dialog IsNot Nothing Then dialog.PopulateFilledW2RecipientsChange(_filer, cbbState.Text)
                            End If
                        End If

                        ' This runs in both branches, after retrieval.
                        FillTaxData()

                        ' Val returns 0 for both zero and non-numeric text, so either leaves the
                        ' box blank. For example, "0.00" shows as empty and "125.50" is shown.
                        txtStateIncome.Text = CType(IIf(Val(ViewModel.BaseIrsFormVm.GetNumEmpty(objDataValueRow("StateTax").ToString)) = 0, "", ViewModel.BaseIrsFormVm.GetNumEmpty(objDataValueRow("StateTax").ToString)), String)
                        txtStateWages.Text = CType(IIf(Val(ViewModel.BaseIrsFormVm.GetNumEmpty(objDataValueRow("StateWages").ToString)) = 0, "", ViewModel.BaseIrsFormVm.GetNumEmpty(objDataValueRow("StateWages").ToString)), String)
                        txtLocalWages.Text = CType(IIf(Val(ViewModel.BaseIrsFormVm.GetNumEmpty(objDataValueRow("LocalWages").ToString)) = 0, "", ViewModel.BaseIrsFormVm.GetNumEmpty(objDataValueRow("LocalWages").ToString)), String)
                        txtLocalIncome.Text = CType(IIf(Val(ViewModel.BaseIrsFormVm.GetNumEmpty(objDataValueRow("LocalTax").ToString)) = 0, "", ViewModel.BaseIrsFormVm.GetNumEmpty(objDataValueRow("LocalTax").ToString)), String)
                    End If
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal, "W-3")
        End Try
        ' This has its own Try so the filing method is still set after a loading error.
        Try
            Dim dialog As DataList = TryCast(ParentForm, DataList)
            If dialog IsNot Nothing Then
                dialog.dgvRecipFormsReadyForFiling.Refresh()
                If cbbState.SelectedIndex = 0 Then
                    dialog.IsFilingMethodChanged = True
                    dialog.cbGetEfile.SelectedIndex = 3
                    dialog.cbGetEfile.Enabled = True
                ElseIf cbbState.SelectedIndex > 0 Then
                    dialog.IsFilingMethodChanged = True
                    dialog.cbGetEfile.Enabled = True
                Else
                    dialog.IsFilingMethodChanged = False
                    dialog.cbGetEfile.SelectedIndex = 1

                    dialog.cbGetEfile.Enabled = False
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub

End Class
