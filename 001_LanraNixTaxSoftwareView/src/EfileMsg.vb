' Shows the e-file season message on load and, when the e-file button is clicked, checks that
' e-filing may start before opening sign-in. The button checks availability, with the ACA or
' general check chosen by the host window title, and may also test the Internet connection. It
' then closes the MDI children, refreshes the view model and opens a login or account-creation
' dialog, chosen by a database flag, passing the same CurrMdiHostVm to either dialog.
#Region "Option Directives"
Option Strict On
Option Explicit On
Option Infer Off
#End Region

Imports LanraNix.TaxSoftware.ViewModel
Imports LanraNix.TaxSoftware.Enums
Imports LanraNix.Utilities

Public Class EfileMsg
    Public CurrMdiHostVm As MdiHostVm = New MdiHostVm
    Private Sub btnEfile_Click(sender As Object, e As EventArgs) Handles btnEfile.Click
        ' A title containing "ACA" selects the ACA availability flag and message; any other title
        ' uses the general ones.
        If MdiHost.Text.Contains("ACA") Then
            If CurrMdiHostVm.IsAcaEfileAvailable = False Then
                MsgBox(CurrMdiHostVm.EfileAcaAvailable, MsgBoxStyle.Information, BaseVm.SoftwareTitle)
                Exit Sub
            End If
        Else
            If CurrMdiHostVm.IsEfileAvailable = False Then
                MsgBox(CurrMdiHostVm.EfileAvailable, MsgBoxStyle.Information, "E-File")
                Exit Sub
            End If
        End If
        ' The connectivity test runs only when the view model's CheckInternetConnection setting is
        ' on.
        If CurrMdiHostVm.CheckInternetConnection Then
            If CurrMdiHostVm.IsInternetConnected() = False Then
                MsgBox("Unable to connect to the Internet." & vbCrLf & "Please check your Internet connection and try again.", MsgBoxStyle.Information, "E-file")
                Exit Sub
            End If
        End If
        Me.Hide()
        For Each child As Form In MdiHost.MdiChildren
            child.Close()
        Next

        CurrMdiHostVm.GetData()
        ' Only the first row's IsUsed text equal to "True" leads to login; any other value opens
        ' account creation, and an empty result throws.
        If DbUtils.ExecuteSqLiteDataset(Base.DataConnString, QueryBuilder.GetPreparer).Tables(0).Rows(0)("IsUsed").ToString = "True" Then
            If CurrMdiHostVm.IsEfileSeasonEnding() Then
                CurrMdiHostVm.EfileSeasonDuration()
                ' When the season is ending, this form is passed as owner with the EfileSite
                ' feature name; otherwise MdiHost is passed with "ElectronicFiling".
                Dim Login As LoginIn = New LoginIn(CurrMdiHostVm, Me, FeatureEnums.EfileSite.ToString()) With {.StartPosition = FormStartPosition.CenterScreen}
                Login.ShowDialog()
            Else
                Dim Login As LoginIn = New LoginIn(CurrMdiHostVm, MdiHost, "ElectronicFiling") With {.StartPosition = FormStartPosition.CenterScreen}
                Login.ShowDialog()
            End If
        Else
            Dim CreateAccount As New CreateAcount(CurrMdiHostVm) With
            {
            .GetLoginin = "getLoginin",
            .StartPosition = FormStartPosition.CenterParent}
            CreateAccount.ShowDialog()
        End If
        ' The form stays hidden while the modal dialog is open and closes once the dialog returns.
        Me.Close()
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub EfileMsg_Load(sender As Object, e As EventArgs) Handles Me.Load
        txtEfileDate.Text = CurrMdiHostVm.EfileSeasonMessage()
    End Sub
End Class
