<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class EfileMsg
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EfileMsg))
        Me.pnlEfileTR = New System.Windows.Forms.Panel()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnEfile = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.pnlACA = New System.Windows.Forms.Panel()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtEfileDate = New System.Windows.Forms.Label()
        Me.pnlEfileLSL = New System.Windows.Forms.Panel()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.pnlEfileTR.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlACA.SuspendLayout()
        Me.pnlEfileLSL.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlEfileTR
        '
        Me.pnlEfileTR.BackColor = System.Drawing.Color.White
        Me.pnlEfileTR.Controls.Add(Me.Label14)
        Me.pnlEfileTR.Controls.Add(Me.Label12)
        Me.pnlEfileTR.Controls.Add(Me.Label11)
        Me.pnlEfileTR.Controls.Add(Me.Label10)
        Me.pnlEfileTR.Controls.Add(Me.Label9)
        Me.pnlEfileTR.Controls.Add(Me.Label7)
        Me.pnlEfileTR.Controls.Add(Me.Label6)
        Me.pnlEfileTR.Controls.Add(Me.Label5)
        Me.pnlEfileTR.Controls.Add(Me.Label4)
        Me.pnlEfileTR.Controls.Add(Me.Label3)
        Me.pnlEfileTR.Controls.Add(Me.Label2)
        Me.pnlEfileTR.Controls.Add(Me.Label1)
        Me.pnlEfileTR.Location = New System.Drawing.Point(1, 1)
        Me.pnlEfileTR.Name = "pnlEfileTR"
        Me.pnlEfileTR.Size = New System.Drawing.Size(270, 150)
        Me.pnlEfileTR.TabIndex = 0
        Me.pnlEfileTR.Visible = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(190, 95)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(40, 15)
        Me.Label14.TabIndex = 13
        Me.Label14.Text = "*  W-2"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(95, 74)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(69, 15)
        Me.Label12.TabIndex = 11
        Me.Label12.Text = "*  1099-INT"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(190, 74)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(58, 15)
        Me.Label11.TabIndex = 10
        Me.Label11.Text = "*  1099-S"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(190, 53)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(59, 15)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "*  1099-R"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(95, 116)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(76, 15)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "*  1099-NEC"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(95, 53)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(69, 15)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "*  1099-DIV"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(20, 95)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(58, 15)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "*  1099-B"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(20, 74)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(57, 15)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "*  1098-T"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(20, 53)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 15)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "*  1098"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(95, 95)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(79, 15)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "*  1099-MISC"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(19, 116)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 15)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "*  1099-C"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(10, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(250, 35)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "The following forms are available to e-file from this software:"
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnClose.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.btnClose.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Gainsboro
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.btnClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnClose.Location = New System.Drawing.Point(285, 185)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnClose.Size = New System.Drawing.Size(100, 27)
        Me.btnClose.TabIndex = 592
        Me.btnClose.TabStop = False
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'btnEfile
        '
        Me.btnEfile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEfile.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnEfile.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnEfile.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.btnEfile.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Gainsboro
        Me.btnEfile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEfile.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.btnEfile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnEfile.Location = New System.Drawing.Point(285, 150)
        Me.btnEfile.Name = "btnEfile"
        Me.btnEfile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnEfile.Size = New System.Drawing.Size(100, 27)
        Me.btnEfile.TabIndex = 591
        Me.btnEfile.TabStop = False
        Me.btnEfile.Text = "E-File Forms"
        Me.btnEfile.UseVisualStyleBackColor = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(275, 15)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(113, 35)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 593
        Me.PictureBox1.TabStop = False
        '
        'pnlACA
        '
        Me.pnlACA.BackColor = System.Drawing.Color.White
        Me.pnlACA.Controls.Add(Me.Label20)
        Me.pnlACA.Controls.Add(Me.Label21)
        Me.pnlACA.Controls.Add(Me.Label22)
        Me.pnlACA.Location = New System.Drawing.Point(1, 1)
        Me.pnlACA.Name = "pnlACA"
        Me.pnlACA.Size = New System.Drawing.Size(265, 120)
        Me.pnlACA.TabIndex = 595
        Me.pnlACA.Visible = False
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(50, 85)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(61, 15)
        Me.Label20.TabIndex = 2
        Me.Label20.Text = "2. 1095-C"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(50, 60)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(60, 15)
        Me.Label21.TabIndex = 1
        Me.Label21.Text = "1. 1095-B"
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(20, 18)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(240, 33)
        Me.Label22.TabIndex = 0
        Me.Label22.Text = "The following forms are available to e-file from this software:"
        '
        'txtEfileDate
        '
        Me.txtEfileDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtEfileDate.BackColor = System.Drawing.Color.Transparent
        Me.txtEfileDate.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEfileDate.ForeColor = System.Drawing.Color.Blue
        Me.txtEfileDate.Location = New System.Drawing.Point(7, 165)
        Me.txtEfileDate.Name = "txtEfileDate"
        Me.txtEfileDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtEfileDate.Size = New System.Drawing.Size(265, 50)
        Me.txtEfileDate.TabIndex = 1421
        Me.txtEfileDate.Text = "E-Filing for 2023 tax forms begins November 1, 2023 and ends October 31, 2024.  Yo" &
    "u cannot e-file 2023 tax forms after this date."
        Me.txtEfileDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlEfileLSL
        '
        Me.pnlEfileLSL.BackColor = System.Drawing.Color.White
        Me.pnlEfileLSL.Controls.Add(Me.Label24)
        Me.pnlEfileLSL.Controls.Add(Me.Label16)
        Me.pnlEfileLSL.Controls.Add(Me.Label15)
        Me.pnlEfileLSL.Controls.Add(Me.Label17)
        Me.pnlEfileLSL.Controls.Add(Me.Label18)
        Me.pnlEfileLSL.Controls.Add(Me.Label19)
        Me.pnlEfileLSL.Controls.Add(Me.Label23)
        Me.pnlEfileLSL.Controls.Add(Me.Label25)
        Me.pnlEfileLSL.Controls.Add(Me.Label26)
        Me.pnlEfileLSL.Controls.Add(Me.Label27)
        Me.pnlEfileLSL.Controls.Add(Me.Label28)
        Me.pnlEfileLSL.Controls.Add(Me.Label29)
        Me.pnlEfileLSL.Controls.Add(Me.Label30)
        Me.pnlEfileLSL.Controls.Add(Me.Label31)
        Me.pnlEfileLSL.Location = New System.Drawing.Point(1, 1)
        Me.pnlEfileLSL.Name = "pnlEfileLSL"
        Me.pnlEfileLSL.Size = New System.Drawing.Size(270, 160)
        Me.pnlEfileLSL.TabIndex = 1422
        Me.pnlEfileLSL.Visible = False
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(192, 95)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(46, 15)
        Me.Label24.TabIndex = 15
        Me.Label24.Text = "*  5498"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(95, 53)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(59, 15)
        Me.Label16.TabIndex = 14
        Me.Label16.Text = "*  1099-G"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(192, 116)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(40, 15)
        Me.Label15.TabIndex = 13
        Me.Label15.Text = "*  W-2"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(95, 74)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(69, 15)
        Me.Label17.TabIndex = 11
        Me.Label17.Text = "*  1099-INT"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(192, 74)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(58, 15)
        Me.Label18.TabIndex = 10
        Me.Label18.Text = "*  1099-S"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(192, 53)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(59, 15)
        Me.Label19.TabIndex = 9
        Me.Label19.Text = "*  1099-R"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(95, 116)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(76, 15)
        Me.Label23.TabIndex = 8
        Me.Label23.Text = "*  1099-NEC"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(15, 137)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(69, 15)
        Me.Label25.TabIndex = 6
        Me.Label25.Text = "*  1099-DIV"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(15, 95)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(58, 15)
        Me.Label26.TabIndex = 5
        Me.Label26.Text = "*  1099-B"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(15, 74)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(57, 15)
        Me.Label27.TabIndex = 4
        Me.Label27.Text = "*  1098-T"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(15, 53)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(46, 15)
        Me.Label28.TabIndex = 3
        Me.Label28.Text = "*  1098"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(95, 95)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(79, 15)
        Me.Label29.TabIndex = 2
        Me.Label29.Text = "*  1099-MISC"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(15, 116)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(59, 15)
        Me.Label30.TabIndex = 1
        Me.Label30.Text = "*  1099-C"
        '
        'Label31
        '
        Me.Label31.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(7, 10)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(255, 38)
        Me.Label31.TabIndex = 0
        Me.Label31.Text = "The following forms are available to e-file from this software:"
        '
        'EfileMsg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(402, 226)
        Me.Controls.Add(Me.pnlEfileLSL)
        Me.Controls.Add(Me.pnlEfileTR)
        Me.Controls.Add(Me.txtEfileDate)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.btnEfile)
        Me.Controls.Add(Me.pnlACA)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 29)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(420, 285)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(410, 240)
        Me.Name = "EfileMsg"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "E-File Here!"
        Me.pnlEfileTR.ResumeLayout(False)
        Me.pnlEfileTR.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlACA.ResumeLayout(False)
        Me.pnlACA.PerformLayout()
        Me.pnlEfileLSL.ResumeLayout(False)
        Me.pnlEfileLSL.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlEfileTR As Panel
    Friend WithEvents Label11 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Public WithEvents btnEfile As Button
    Public WithEvents btnClose As Button
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents pnlACA As Panel
    Friend WithEvents Label20 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents Label12 As Label
    Public WithEvents txtEfileDate As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents pnlEfileLSL As Panel
    Friend WithEvents Label15 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents Label25 As Label
    Friend WithEvents Label26 As Label
    Friend WithEvents Label27 As Label
    Friend WithEvents Label28 As Label
    Friend WithEvents Label29 As Label
    Friend WithEvents Label30 As Label
    Friend WithEvents Label31 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents Label24 As Label
End Class
