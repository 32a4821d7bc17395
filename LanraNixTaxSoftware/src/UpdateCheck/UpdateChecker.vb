Imports System.ComponentModel
Imports System.IO
Imports System.Net
Imports System.Threading

Namespace UpdateCheck
    ''' <summary>
    ''' Checks the update location (the UpdateUrl setting) for a newer version of a product and
    ''' downloads its setup file. The location holds, for each product, product-ID.txt: the latest
    ''' version on its first line and the setup file's name on its second; the setup file lies
    ''' beside it and is downloaded to the temporary folder. DownloadFileStarted is raised on the
    ''' thread that started the check; progress and completion come from the download's thread.
    ''' </summary>
    Public Class UpdateChecker
        Public Event DownloadFileStarted(sender As Object)
        Public Event DownloadProgressChanged(sender As Object, e As DownloadProgressChangedEventArgs)
        Public Event DownloadFileCompleted(sender As Object, e As AsyncCompletedEventArgs)

        Private ReadOnly _version As String
        Private ReadOnly _productId As Integer

        Public Sub New(version As String, productId As Integer)
            _version = version
            _productId = productId
        End Sub

        Public Sub PerformCheckAsynch()
            Dim caller = SynchronizationContext.Current
            Dim location As New Uri(ConfigurationManager.AppSettings("UpdateUrl"))
            ThreadPool.QueueUserWorkItem(
                Sub()
                    Dim check As New WebClient
                    AddHandler check.DownloadStringCompleted,
                        Sub(sender, e)
                            If e.Error IsNot Nothing OrElse e.Cancelled Then Return
                            Dim lines = e.Result.Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
                            If New Version(lines(0).Trim()) <= New Version(_version) Then Return
                            If caller Is Nothing Then
                                RaiseEvent DownloadFileStarted(Me)
                            Else
                                caller.Send(Sub(state) RaiseEvent DownloadFileStarted(Me), Nothing)
                            End If
                            Dim setup As New WebClient
                            AddHandler setup.DownloadProgressChanged, Sub(s, progress) RaiseEvent DownloadProgressChanged(Me, progress)
                            AddHandler setup.DownloadFileCompleted, Sub(s, done) RaiseEvent DownloadFileCompleted(Me, done)
                            setup.DownloadFileAsync(New Uri(location, lines(1).Trim()), Path.Combine(Path.GetTempPath(), lines(1).Trim()))
                        End Sub
                    ' The check is a download too: its UserState tells it from the setup file's.
                    check.DownloadStringAsync(New Uri(location, "product-" & _productId & ".txt"), "version check")
                End Sub)
        End Sub
    End Class
End Namespace
