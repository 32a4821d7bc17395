''' <summary>
''' Builds one QueryBuilder script or query by name, runs it on a database file and prints what
''' comes back. Usage: QueryBuilderExample.exe DATABASE METHOD [ARGUMENT ...] [@Name=VALUE ...]
''' </summary>
Module Program
    Function Main(args As String()) As Integer
        If args.Length < 2 Then
            Console.Error.WriteLine("usage: QueryBuilderExample.exe DATABASE METHOD [ARGUMENT ...] [@Name=VALUE ...]")
            Return 2
        End If
        Dim values = args.Skip(2).Where(Function(a) Not a.StartsWith("@")).ToArray()
        Dim parameters = args.Skip(2).Where(Function(a) a.StartsWith("@")).
            ToDictionary(Function(a) a.Split("="c)(0), Function(a) CObj(a.Substring(a.IndexOf("="c) + 1)))
        Dim method = GetType(LanraNix.Utilities.QueryBuilder).GetMethods().
            Single(Function(m) m.Name = args(1) AndAlso m.GetParameters().Length = values.Length)
        Dim typed = method.GetParameters().
            Select(Function(p, i) Convert.ChangeType(values(i), If(p.ParameterType.IsByRef, p.ParameterType.GetElementType(), p.ParameterType))).ToArray()
        Dim sql = CStr(method.Invoke(Nothing, typed))
        Dim connString = "Data Source=" & args(0) & ";Version=3;"
        Dim result = LanraNix.Utilities.DbUtils.ExecuteSqLiteDataset(connString, sql, parameters)
        ' A view rebuild selects nothing: read back the views it made.
        For Each made As Text.RegularExpressions.Match In Text.RegularExpressions.Regex.Matches(sql, "CREATE VIEW (\w+)", Text.RegularExpressions.RegexOptions.IgnoreCase)
            result.Merge(LanraNix.Utilities.DbUtils.ExecuteSqLiteDataset(connString, "SELECT * FROM " & made.Groups(1).Value))
        Next
        For Each table As DataTable In result.Tables
            Console.WriteLine(String.Join(" | ", table.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName)))
            For Each row As DataRow In table.Rows
                Console.WriteLine(String.Join(" | ", row.ItemArray.Select(Function(v) v.ToString())))
            Next
        Next
        Return 0
    End Function
End Module
