Imports LanraNix.TaxSoftware.ViewModel

''' <summary>
''' Stand-in for the e-file site's sign-in, which is not rebuilt here: the plainest dialog that
''' shows which site or feature EfileMsg handed it, and closes.
''' </summary>
Public Class LoginIn
    Inherits Form

    Public ReadOnly Vm As MdiHostVm
    Public ReadOnly Feature As String

    Public Sub New(vm As MdiHostVm, owner As Form, feature As String)
        Me.Vm = vm
        Me.Feature = feature
        Me.Owner = owner
        Text = "Sign in"
        ClientSize = New Size(320, 100)
        FormBorderStyle = FormBorderStyle.FixedDialog
        Dim message As New Label With {.Text = "Sign in to " & feature & ".", .Location = New Point(12, 12), .AutoSize = True}
        Dim close As New Button With {.Text = "Close", .DialogResult = DialogResult.Cancel, .Location = New Point(233, 65)}
        Controls.AddRange({message, close})
        CancelButton = close
    End Sub
End Class
