Imports System.Drawing
Imports System.Windows.Forms

Namespace View.WinForms
    ''' <summary>The program's colors.</summary>
    Public Class Style
        Public Shared ReadOnly Property FormBackColor As Color = Color.White
        Public Shared ReadOnly Property ReadOnlyBackColor As Color = Color.FromArgb(240, 240, 240)

        Public Shared Sub ChangeFormColors(form As Control)
            form.BackColor = FormBackColor
        End Sub

        ''' <summary>Editable text boxes are white, read-only ones grey, through every container.</summary>
        Public Shared Sub ChangeControlColors(parent As Control)
            ' Walks the whole control tree: a TextBox gets the grey ReadOnlyBackColor when
            ' read-only and white otherwise, and every other control keeps its own color.
            For Each child As Control In parent.Controls
                If TypeOf child Is TextBox Then
                    child.BackColor = If(DirectCast(child, TextBox).ReadOnly, ReadOnlyBackColor, Color.White)
                End If
                ' Recursing on every child, not only on containers, reaches text boxes inside
                ' panels and group boxes at any depth.
                ChangeControlColors(child)
            Next
        End Sub
    End Class
End Namespace
