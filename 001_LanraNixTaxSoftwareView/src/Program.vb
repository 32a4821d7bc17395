''' <summary>
''' Starts the program with its main window.
''' </summary>
Module Program
    <STAThread>
    Sub Main()
        Application.EnableVisualStyles()
        Application.Run(MdiHost)
    End Sub
End Module
