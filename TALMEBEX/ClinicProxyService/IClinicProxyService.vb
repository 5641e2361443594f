Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicProxyService
    ''' <summary>
    ''' The clinic server: loads and saves benefit families and certification snapshots.
    ''' </summary>
    Public Interface IClinicProxyService
        ''' <summary>
        ''' Loads one benefit family by its Guid.
        ''' </summary>
        Function GetBenefitFamily(ByVal familyId As Guid) As cBenefitFamily
        Function GetBenefitFamilyIds() As List(Of Guid)
        ''' <summary>
        ''' Only a Boolean comes back, so a caller holding the family gets no refreshed copy of it
        ''' from the save.
        ''' </summary>
        Function SaveBenefitFamily(ByVal family As cBenefitFamily) As Boolean
        ''' <summary>
        ''' Snapshots are looked up by a family member's Guid, not the family's, and come back as a
        ''' ClientList rather than a List.
        ''' </summary>
        Function GetCertificationSnapshotsByFamilyMemberId(ByVal familyMemberId As Guid) As ClientList(Of cCertificationSnapshot)
        Function SaveCertificationSnapshot(ByVal snapshot As cCertificationSnapshot) As Boolean
    End Interface
End Namespace
