Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.Services
    ''' <summary>
    ''' The benefit family the clinic-services screens share, with the participant being worked on.
    ''' </summary>
    Public Interface IClinicServicesDataModuleService
        ReadOnly Property BenefitFamily As cBenefitFamily
        Property CurrentParticipant As cParticipant
        Property CurrentParticipantIdentity As cParticipantIdentity
        ''' <summary>The snapshots attached to certifications since the family was loaded; they are saved with it.</summary>
        ReadOnly Property BenefitFamilyDatasetEntity As cBenefitFamilyDataSetEntity
        ''' <summary>The snapshots last loaded by GetCertificationSnapshotByFamilyMemberId.</summary>
        ReadOnly Property CertificationSnapshotDataSetEntity As cCertificationSnapshotDataSetEntity
        ReadOnly Property IsEBTState As Boolean

        Sub LoadBenefitFamily(ByVal familyId As Guid)
        Function SaveBenefitFamily() As Boolean
        Sub GetCertificationSnapshotByFamilyMemberId(ByVal familyMemberId As Guid)
        Function GetCertificationSnapshotByFamilyMemberId(ByVal familyMemberId As Guid, ByVal certification As cCertification) As cCertificationSnapshot
    End Interface
End Namespace
