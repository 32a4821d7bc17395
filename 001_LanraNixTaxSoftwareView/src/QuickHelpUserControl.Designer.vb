<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class QuickHelpUserControl
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public WithEvents picHelp As PictureBox
    Public WithEvents lblHelp As Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(QuickHelpUserControl))
        Me.picHelp = New PictureBox()
        Me.lblHelp = New Label()
        CType(Me.picHelp, ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picHelp
        '
        Me.picHelp.BackColor = SystemColors.ScrollBar
        Me.picHelp.Cursor = Cursors.Default
        Me.picHelp.Font = New Drawing.Font("Arial", 8.0!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.picHelp.ForeColor = SystemColors.WindowText
        Me.picHelp.Image = CType(resources.GetObject("picHelp.Image"), Drawing.Image)
        Me.picHelp.Location = New Point(1, 1)
        Me.picHelp.Name = "picHelp"
        Me.picHelp.RightToLeft = RightToLeft.No
        Me.picHelp.Size = New Size(77, 77)
        Me.picHelp.SizeMode = PictureBoxSizeMode.AutoSize
        Me.picHelp.TabIndex = 0
        Me.picHelp.TabStop = False
        '
        'lblHelp
        '
        Me.lblHelp.BackColor = SystemColors.ScrollBar
        Me.lblHelp.Cursor = Cursors.Default
        Me.lblHelp.ForeColor = Color.Red
        Me.lblHelp.Location = New Point(232, 208)
        Me.lblHelp.Name = "lblHelp"
        Me.lblHelp.RightToLeft = RightToLeft.No
        Me.lblHelp.Size = New Size(108, 23)
        Me.lblHelp.TabIndex = 1
        Me.lblHelp.Text = "Quick Help"
        '
        'QuickHelpUserControl
        '
        Me.AutoScaleDimensions = New SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.BackColor = Color.White
        Me.ClientSize = New Size(85, 80)
        Me.ControlBox = False
        Me.Controls.Add(Me.picHelp)
        Me.Controls.Add(Me.lblHelp)
        Me.Cursor = Cursors.Default
        Me.Font = New Drawing.Font("Arial", 8.0!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "QuickHelpUserControl"
        Me.RightToLeft = RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.WindowsDefaultBounds
        CType(Me.picHelp, ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
