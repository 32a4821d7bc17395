''' <summary>
''' A class visible within its assembly that declares no members.
''' </summary>
Friend Class QuickHelpUserControl

End Class
