Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    Public Class cIncomeDetermDetail
        Inherits BaseEntity

        ''' <summary>
        ''' How the income was proven.
        ''' </summary>
        Public Property DetermMethodCd As String

    End Class

End Namespace
