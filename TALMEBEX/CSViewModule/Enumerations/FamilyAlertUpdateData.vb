Namespace CSViewModule.Enumerations
    ''' <summary>
    ''' The certification alerts a screen asks to recompute for the family.
    ''' </summary>
    Public Enum FamilyAlertUpdateData
        ''' <summary>A participant's latest certification ends after today.</summary>
        HasFutureCertificationEnd
        ''' <summary>A participant has both a current certification and one that starts later.</summary>
        HasCurrentAndFutureCertification
        ''' <summary>A participant has neither a current nor a future certification.</summary>
        NotHaveCurrentAndFutureCertification
    End Enum
End Namespace
