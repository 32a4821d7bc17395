Imports System.ComponentModel

Namespace Enums
    ''' <summary>The W-3's box b, kind of payer; the descriptions are the stored values.</summary>
    Public Enum KindOfPayerEnum
        <Description("941")> F941
        <Description("Military")> Military
        <Description("943")> F943
        <Description("944")> F944
        <Description("CT-1")> CT_1
        <Description("Hshld. emp.")> Household
        <Description("Medicare govt. emp.")> Medicare
    End Enum

    ''' <summary>The W-3's box b, kind of employer; the descriptions are the stored values.</summary>
    Public Enum KindOfEmployerEnum
        <Description("None apply")> None
        <Description("501c non-govt.")> f501Ncompany
        <Description("State/local non-501c")> StateOrLocalNon501
        <Description("State/local 501c")> f501Ccompany
        <Description("Federal govt.")> Federal
    End Enum
End Namespace
