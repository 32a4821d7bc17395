''' <summary>
''' Declares the public MasterPayers class, with no members defined in this declaration.
''' </summary>
Public Class MasterPayers

End Class
