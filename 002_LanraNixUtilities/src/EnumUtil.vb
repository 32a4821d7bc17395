Imports System.ComponentModel

Public Class EnumUtil
    ''' <summary>The value's Description attribute, or its name where it has none.</summary>
    Public Shared Function GetEnumDescription(value As [Enum]) As String
        Dim field = value.GetType().GetField(value.ToString())
        Dim description = CType(Attribute.GetCustomAttribute(field, GetType(DescriptionAttribute)), DescriptionAttribute)
        Return If(description Is Nothing, value.ToString(), description.Description)
    End Function
End Class
