Namespace Infrastructure.Control
    ''' <summary>The kind of value an input control accepts.</summary>
    Public Enum AcceptedType
        [String]
    End Enum
End Namespace
