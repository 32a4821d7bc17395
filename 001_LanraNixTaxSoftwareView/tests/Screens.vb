<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The program's database, made fresh from the shipped schema, and a way to answer the dialogs
''' that a test's click opens.
''' </summary>
Public Module Screens
    Public Sub FreshDatabase(Optional title As String = "TR")
        Dim file = "TaxSoftware_2025.tests.db"
        If IO.File.Exists(file) Then IO.File.Delete(file)
        Dim schema = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Database", "TaxSoftware_2025.sql")
        DbUtils.ExecuteSqLiteDataset(Base.DataConnString, IO.File.ReadAllText(schema))
        Run("UPDATE Setting SET SoftwareTitle = @p0", title)
        LanraNix.TaxSoftware.View.My.MyProject.Forms.MdiHost = Nothing
    End Sub

    Public Function Run(sql As String, ParamArray values() As Object) As DataTable
        Dim params As New Dictionary(Of String, Object)
        For i = 0 To values.Length - 1
            params("@p" & i) = values(i)
        Next
        Dim ds = DbUtils.ExecuteSqLiteDataset(Base.DataConnString, sql, params)
        Return If(ds.Tables.Count > 0, ds.Tables(0), Nothing)
    End Function

    ''' <summary>
    ''' Runs the action; each modal window it opens (a message box included) is read and closed.
    ''' Returns each as "caption: text"; seeing, if given, looks at each one while it is still shown.
    ''' </summary>
    Public Function Answered(action As Action, Optional known As IEnumerable(Of Form) = Nothing,
                             Optional seeing As Action(Of Form) = Nothing) As List(Of String)
        Dim seen As New List(Of String)
        Dim before = Application.OpenForms.Cast(Of Form).Concat(If(known, {})).ToList()
        Dim timer As New Timer With {.Interval = 150}
        AddHandler timer.Tick,
            Sub()
                For Each f In Application.OpenForms.Cast(Of Form).Where(Function(o) Not before.Contains(o) AndAlso o.Visible).ToList()
                    seen.Add(f.Text & ": " & DialogText(f))
                    seeing?.Invoke(f)
                    f.Close()
                Next
            End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Stop()
        End Try
        Return seen
    End Function

    Private Function DialogText(f As Form) As String
        Dim field = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Return If(field IsNot Nothing, CStr(field.GetValue(f)), String.Join(" ", f.Controls.Cast(Of Control).Select(Function(c) c.Text)))
    End Function
End Module
