Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' The certification snapshots loaded for one family member.
    ''' </summary>
    Public Class cCertificationSnapshotDataSetEntity

        Public Property cCertificationSnapshotList As New ClientList(Of cCertificationSnapshot)

    End Class

End Namespace
