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
        ''' snapshot taken for it (its family member's latest stored one with the same start date), and each
        ''' termination with the name of the staff member who recorded it, as the server's family does.
        ''' </summary>
        Public Function GetBenefitFamily(ByVal familyId As Guid) As cBenefitFamily Implements IClinicProxyService.GetBenefitFamily
            Dim family As cBenefitFamily = _database.GetFamily(familyId)
            If family Is Nothing Then Return Nothing
            For Each member As cFamilyMember In family.cFamilyMemberList.Where(Function(m) m.Participant IsNot Nothing)
                Dim snapshots As List(Of cCertificationSnapshot) = GetSnapshots(member.ID)
                For Each certification As cCertification In member.Participant.cApplicationList.SelectMany(Function(a) a.cCertificationList)
                    certification.CertificationSnapshot = snapshots.LastOrDefault(Function(s) s.CertificationStartDt.HasValue AndAlso s.CertificationStartDt.Value.Date = certification.StartDt.Date)
                    For Each termination As cCertificationTermination In certification.cCertificationTerminationList
                        termination.InsertStaff = StaffName(termination.InsertStfpID, termination.InsertStaff)
                    Next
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
            Return New ClientList(Of cCertificationSnapshot)(GetSnapshots(familyMemberId))
        End Function

        ''' <summary>
        ''' Copies of the family member's stored snapshots with the names of the staff members behind their staff IDs,
        ''' as the server's query joined with the staff gives them.
        ''' </summary>
        Private Function GetSnapshots(ByVal familyMemberId As Guid) As List(Of cCertificationSnapshot)
            Dim snapshots As List(Of cCertificationSnapshot) = _database.GetSnapshots(familyMemberId)
            For Each snapshot As cCertificationSnapshot In snapshots
                snapshot.Certstaffname = StaffName(snapshot.CertStfpID, snapshot.Certstaffname)
                snapshot.Idstaffname = StaffName(snapshot.IDStfpID, snapshot.Idstaffname)
                snapshot.Incstaffname = StaffName(snapshot.IncStfpID, snapshot.Incstaffname)
                snapshot.AdjEligstaffname = StaffName(snapshot.EligStfpID, snapshot.AdjEligstaffname)
                snapshot.Anthrostaffname = StaffName(snapshot.AnthStfpID, snapshot.Anthrostaffname)
                snapshot.BWstaffname = StaffName(snapshot.BWStfpID, snapshot.BWstaffname)
            Next
            Return snapshots
        End Function

        ''' <summary>The name of the staff member with that ID; the name stored when the data file has no such staff member.</summary>
        Private Function StaffName(ByVal id As Guid, ByVal stored As String) As String
            Dim name As String = _database.StaffName(id)
            Return If(name.Length = 0, stored, name)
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
