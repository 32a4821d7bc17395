' Windows Forms user control for W-3 data. It declares the form's labels, check boxes, text boxes
' and panels, holds an IrsFormW3Vm, and tracks unsaved edits in the BChange flag. A host calls
' SetViewModel with a filer number, which clears the tax fields, has the view model retrieve
' payer, tax and state data, fills the controls, and then enables the control.
Imports LanraNix.TaxSoftware.ViewModel

Partial Public Class IrsFormw3Uc
    Inherits System.Windows.Forms.UserControl

    Public WithEvents Label41 As Label
    Public WithEvents Label16 As Label
    Public WithEvents Label11 As Label
    Public WithEvents Label13 As Label
    Public WithEvents Label12 As Label
    Public WithEvents Label57 As Label
    Public WithEvents Label20 As Label
    Public WithEvents Label46 As Label
    Friend WithEvents cbIsThirdPartySickPay As CheckBox
    Public WithEvents Label62 As Label
    Public WithEvents Label63 As Label
    Public WithEvents Label64 As Label
    Public WithEvents Label84 As Label
    Public WithEvents Label83 As Label
    Public WithEvents Label81 As Label
    Public WithEvents Label82 As Label
    Public WithEvents Label65 As Label
    Friend WithEvents cbIsStateLocal501c As CheckBox
    Friend WithEvents cbIsStateLocalNon501c As CheckBox
    Friend WithEvents cbIs501c As CheckBox
    Public WithEvents Label78 As Label
    Friend WithEvents cbIsNoneApply As CheckBox
    Public WithEvents Label79 As Label
    Friend WithEvents cbIsFederal As CheckBox
    Public WithEvents Label66 As Label
    Public WithEvents Label77 As Label
    Public WithEvents Label80 As Label
    Public WithEvents Label74 As Label
    Friend WithEvents pnDivider2 As Panel
    Friend WithEvents Panel38 As Panel
    Friend WithEvents Panel39 As Panel
    Public WithEvents txtWages As TextBox
    Public WithEvents txtDependentCareBenefits As TextBox
    Public WithEvents txtMedicareWagesTips As TextBox
    Public WithEvents txtSSWages As TextBox
    Public WithEvents txtFilerEIN As TextBox
    Public WithEvents Label14 As Label

    Private _currentRecipientVm As RecipientVm
    Private _selectedKindOfPayer As String
    Private _lastKeyCode As Integer
    Public BChange As Boolean = False


    Public Property CurrentMdiHostVm As MdiHostVm

    Public Sub New()
        InitializeComponent()
        ' Leaves the control marked as unchanged once InitializeComponent has run.
        BChange = False
    End Sub

    ''' <summary>
    ''' Created once per control instance, during construction, from whatever _currentRecipientVm
    ''' holds at that moment.
    ''' </summary>
    Public Vm As IrsFormW3Vm = New IrsFormW3Vm(_currentRecipientVm)

    Private ReadOnly _kindOfPayers As List(Of CheckBox) = New List(Of CheckBox)()
    Private ReadOnly _kindOfEmployers As List(Of CheckBox) = New List(Of CheckBox)()
    Dim _filer As Integer
    Dim _notEfileFiling As Integer

    ''' <summary>
    ''' Returns True exactly when BChange is True and has no other effect.
    ''' </summary>
    Public Function Changes() As Boolean

        If BChange = True Then
            Changes = True
        Else
            Changes = False
        End If

    End Function

    ''' <summary>
    ''' The ByRef arguments are only read here, and their values are kept in _filer and
    ''' _notEfileFiling. The tax fields are reset first, then the three view-model retrievals run,
    ''' then the fill steps. The control is enabled last, after loading finishes.
    ''' </summary>
    Public Overloads Sub SetViewModel(ByRef filer As Integer, ByRef notEfileFiling As Integer)
        _filer = filer
        _notEfileFiling = notEfileFiling
        Call ResetTaxData()
        Call Vm.RetrievePayerData(filer)
        Call Vm.RetrieveTaxData(filer, notEfileFiling, "", "")
        Call Vm.RetrieveTaxStates(filer, notEfileFiling)
        ' FillData receives the filer number as a string, so 42 becomes "42".
        Call FillData(CStr(filer))
        Call FillTaxData()
        Call LoadStates()
        Me.Enabled = True
    End Sub

End Class
