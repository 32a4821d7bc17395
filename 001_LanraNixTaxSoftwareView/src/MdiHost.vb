Imports LanraNix.TaxSoftware.ViewModel

''' <summary>
''' The main window: every screen opens from its menu, documents as its MDI children.
''' </summary>
Public Class MdiHost
    Inherits Form

    Friend WithEvents MainMenu As New MenuStrip
    Friend WithEvents mnuEfile As New ToolStripMenuItem("&E-File")
    Friend WithEvents mnuQuickHelp As New ToolStripMenuItem("&Quick Help")
    Friend WithEvents mnuUpdate As New ToolStripMenuItem("Check for &Update")
    Friend WithEvents mnuPayersList As New ToolStripMenuItem("&Payers List")
    Friend WithEvents mnuW3 As New ToolStripMenuItem("&W-3 Transmittal")

    Public Sub New()
        IsMdiContainer = True
        Text = BaseVm.SoftwareTitle
        Size = New Size(1000, 900)
        StartPosition = FormStartPosition.CenterScreen
        MainMenu.Items.AddRange({mnuEfile, mnuW3, mnuPayersList, mnuUpdate, mnuQuickHelp})
        MainMenuStrip = MainMenu
        Controls.Add(MainMenu)
    End Sub

    Private Sub mnuEfile_Click(sender As Object, e As EventArgs) Handles mnuEfile.Click
        Using dialog As New EfileMsg
            ' The forms list of this software title; btnEfile_Click decides ACA the same way.
            dialog.pnlACA.Visible = Text.Contains("ACA")
            dialog.pnlEfileLSL.Visible = Text = "LSL"
            dialog.pnlEfileTR.Visible = Text = "TR"
            dialog.ShowDialog(Me)
        End Using
    End Sub

    Private help As QuickHelpUserControl

    ''' <summary>Shows the borderless help window, or closes it when it is open.</summary>
    Private Sub mnuQuickHelp_Click(sender As Object, e As EventArgs) Handles mnuQuickHelp.Click
        If help IsNot Nothing AndAlso Not help.IsDisposed Then
            help.Close()
            Return
        End If
        help = New QuickHelpUserControl With {.StartPosition = FormStartPosition.CenterParent}
        help.Show(Me)
    End Sub

    ''' <summary>The download window shows itself only when a newer version is being downloaded.</summary>
    Private Sub mnuUpdate_Click(sender As Object, e As EventArgs) Handles mnuUpdate.Click
        ' The window keeps itself: it shows once a newer version downloads and closes when done.
        Dim download As New UpdateDownload(Configuration.ConfigurationManager.AppSettings("ProgramVersion"),
                                           CInt(Configuration.ConfigurationManager.AppSettings("ProductId")))
    End Sub

    Private Sub mnuW3_Click(sender As Object, e As EventArgs) Handles mnuW3.Click
        Dim dialog As New DataList With {.MdiParent = Me}
        dialog.Show()
    End Sub

    Private Sub mnuPayersList_Click(sender As Object, e As EventArgs) Handles mnuPayersList.Click
        Dim report As New MasterPayers
        report.ShowPreview()
    End Sub
End Class
