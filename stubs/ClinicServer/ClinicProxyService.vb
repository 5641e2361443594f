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
        ''' A fresh copy of the stored family, or Nothing for an unknown ID. Each certification comes with the
        ''' snapshot taken for it (its family member's latest stored one with the same start date), as the
        ''' server's family does.
        ''' </summary>
        Public Function GetBenefitFamily(ByVal familyId As Guid) As cBenefitFamily Implements IClinicProxyService.GetBenefitFamily
            Dim family As cBenefitFamily = _database.GetFamily(familyId)
            If family Is Nothing Then Return Nothing
            For Each member As cFamilyMember In family.cFamilyMemberList.Where(Function(m) m.Participant IsNot Nothing)
                Dim snapshots As List(Of cCertificationSnapshot) = _database.GetSnapshots(member.ID)
                For Each certification As cCertification In member.Participant.cApplicationList.SelectMany(Function(a) a.cCertificationList)
                    certification.CertificationSnapshot = snapshots.LastOrDefault(Function(s) s.CertificationStartDt.HasValue AndAlso s.CertificationStartDt.Value.Date = certification.StartDt.Date)
                Next
            Next
            Return family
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
