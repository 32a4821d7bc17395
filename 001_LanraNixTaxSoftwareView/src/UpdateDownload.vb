' Shows progress of an update download in a window that cannot be closed until the download ends.
' The constructor creates an UpdateChecker, hooks its started, progress and completed events, and
' starts the check. The window is shown only when the download starts. Progress events write a
' percentage field that a BackgroundWorker, started on Load, passes to the progress bar.
' Completion sets _finished, unhooks the checker and stops the worker, then closes the window and
' flags the update on the host view model.
Imports System.ComponentModel
Imports LanraNix.TaxSoftware.UpdateCheck
Public Class UpdateDownload
    Private checker As UpdateChecker
    ''' <summary>
    ''' Starts True and is set False only by a completed download.
    ''' </summary>
    Public ByUser As Boolean = True
    Private _finished As Boolean = False
    Private percentage As Integer
    Private Delegate Sub DownloadStarted(sender As Object)
    Private Delegate Sub ProgressChanged(sender As Object, e As System.Net.DownloadProgressChangedEventArgs)
    Private Delegate Sub FileCompleted(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)
    ''' <summary>
    ''' An exception from starting the check is shown in a message box, and the form is still
    ''' constructed.
    ''' </summary>
    Public Sub New(version As String, productId As Integer)
        InitializeComponent()
        checker = New UpdateChecker(version, productId)
        ' Handlers are attached before the check starts, so events raised during it reach the
        ' form.
        AddHandler checker.DownloadFileStarted, AddressOf FileDownloadStarted
        AddHandler checker.DownloadProgressChanged, AddressOf DownloadProgressChanged
        AddHandler checker.DownloadFileCompleted, AddressOf DownloadFileCompleted
        Try
            checker.PerformCheckAsynch()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub UpdateDownload_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = "Program update is currently downloading ..."
        bw.WorkerSupportsCancellation = True
        bw.WorkerReportsProgress = True   'To report progress from the background worker you need to set this property to true.
        ' RunWorkerAsync throws if the worker is already running, so a busy worker is left alone.
        If bw.IsBusy <> True Then


            bw.RunWorkerAsync()   'Start the asynchronous operation.
        End If

    End Sub
    Private Sub FileDownloadStarted(sender As Object)
        ' Checker events may arrive on another thread, so the call is repeated on the UI thread
        ' through Invoke with the same arguments.
        If InvokeRequired Then
            Dim d As New DownloadStarted(AddressOf FileDownloadStarted)
            Me.Invoke(d, New Object() {sender})
        Else
            Me.Show()

        End If
    End Sub
    Private Sub DownloadProgressChanged(sender As Object, e As System.Net.DownloadProgressChangedEventArgs)
        If Not (Me.IsDisposed Or _finished) Then

            If Me.InvokeRequired Or Me.ProgressBar1.InvokeRequired Then
                Dim d As New ProgressChanged(AddressOf DownloadProgressChanged)
                Try
                    ' A failed Invoke, for example while the form is being disposed, is ignored.
                    Me.Invoke(d, New Object() {sender, e})
                Catch ex As Exception

                End Try
                If Me.IsDisposed Or _finished Then Return
            Else
                ' Integer assignment rounds the Double ratio, e.g. 512 of 2048 bytes gives 25. An unknown
                ' size (-1) leaves the percentage as it is.
                If e.TotalBytesToReceive > 0 Then percentage = e.BytesReceived / e.TotalBytesToReceive * 100
            End If

        End If
    End Sub
    Private Sub DownloadFileCompleted(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)
        ' Only a completion with no UserState ends the download; any other is ignored. The window
        ' closes either way, but only a download that neither failed nor was cancelled is the update.
        If e.UserState Is Nothing Then
            ' Set before Close so that FormClosing lets the window close.
            _finished = True
            ByUser = False
            ' On a worker thread this block runs first there and again inside the invoked call. By
            ' then checker is Nothing, so the guard skips unhooking a second time.
            If checker IsNot Nothing Then
                RemoveHandler checker.DownloadFileStarted, AddressOf FileDownloadStarted
                RemoveHandler checker.DownloadProgressChanged, AddressOf DownloadProgressChanged
                RemoveHandler checker.DownloadFileCompleted, AddressOf DownloadFileCompleted
            End If
            checker = Nothing
            ' Ends the reporting loop in bw_Dowork.
            bw.CancelAsync()
            If Me.InvokeRequired Then
                Dim d As New FileCompleted(AddressOf DownloadFileCompleted)
                Me.Invoke(d, New Object() {sender, e})
            Else

                Me.Close()
                If e.Error IsNot Nothing Then
                    MsgBox(e.Error.Message)
                ElseIf Not e.Cancelled Then
                    ViewModel.MdiHostVm.BUpdate = True
                End If
            End If

        End If
    End Sub

    Private Sub UpdateDownload_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Until the download completes, every close request, including the user's, is refused.
        If _finished Then
            e.Cancel = False
            bw.CancelAsync()
        Else
            e.Cancel = True
        End If
    End Sub


    Private Sub bw_Dowork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bw.DoWork
        ' Reports every 500 ms until the completed download cancels the worker.
        Do Until bw.CancellationPending
            ' The percentage is written by DownloadProgressChanged and only read here, so the bar
            ' shows the latest value at most 500 ms late.
            bw.ReportProgress(percentage, percentage.ToString)
            System.Threading.Thread.Sleep(500)
        Loop
    End Sub

    Private Sub bw_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bw.ProgressChanged
        Try
            ' Any exception from setting the bar, for example after the form is gone, is
            ' discarded.
            Me.ProgressBar1.Invoke(Sub() Me.ProgressBar1.Value = e.ProgressPercentage)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub UpdateDownload_Shown(sender As Object, e As EventArgs) Handles Me.Shown

    End Sub
End Class
