Public Class StringUtil
    ''' <summary>
    ''' Nine digits, with or without dashes, as an SSN (123-45-6789) or an EIN (12-3456789);
    ''' any other text is returned as it is.
    ''' </summary>
    Public Shared Function GetFormattedTaxId(text As String, isSsn As Boolean) As String
        Dim digits = New String(text.Where(Function(c) Char.IsDigit(c)).ToArray())
        If digits.Length <> 9 OrElse digits.Length + text.Count(Function(c) c = "-"c) <> text.Length Then Return text
        Return If(isSsn, digits.Substring(0, 3) & "-" & digits.Substring(3, 2) & "-" & digits.Substring(5), digits.Substring(0, 2) & "-" & digits.Substring(2))
    End Function
End Class
