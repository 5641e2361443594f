' Stand-in for the clinic server's entity translator: the module takes it but calls nothing on it.
Imports TALMEBEX.Infrastructure.Interface.Services

Namespace ClinicServer
    Public Class EntityTranslatorService
        Implements IEntityTranslatorService
    End Class
End Namespace
