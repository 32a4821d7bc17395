Imports System.Globalization

Public Class ValidationList
    ''' <summary>
    ''' An amount with two decimals (1234.5 gives 1234.50, or 1,234.50 with thousands); text
    ''' that is not a number is returned as it is, so the validator can name it.
    ''' </summary>
    Public Shared Function FormatNumber(text As String, withThousands As Boolean) As String
        Dim value As Decimal
        If Not Decimal.TryParse(text, NumberStyles.Number, CultureInfo.InvariantCulture, value) Then Return text
        Return value.ToString(If(withThousands, "#,##0.00", "0.00"), CultureInfo.InvariantCulture)
    End Function
End Class
