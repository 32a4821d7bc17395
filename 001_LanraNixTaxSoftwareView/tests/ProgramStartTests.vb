''' <summary>
''' Tests the main window and the E-File dialog. FreshDatabase sets the software title, and the
''' default MdiHost instance is shown. Menu and button clicks are then driven while Answered reads
''' and closes the modal windows they open.
''' </summary>
Public Class ProgramStartTests
    Public Sub New()
        FreshDatabase()
    End Sub

    <Fact>
    Public Sub MainWindowHasTheTitleAndItsMenuOpensEachScreen()
        ' FreshDatabase also clears the default MdiHost, so the next access builds a new window
        ' that takes the LSL title.
        FreshDatabase("LSL")
        Dim host = LanraNix.TaxSoftware.View.My.MyProject.Forms.MdiHost
        host.Show()

        Assert.Equal("LSL", host.Text)
        Assert.True(host.IsMdiContainer)
        Dim lists As New List(Of String)
        ' The seeing callback runs while EfileMsg is still shown, so the panels' Visible flags are
        ' collected before Answered closes it.
        Dim opened = Answered(Sub() host.mnuEfile.PerformClick(),
                              seeing:=Sub(f)
                                          Dim d = DirectCast(f, EfileMsg)
                                          lists.AddRange({d.pnlEfileTR, d.pnlEfileLSL, d.pnlACA}.Where(Function(p) p.Visible).Select(Function(p) p.Name))
                                      End Sub)
        Assert.Equal("E-File Here!: ", opened.Single().Substring(0, 14))
        ' With the title LSL, only the LSL panel is visible, because the title is not TR and
        ' contains no ACA.
        Assert.Equal({"pnlEfileLSL"}, lists)

        host.mnuQuickHelp.PerformClick()
        Dim help = Application.OpenForms.OfType(Of QuickHelpUserControl).Single()
        Assert.NotNull(help.picHelp.Image)
        Assert.Equal(FormBorderStyle.None, help.FormBorderStyle)
        ' A second click closes the open help window instead of showing another one.
        host.mnuQuickHelp.PerformClick()
        Assert.Empty(Application.OpenForms.OfType(Of QuickHelpUserControl))
        host.Close()
    End Sub

    <Fact>
    Public Sub SeasonMessageNamesTheProgramsTaxYear()
        Using dialog As New EfileMsg
            dialog.Show()
            Assert.Equal("E-Filing for 2025 tax forms begins November 1, 2025 and ends October 31, 2026.  You cannot e-file 2025 tax forms after this date.",
                         dialog.txtEfileDate.Text)
        End Using
    End Sub

    <Theory>
    <InlineData("TR", "E-File", "E-filing for 2025 tax forms is no longer available. It ended October 31, 2026.")>
    <InlineData("ACA", "ACA", "ACA e-filing for 2025 tax forms is no longer available. It ended October 31, 2026.")>
    Public Sub EfileAfterTheSeasonOnlySaysItIsNotAvailable(title As String, caption As String, message As String)
        FreshDatabase(title)
        Dim host = LanraNix.TaxSoftware.View.My.MyProject.Forms.MdiHost
        host.Show()
        Dim document As New Form With {.MdiParent = host}
        document.Show()
        Using dialog As New EfileMsg
            dialog.Show()

            ' The dialog and the MDI document are passed as known, so Answered leaves them open
            ' and reads and closes only the message box.
            Dim shown = Answered(Sub() dialog.btnEfile.PerformClick(), {dialog, document})

            Assert.Equal({caption & ": " & message}, shown)
            Assert.True(dialog.Visible)
            Assert.False(document.IsDisposed)
        End Using
        host.Close()
    End Sub
End Class
