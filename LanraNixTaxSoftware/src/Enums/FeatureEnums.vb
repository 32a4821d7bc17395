Namespace Enums
    ''' <summary>The features of the e-file site that the program signs in to.</summary>
    Public Enum FeatureEnums
        EfileSite
    End Enum
End Namespace
