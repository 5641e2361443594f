Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports TALMEBEX.ClinicProxyService
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.ClinicServicesDataModule.Interface.Services
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.WICExtensions
Imports TALMEBEX.SystemParameterController.Interface.BusinessEntities
Imports TALMEBEX.SystemParameterController.Interface.Services

Namespace ClinicServicesDataModule.Services
    ''' <summary>
    ''' Holds the benefit family the clinic-services screens work on; loads it from the clinic server and saves it back.
    ''' </summary>
    Public Class ClinicServicesDataModuleService
        Implements IClinicServicesDataModuleService

        Private ReadOnly _proxy As IClinicProxyService
        Private ReadOnly _parameters As ISystemParameterService
        Private _family As cBenefitFamily
        Private _familyDataset As New cBenefitFamilyDataSetEntity With {.cCertificationSnapshotList = New ClientList(Of cCertificationSnapshot)}
        Private _snapshotDataset As cCertificationSnapshotDataSetEntity
        Private _currentParticipant As cParticipant

        ''' <summary>Raised after a family is loaded, so the screens rebind to the new objects.</summary>
        <EventPublication("RefreshFamily", PublicationScope.Global)>
        Public Event FamilyRefreshed As EventHandler

        Public Sub New(<ServiceDependency()> ByVal proxy As IClinicProxyService, <ServiceDependency()> ByVal parameters As ISystemParameterService)
            _proxy = proxy
            _parameters = parameters
        End Sub

        Public ReadOnly Property BenefitFamily As cBenefitFamily Implements IClinicServicesDataModuleService.BenefitFamily
            Get
                Return _family
            End Get
        End Property

        ''' <summary>Setting it also makes that participant's identity record the current one.</summary>
        Public Property CurrentParticipant As cParticipant Implements IClinicServicesDataModuleService.CurrentParticipant
            Get
                Return _currentParticipant
            End Get
            Set(ByVal value As cParticipant)
                _currentParticipant = value
                CurrentParticipantIdentity = If(value Is Nothing, Nothing, value.CurrentParticipantIdentity)
            End Set
        End Property

        Public Property CurrentParticipantIdentity As cParticipantIdentity Implements IClinicServicesDataModuleService.CurrentParticipantIdentity

        Public ReadOnly Property BenefitFamilyDatasetEntity As cBenefitFamilyDataSetEntity Implements IClinicServicesDataModuleService.BenefitFamilyDatasetEntity
            Get
                Return _familyDataset
            End Get
        End Property

        Public ReadOnly Property CertificationSnapshotDataSetEntity As cCertificationSnapshotDataSetEntity Implements IClinicServicesDataModuleService.CertificationSnapshotDataSetEntity
            Get
                Return _snapshotDataset
            End Get
        End Property

        ''' <summary>True when the system parameter FI.EBTState is "Y": benefits are issued by EBT card, not paper FIs.</summary>
        Public ReadOnly Property IsEBTState As Boolean Implements IClinicServicesDataModuleService.IsEBTState
            Get
                Dim parameter As cSystemParameter = _parameters.GetSystemParameter("FI.EBTState")
                Return parameter IsNot Nothing AndAlso parameter.CharacterValue.IsEqual("Y")
            End Get
        End Property

        ''' <summary>
        ''' Loads the family; the current participant stays the one with the same ID, else becomes the first participant.
        ''' </summary>
        Public Sub LoadBenefitFamily(ByVal familyId As Guid) Implements IClinicServicesDataModuleService.LoadBenefitFamily
            Dim currentId As Guid = If(_currentParticipant Is Nothing, Guid.Empty, _currentParticipant.ID)
            _family = _proxy.GetBenefitFamily(familyId)
            _familyDataset = New cBenefitFamilyDataSetEntity With {.cCertificationSnapshotList = New ClientList(Of cCertificationSnapshot)}
            _snapshotDataset = Nothing
            If _family Is Nothing Then
                CurrentParticipant = Nothing
            Else
                Dim participants As ClientList(Of cParticipant) = _family.AllParticipants
                CurrentParticipant = If(participants.FirstOrDefault(Function(p) p.ID = currentId), participants.FirstOrDefault())
            End If
            RaiseEvent FamilyRefreshed(Me, EventArgs.Empty)
        End Sub

        ''' <summary>
        ''' Saves the family and the snapshots attached to it, then loads it again so the screens see what was stored.
        ''' </summary>
        Public Function SaveBenefitFamily() As Boolean Implements IClinicServicesDataModuleService.SaveBenefitFamily
            If _family Is Nothing OrElse Not _proxy.SaveBenefitFamily(_family) Then Return False
            For Each snapshot As cCertificationSnapshot In _familyDataset.cCertificationSnapshotList
                If snapshot IsNot Nothing AndAlso Not _proxy.SaveCertificationSnapshot(snapshot) Then Return False
            Next
            LoadBenefitFamily(_family.ID)
            Return True
        End Function

        Public Sub GetCertificationSnapshotByFamilyMemberId(ByVal familyMemberId As Guid) Implements IClinicServicesDataModuleService.GetCertificationSnapshotByFamilyMemberId
            _snapshotDataset = New cCertificationSnapshotDataSetEntity With {.cCertificationSnapshotList = _proxy.GetCertificationSnapshotsByFamilyMemberId(familyMemberId)}
        End Sub

        ''' <summary>
        ''' Loads the family member's snapshots and returns the one taken for the certification (same start date; the
        ''' latest stored when there are several), or Nothing.
        ''' </summary>
        Public Function GetCertificationSnapshotByFamilyMemberId(ByVal familyMemberId As Guid, ByVal certification As cCertification) As cCertificationSnapshot Implements IClinicServicesDataModuleService.GetCertificationSnapshotByFamilyMemberId
            GetCertificationSnapshotByFamilyMemberId(familyMemberId)
            Return _snapshotDataset.cCertificationSnapshotList.LastOrDefault(
                Function(s) s.CertificationStartDt.HasValue AndAlso s.CertificationStartDt.Value.Date = certification.StartDt.Date)
        End Function
    End Class
End Namespace
