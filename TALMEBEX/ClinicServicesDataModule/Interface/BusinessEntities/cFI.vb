Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' A food instrument, usable from FirstUseDt to LastUseDt.
    ''' </summary>
    Public Class cFI
        Inherits BaseEntity

        Public Property FirstUseDt As DateTimeOffset
        Public Property LastUseDt As Nullable(Of DateTimeOffset)

    End Class

End Namespace
