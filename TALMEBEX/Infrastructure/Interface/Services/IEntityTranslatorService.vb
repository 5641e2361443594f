Namespace Infrastructure.Interface.Services
    ''' <summary>
    ''' Declares no members; the shell registers its service under this key.
    ''' </summary>
    Public Interface IEntityTranslatorService
    End Interface
End Namespace
