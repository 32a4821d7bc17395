Public Class WebApiCall
    ''' <summary>Opens the file or address with the system's viewer (xdg-open on Linux).</summary>
    Public Shared Function OpenSite(path As String) As Process
        If Environment.OSVersion.Platform <> PlatformID.Unix Then Return Process.Start(path)
        If Not path.Contains("://") Then path = path.Replace("\"c, IO.Path.DirectorySeparatorChar)
        Return Process.Start("xdg-open", """" & path & """")
    End Function
End Class
