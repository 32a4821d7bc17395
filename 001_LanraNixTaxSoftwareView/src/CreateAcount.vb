Imports LanraNix.TaxSoftware.ViewModel

''' <summary>
''' Stand-in for the e-file site's account creation, which is not rebuilt here: the plainest
''' dialog that shows what EfileMsg handed it, and closes.
''' </summary>
Public Class CreateAcount
    Inherits Form

    Public ReadOnly Vm As MdiHostVm
    Private ReadOnly message As New Label With {.Location = New Point(12, 12), .AutoSize = True}

    ''' <summary>What the account is created for, as EfileMsg names it.</summary>
    Public Property GetLoginin As String
        Get
            Return message.Tag?.ToString()
        End Get
        Set(value As String)
            message.Tag = value
            message.Text = "Create an account (" & value & ")."
        End Set
    End Property

    Public Sub New(vm As MdiHostVm)
        Me.Vm = vm
        Text = "Create Account"
        ClientSize = New Size(320, 100)
        FormBorderStyle = FormBorderStyle.FixedDialog
        Dim close As New Button With {.Text = "Close", .DialogResult = DialogResult.Cancel, .Location = New Point(233, 65)}
        Controls.AddRange({message, close})
        CancelButton = close
    End Sub
End Class
