Imports System.Threading

''' <summary>
''' Each test gets its own served folder and a local HTTP server, and Dispose kills that server when
''' the test ends.
''' </summary>
Public Class UpdateDownloadTests
    Implements IDisposable

    Private ReadOnly served As String = Path.Combine(Path.GetTempPath(), "updates-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly server As Process
    Private ReadOnly setupFile As String = Path.Combine(Path.GetTempPath(), "TaxSoftwareSetup-test.exe")
    ''' <summary>
    ''' The download is compared whole against these 300,000 generated bytes, so a short or altered
    ''' file fails the test.
    ''' </summary>
    Private ReadOnly setupBytes As Byte() = Enumerable.Range(0, 300000).Select(Function(i) CByte(i Mod 251)).ToArray()

    ''' <summary>Serves a folder with version 25.2.0.0 of product 1 on this machine.</summary>
    Public Sub New()
        Directory.CreateDirectory(served)
        ' The version file gives the newest version on its first line and the setup file name on
        ' its second; the failure test rewrites that name.
        File.WriteAllText(Path.Combine(served, "product-1.txt"), "25.2.0.0" & vbLf & "TaxSoftwareSetup-test.exe" & vbLf)
        File.WriteAllBytes(Path.Combine(served, "TaxSoftwareSetup-test.exe"), setupBytes)
        If File.Exists(setupFile) Then File.Delete(setupFile)
        server = Process.Start(New ProcessStartInfo("python3", "-m http.server 8765 --bind 127.0.0.1 --directory " & served) With {.UseShellExecute = False, .RedirectStandardError = True})
        ' Polls the port up to 50 times, 100 ms apart, so a test starts only once the server
        ' accepts connections or about five seconds have passed.
        For i = 1 To 50
            Try
                Using probe As New Net.Sockets.TcpClient("127.0.0.1", 8765)
                    Exit For
                End Using
            Catch ex As Exception
                Thread.Sleep(100)
            End Try
        Next
        ' Installs a Windows Forms synchronization context on the test thread, so work posted to
        ' that context runs when PumpUntil calls DoEvents.
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        ' BUpdate is shared and outlives a test, so it is reset before each test.
        MdiHostVm.BUpdate = False
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        server.Kill()
    End Sub

    ''' <summary>
    ''' Returns when done is true or the time runs out, without failing; the asserts that follow
    ''' decide the result.
    ''' </summary>
    Private Shared Sub PumpUntil(done As Func(Of Boolean), Optional seconds As Integer = 20)
        Dim until = Date.Now.AddSeconds(seconds)
        While Not done() AndAlso Date.Now < until
            Application.DoEvents()
            Thread.Sleep(20)
        End While
    End Sub

    <Fact>
    Public Sub NewerVersionIsDownloadedWholeAndTheWindowClosesItself()
        Dim window As New UpdateDownload("25.1.0.0", 1)
        Dim shown = False
        AddHandler window.Shown, Sub() shown = True

        PumpUntil(Function() MdiHostVm.BUpdate)

        Assert.True(shown)
        Assert.True(MdiHostVm.BUpdate)
        Assert.True(window.IsDisposed)
        Assert.Equal(setupBytes, File.ReadAllBytes(setupFile))
    End Sub

    <Fact>
    Public Sub AFailedDownloadIsReportedAndIsNoUpdate()
        File.WriteAllText(Path.Combine(served, "product-1.txt"), "25.2.0.0" & vbLf & "Missing.exe" & vbLf)
        Dim window As New UpdateDownload("25.1.0.0", 1)

        ' The message box carrying the server's 404 for Missing.exe is read and closed; the window
        ' is passed as known, so Answered leaves it alone.
        Dim seen = Answered(Sub() PumpUntil(Function() window.IsDisposed), {window})

        Assert.True(window.IsDisposed)
        Assert.False(MdiHostVm.BUpdate)
        Assert.Contains("404", Assert.Single(seen))
    End Sub

    <Theory>
    <InlineData("25.2.0.0")>
    <InlineData("26.0.0.0")>
    Public Sub SameOrNewerProgramDownloadsNothingAndShowsNothing(version As String)
        Dim window As New UpdateDownload(version, 1)

        ' The condition never holds, so this call only pumps messages for two seconds, giving any
        ' download time to start.
        PumpUntil(Function() False, 2)

        Assert.False(window.Visible)
        Assert.False(File.Exists(setupFile))
        Assert.False(MdiHostVm.BUpdate)
    End Sub

    <Fact>
    Public Sub UserCannotCloseTheWindowBeforeTheDownloadCompletes()
        Dim window As New UpdateDownload("25.2.0.0", 1)
        window.Show()

        ' The served version equals the program's version, so no download completes; Close is
        ' refused and the window stays, which is why the test disposes it.
        window.Close()

        Assert.True(window.Visible)
        Assert.False(window.IsDisposed)
        window.Dispose()
    End Sub
End Class
