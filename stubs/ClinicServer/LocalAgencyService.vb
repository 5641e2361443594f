' Stand-in for the clinic server's local agency service: the module takes it but calls nothing on it.
Imports TALMEBEX.LAClinicCountiesController.Interface.Services

Namespace ClinicServer
    Public Class LocalAgencyService
        Implements ILocalAgencyService
    End Class
End Namespace
