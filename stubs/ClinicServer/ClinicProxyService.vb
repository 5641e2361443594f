' Stand-in for the clinic server: benefit families and certification snapshots kept in the data file.
Imports TALMEBEX.ClinicProxyService
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServer
    Public Class ClinicProxyService
        Implements IClinicProxyService

        Private ReadOnly _database As ClinicDatabase

        Public Sub New(ByVal database As ClinicDatabase)
            _database = database
        End Sub

        ''' <summary>
        ''' A fresh copy of the stored family, or Nothing for an unknown ID.
        ''' </summary>
        Public Function GetBenefitFamily(ByVal familyId As Guid) As cBenefitFamily Implements IClinicProxyService.GetBenefitFamily
            Return _database.GetFamily(familyId)
        End Function

        Public Function GetBenefitFamilyIds() As List(Of Guid) Implements IClinicProxyService.GetBenefitFamilyIds
            Return _database.Families.Select(Function(f) f.ID).ToList()
        End Function

        ''' <summary>
        ''' Writes the family back into the data file.
        ''' </summary>
        Public Function SaveBenefitFamily(ByVal family As cBenefitFamily) As Boolean Implements IClinicProxyService.SaveBenefitFamily
            If family Is Nothing Then Return False
            _database.PutFamily(family)
            Return True
        End Function

        Public Function GetCertificationSnapshotsByFamilyMemberId(ByVal familyMemberId As Guid) As ClientList(Of cCertificationSnapshot) Implements IClinicProxyService.GetCertificationSnapshotsByFamilyMemberId
            Return New ClientList(Of cCertificationSnapshot)(_database.GetSnapshots(familyMemberId))
        End Function

        ''' <summary>
        ''' Stores the snapshot in place of the one with its ID (or as a new one) and writes the data file.
        ''' </summary>
        Public Function SaveCertificationSnapshot(ByVal snapshot As cCertificationSnapshot) As Boolean Implements IClinicProxyService.SaveCertificationSnapshot
            If snapshot Is Nothing Then Return False
            _database.PutSnapshot(snapshot)
            Return True
        End Function
    End Class
End Namespace
