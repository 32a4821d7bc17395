Imports LanraNix.Utilities
Imports LanraNix.TaxSoftware.ViewModel

''' <summary>
''' The W-3 transmittal dialog: pick a payer that has W-2s and a filing method; the W-3 control
''' shows its totals, the grid the W-2 recipients of the chosen state, and Save stores the W-3.
''' </summary>
Public Class DataList
    Inherits Form

    Friend WithEvents cbPayer As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(60, 8), .Width = 300}
    Public WithEvents cbGetEfile As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(480, 8), .Width = 180}
    Friend WithEvents W3 As New IrsFormw3Uc With {.Location = New Point(8, 40), .Enabled = False}
    Public dgvRecipFormsReadyForFiling As New DataGridView With {.Location = New Point(8, 620), .Size = New Size(920, 120), .ReadOnly = True,
                                                                 .AllowUserToAddRows = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}
    Friend WithEvents btnSave As New Button With {.Text = "Save", .Location = New Point(760, 750)}
    Friend WithEvents btnClose As New Button With {.Text = "Close", .Location = New Point(850, 750)}
    ''' <summary>Set by the W-3 control: whether the filing method may be changed for the chosen state.</summary>
    Public IsFilingMethodChanged As Boolean

    Public Sub New()
        Text = "W-3 Transmittal"
        ClientSize = New Size(940, 785)
        cbGetEfile.Items.AddRange({"E-File", "Paper", "E-File (all states)", "Paper (all states)"})
        cbGetEfile.SelectedIndex = 1
        Controls.AddRange({New Label With {.Text = "Payer:", .Location = New Point(8, 11), .AutoSize = True}, cbPayer,
                           New Label With {.Text = "Filing method:", .Location = New Point(385, 11), .AutoSize = True}, cbGetEfile,
                           W3, dgvRecipFormsReadyForFiling, btnSave, btnClose})
        cbPayer.DisplayMember = "EntityName1"
        cbPayer.ValueMember = "Id"
        cbPayer.DataSource = DbUtils.ExecuteSqLiteDataset(Base.DataConnString, QueryBuilder.GetPayerByFormType("W-2", 2)).Tables(0)
        LoadPayer(Nothing, EventArgs.Empty)
    End Sub

    Private ReadOnly Property Filer As Integer
        Get
            Return CInt(cbPayer.SelectedValue)
        End Get
    End Property

    ''' <summary>1 for the paper methods, 0 for the e-file ones.</summary>
    Private ReadOnly Property NotEfileFiling As Integer
        Get
            Return If(cbGetEfile.Text.Contains("Paper"), 1, 0)
        End Get
    End Property

    Private loading As Boolean

    ''' <summary>
    ''' Loads the chosen payer's W-3 from the W-2s that the filing method box names: when the user picks a payer, and
    ''' when the box comes to name other W-2s, by the user's pick or by the W-3 control's own switch (to a paper item
    ''' when it shows all states or none). A plain method keeps the chosen state where its W-2s have it; an all-states
    ''' item shows all states.
    ''' </summary>
    Private Sub LoadPayer(sender As Object, e As EventArgs) Handles cbPayer.SelectionChangeCommitted, cbGetEfile.SelectedIndexChanged
        If loading OrElse cbPayer.SelectedValue Is Nothing Then Return
        If sender Is cbGetEfile AndAlso W3.Vm.NotEfileFiling = NotEfileFiling Then
            If cbGetEfile.SelectedIndex > 1 AndAlso W3.cbbState.SelectedIndex > 0 Then W3.cbbState.SelectedIndex = 0
            Return
        End If
        loading = True
        Dim method = cbGetEfile.SelectedIndex, state = If(sender Is cbGetEfile AndAlso method < 2, W3.cbbState.Text, "")
        W3.SetViewModel(Filer, NotEfileFiling)
        PopulateFilledW2RecipientsChange(Filer, "")
        Dim row = W3.cbbState.FindStringExact(state)
        If row > 0 Then
            cbGetEfile.SelectedIndex = method
            W3.cbbState.SelectedIndex = row
        End If
        loading = False
        If W3.Vm.NotEfileFiling <> NotEfileFiling Then LoadPayer(cbPayer, e)
    End Sub

    ''' <summary>
    ''' The payer's finished, non-void W-2s under the filing method, of one state or of all (""). One state moves an
    ''' all-states item to its plain one.
    ''' </summary>
    Public Sub PopulateFilledW2RecipientsChange(filer As Integer, stateCode As String)
        If stateCode <> "" AndAlso cbGetEfile.SelectedIndex > 1 Then cbGetEfile.SelectedIndex -= 2
        dgvRecipFormsReadyForFiling.DataSource = DbUtils.ExecuteSqLiteDataset(Base.DataConnString,
            "SELECT be.PersNameFirst AS 'First Name', be.PersNameLast AS 'Last Name', w.AmtWages AS Wages,
                w.StateCode1 AS 'State 1', w.StateCode2 AS 'State 2'
            FROM Recipient r INNER JOIN IrsFormDataW2 w ON w.RecipientId = r.Id INNER JOIN BusinessEntity be ON be.Id = r.RecipientEntityId
            WHERE r.FilerId = @FilerId AND w.IsFinished = 1 AND w.IsVoid = 0 AND (@IsEfile IS NULL OR w.IsEFile = @IsEfile)
                AND (@StateCode = '' OR w.StateCode1 = @StateCode OR w.StateCode2 = @StateCode)
            ORDER BY be.PersNameLast;",
            New Dictionary(Of String, Object) From {{"@FilerId", filer}, {"@IsEfile", BaseIrsFormVm.EfileOf(NotEfileFiling)}, {"@StateCode", stateCode}}).Tables(0)
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Dim errs = W3.Save()
        If errs.Count > 0 Then
            MsgBox(String.Join(vbCrLf, errs.Values), MsgBoxStyle.Exclamation, "W-3")
        Else
            MsgBox("The W-3 is saved.", MsgBoxStyle.Information, "W-3")
        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Close()
    End Sub
End Class
