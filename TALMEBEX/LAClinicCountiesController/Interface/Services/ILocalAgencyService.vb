Namespace LAClinicCountiesController.Interface.Services
    ''' <summary>
    ''' Declares no members; the shell registers LocalAgencyService under this key.
    ''' </summary>
    Public Interface ILocalAgencyService
    End Interface
End Namespace
