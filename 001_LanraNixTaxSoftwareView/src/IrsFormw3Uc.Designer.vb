Partial Class IrsFormw3Uc
    Inherits System.Windows.Forms.UserControl

    Public WithEvents lblInstruction As Label
    Friend WithEvents Panel22 As Panel
    Public WithEvents Label26 As Label
    Friend WithEvents Panel6 As Panel
    Public WithEvents Label22 As Label
    Friend WithEvents Panel14 As Panel
    Public WithEvents txtFedIncomeTWH As TextBox
    Public WithEvents Label19 As Label
    Friend WithEvents Panel5 As Panel
    Public WithEvents lbCMBNo As Label
    Public WithEvents lblFormYear As Label
    Public WithEvents Label43 As Label
    Friend WithEvents Panel21 As Panel
    Public WithEvents Label42 As Label
    Public WithEvents Label2 As Label
    Public WithEvents Label58 As Label
    Public WithEvents Label60 As Label
    Friend WithEvents Panel26 As Panel
    Friend WithEvents Panel1 As Panel
    Public WithEvents Label31 As Label
    Public WithEvents Label29 As Label
    Public WithEvents Label27 As Label
    Public WithEvents Label8 As Label
    Public WithEvents Label45 As Label
    Public WithEvents Label30 As Label
    Public WithEvents Label37 As Label
    Public WithEvents Label7 As Label
    Public WithEvents Label47 As Label
    Public WithEvents Label17 As Label
    Public WithEvents Label18 As Label
    Public WithEvents txtNonqualifiedPlans As TextBox
    Public WithEvents txtMedicareTWH As TextBox
    Public WithEvents txtSSTWH As TextBox
    Public WithEvents txtSSTips As TextBox
    Public WithEvents txtAllocatedTips As TextBox
    Public WithEvents Label33 As Label
    Public WithEvents Label38 As Label
    Public WithEvents Label28 As Label
    Public WithEvents Label21 As Label
    Public WithEvents Label23 As Label
    Public WithEvents txtFilerPhone As TextBox
    Public WithEvents Label3 As Label
    Public WithEvents txtFilerName As TextBox
    Public WithEvents txtFilerAddressLine1 As TextBox
    Public WithEvents txtFilerAddressLine2 As TextBox
    Public WithEvents txtFilerAddressCityStateZip As TextBox
    Public WithEvents txtControlNumber As TextBox
    Friend WithEvents Panel15 As Panel
    Friend WithEvents Panel18 As Panel
    Friend WithEvents Panel17 As Panel
    Friend WithEvents Panel16 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Panel19 As Panel
    Friend WithEvents Panel9 As Panel
    Friend WithEvents Panel10 As Panel
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Panel11 As Panel
    Friend WithEvents Panel12 As Panel
    Friend WithEvents Panel13 As Panel
    Public WithEvents Label6 As Label
    Friend WithEvents Panel8 As Panel
    Public WithEvents Label34 As Label
    Public WithEvents Label4 As Label
    Public WithEvents txtOtherEIN As TextBox
    Friend WithEvents Panel4 As Panel
    Public WithEvents Label1 As Label
    Public WithEvents Label5 As Label
    Friend WithEvents Panel23 As Panel
    Public WithEvents Label25 As Label
    Friend WithEvents Panel25 As Panel
    Public WithEvents Label32 As Label
    Public WithEvents Label35 As Label
    Public WithEvents Label36 As Label
    Public WithEvents txtTotalNumber As TextBox
    Public WithEvents txtEstablishmentNumber As TextBox
    Friend WithEvents Panel20 As Panel
    Public WithEvents Label9 As Label
    Friend WithEvents Panel27 As Panel
    Public WithEvents txtThirdPartySickPay As TextBox
    Public WithEvents Label86 As Label
    Public WithEvents Label87 As Label
    Public WithEvents txtIncomeBySickPay As TextBox
    Friend WithEvents Panel29 As Panel
    Public WithEvents txtStateId As TextBox
    Public WithEvents Label89 As Label
    Public WithEvents Label90 As Label
    Public WithEvents Label91 As Label
    Public WithEvents cbbState As ComboBox
    Public WithEvents Label93 As Label
    Public WithEvents Label92 As Label
    Public WithEvents txtStateWages As TextBox
    Public WithEvents Label94 As Label
    Friend WithEvents Panel30 As Panel
    Friend WithEvents Panel31 As Panel
    Public WithEvents Label95 As Label
    Public WithEvents Label97 As Label
    Public WithEvents txtStateIncome As TextBox
    Friend WithEvents Panel32 As Panel
    Public WithEvents Label99 As Label
    Public WithEvents txtLocalWages As TextBox
    Public WithEvents Label101 As Label
    Public WithEvents Label98 As Label
    Public WithEvents txtLocalIncome As TextBox
    Public WithEvents Label103 As Label
    Friend WithEvents Panel33 As Panel
    Public WithEvents txtContactPerson As TextBox
    Public WithEvents Label104 As Label
    Friend WithEvents Panel34 As Panel
    Public WithEvents FaxNumTextBox As TextBox
    Public WithEvents Label61 As Label
    Friend WithEvents Panel35 As Panel
    Public WithEvents Label105 As Label
    Public WithEvents txtPhoneNum As TextBox
    Friend WithEvents Panel36 As Panel
    Public WithEvents Label108 As Label
    Public WithEvents txtOfficeOnly As TextBox
    Friend WithEvents Panel37 As Panel
    Public WithEvents txtEmail As TextBox
    Public WithEvents Label106 As Label
    Public WithEvents txtDeferredCompensation As TextBox
    Public WithEvents Label110 As Label
    Public WithEvents Label39 As Label
    Public WithEvents Label10 As Label
    Friend WithEvents Is941CheckBox As CheckBox
    Public WithEvents Label40 As Label
    Friend WithEvents Is944CheckBox As CheckBox
    Public WithEvents Label44 As Label
    Friend WithEvents Is943CheckBox As CheckBox
    Public WithEvents Label48 As Label
    Friend WithEvents cbIsMilitary As CheckBox
    Public WithEvents Label52 As Label
    Friend WithEvents IsCt1CheckBox As CheckBox
    Friend WithEvents cbIsMedicare As CheckBox
    Friend WithEvents IsHouseholdCheckBox As CheckBox
    Public WithEvents Label49 As Label
    Public WithEvents Label53 As Label
    Public WithEvents Label51 As Label
    Public WithEvents Label50 As Label
    Public WithEvents Label54 As Label
    Public WithEvents Label56 As Label
    Public WithEvents Label55 As Label
    Public WithEvents Label59 As Label
    Friend WithEvents Panel7 As Panel
    Friend WithEvents pnDivider1 As Panel
    Public WithEvents Label24 As Label
    Public WithEvents Label15 As Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtControlNumber = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtTotalNumber = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Is941CheckBox = New System.Windows.Forms.CheckBox()
        Me.cbIsMilitary = New System.Windows.Forms.CheckBox()
        Me.Is943CheckBox = New System.Windows.Forms.CheckBox()
        Me.Is944CheckBox = New System.Windows.Forms.CheckBox()
        Me.IsCt1CheckBox = New System.Windows.Forms.CheckBox()
        Me.IsHouseholdCheckBox = New System.Windows.Forms.CheckBox()
        Me.cbIsMedicare = New System.Windows.Forms.CheckBox()
        Me.cbIsThirdPartySickPay = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbIsNoneApply = New System.Windows.Forms.CheckBox()
        Me.cbIs501c = New System.Windows.Forms.CheckBox()
        Me.cbIsStateLocalNon501c = New System.Windows.Forms.CheckBox()
        Me.cbIsStateLocal501c = New System.Windows.Forms.CheckBox()
        Me.cbIsFederal = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtEstablishmentNumber = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtFilerEIN = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtFilerName = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtFilerAddressLine1 = New System.Windows.Forms.TextBox()
        Me.txtFilerAddressLine2 = New System.Windows.Forms.TextBox()
        Me.txtFilerAddressCityStateZip = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtFilerPhone = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtOtherEIN = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cbbState = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtStateId = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtStateWages = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtStateIncome = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtLocalWages = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtLocalIncome = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtWages = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtFedIncomeTWH = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtSSWages = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtSSTWH = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtMedicareWagesTips = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtMedicareTWH = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtSSTips = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtAllocatedTips = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtDependentCareBenefits = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtNonqualifiedPlans = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txtDeferredCompensation = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txtThirdPartySickPay = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txtIncomeBySickPay = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txtOfficeOnly = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txtContactPerson = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.txtPhoneNum = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.FaxNumTextBox = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.lblFormYear = New System.Windows.Forms.Label()
        Me.lblInstruction = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "a  Control number"
        '
        'txtControlNumber
        '
        Me.txtControlNumber.Location = New System.Drawing.Point(10, 55)
        Me.txtControlNumber.Name = "txtControlNumber"
        Me.txtControlNumber.Size = New System.Drawing.Size(200, 20)
        Me.txtControlNumber.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(230, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "c  Total number of Forms W-2"
        '
        'txtTotalNumber
        '
        Me.txtTotalNumber.Location = New System.Drawing.Point(230, 55)
        Me.txtTotalNumber.Name = "txtTotalNumber"
        Me.txtTotalNumber.Size = New System.Drawing.Size(200, 20)
        Me.txtTotalNumber.ReadOnly = True
        Me.txtTotalNumber.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 82)
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "b  Kind of Payer (check one)"
        '
        'Is941CheckBox
        '
        Me.Is941CheckBox.Location = New System.Drawing.Point(10, 98)
        Me.Is941CheckBox.Name = "Is941CheckBox"
        Me.Is941CheckBox.Size = New System.Drawing.Size(108, 18)
        Me.Is941CheckBox.TabIndex = 5
        Me.Is941CheckBox.Text = "941"
        '
        'cbIsMilitary
        '
        Me.cbIsMilitary.Location = New System.Drawing.Point(120, 98)
        Me.cbIsMilitary.Name = "cbIsMilitary"
        Me.cbIsMilitary.Size = New System.Drawing.Size(108, 18)
        Me.cbIsMilitary.TabIndex = 6
        Me.cbIsMilitary.Text = "Military"
        '
        'Is943CheckBox
        '
        Me.Is943CheckBox.Location = New System.Drawing.Point(230, 98)
        Me.Is943CheckBox.Name = "Is943CheckBox"
        Me.Is943CheckBox.Size = New System.Drawing.Size(108, 18)
        Me.Is943CheckBox.TabIndex = 7
        Me.Is943CheckBox.Text = "943"
        '
        'Is944CheckBox
        '
        Me.Is944CheckBox.Location = New System.Drawing.Point(340, 98)
        Me.Is944CheckBox.Name = "Is944CheckBox"
        Me.Is944CheckBox.Size = New System.Drawing.Size(108, 18)
        Me.Is944CheckBox.TabIndex = 8
        Me.Is944CheckBox.Text = "944"
        '
        'IsCt1CheckBox
        '
        Me.IsCt1CheckBox.Location = New System.Drawing.Point(10, 118)
        Me.IsCt1CheckBox.Name = "IsCt1CheckBox"
        Me.IsCt1CheckBox.Size = New System.Drawing.Size(108, 18)
        Me.IsCt1CheckBox.TabIndex = 9
        Me.IsCt1CheckBox.Text = "CT-1"
        '
        'IsHouseholdCheckBox
        '
        Me.IsHouseholdCheckBox.Location = New System.Drawing.Point(120, 118)
        Me.IsHouseholdCheckBox.Name = "IsHouseholdCheckBox"
        Me.IsHouseholdCheckBox.Size = New System.Drawing.Size(108, 18)
        Me.IsHouseholdCheckBox.TabIndex = 10
        Me.IsHouseholdCheckBox.Text = "Hshld. emp."
        '
        'cbIsMedicare
        '
        Me.cbIsMedicare.Location = New System.Drawing.Point(230, 118)
        Me.cbIsMedicare.Name = "cbIsMedicare"
        Me.cbIsMedicare.Size = New System.Drawing.Size(108, 18)
        Me.cbIsMedicare.TabIndex = 11
        Me.cbIsMedicare.Text = "Medicare govt. emp."
        '
        'cbIsThirdPartySickPay
        '
        Me.cbIsThirdPartySickPay.Location = New System.Drawing.Point(340, 118)
        Me.cbIsThirdPartySickPay.Name = "cbIsThirdPartySickPay"
        Me.cbIsThirdPartySickPay.Size = New System.Drawing.Size(128, 18)
        Me.cbIsThirdPartySickPay.TabIndex = 12
        Me.cbIsThirdPartySickPay.Text = "Third-party sick pay"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 144)
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "b  Kind of Employer (check one)"
        '
        'cbIsNoneApply
        '
        Me.cbIsNoneApply.Location = New System.Drawing.Point(10, 160)
        Me.cbIsNoneApply.Name = "cbIsNoneApply"
        Me.cbIsNoneApply.Size = New System.Drawing.Size(145, 18)
        Me.cbIsNoneApply.TabIndex = 14
        Me.cbIsNoneApply.Text = "None apply"
        '
        'cbIs501c
        '
        Me.cbIs501c.Location = New System.Drawing.Point(157, 160)
        Me.cbIs501c.Name = "cbIs501c"
        Me.cbIs501c.Size = New System.Drawing.Size(145, 18)
        Me.cbIs501c.TabIndex = 15
        Me.cbIs501c.Text = "501c non-govt."
        '
        'cbIsStateLocalNon501c
        '
        Me.cbIsStateLocalNon501c.Location = New System.Drawing.Point(304, 160)
        Me.cbIsStateLocalNon501c.Name = "cbIsStateLocalNon501c"
        Me.cbIsStateLocalNon501c.Size = New System.Drawing.Size(145, 18)
        Me.cbIsStateLocalNon501c.TabIndex = 16
        Me.cbIsStateLocalNon501c.Text = "State/local non-501c"
        '
        'cbIsStateLocal501c
        '
        Me.cbIsStateLocal501c.Location = New System.Drawing.Point(10, 180)
        Me.cbIsStateLocal501c.Name = "cbIsStateLocal501c"
        Me.cbIsStateLocal501c.Size = New System.Drawing.Size(145, 18)
        Me.cbIsStateLocal501c.TabIndex = 17
        Me.cbIsStateLocal501c.Text = "State/local 501c"
        '
        'cbIsFederal
        '
        Me.cbIsFederal.Location = New System.Drawing.Point(157, 180)
        Me.cbIsFederal.Name = "cbIsFederal"
        Me.cbIsFederal.Size = New System.Drawing.Size(145, 18)
        Me.cbIsFederal.TabIndex = 18
        Me.cbIsFederal.Text = "Federal govt."
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(10, 206)
        Me.Label5.Name = "Label5"
        Me.Label5.TabIndex = 19
        Me.Label5.Text = "d  Establishment number"
        '
        'txtEstablishmentNumber
        '
        Me.txtEstablishmentNumber.Location = New System.Drawing.Point(10, 221)
        Me.txtEstablishmentNumber.Name = "txtEstablishmentNumber"
        Me.txtEstablishmentNumber.Size = New System.Drawing.Size(200, 20)
        Me.txtEstablishmentNumber.TabIndex = 20
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(230, 206)
        Me.Label6.Name = "Label6"
        Me.Label6.TabIndex = 21
        Me.Label6.Text = "e  Employer identification number (EIN)"
        '
        'txtFilerEIN
        '
        Me.txtFilerEIN.Location = New System.Drawing.Point(230, 221)
        Me.txtFilerEIN.Name = "txtFilerEIN"
        Me.txtFilerEIN.Size = New System.Drawing.Size(200, 20)
        Me.txtFilerEIN.ReadOnly = True
        Me.txtFilerEIN.TabIndex = 22
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(10, 248)
        Me.Label7.Name = "Label7"
        Me.Label7.TabIndex = 23
        Me.Label7.Text = "f  Employer's name"
        '
        'txtFilerName
        '
        Me.txtFilerName.Location = New System.Drawing.Point(10, 263)
        Me.txtFilerName.Name = "txtFilerName"
        Me.txtFilerName.Size = New System.Drawing.Size(420, 20)
        Me.txtFilerName.ReadOnly = True
        Me.txtFilerName.TabIndex = 24
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(10, 290)
        Me.Label8.Name = "Label8"
        Me.Label8.TabIndex = 25
        Me.Label8.Text = "g  Employer's address and ZIP code"
        '
        'txtFilerAddressLine1
        '
        Me.txtFilerAddressLine1.Location = New System.Drawing.Point(10, 305)
        Me.txtFilerAddressLine1.Name = "txtFilerAddressLine1"
        Me.txtFilerAddressLine1.Size = New System.Drawing.Size(420, 20)
        Me.txtFilerAddressLine1.ReadOnly = True
        Me.txtFilerAddressLine1.TabIndex = 26
        '
        'txtFilerAddressLine2
        '
        Me.txtFilerAddressLine2.Location = New System.Drawing.Point(10, 327)
        Me.txtFilerAddressLine2.Name = "txtFilerAddressLine2"
        Me.txtFilerAddressLine2.Size = New System.Drawing.Size(420, 20)
        Me.txtFilerAddressLine2.ReadOnly = True
        Me.txtFilerAddressLine2.TabIndex = 27
        '
        'txtFilerAddressCityStateZip
        '
        Me.txtFilerAddressCityStateZip.Location = New System.Drawing.Point(10, 349)
        Me.txtFilerAddressCityStateZip.Name = "txtFilerAddressCityStateZip"
        Me.txtFilerAddressCityStateZip.Size = New System.Drawing.Size(420, 20)
        Me.txtFilerAddressCityStateZip.ReadOnly = True
        Me.txtFilerAddressCityStateZip.TabIndex = 28
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(10, 374)
        Me.Label9.Name = "Label9"
        Me.Label9.TabIndex = 29
        Me.Label9.Text = "Employer's phone"
        '
        'txtFilerPhone
        '
        Me.txtFilerPhone.Location = New System.Drawing.Point(10, 389)
        Me.txtFilerPhone.Name = "txtFilerPhone"
        Me.txtFilerPhone.Size = New System.Drawing.Size(200, 20)
        Me.txtFilerPhone.ReadOnly = True
        Me.txtFilerPhone.TabIndex = 30
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(230, 374)
        Me.Label10.Name = "Label10"
        Me.Label10.TabIndex = 31
        Me.Label10.Text = "h  Other EIN used this year"
        '
        'txtOtherEIN
        '
        Me.txtOtherEIN.Location = New System.Drawing.Point(230, 389)
        Me.txtOtherEIN.Name = "txtOtherEIN"
        Me.txtOtherEIN.Size = New System.Drawing.Size(200, 20)
        Me.txtOtherEIN.TabIndex = 32
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(10, 416)
        Me.Label11.Name = "Label11"
        Me.Label11.TabIndex = 33
        Me.Label11.Text = "15  State"
        '
        'cbbState
        '
        Me.cbbState.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbState.Location = New System.Drawing.Point(10, 431)
        Me.cbbState.Name = "cbbState"
        Me.cbbState.Size = New System.Drawing.Size(200, 20)
        Me.cbbState.TabIndex = 34
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(230, 416)
        Me.Label12.Name = "Label12"
        Me.Label12.TabIndex = 35
        Me.Label12.Text = "Employer's state ID number"
        '
        'txtStateId
        '
        Me.txtStateId.Location = New System.Drawing.Point(230, 431)
        Me.txtStateId.Name = "txtStateId"
        Me.txtStateId.Size = New System.Drawing.Size(200, 20)
        Me.txtStateId.TabIndex = 36
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(10, 458)
        Me.Label13.Name = "Label13"
        Me.Label13.TabIndex = 37
        Me.Label13.Text = "16  State wages, tips, etc."
        '
        'txtStateWages
        '
        Me.txtStateWages.Location = New System.Drawing.Point(10, 473)
        Me.txtStateWages.Name = "txtStateWages"
        Me.txtStateWages.Size = New System.Drawing.Size(200, 20)
        Me.txtStateWages.TabIndex = 38
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(230, 458)
        Me.Label14.Name = "Label14"
        Me.Label14.TabIndex = 39
        Me.Label14.Text = "17  State income tax"
        '
        'txtStateIncome
        '
        Me.txtStateIncome.Location = New System.Drawing.Point(230, 473)
        Me.txtStateIncome.Name = "txtStateIncome"
        Me.txtStateIncome.Size = New System.Drawing.Size(200, 20)
        Me.txtStateIncome.TabIndex = 40
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(10, 500)
        Me.Label15.Name = "Label15"
        Me.Label15.TabIndex = 41
        Me.Label15.Text = "18  Local wages, tips, etc."
        '
        'txtLocalWages
        '
        Me.txtLocalWages.Location = New System.Drawing.Point(10, 515)
        Me.txtLocalWages.Name = "txtLocalWages"
        Me.txtLocalWages.Size = New System.Drawing.Size(200, 20)
        Me.txtLocalWages.TabIndex = 42
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(230, 500)
        Me.Label16.Name = "Label16"
        Me.Label16.TabIndex = 43
        Me.Label16.Text = "19  Local income tax"
        '
        'txtLocalIncome
        '
        Me.txtLocalIncome.Location = New System.Drawing.Point(230, 515)
        Me.txtLocalIncome.Name = "txtLocalIncome"
        Me.txtLocalIncome.Size = New System.Drawing.Size(200, 20)
        Me.txtLocalIncome.TabIndex = 44
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(470, 40)
        Me.Label17.Name = "Label17"
        Me.Label17.TabIndex = 45
        Me.Label17.Text = "1  Wages, tips, other compensation"
        '
        'txtWages
        '
        Me.txtWages.Location = New System.Drawing.Point(470, 55)
        Me.txtWages.Name = "txtWages"
        Me.txtWages.Size = New System.Drawing.Size(200, 20)
        Me.txtWages.ReadOnly = True
        Me.txtWages.TabIndex = 46
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(690, 40)
        Me.Label18.Name = "Label18"
        Me.Label18.TabIndex = 47
        Me.Label18.Text = "2  Federal income tax withheld"
        '
        'txtFedIncomeTWH
        '
        Me.txtFedIncomeTWH.Location = New System.Drawing.Point(690, 55)
        Me.txtFedIncomeTWH.Name = "txtFedIncomeTWH"
        Me.txtFedIncomeTWH.Size = New System.Drawing.Size(200, 20)
        Me.txtFedIncomeTWH.ReadOnly = True
        Me.txtFedIncomeTWH.TabIndex = 48
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(470, 82)
        Me.Label19.Name = "Label19"
        Me.Label19.TabIndex = 49
        Me.Label19.Text = "3  Social security wages"
        '
        'txtSSWages
        '
        Me.txtSSWages.Location = New System.Drawing.Point(470, 97)
        Me.txtSSWages.Name = "txtSSWages"
        Me.txtSSWages.Size = New System.Drawing.Size(200, 20)
        Me.txtSSWages.ReadOnly = True
        Me.txtSSWages.TabIndex = 50
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(690, 82)
        Me.Label20.Name = "Label20"
        Me.Label20.TabIndex = 51
        Me.Label20.Text = "4  Social security tax withheld"
        '
        'txtSSTWH
        '
        Me.txtSSTWH.Location = New System.Drawing.Point(690, 97)
        Me.txtSSTWH.Name = "txtSSTWH"
        Me.txtSSTWH.Size = New System.Drawing.Size(200, 20)
        Me.txtSSTWH.ReadOnly = True
        Me.txtSSTWH.TabIndex = 52
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(470, 124)
        Me.Label21.Name = "Label21"
        Me.Label21.TabIndex = 53
        Me.Label21.Text = "5  Medicare wages and tips"
        '
        'txtMedicareWagesTips
        '
        Me.txtMedicareWagesTips.Location = New System.Drawing.Point(470, 139)
        Me.txtMedicareWagesTips.Name = "txtMedicareWagesTips"
        Me.txtMedicareWagesTips.Size = New System.Drawing.Size(200, 20)
        Me.txtMedicareWagesTips.ReadOnly = True
        Me.txtMedicareWagesTips.TabIndex = 54
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(690, 124)
        Me.Label22.Name = "Label22"
        Me.Label22.TabIndex = 55
        Me.Label22.Text = "6  Medicare tax withheld"
        '
        'txtMedicareTWH
        '
        Me.txtMedicareTWH.Location = New System.Drawing.Point(690, 139)
        Me.txtMedicareTWH.Name = "txtMedicareTWH"
        Me.txtMedicareTWH.Size = New System.Drawing.Size(200, 20)
        Me.txtMedicareTWH.ReadOnly = True
        Me.txtMedicareTWH.TabIndex = 56
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(470, 166)
        Me.Label23.Name = "Label23"
        Me.Label23.TabIndex = 57
        Me.Label23.Text = "7  Social security tips"
        '
        'txtSSTips
        '
        Me.txtSSTips.Location = New System.Drawing.Point(470, 181)
        Me.txtSSTips.Name = "txtSSTips"
        Me.txtSSTips.Size = New System.Drawing.Size(200, 20)
        Me.txtSSTips.ReadOnly = True
        Me.txtSSTips.TabIndex = 58
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(690, 166)
        Me.Label24.Name = "Label24"
        Me.Label24.TabIndex = 59
        Me.Label24.Text = "8  Allocated tips"
        '
        'txtAllocatedTips
        '
        Me.txtAllocatedTips.Location = New System.Drawing.Point(690, 181)
        Me.txtAllocatedTips.Name = "txtAllocatedTips"
        Me.txtAllocatedTips.Size = New System.Drawing.Size(200, 20)
        Me.txtAllocatedTips.ReadOnly = True
        Me.txtAllocatedTips.TabIndex = 60
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(470, 208)
        Me.Label25.Name = "Label25"
        Me.Label25.TabIndex = 61
        Me.Label25.Text = "10  Dependent care benefits"
        '
        'txtDependentCareBenefits
        '
        Me.txtDependentCareBenefits.Location = New System.Drawing.Point(470, 223)
        Me.txtDependentCareBenefits.Name = "txtDependentCareBenefits"
        Me.txtDependentCareBenefits.Size = New System.Drawing.Size(200, 20)
        Me.txtDependentCareBenefits.ReadOnly = True
        Me.txtDependentCareBenefits.TabIndex = 62
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(690, 208)
        Me.Label26.Name = "Label26"
        Me.Label26.TabIndex = 63
        Me.Label26.Text = "11  Nonqualified plans"
        '
        'txtNonqualifiedPlans
        '
        Me.txtNonqualifiedPlans.Location = New System.Drawing.Point(690, 223)
        Me.txtNonqualifiedPlans.Name = "txtNonqualifiedPlans"
        Me.txtNonqualifiedPlans.Size = New System.Drawing.Size(200, 20)
        Me.txtNonqualifiedPlans.ReadOnly = True
        Me.txtNonqualifiedPlans.TabIndex = 64
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(470, 250)
        Me.Label27.Name = "Label27"
        Me.Label27.TabIndex = 65
        Me.Label27.Text = "12a  Deferred compensation"
        '
        'txtDeferredCompensation
        '
        Me.txtDeferredCompensation.Location = New System.Drawing.Point(470, 265)
        Me.txtDeferredCompensation.Name = "txtDeferredCompensation"
        Me.txtDeferredCompensation.Size = New System.Drawing.Size(200, 20)
        Me.txtDeferredCompensation.ReadOnly = True
        Me.txtDeferredCompensation.TabIndex = 66
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(690, 250)
        Me.Label28.Name = "Label28"
        Me.Label28.TabIndex = 67
        Me.Label28.Text = "13  For third-party sick pay use only"
        '
        'txtThirdPartySickPay
        '
        Me.txtThirdPartySickPay.Location = New System.Drawing.Point(690, 265)
        Me.txtThirdPartySickPay.Name = "txtThirdPartySickPay"
        Me.txtThirdPartySickPay.Size = New System.Drawing.Size(200, 20)
        Me.txtThirdPartySickPay.TabIndex = 68
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(470, 292)
        Me.Label29.Name = "Label29"
        Me.Label29.TabIndex = 69
        Me.Label29.Text = "14  Income tax withheld by third-party payer"
        '
        'txtIncomeBySickPay
        '
        Me.txtIncomeBySickPay.Location = New System.Drawing.Point(470, 307)
        Me.txtIncomeBySickPay.Name = "txtIncomeBySickPay"
        Me.txtIncomeBySickPay.Size = New System.Drawing.Size(200, 20)
        Me.txtIncomeBySickPay.TabIndex = 70
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(690, 292)
        Me.Label30.Name = "Label30"
        Me.Label30.TabIndex = 71
        Me.Label30.Text = "For Official Use Only"
        '
        'txtOfficeOnly
        '
        Me.txtOfficeOnly.Location = New System.Drawing.Point(690, 307)
        Me.txtOfficeOnly.Name = "txtOfficeOnly"
        Me.txtOfficeOnly.Size = New System.Drawing.Size(200, 20)
        Me.txtOfficeOnly.TabIndex = 72
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(470, 334)
        Me.Label31.Name = "Label31"
        Me.Label31.TabIndex = 73
        Me.Label31.Text = "Employer's contact person"
        '
        'txtContactPerson
        '
        Me.txtContactPerson.Location = New System.Drawing.Point(470, 349)
        Me.txtContactPerson.Name = "txtContactPerson"
        Me.txtContactPerson.Size = New System.Drawing.Size(200, 20)
        Me.txtContactPerson.TabIndex = 74
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(690, 334)
        Me.Label32.Name = "Label32"
        Me.Label32.TabIndex = 75
        Me.Label32.Text = "Employer's telephone number"
        '
        'txtPhoneNum
        '
        Me.txtPhoneNum.Location = New System.Drawing.Point(690, 349)
        Me.txtPhoneNum.Name = "txtPhoneNum"
        Me.txtPhoneNum.Size = New System.Drawing.Size(200, 20)
        Me.txtPhoneNum.TabIndex = 76
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(470, 376)
        Me.Label33.Name = "Label33"
        Me.Label33.TabIndex = 77
        Me.Label33.Text = "Employer's fax number"
        '
        'FaxNumTextBox
        '
        Me.FaxNumTextBox.Location = New System.Drawing.Point(470, 391)
        Me.FaxNumTextBox.Name = "FaxNumTextBox"
        Me.FaxNumTextBox.Size = New System.Drawing.Size(200, 20)
        Me.FaxNumTextBox.TabIndex = 78
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(690, 376)
        Me.Label34.Name = "Label34"
        Me.Label34.TabIndex = 79
        Me.Label34.Text = "Employer's email address"
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(690, 391)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(200, 20)
        Me.txtEmail.TabIndex = 80
        '
        'lblFormYear
        '
        Me.lblFormYear.AutoSize = True
        Me.lblFormYear.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblFormYear.Location = New System.Drawing.Point(790, 8)
        Me.lblFormYear.Name = "lblFormYear"
        Me.lblFormYear.TabIndex = 81
        '
        'lblInstruction
        '
        Me.lblInstruction.AutoSize = True
        Me.lblInstruction.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblInstruction.ForeColor = System.Drawing.Color.Blue
        Me.lblInstruction.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Underline)
        Me.lblInstruction.Location = New System.Drawing.Point(470, 10)
        Me.lblInstruction.Name = "lblInstruction"
        Me.lblInstruction.TabIndex = 82
        Me.lblInstruction.Text = "Instructions"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Label35.Location = New System.Drawing.Point(10, 8)
        Me.Label35.Name = "Label35"
        Me.Label35.TabIndex = 83
        Me.Label35.Text = "Form W-3  Transmittal of Wage and Tax Statements"
        '
        'IrsFormw3Uc
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtControlNumber)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtTotalNumber)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Is941CheckBox)
        Me.Controls.Add(Me.cbIsMilitary)
        Me.Controls.Add(Me.Is943CheckBox)
        Me.Controls.Add(Me.Is944CheckBox)
        Me.Controls.Add(Me.IsCt1CheckBox)
        Me.Controls.Add(Me.IsHouseholdCheckBox)
        Me.Controls.Add(Me.cbIsMedicare)
        Me.Controls.Add(Me.cbIsThirdPartySickPay)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cbIsNoneApply)
        Me.Controls.Add(Me.cbIs501c)
        Me.Controls.Add(Me.cbIsStateLocalNon501c)
        Me.Controls.Add(Me.cbIsStateLocal501c)
        Me.Controls.Add(Me.cbIsFederal)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtEstablishmentNumber)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtFilerEIN)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtFilerName)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtFilerAddressLine1)
        Me.Controls.Add(Me.txtFilerAddressLine2)
        Me.Controls.Add(Me.txtFilerAddressCityStateZip)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtFilerPhone)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtOtherEIN)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.cbbState)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txtStateId)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtStateWages)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.txtStateIncome)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.txtLocalWages)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.txtLocalIncome)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.txtWages)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.txtFedIncomeTWH)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.txtSSWages)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.txtSSTWH)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.txtMedicareWagesTips)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.txtMedicareTWH)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.txtSSTips)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.txtAllocatedTips)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.txtDependentCareBenefits)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.txtNonqualifiedPlans)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.txtDeferredCompensation)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.txtThirdPartySickPay)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.txtIncomeBySickPay)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.txtOfficeOnly)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.txtContactPerson)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.txtPhoneNum)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.FaxNumTextBox)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.txtEmail)
        Me.Controls.Add(Me.lblFormYear)
        Me.Controls.Add(Me.lblInstruction)
        Me.Controls.Add(Me.Label35)
        Me.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.Name = "IrsFormw3Uc"
        Me.Size = New System.Drawing.Size(920, 570)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
