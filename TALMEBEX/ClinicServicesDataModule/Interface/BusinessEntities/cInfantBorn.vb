Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    Public Class cInfantBorn
        Inherits BaseEntity

        ''' <summary>
        ''' The infant's name in FullNameFirstNameFirst form.
        ''' </summary>
        Public Property InfantFullName As String

    End Class

End Namespace
