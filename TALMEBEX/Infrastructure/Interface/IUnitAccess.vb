Namespace Infrastructure.Interface
    ''' <summary>
    ''' A staff member's rights on one unit of the application, such as "CT Certification".
    ''' </summary>
    Public Interface IUnitAccess
        ReadOnly Property CanAdd As Boolean
        ReadOnly Property CanEdit As Boolean
        ReadOnly Property CanDelete As Boolean
        ReadOnly Property CanView As Boolean
    End Interface
End Namespace
