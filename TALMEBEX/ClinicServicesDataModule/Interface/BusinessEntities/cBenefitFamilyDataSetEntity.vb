Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' Records saved with the benefit family that are not part of its object graph: the certification snapshots.
    ''' </summary>
    Public Class cBenefitFamilyDataSetEntity

        Public Property cCertificationSnapshotList As New ClientList(Of cCertificationSnapshot)

    End Class

End Namespace
