' Drives the certification screen. It reads the current participant, family and certification from
' the clinic data module and computes certification and categorical-eligibility end dates. It
' validates certifications and terminations, builds the request sent to the certification
' algorithm service, and builds the snapshot stored with a certification. The ICertification view
' calls into it and is called back for binding, buttons and the selected certification
' (View.currentcert), while services arrive through CompositeUI injection and rule values are
' fetched from system parameters on each access. Results, the selected certification and the
' family member reach event handlers through WorkItem.State keys, which are set just before a
' globally published event is raised. OnViewReady must run before the date calculations, because
' it sets the calendar-cycle flag and the cached future-termination parameter they read.
Imports TALMEBEX.BFPCController.Interface.Services
Imports TALMEBEX.CodeController.Interface.BusinessEntities
Imports TALMEBEX.CodeController.Interface.Services
Imports TALMEBEX.ClinicServicesDataModule.Interface
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.Custom
Imports TALMEBEX.ClinicServicesDataModule.Interface.Services
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.LAClinicCountiesController.Interface.Services
Imports TALMEBEX.LoginController.Interface.Services
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports Microsoft.Practices.CompositeUI.WinForms
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports TALMEBEX.CSViewModule
Imports TALMEBEX.ClinicProxyService
Imports TALMEBEX.ErrorMessageController.Interface.Services
Imports TALMEBEX.ErrorMessageController.Interface.BusinessEntities
Imports TALMEBEX.CertificationAlgorithmController.Interface.Services
Imports TALMEBEX.CertificationAlgorithmController.Interface.BusinessEntities
Imports System.ComponentModel
Imports TALMEBEX.SystemAdminCSProxyService
Imports TALMEBEX.SystemParameterController.Interface.Services
Imports TALMEBEX.SystemParameterController.Interface.BusinessEntities
Imports TALMEBEX.UIOutputImageController.Interface.Services
Imports TALMEBEX.SignatureCaptureController.Interface.Services
Imports TALMEBEX.SignatureCaptureController.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Services.SystemAdministration.BusinessObjects
Imports System.Drawing
Imports System.Windows.Forms
Imports TALMEBEX.Infrastructure.Interface.WICExtensions
Imports System.IO
Imports System.Text
''' <summary>
''' Presenter behind the ICertification view. View, WorkItem, DisplayErrorMessages and
''' DetermineCertificationFor11MonthOld are reached through the ClinicServicePresenter base, and
''' helpers used without a declaration here, such as LockMouse, SaveBenefitFamily, GetAccess and
''' IsEqual, come from outside the class.
''' </summary>
Public Class CertificationPresenter
    Inherits ClinicServicePresenter(Of ICertification)

#Region "Events"
#Region "ToBePublished"
    ''' <summary>
    ''' Raised by ShowCertSummary only after it has stored CurrentCert and CurrentFM in WorkItem
    ''' state. Any subscriber to the ShowSummary topic can therefore read both keys while handling
    ''' it. Global scope publishes the topic beyond this presenter's own WorkItem.
    ''' </summary>
    <EventPublication("ShowSummary", PublicationScope.Global)> _
    Public Event LoadPopUp As EventHandler(Of EventArgs)
    ''' <summary>
    ''' Raised by ShowResult after the result, warnings, errors, provisional string and provisional
    ''' errors are all in WorkItem state, so handlers of the ShowResult topic see a complete set.
    ''' </summary>
    <EventPublication("ShowResult", PublicationScope.Global)> _
    Public Event LoadResultPopUp As EventHandler(Of EventArgs)
    ''' <summary>
    ''' Carries the Boolean passed to EnableDisableCertifyProvButton. It is raised only when the
    ''' provisional result string stored under CertProvcert is exactly S.
    ''' </summary>
    <EventPublication("ProvisionalButton", PublicationScope.Global)> _
    Public Event ShowProvisionalButton As EventHandler(Of EventArgs(Of Boolean))
#End Region

#End Region

#Region "PrivateAndDependencies"
    ''' <summary>
    ''' Last non-null family member seen by CurrentFamilyMember. It starts as a blank cFamilyMember,
    ''' so that property never returns Nothing even before any participant has a family member.
    ''' </summary>
    Private _fm As New cFamilyMember
    Private _SACS As IBFPCService
    Private _dataModule As IClinicServicesDataModuleService
    Private _codeService As ICodeService
    Private _translator As IEntityTranslatorService
    Private _localAgencyService As ILocalAgencyService
    ''' <summary>
    ''' Message text buffer. GetWarningMessage(currcert) creates it on first use and empties it on
    ''' later calls, and ClearErrorMessages empties it too, so it only ever holds text from the
    ''' latest warning run.
    ''' </summary>
    Dim _strErrorMsg As StringBuilder = Nothing
    Private _loginservice As ILoginService
    Private _preg As cPregnancy
    Private _certAlgo As ICertificationAlgorithm
    Private _clnService As IClinicProxyService
    Private _BFPCSearchEntity As cBFPCAssignmentSearchDatasetEntity
    Private _userID As String
    Private _firstName As String
    Private _lastName As String
    Private _bfpcfirstName As String
    Private _bfpclastName As String
    Private _localAgencyID As Nullable(Of Integer)
    Private _clinicID As Nullable(Of Integer)
    Private _notassigned As Integer
    Private _assigned As Integer
    Private _participantcount As Integer

    Private _strError As StringBuilder
    Private _userLAFFID As Object
    Private _category As String
    Private _sppID As Guid
    Private _usertext As String
    Private _signatureservice As ISignatureCaptureService
    Private _systemAdminClinicService As ISystemAdminClinicService
    Private _systemParamService As ISystemParameterService
    ''' <summary>
    ''' Full system parameter list loaded in OnViewReady. SetCalendarCycle scans it once to set the
    ''' cycle flag.
    ''' </summary>
    Private _systemParameters As ClientList(Of cSystemParameter)
    ''' <summary>
    ''' True unless the FI.FoodIssuanceCycle parameter says rolling. It stays False until
    ''' OnViewReady has run, so end dates computed earlier get no month-end rounding and take the
    ''' rolling branches.
    ''' </summary>
    Private _calendarCycle As Boolean
    ''' <summary>
    ''' FutureTerminationDays parameter cached by GatherSystemParameters for GetLatestDate. The
    ''' NumberOfDaysForDatingRange properties fetch the same parameter again on every read instead
    ''' of using this copy.
    ''' </summary>
    Private _futureDateParm As cSystemParameter
    Private _errorService As IErrorMessageService


    ''' <summary>
    ''' CompositeUI injects these services through the write-only setters after the presenter is
    ''' created. The class reads them only through the backing fields.
    ''' </summary>
    <ServiceDependency()> _
    Public WriteOnly Property LoginService() As ILoginService
        Set(ByVal value As ILoginService)
            _loginservice = value
        End Set
    End Property

    <ServiceDependency()> _
    Public WriteOnly Property LAClinicService() As ILocalAgencyService
        Set(ByVal value As ILocalAgencyService)
            _localAgencyService = value
        End Set
    End Property

    <ServiceDependency()> _
    Public WriteOnly Property CodeService1() As ICodeService
        Set(ByVal value As ICodeService)
            _codeService = value
        End Set
    End Property

    ''' <summary>
    ''' Constructor injection supplies the clinic proxy and the entity translator. Every other
    ''' service arrives later through the ServiceDependency setters, so none of them may be used
    ''' from inside the constructor.
    ''' </summary>
    Public Sub New(<ServiceDependency()> ByVal clnService As IClinicProxyService, ByVal translator As IEntityTranslatorService)
        _clnService = clnService
        _translator = translator
    End Sub


    <ServiceDependency()> _
    Public WriteOnly Property sysadmCs() As ISystemAdminClinicService
        Set(ByVal value As ISystemAdminClinicService)
            _systemAdminClinicService = value
        End Set
    End Property

    <ServiceDependency()> _
    Public WriteOnly Property ClinicServiceDataModule() As IClinicServicesDataModuleService
        Set(ByVal value As IClinicServicesDataModuleService)
            _dataModule = value
        End Set
    End Property

    ''' <summary>
    ''' Staff person id from the injected login service; userID returns the same value.
    ''' GetStaffPersonId asks WorkItem for the login service on every call instead.
    ''' </summary>
    Public ReadOnly Property CurrentStfpID() As Guid
        Get
            Return _loginservice.GetStfpID
        End Get

    End Property

    ''' <summary>
    ''' Used as the owning family when SaveSignature creates a signature image record.
    ''' </summary>
    Public ReadOnly Property BenefitFamilyID() As Guid
        Get
            Return _dataModule.BenefitFamily.ID
        End Get

    End Property


    <ServiceDependency()> _
    Public WriteOnly Property SystemParmService() As ISystemParameterService
        Set(ByVal value As ISystemParameterService)
            _systemParamService = value
        End Set
    End Property

    <ServiceDependency()> _
    Public WriteOnly Property SACS() As IBFPCService
        Set(ByVal value As IBFPCService)
            _SACS = value
        End Set
    End Property

    <ServiceDependency()> _
    Public WriteOnly Property CaptureService() As ISignatureCaptureService
        Set(ByVal value As ISignatureCaptureService)
            _signatureservice = value
        End Set
    End Property

    <ServiceDependency()> _
    Public WriteOnly Property ErrorService() As IErrorMessageService
        Set(ByVal value As IErrorMessageService)
            _errorService = value
        End Set
    End Property
    ''' <summary>
    ''' Exposes the flag computed by SetCalendarCycle. CalculateEndDate, CalculateCatEligibleEndDate
    ''' and Validate read it, so it must be set by OnViewReady before they run.
    ''' </summary>
    Public ReadOnly Property CalendarCycle() As Boolean
        Get
            Return _calendarCycle
        End Get
    End Property

    ''' <summary>
    ''' Casts whatever is stored under the Certification state key. CType of Nothing yields Nothing,
    ''' so an unset key gives Nothing rather than an error.
    ''' </summary>
    Public ReadOnly Property currfullcert() As cCertification
        Get
            Return CType(WorkItem.State("Certification"), cCertification)
        End Get
    End Property

    ''' <summary>
    ''' Exposes the injected data module, for instance to the family query in SaveSignature and to
    ''' the view.
    ''' </summary>
    Public ReadOnly Property Datamodule() As IClinicServicesDataModuleService
        Get
            Return _dataModule
        End Get
    End Property

    ''' <summary>
    ''' Resolves the login service from WorkItem on each read instead of the injected field; the id
    ''' is the same as CurrentStfpID.
    ''' </summary>
    Public ReadOnly Property GetStaffPersonId() As System.Guid
        Get
            Return WorkItem.Services.Get(Of ILoginService)().GetStfpID()
        End Get
    End Property

    ''' <summary>
    ''' True when the CertResultPopupOpen key is unset. Otherwise it returns the negation of the
    ''' stored value, so a stored True yields False and a stored False yields True.
    ''' </summary>
    Public ReadOnly Property CertResultPopupOpen() As Boolean
        Get
            Dim value As Boolean = False
            If WorkItem.State("CertResultPopupOpen") IsNot Nothing Then
                value = Not WorkItem.State("CertResultPopupOpen")
            Else
                value = True
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property CertificationSnapshotDatasetEntity() As cCertificationSnapshotDataSetEntity
        Get
            Return _dataModule.CertificationSnapshotDataSetEntity
        End Get
    End Property

    ''' <summary>
    ''' Reads and writes the data module's current participant. Assigning it changes the participant
    ''' every other member of this class works on, because none of them keeps its own copy.
    ''' </summary>
    Public Property participant() As cParticipant
        Get
            Return _dataModule.CurrentParticipant
        End Get
        Set(ByVal value As cParticipant)
            _dataModule.CurrentParticipant = value
        End Set
    End Property


    Public Property CurrentparticipantIdentity() As cParticipantIdentity
        Get
            Return _dataModule.CurrentParticipantIdentity
        End Get
        Set(ByVal value As cParticipantIdentity)
            _dataModule.CurrentParticipantIdentity = value
        End Set
    End Property

    ''' <summary>
    ''' Physical address of the family, or Nothing. CreateCertificationRequest copies its type and
    ''' effective date, and CreateCertSnapshot copies the street, city, county, state and zip.
    ''' </summary>
    Public ReadOnly Property currentAddress() As cFamilyAddress
        Get
            Return _dataModule.BenefitFamily.CurrentPhysicalAddress
        End Get
    End Property

    Public ReadOnly Property currentBenefitFamily() As cBenefitFamily
        Get
            Return _dataModule.BenefitFamily
        End Get
    End Property

    ''' <summary>
    ''' Reads the current participant and its current status without checks, so both must be present
    ''' when this is read.
    ''' </summary>
    Public ReadOnly Property CurrentParticipantWICStatus() As String
        Get
            Return _dataModule.CurrentParticipant.CurrentParticipantStatus.WICStatusCd
        End Get
    End Property
    Public ReadOnly Property CurrentparticipantCertification() As cCertification
        Get
            Return _dataModule.CurrentParticipant.CurrentCertification
        End Get
    End Property

    ''' <summary>
    ''' Fetches code list 39 from the code service on every access, passing True as the second
    ''' argument. The New objects created first are replaced at once by the service results.
    ''' </summary>
    Friend ReadOnly Property TerminationReasonCodes() As ClientList(Of cCode)
        Get
            Dim reasonCodeType As New cCodeType
            reasonCodeType = _codeService.GetCodeList(39, True)
            Dim terminationreason As New ClientList(Of cCode)
            terminationreason = reasonCodeType.cCodeList
            Return terminationreason
        End Get
    End Property

    ''' <summary>
    ''' Keeps only codes with a DisplaySeqNr that is present and not negative, and with Status A. An
    ''' active code with a negative or missing sequence is therefore left out, as is an inactive
    ''' code with a valid sequence.
    ''' </summary>
    Friend ReadOnly Property ActiveTerminationReasonCodes() As ClientList(Of cCode)
        Get
            Dim _ActiveTerminationReasonCodes = New ClientList(Of cCode)
            'Get the list of ActiveTerminationReasonCodes
            _ActiveTerminationReasonCodes.AddRange(TerminationReasonCodes.FindAll(Function(c) c.DisplaySeqNr IsNot Nothing AndAlso c.DisplaySeqNr >= 0 AndAlso c.Status = "A"))
            Return _ActiveTerminationReasonCodes
        End Get
    End Property

    ''' <summary>
    ''' Fetches code list 115 on every access, in the same way as TerminationReasonCodes.
    ''' </summary>
    Friend ReadOnly Property ReinstateReasonCodes() As ClientList(Of cCode)
        Get
            Dim reasonCodeType As New cCodeType
            reasonCodeType = _codeService.GetCodeList(115, True)
            Dim reinstatereason As New ClientList(Of cCode)
            reinstatereason = reasonCodeType.cCodeList
            Return reinstatereason
        End Get
    End Property

    ''' <summary>
    ''' Unlike the termination list, only Status is checked here, so active reinstate codes are
    ''' returned whatever their display sequence.
    ''' </summary>
    Friend ReadOnly Property ActiveReinstateReasonCodes() As ClientList(Of cCode)
        Get
            'Get the list of active ReinstateReasonCodes
            Dim allreinstatereasoncode As ClientList(Of cCode) = ReinstateReasonCodes
            Dim filteredreinstatereasoncode As New ClientList(Of cCode)
            Dim ht As New Hashtable
            ht.Add("Status", "A")

            ' The hashtable holds the single filter Status = A. The matches land in
            ' filteredreinstatereasoncode, which is what the property returns.
            allreinstatereasoncode.FindIntheList(ht, filteredreinstatereasoncode)

            Return filteredreinstatereasoncode


        End Get
    End Property

    ''' <summary>
    ''' Resolves the parameter service from WorkItem with ensure-exists set, rather than using the
    ''' injected field, and caches FutureTerminationDays for GetLatestDate. Until OnViewReady calls
    ''' this, GetLatestDate adds no future days.
    ''' </summary>
    Private Sub GatherSystemParameters()
        Dim parmservice As ISystemParameterService = Me.WorkItem.Services.Get(Of ISystemParameterService)(True)
        _futureDateParm = parmservice.GetSystemParameter("ClinicServices.FutureTerminationDays")
    End Sub

    ''' <summary>
    ''' Lower bound of the termination dating range, taken from the PairMin of
    ''' FutureTerminationDays; it is 0 when PairMin is Nothing. Validate copies it to
    ''' certTerm.DatingRangeMin before the termination validators run.
    ''' </summary>
    Public ReadOnly Property NumberOfDaysForDatingRangeMin() As Integer
        Get
            Dim FutureParam As cSystemParameter

            FutureParam = _systemParamService.GetSystemParameter("ClinicServices.FutureTerminationDays")
            Dim NumResult As Integer

            If Not FutureParam.PairMin Is Nothing Then
                NumResult = (Convert.ToInt32(FutureParam.PairMin))
            End If
            Return NumResult
        End Get
    End Property

    ''' <summary>
    ''' Upper bound of the termination dating range from PairMax, 0 when unset. Validate copies it
    ''' to certTerm.DatingRangeMax.
    ''' </summary>
    Public ReadOnly Property NumberOfDaysForDatingRangeMax() As Integer
        Get
            Dim FutureParam As cSystemParameter

            FutureParam = _systemParamService.GetSystemParameter("ClinicServices.FutureTerminationDays")

            Dim NumResult As Integer

            If Not FutureParam.PairMax Is Nothing Then
                NumResult = Convert.ToInt32(FutureParam.PairMax)
            End If
            Return NumResult
        End Get

    End Property

    ''' <summary>
    ''' Integer value of ClinicServices.MaxAgeDaysInfantPrecert, copied to certReq.MaxInfantDays. It
    ''' is 0 when the parameter has no integer value. The parameter object itself must exist,
    ''' because it is read without a check, as in every system-parameter property below.
    ''' </summary>
    Public ReadOnly Property SysMaxInfant() As Integer
        Get
            Dim FutureParam As cSystemParameter
            FutureParam = _systemParamService.GetSystemParameter("ClinicServices.MaxAgeDaysInfantPrecert")
            Dim IntResult As Integer
            If Not FutureParam.IntegerValue Is Nothing Then
                IntResult = CInt(FutureParam.IntegerValue)
            End If
            Return IntResult
        End Get
    End Property

    ''' <summary>
    ''' Character value of the provisional proof-of-adjunct-eligibility parameter, or an empty
    ''' string when it is blank. CreateCertificationRequest copies it to certReq.ProofAdjElig.
    ''' </summary>
    Public ReadOnly Property SysProofofAdjElig() As String
        Get
            Dim ProofOfAdjElig As String = String.Empty

            Dim SysProofOfAdjEligResult As cSystemParameter
            SysProofOfAdjEligResult = _systemParamService.GetSystemParameter("ClinicServices.Certify.Provisional.ProofOfAdjunctEligibility") ' Code = ProofAdjElg
            If Not String.IsNullOrEmpty(SysProofOfAdjEligResult.CharacterValue) Then
                ProofOfAdjElig = SysProofOfAdjEligResult.CharacterValue
            End If

            Return ProofOfAdjElig
        End Get
    End Property


    ''' <summary>
    ''' Character value of the provisional proof-of-identity parameter, or an empty string, copied
    ''' to certReq.ProofID.
    ''' </summary>
    Public ReadOnly Property SysProofofID() As String
        Get
            Dim ProofOfID As String = String.Empty
            Dim SysProofOfIDElgResult As cSystemParameter

            SysProofOfIDElgResult = _systemParamService.GetSystemParameter("ClinicServices.Certify.Provisional.ProofOfID") 'code = ProofID
            If Not String.IsNullOrEmpty(SysProofOfIDElgResult.CharacterValue) Then
                ProofOfID = SysProofOfIDElgResult.CharacterValue
            End If

            Return ProofOfID
        End Get
    End Property

    ''' <summary>
    ''' Defaults to the text No, not an empty string, when the parameter is blank, unlike the
    ''' identity and adjunct proofs. It is copied to certReq.ProofIncome.
    ''' </summary>
    Public ReadOnly Property SysProofofIncome() As String
        Get
            Dim ProofOfInc As String = "No"
            Dim SysProofOfIncomeElgResult As cSystemParameter

            SysProofOfIncomeElgResult = _systemParamService.GetSystemParameter("ClinicServices.Certify.Provisional.ProofOfIncome") 'Yes No
            If Not String.IsNullOrEmpty(SysProofOfIncomeElgResult.CharacterValue) Then
                ProofOfInc = SysProofOfIncomeElgResult.CharacterValue
            End If

            Return ProofOfInc
        End Get
    End Property

    ''' <summary>
    ''' Also defaults to No when blank; copied to certReq.ProofAddr.
    ''' </summary>
    Public ReadOnly Property SysProofofAddress() As String
        Get
            Dim ProofOfAddress As String = "No"
            Dim SysProofOfAddressResult As cSystemParameter

            SysProofOfAddressResult = _systemParamService.GetSystemParameter("ClinicServices.Certify.Provisional.ProofOfAddress") 'y/n
            If Not String.IsNullOrEmpty(SysProofOfAddressResult.CharacterValue) Then
                ProofOfAddress = SysProofOfAddressResult.CharacterValue
            End If

            Return ProofOfAddress
        End Get
    End Property

    ''' <summary>
    ''' Months allowed without adjunct-eligibility proof on a provisional certification, 0 when
    ''' unset. Copied to certReq.ProofAdjEligMaxMonths.
    ''' </summary>
    Public ReadOnly Property SysNoProofofAdjEligMaxMonths() As Integer
        Get
            Dim FutureParam As cSystemParameter
            FutureParam = _systemParamService.GetSystemParameter("ClinicServices.ProvisionalCertificationNoProofAdjEligMaxMonths")
            Dim IntResult As Integer
            If Not FutureParam.IntegerValue Is Nothing Then
                IntResult = CInt(FutureParam.IntegerValue)
            End If
            Return IntResult
        End Get
    End Property
    ''' <summary>
    ''' Returns the ShowCategoricalEligibilityEndDate character value unchanged, or an empty string
    ''' when the value is blank.
    ''' </summary>
    Public ReadOnly Property ShowcategoricalEligEndDate() As String
        Get
            Dim IsCategoricalEligPresent As String = String.Empty
            Dim FutureParam As cSystemParameter
            FutureParam = _systemParamService.GetSystemParameter("ClinicServices.ShowCategoricalEligibilityEndDate")
            If Not String.IsNullOrEmpty(FutureParam.CharacterValue) Then
                IsCategoricalEligPresent = FutureParam.CharacterValue
            End If

            Return IsCategoricalEligPresent
        End Get
    End Property

    ''' <summary>
    ''' Months allowed without identity proof, 0 when unset. Copied to certReq.ProofIDEligMaxMonths.
    ''' </summary>
    Public ReadOnly Property SysNoProofofIDMaxMonths() As Integer
        Get
            Dim FutureParam As cSystemParameter
            FutureParam = _systemParamService.GetSystemParameter("ClinicServices.ProvisionalCertificationNoProofIDMaxMonths")
            Dim IntResult As Integer
            If Not FutureParam.IntegerValue Is Nothing Then
                IntResult = CInt(FutureParam.IntegerValue)
            End If
            Return IntResult
        End Get
    End Property

    ''' <summary>
    ''' Months allowed without income proof, 0 when unset. Copied to
    ''' certReq.ProofIncomeEligMaxMonths.
    ''' </summary>
    Public ReadOnly Property SysNoProofofIncomeMaxMonths() As Integer
        Get
            Dim FutureParam As cSystemParameter
            FutureParam = _systemParamService.GetSystemParameter("ClinicServices.ProvisionalCertificationNoProofIncomeMaxMonths")
            Dim IntResult As Integer
            If Not FutureParam.IntegerValue Is Nothing Then
                IntResult = CInt(FutureParam.IntegerValue)
            End If
            Return IntResult
        End Get
    End Property

    ''' <summary>
    ''' Months allowed without address proof, 0 when unset. Copied to certReq.ProofAddrMaxMonths.
    ''' </summary>
    Public ReadOnly Property SysNoProofofaddressMaxMonths() As Integer
        Get
            Dim FutureParam As cSystemParameter
            FutureParam = _systemParamService.GetSystemParameter("ClinicServices.ProvisionalCertificationNoProofAddrMaxMonths")
            Dim IntResult As Integer
            If Not FutureParam.IntegerValue Is Nothing Then
                IntResult = CInt(FutureParam.IntegerValue)
            End If
            Return IntResult
        End Get
    End Property

    ''' <summary>
    ''' Window in days from ClinicServices.Certify.ProofsMaxDays. The request uses it to decide
    ''' whether income method codes count. The snapshot uses it for identity, income and residency
    ''' alike: a record counts only when recorded no more than this many days before today.
    ''' </summary>
    Public ReadOnly Property SysIncomeMaxDays() As Integer
        Get
            Dim FutureParam As cSystemParameter
            FutureParam = _systemParamService.GetSystemParameter("ClinicServices.Certify.ProofsMaxDays")
            Dim IntResult As Integer
            If Not FutureParam.IntegerValue Is Nothing Then
                IntResult = CInt(FutureParam.IntegerValue)
            End If
            Return IntResult
        End Get
    End Property

    ''' <summary>
    ''' Character value of UseVoterRegistration, or an empty string, copied to certReq.UseVoterReg.
    ''' </summary>
    Public ReadOnly Property UseVoterReg() As String
        Get
            Dim VoterRegParm As String = String.Empty
            Dim VoterParam As cSystemParameter
            VoterParam = _systemParamService.GetSystemParameter("ClinicServices.UseVoterRegistration")
            If Not String.IsNullOrEmpty(VoterParam.CharacterValue) Then
                VoterRegParm = VoterParam.CharacterValue
            End If

            Return VoterRegParm
        End Get
    End Property

    ''' <summary>
    ''' Window in days for risks in CreateCertificationRequest. Risk details are counted only when
    ''' their header was recorded within this many days up to today; 0 allows only today.
    ''' </summary>
    Public ReadOnly Property RiskMaxDays() As Integer
        Get
            Dim FutureParam As cSystemParameter
            FutureParam = _systemParamService.GetSystemParameter("ClinicServices.Certify.RiskAssignmentMaxDays")
            Dim IntResult As Integer
            If Not FutureParam.IntegerValue Is Nothing Then
                IntResult = CInt(FutureParam.IntegerValue)
            End If
            Return IntResult
        End Get
    End Property
    ''' <summary>
    ''' Voter registration window in days, copied to certReq.VoterRegMaxdays; 0 when unset.
    ''' </summary>
    Public ReadOnly Property VoterRegMaxDays() As Integer
        Get
            Dim FutureParam As cSystemParameter
            FutureParam = _systemParamService.GetSystemParameter("ClinicServices.Certify.VoterRegistrationMaxDays")
            Dim IntResult As Integer
            If Not FutureParam.IntegerValue Is Nothing Then
                IntResult = CInt(FutureParam.IntegerValue)
            End If
            Return IntResult
        End Get
    End Property
    ''' <summary>
    ''' Pregnancy information window in days, copied to certReq.PregInfoMaxdays; 0 when unset.
    ''' </summary>
    Public ReadOnly Property PregMaxDays() As Integer
        Get
            Dim FutureParam As cSystemParameter
            FutureParam = _systemParamService.GetSystemParameter("ClinicServices.Certify.PregInfoMaxDays")
            Dim IntResult As Integer
            If Not FutureParam.IntegerValue Is Nothing Then
                IntResult = CInt(FutureParam.IntegerValue)
            End If
            Return IntResult
        End Get
    End Property
    ''' <summary>
    ''' Breastfeeding window in days. CreateCertificationRequest appends the action codes of infant
    ''' or child interviews recorded within it, and also copies it to certReq.BFInfoMaxdays.
    ''' </summary>
    Public ReadOnly Property BreastFeedingMaxDays() As Integer
        Get
            Dim FutureParam As cSystemParameter
            FutureParam = _systemParamService.GetSystemParameter("ClinicServices.Certify.BreastfeedingDataMaxDays")
            Dim IntResult As Integer
            If Not FutureParam.IntegerValue Is Nothing Then
                IntResult = CInt(FutureParam.IntegerValue)
            End If
            Return IntResult
        End Get
    End Property
    ''' <summary>
    ''' Anthro window for infants. A measurement qualifies only when recorded strictly after today
    ''' minus this many days and not after today.
    ''' </summary>
    Public ReadOnly Property AnthroMaxDaysInfant() As Integer
        Get
            Dim FutureParam As cSystemParameter
            FutureParam = _systemParamService.GetSystemParameter("ClinicServices.Certify.AnthroMaxDaysInfant")
            Dim IntResult As Integer
            If Not FutureParam.IntegerValue Is Nothing Then
                IntResult = CInt(FutureParam.IntegerValue)
            End If
            Return IntResult
        End Get
    End Property
    ''' <summary>
    ''' Anthro window for every participant that is not type I, with the same strict lower bound as
    ''' the infant window.
    ''' </summary>
    Public ReadOnly Property AnthroMaxDaysNonInfant() As Integer
        Get
            Dim FutureParam As cSystemParameter
            FutureParam = _systemParamService.GetSystemParameter("ClinicServices.Certify.AnthroMaxDaysNonInfant")
            Dim IntResult As Integer
            If Not FutureParam.IntegerValue Is Nothing Then
                IntResult = CInt(FutureParam.IntegerValue)
            End If
            Return IntResult
        End Get
    End Property
    ''' <summary>
    ''' Certification length setting used by CalculateEndDate. That method treats exactly 6 as one
    ''' branch and every other value, including 0 when unset, as the other.
    ''' </summary>
    Public ReadOnly Property ChildCertificationMonths() As Integer
        Get
            Dim ChildCertMonthsParm As cSystemParameter

            ChildCertMonthsParm = _systemParamService.GetSystemParameter("ClinicServices.Certify.ChildCertificationMonths")
            Dim IntResult As Integer

            If Not ChildCertMonthsParm.IntegerValue Is Nothing Then
                IntResult = CInt(ChildCertMonthsParm.IntegerValue)
            End If
            Return IntResult
        End Get

    End Property
#End Region

#Region "Public Interface Members"
    ''' <summary>
    ''' Builds a fresh LoginService through GetUserName on each read instead of using the injected
    ''' service, then looks up the name of the current staff person.
    ''' </summary>
    Public ReadOnly Property Username() As String
        Get
            Return GetUserName(_loginservice.GetStfpID())
        End Get
    End Property

    Public ReadOnly Property userID() As Guid
        Get
            Return _loginservice.GetStfpID()
        End Get
    End Property

    ''' <summary>
    ''' Default property, so callers can write presenter(errorNumber) to get the public text of that
    ''' error from the error service. The text is passed through String.Format with no arguments.
    ''' </summary>
    Default Public ReadOnly Property getErrorMessageString(ByVal errorNumber As Integer) As String
        Get
            Dim errorMessage As String = String.Empty
            Return String.Format(_errorService.GetErrorMessage(errorNumber).PublicErrorDc)
        End Get
    End Property

    ''' <summary>
    ''' Links the snapshot to the view's selected certification and adds it to the family dataset's
    ''' snapshot list. When no certification is selected, nothing happens and the snapshot is
    ''' dropped.
    ''' </summary>
    Public Sub AssignCertificationSnapshot(ByVal snapshot As cCertificationSnapshot)
        Dim Certi As cCertification = Me.View.currentcert
        If Certi IsNot Nothing Then
            Certi.CertificationSnapshot = snapshot
            Me._dataModule.BenefitFamilyDatasetEntity.cCertificationSnapshotList.Add(snapshot)
        End If
    End Sub

    ''' <summary>
    ''' Finds the application whose ID equals the selected certification's App_ID among the
    ''' participant's applications. It returns Nothing when there is no selected certification, no
    ''' participant or no match.
    ''' </summary>
    Public Function GetApplication() As cApplication
        Dim kv As New Hashtable
        Dim appid As Guid
        Dim application As cApplication = Nothing
        If Not Me.View.currentcert Is Nothing AndAlso Not Me.participant Is Nothing Then
            appid = Me.View.currentcert.App_ID
            kv.Add("ID", appid)
            application = Me.participant.cApplicationList.FindFirstInTheList(kv)
        End If
        Return application
    End Function
    ''' <summary>
    ''' Returns the selected certification's snapshot, loading it when not yet linked. It returns
    ''' Nothing when no certification is selected, its application cannot be found, or no stored
    ''' snapshot matches.
    ''' </summary>
    Public Function GetCertificationSnapshot() As cCertificationSnapshot
        Dim currentCertSnapshot As cCertificationSnapshot = Nothing
        Dim cert As cCertification = Me.View.currentcert

        If cert Is Nothing Then
            Return currentCertSnapshot
        End If

        If cert.CertificationSnapshot Is Nothing Then
            Dim App As cApplication = GetApplication()
            If App Is Nothing Then
                Return currentCertSnapshot
            End If
            'Load CertificationSnapshot
            _dataModule.GetCertificationSnapshotByFamilyMemberId(Me.CurrentFamilyMember.ID)
            ' The data-module call just above replaces CertificationSnapshotDataSetEntity with the
            ' snapshots of the current family member. The loop then picks the first one whose
            ' start date and application type both match.
            If Not _dataModule.CertificationSnapshotDataSetEntity Is Nothing Then
                For Each snapshot As cCertificationSnapshot In _dataModule.CertificationSnapshotDataSetEntity.cCertificationSnapshotList
                    If snapshot.CertificationStartDt IsNot Nothing Then
                        ' Only the date part of the start is compared, so the time of day is
                        ' ignored; a snapshot starting on the same day but for another application
                        ' type is skipped. Snapshots with no start date are never matched.
                        If snapshot.CertificationStartDt.Value.Date.Equals(cert.StartDt.Date) AndAlso App.ApplicationTypeCd.Equals(snapshot.ApplicationTypeCd) Then
                            currentCertSnapshot = snapshot
                            cert.CertificationSnapshot = snapshot
                            'Add the Snapshot to BenefitFamilyDatasetEntity
                            Me._dataModule.BenefitFamilyDatasetEntity.cCertificationSnapshotList.Add(snapshot)
                            ' The match is linked to the certification and added to the family
                            ' dataset, the same pairing AssignCertificationSnapshot does, and the
                            ' search stops there.
                            Exit For
                        End If
                    End If
                Next
            End If

        Else
            ' A snapshot already linked to the certification is returned without reloading
            ' anything from the data module.
            currentCertSnapshot = cert.CertificationSnapshot
        End If
        Return currentCertSnapshot
    End Function

    ''' <summary>
    ''' Sends an empty list to the base display, which replaces any messages shown earlier, and
    ''' empties the warning text buffer when it exists.
    ''' </summary>
    Public Sub ClearErrorMessages()
        Dim emptyList As New ClientList(Of cErrorMessage)()
        emptyList.Clear()
        If _strErrorMsg IsNot Nothing Then
            _strErrorMsg.Length = 0
        End If
        MyBase.DisplayErrorMessages(emptyList)
    End Sub

    ''' <summary>
    ''' Creates a new LoginService instance per call; the id is the staff person id of the logged-in
    ''' user.
    ''' </summary>
    Private Function GetUserName(ByVal id As Guid) As String
        Return New TALMEBEX.LoginController.Services.LoginService().GetUserName(id)
    End Function
#End Region
#Region "OnViewReady"
    ''' <summary>
    ''' Order matters here. The base runs first. GatherSystemParameters then caches the
    ''' future-termination parameter. The full parameter list is loaded next, and only then does
    ''' SetCalendarCycle read it. The view's combos and data are bound last.
    ''' </summary>
    Public Overrides Sub OnViewReady()
        MyBase.OnViewReady()
        GatherSystemParameters()
        ' SetCalendarCycle does nothing when this list is Nothing, so it must be loaded before
        ' that call.
        _systemParameters = _systemParamService.GetSystemParameters
        SetCalendarCycle()

        View.Bindcombobox()
        View.Binddata()
    End Sub
#End Region


#Region "Private Methods"
    ''' <summary>
    ''' When the family is refreshed, the view is rebound and put back into read-only mode.
    ''' </summary>
    Protected Overrides Sub OnRefreshFamily()
        View.Binddata()
        View.MakeReadOnly(True)
    End Sub

    ''' <summary>
    ''' Base cleanup runs before the view's own PrepareToClose.
    ''' </summary>
    Protected Overrides Sub PrepareToClose()
        MyBase.PrepareToClose()
        View.PrepareToClose()
    End Sub

    ''' <summary>
    ''' Public wrappers over the base mouse-locking helpers, so the view can block and release input
    ''' around long work.
    ''' </summary>
    Public Sub MouseLock()
        LockMouse()
    End Sub

    Public Sub MouseUnLock()
        UnLockMouse()
    End Sub

    ''' <summary>
    ''' Temporary re-lock and unlock wrappers, passing straight through to the base helpers.
    ''' </summary>
    Public Sub MouseTempRelock()
        TempReLockMouse()
    End Sub

    Public Sub MouseTempUnlock()
        TempUnLockMouse()
    End Sub

    ''' <summary>
    ''' Scans the loaded parameters for FI.FoodIssuanceCycle by trimmed, case-insensitive name and
    ''' stops at the first match. If the parameter is absent, the flag keeps its previous value,
    ''' False at start.
    ''' </summary>
    Private Sub SetCalendarCycle()

        If Not _systemParameters Is Nothing Then
            For Each parameter As cSystemParameter In _systemParameters
                If String.Compare(parameter.Name.Trim(), "FI.FoodIssuanceCycle", True) = 0 Then
                    ' The value rolling, in any case, gives False. An empty value or any other
                    ' text gives True, so only an explicit rolling setting switches to rolling
                    ' behaviour.
                    _calendarCycle = String.IsNullOrEmpty(parameter.CharacterValue.Trim()) OrElse String.Compare(parameter.CharacterValue.Trim(), "rolling", True) <> 0
                    Exit For
                End If
            Next
        End If
    End Sub


    ''' <summary>
    ''' Select Case True takes the first case that is True. For a String, = Nothing in VB also
    ''' matches an empty string, and the second case catches codes made only of spaces. Any other
    ''' code marks an investigator family, which the end-date methods give a ten-year span.
    ''' benefitFamily must not be Nothing.
    ''' </summary>
    Public Function isInvestigator(ByVal benefitFamily As cBenefitFamily) As Boolean
        Select Case True
            Case benefitFamily.InvestigatorCd = Nothing
                Return False
            Case benefitFamily.InvestigatorCd.ToString.Trim.Equals(String.Empty)
                Return False
            Case Else
                Return True
        End Select
    End Function

    ''' <summary>
    ''' Tolerates missing data: with no participant or no current application it returns False.
    ''' Otherwise the participant's IsVOCApplicationType flag decides.
    ''' </summary>
    Private Function isVOC(ByVal part As cParticipant) As Boolean
        Select Case True
            Case part Is Nothing
                Return False
            Case part.CurrentApplication Is Nothing
                Return False
            Case part.IsVOCApplicationType = False
                Return False
            Case Else
                Return True
        End Select
    End Function

    ''' <summary>
    ''' Same checks as isVOC, but based on IsPreCertifiedApplicationType. CalculateEndDate uses it
    ''' to apply the 30-day pre-certification cap.
    ''' </summary>
    Private Function isPreCertified(ByVal part As cParticipant) As Boolean
        Select Case True
            Case part Is Nothing
                Return False
            Case part.CurrentApplication Is Nothing
                Return False
            Case part.IsPreCertifiedApplicationType = False
                Return False
            Case Else
                Return True
        End Select
    End Function

    ''' <summary>
    ''' DateSerial rolls month 13 over into January of the next year, so a December input still
    ''' yields 31 December. For an input of 10 February it gives the last day of that February, 28
    ''' or 29 depending on the year.
    ''' </summary>
    Private Function MonthLastDay(ByVal dCurrDate As DateTime)
        '**********************************************************************
        '   Input:  DateTime
        '   Output: DateTime - last day of the month of the input date
        '**********************************************************************

        ' day 0 of the next month is the last day of the current month
        Return DateSerial(Year(dCurrDate), Month(dCurrDate) + 1, 0)

    End Function

    ''' <summary>
    ''' Computes the certification end date for the participant. The cycle flag picks calendar
    ''' rules, which usually end on a month end, or rolling rules, which usually end the day before
    ''' the same day of the month. Pre-certified applications are capped at about 30 days. The
    ''' method returns Date.MinValue when no rule applies or the needed dates are missing.
    ''' useCertStartDate chooses whether ages and the investigator span count from the certification
    ''' start or from today.
    ''' </summary>
    Public Function CalculateEndDate(ByVal benefitFamily As cBenefitFamily, ByVal part As cParticipant, ByVal cert As cCertification, ByVal useCertStartDate As Boolean) As Date
        Dim IS_CAL As Boolean = True
        Dim ncEndDate As Date = Date.MinValue
        ' The type is read before the Select, so GetLatestParticipantType must return a record
        ' even for investigator and VOC participants. Trimming lets the single-letter comparisons
        ' below match padded codes.
        Dim participantType As String = part.GetLatestParticipantType(cert.StartDt.Date).ParticipantTypeCD.Trim()

        ' Cases are tested in order: investigator first, then VOC, then the type code. A
        ' participant who is both investigator and VOC gets the investigator span. A type code
        ' matching none of the cases leaves Date.MinValue.
        Select Case True
            ' Ten years from the certification start when useCertStartDate is True, otherwise ten
            ' years from today.
            Case isInvestigator(benefitFamily) 'Investigator does not terminate (10 year life span)
                If useCertStartDate Then
                    ncEndDate = cert.StartDt.DateTime.AddYears(10)
                Else
                    ncEndDate = System.DateTime.Today.AddYears(10)
                End If
            Case isVOC(part)
                'From SP 9.1 V1.2 R1  page 162 - 163
                'CEND - Always the date returned in the last Certification Period (Year) = ResultSet#1_App.VOCLastCertEndDt on Visit 1.
                ncEndDate = part.CurrentApplication.VOCLastCertEndDt.Value.DateTime
            ' Age in months is taken at the certification start when useCertStartDate is True,
            ' otherwise the participant's current age in months.
            Case participantType = "I"
                Dim ageInMonthAtStart As Integer = 0
                If useCertStartDate Then
                    ageInMonthAtStart = part.CalculateAgeInMonths(part.BirthDtDate, cert.StartDt.DateTime)
                Else
                    ageInMonthAtStart = part.AgeInMonths
                End If
                ' Under 7 months, the period runs to the first birthday whatever the cycle flag.
                ' The final rounding can still move it to the end of that month on a calendar
                ' cycle.
                If ageInMonthAtStart < 7 Then 'non- WA  for infant
                    ncEndDate = part.BirthDtDate.Value.AddYears(1)  'Terms on first birthday
                Else
                    ' IS_CAL is the constant True, so this Select branches on CalendarCycle. On a
                    ' calendar cycle the end is the start plus ChildCertificationMonths minus 1
                    ' months, or plus 5 months, and the rounding at the bottom moves it to the
                    ' month end. For example, a start of 10 March plus 5 months is 10 August,
                    ' which becomes 31 August.
                    Select Case CalendarCycle
                        Case IS_CAL 'WA for infant
                            If part.ChildCertificationIn Then
                                ncEndDate = cert.StartDt.DateTime.AddMonths(ChildCertificationMonths - 1)
                            Else
                                ncEndDate = cert.StartDt.DateTime.AddMonths(5)
                            End If
                        ' Rolling cycle: the start plus ChildCertificationMonths or plus 6 months,
                        ' minus one day, with no month-end rounding. A start of 10 March therefore
                        ' ends on 9 September.
                        Case Else ' N - WA for infant
                            If part.ChildCertificationIn Then
                                ncEndDate = cert.StartDt.DateTime.AddMonths(ChildCertificationMonths)
                            Else
                                ncEndDate = cert.StartDt.DateTime.AddMonths(6)
                            End If
                            ' Guards AddDays(-1), which would throw on Date.MinValue.
                            If ncEndDate <> Date.MinValue Then
                                ncEndDate = ncEndDate.AddDays(-1)
                            End If
                    End Select

                End If
            ' Children are capped by their fifth birthday. With the 6-month setting, children up
            ' to 54 months old at the start get a fixed period and older ones end at five years.
            ' With any other setting the cut-off is 47 months and the fixed period is about a
            ' year.
            Case participantType = "C"
                Dim ageInMonthAtStart As Integer = 0
                If useCertStartDate Then
                    ageInMonthAtStart = part.CalculateAgeInMonths(part.BirthDtDate, cert.StartDt.DateTime)
                Else
                    ageInMonthAtStart = part.AgeInMonths
                End If

                ' Fifth birthday, the latest end any child period may reach here.
                Dim PlusFiveYearsDate As Date = part.BirthDtDate.Value.AddYears(5)
                Select Case CalendarCycle
                    ' Calendar cycle, for example with the 6-month setting: a 40-month-old
                    ' starting 10 March gets 10 August, rounded to 31 August at the bottom. A
                    ' 56-month-old ends on the fifth birthday, which is likewise rounded to that
                    ' month's end.
                    Case IS_CAL 'WA for  is-cal ="Y" Child
                        If ChildCertificationMonths = 6 Then 'wa true
                            If ageInMonthAtStart <= 54 Then 'wa true
                                ncEndDate = cert.StartDt.DateTime.AddMonths(5)
                            Else
                                ncEndDate = PlusFiveYearsDate
                            End If
                        Else 'wa false
                            If ageInMonthAtStart <= 47 Then 'wa true
                                ncEndDate = cert.StartDt.DateTime.AddMonths(11)
                            Else
                                ncEndDate = PlusFiveYearsDate
                            End If
                        End If
                    ' Rolling cycle: fixed periods end the day before the same day of the month,
                    ' so a 6-month period starting 10 March ends 9 September. Older children end
                    ' on the last day of the month of their fifth birthday, through MonthLastDay.
                    Case Else ' False-  for C
                        If ChildCertificationMonths = 6 Then 'wa true
                            If ageInMonthAtStart <= 54 Then 'wa true
                                ncEndDate = cert.StartDt.DateTime.AddMonths(6)
                                ncEndDate = ncEndDate.AddDays(-1)
                            Else
                                ncEndDate = MonthLastDay(PlusFiveYearsDate)
                            End If
                        Else 'wa false
                            If ageInMonthAtStart <= 47 Then 'wa true
                                ncEndDate = cert.StartDt.DateTime.AddMonths(12)
                                ncEndDate = ncEndDate.AddDays(-1)
                            Else
                                ncEndDate = MonthLastDay(PlusFiveYearsDate)
                            End If
                        End If
                End Select

            ' 42 days after the expected delivery date of the latest pregnancy record. With no
            ' record, or no expected date, the end stays Date.MinValue.
            Case participantType = "P"  'for P and W
                Dim pregrec As cPregnancy = part.LatestPregnancyRecord
                If Not pregrec Is Nothing Then
                    If pregrec.ExpectedDeliveryDt.HasValue Then ' 6 weeks postpartum
                        ncEndDate = pregrec.ExpectedDeliveryDt.Value.DateTime.AddDays(42)
                    End If
                End If
            ' One year after the actual delivery date of the latest pregnancy record; unset when
            ' there is no actual delivery date.
            Case participantType = "B"  ' infant born to p(pp) and W
                Dim pregrec As cPregnancy = part.LatestPregnancyRecord
                If Not pregrec Is Nothing Then
                    If pregrec.ActualDeliveryDt.HasValue Then
                        ncEndDate = pregrec.ActualDeliveryDt.Value.DateTime.AddYears(1)  'one year on the first birthday
                    End If
                End If
            ' Six months after the actual delivery date of the latest pregnancy record; unset when
            ' there is no actual delivery date.
            Case participantType = "N"  'W
                Dim pregrec As cPregnancy = part.LatestPregnancyRecord
                If Not pregrec Is Nothing Then
                    If pregrec.ActualDeliveryDt.HasValue Then
                        ncEndDate = pregrec.ActualDeliveryDt.Value.DateTime.AddMonths(6)
                    End If
                End If
        End Select

        ' For a pre-certified application, the end is pulled back when it falls 30 or more days
        ' after the start. On a calendar cycle the new end is the month end of start plus 30; on a
        ' rolling cycle it is start plus 30 exactly. For example, a start of 10 March and a
        ' computed 31 August become 30 April on a calendar cycle. A MinValue end is earlier and
        ' stays untouched.
        If isPreCertified(part) Then
            'For a Precert applicant, no end date should be more than 30 days beyond the start of the certification
            If cert.StartDt.AddDays(30).Date <= ncEndDate.Date Then
                If CalendarCycle Then
                    ncEndDate = MonthLastDay(cert.StartDt.DateTime.AddDays(30)) 'last day of the month. 
                Else
                    ncEndDate = cert.StartDt.DateTime.AddDays(30)
                End If
            End If
        End If
        'Rounding the newCalEndDate to the end of the month
        If ncEndDate <> Date.MinValue AndAlso CalendarCycle Then
            ' Final calendar rounding through the certification's month-end helper. A MinValue end
            ' is left as it is, so the unset value survives.
            ncEndDate = cert.GetMonthLastDay(ncEndDate)
        End If

        Return ncEndDate

    End Function

    ''' <summary>
    ''' Categorical eligibility end date. The case is chosen from the participant's Is* flags
    ''' instead of a type code, and no pre-certification cap applies. Investigator families always
    ''' get today plus ten years, whatever the certification start. The method returns Date.MinValue
    ''' when no case applies or the needed dates are missing.
    ''' </summary>
    Public Function CalculateCatEligibleEndDate(ByVal benefitFamily As cBenefitFamily, ByVal part As cParticipant, ByVal cert As cCertification) As Date
        Dim catEligibleEndDate As Date = Date.MinValue

        Select Case True
            Case isInvestigator(benefitFamily) 'Investigator does not terminate (10 year life span)
                catEligibleEndDate = System.DateTime.Today.AddYears(10)
            Case isVOC(part)
                'From SP 9.1 V1.2 R1  page 162 - 163
                'CEND - Always the date returned in the last Certification Period (Year) = ResultSet#1_App.VOCLastCertEndDt on Visit 1.
                Dim ptype As cParticipantType = part.CurrentParticipantType
                ' With no current participant type, the VOC end stays Date.MinValue.
                If ptype Is Nothing Then
                Else
                    Select Case ptype.ParticipantTypeCD.Trim.ToUpper
                        Case "P", "B", "N"
                            ' VOC participants of type P, B or N take the VOC last certification
                            ' end date, which must have a value.
                            catEligibleEndDate = part.CurrentApplication.VOCLastCertEndDt.Value.DateTime
                        Case "I", "C"
                            'CEND- The last day of the month marking 5 years from the day before child/infant' s birthdate equals Interview live on Assessment screen. The Date of the interview is prior to the Certification Start Date.
                            catEligibleEndDate = cert.GetMonthLastDay(part.BirthDtDate.Value.AddYears(5))
                    End Select
                End If
            ' For children and infants, both cycle settings end on the last day of the month of
            ' the fifth birthday. The calendar branch stores the birthday itself and the rounding
            ' at the bottom applies the same month-end helper that the rolling branch applies
            ' here.
            Case part.IsChild
                If CalendarCycle Then
                    catEligibleEndDate = part.BirthDtDate.Value.AddYears(5)
                Else 'Non Windows Application
                    'CEND is last day of the month when the child turns five years old = LO-Transformation of WEB infant $i.
                    catEligibleEndDate = cert.GetMonthLastDay(part.BirthDtDate.Value.AddYears(5))
                End If
            Case part.IsInfant
                If CalendarCycle Then
                    catEligibleEndDate = part.BirthDtDate.Value.AddYears(5)
                Else
                    'CEND is last day of the month when the child turns five years old = LO-Transformation of WEB infant $i.
                    catEligibleEndDate = cert.GetMonthLastDay(part.BirthDtDate.Value.AddYears(5))

                End If
            ' Uses CurrentPregnancy, while CalculateEndDate uses LatestPregnancyRecord. The end is
            ' 42 days after the expected delivery date when one is set.
            Case part.IsPregnant
                'CEND - 6 weeks from expected delivery date
                Dim pregSegment As cPregnancy = part.CurrentPregnancy
                If Not pregSegment Is Nothing Then
                    If pregSegment.ExpectedDeliveryDt.HasValue Then
                        catEligibleEndDate = pregSegment.ExpectedDeliveryDt.Value.DateTime.AddDays(42)
                    End If
                End If
            ' One year after the actual delivery date of the latest pregnancy record.
            Case part.IsBreastfeeding
                '12 months from actual delivery date
                Dim pregSegment As cPregnancy = part.LatestPregnancyRecord
                If Not pregSegment Is Nothing Then
                    If pregSegment.ActualDeliveryDt.HasValue Then
                        catEligibleEndDate = pregSegment.ActualDeliveryDt.Value.DateTime.AddYears(1)
                    End If
                End If
            ' Six months after the actual delivery date of the latest pregnancy record.
            Case part.IsNotBreastfeeding
                '6 months from actual delivery date
                Dim pregSegment As cPregnancy = part.LatestPregnancyRecord
                If Not pregSegment Is Nothing Then
                    If pregSegment.ActualDeliveryDt.HasValue Then
                        catEligibleEndDate = pregSegment.ActualDeliveryDt.Value.DateTime.AddMonths(6)
                    End If
                End If
        End Select

        'Rounding the newCalEndDate to the end of the month
        If catEligibleEndDate <> Date.MinValue AndAlso CalendarCycle Then
            ' Same calendar rounding as in CalculateEndDate; a MinValue date is left alone.
            catEligibleEndDate = cert.GetMonthLastDay(catEligibleEndDate)
        End If
        Return catEligibleEndDate


    End Function

    ''' <summary>
    ''' Validates a certification, a termination, or both, and shows every message found through
    ''' DisplayErrorMessages. An empty list clears earlier messages. The method then updates the
    ''' view's buttons and returns True only when hasError stayed False. Either argument may be
    ''' Nothing, but part must be present whenever cert is, because its birth date and type are
    ''' read.
    ''' </summary>
    Public Function Validate(ByVal part As cParticipant, ByVal cert As cCertification, ByVal certTerm As cCertificationTermination) As Boolean
        Dim certResults As ValidationResults = Nothing
        Dim termResults As ValidationResults = Nothing
        Dim errorservice As IErrorMessageService = Me.WorkItem.Services.Get(Of IErrorMessageService)(True)
        Dim errorMsgList = New ClientList(Of cErrorMessage)

        Dim hasError As Boolean = False
        If cert IsNot Nothing Then
            ' These derived values are assigned before Validation.Validate, so the run sees the
            ' age in months at the start, the current type code, the participant, the calendar
            ' flag and the investigator status as they are now.
            cert.ParticipantAge = cert.CalculateAgeInMonths(part.BirthDtDate, cert.StartDt.DateTime)
            If Not part.CurrentParticipantType Is Nothing Then
                cert.ParticipantType = part.CurrentParticipantType.ParticipantTypeCD
            Else
                cert.ParticipantType = String.Empty
            End If
            cert.CurrParticipant = part
            cert.CalendarCycle = _calendarCycle
            cert.IsInvestigtorFamily = isInvestigator(currentBenefitFamily)


            ' Enterprise Library runs the validators declared for cCertification. Each result's
            ' Message holds a numeric error code, parsed with Convert.ToInt32. Its Parameters fill
            ' the placeholders of the public text returned by the error service.
            certResults = Validation.Validate(Of cCertification)(cert)

            cert.IsModifyCEDValid = If(cert.IsModifyCEDValid = False, 0, 1)

            For Each wValRes As WICValidationResult In certResults
                'GetErrorMessageString
                Dim wICCErrorDisplay As cErrorMessage
                wICCErrorDisplay = errorservice.GetErrorMessage(Convert.ToInt32(wValRes.Message))


                wICCErrorDisplay.PublicErrorDc = String.Format(wICCErrorDisplay.PublicErrorDc, wValRes.Parameters)
                errorMsgList.Add(wICCErrorDisplay)
                hasError = True
            Next wValRes

            ' certstartday is the day of the month a certification period is expected to start. It
            ' stays 1 on a calendar cycle.
            Dim certstartday As Short = 1
            Dim strModifyCertificationEndDt As Date = Date.MinValue

            ' Rolling cycle: the family floating day fixes the start day, and today's day is used
            ' when it is 0. The earliest allowed modify end is the day before that start day in
            ' this month, moved a month later if it has already passed. For example, today the
            ' 20th and floating day 15: the 14th of this month has passed, so the 14th of next
            ' month is used.
            If Not CalendarCycle Then
                'Get the SPP Family Begin Date(LO-841) by Assumption
                certstartday = _dataModule.BenefitFamily.FamilyFloatingDayToUse
                If certstartday = 0 Then
                    certstartday = CShort(System.DateTime.Today.Day)
                End If

                strModifyCertificationEndDt = New Date(System.DateTime.Today.Year, System.DateTime.Today.Month, certstartday).AddDays(-1)

                If strModifyCertificationEndDt.Date < Today.Date Then
                    strModifyCertificationEndDt = strModifyCertificationEndDt.AddMonths(1)
                End If
            Else
                ' Calendar cycle: the last day of the current month.
                strModifyCertificationEndDt = cert.GetMonthLastDay(Today.Date)
            End If

            '1.
            If (part.IsInfant OrElse part.IsChild) AndAlso cert.ModifyCertificationEndDt.AddDays(1).Day <> certstartday AndAlso cert.CategoricalEligibilityEndDt.Date > strModifyCertificationEndDt.Date Then
                ' Infants and children get message 10415 when the day after the modify end date is
                ' not the start day and categorical eligibility runs past the date computed above.
                ' hasError is left unchanged, so this message alone neither hides buttons nor
                ' makes Validate return False. On a calendar cycle a modify end of 30 April
                ' passes, because the next day is the 1st.
                Dim wICCErrorDisplay As cErrorMessage
                wICCErrorDisplay = errorservice.GetErrorMessage(10415) 'GetErrorMessageString
                errorMsgList.Add(wICCErrorDisplay)
            End If

            'Rule: If state is EBT and the last income UTC 6 months txn was later than the MacroCED.
            If _dataModule.IsEBTState Then
                ' EBT states check the last EBT issuance; other states check the current food
                ' instrument below. A last-use date after the modify end date adds 10413 and marks
                ' the modified end invalid. LastUseDt must have a value whenever the issuance
                ' exists.
                Dim ebt As cParticipantEBTIssuance = _dataModule.CurrentParticipant.LastEBTIssuance
                If ebt IsNot Nothing Then
                    If ebt.LastUseDt.Value.Date > cert.ModifyCertificationEndDt.Date Then
                        Dim wICCErrorDisplayebt As cErrorMessage
                        wICCErrorDisplayebt = errorservice.GetErrorMessage(10413) 'GetErrorMessageString
                        errorMsgList.Add(wICCErrorDisplayebt)
                        hasError = True
                        cert.IsModifyCEDValid = False
                    End If
                End If
            Else
                ' Non-EBT path: the same rule, applied to the current food instrument's last-use
                ' date.
                Dim fi As cFI = _dataModule.CurrentParticipant.CurrentFI
                If fi IsNot Nothing Then
                    If fi.LastUseDt.Value.Date > cert.ModifyCertificationEndDt.Date Then
                        Dim wICCErrorDisplayfi As cErrorMessage
                        wICCErrorDisplayfi = errorservice.GetErrorMessage(10413) 'GetErrorMessageString
                        errorMsgList.Add(wICCErrorDisplayfi)
                        hasError = True
                        cert.IsModifyCEDValid = False
                    End If
                End If
            End If
            If _calendarCycle Then
                ' On a calendar cycle the modify end must be a month end. For example, 15 May
                ' fails because its month end is 31 May, adding 10416.
                If cert.GetMonthLastDay(cert.ModifyCertificationEndDt).Date <> cert.ModifyCertificationEndDt.Date Then
                    Dim wICCErrorDisplayfi As cErrorMessage
                    wICCErrorDisplayfi = errorservice.GetErrorMessage(10416) 'GetErrorMessageString
                    errorMsgList.Add(wICCErrorDisplayfi)
                    hasError = True
                    cert.IsModifyCEDValid = False
                End If
            End If
            ' The modify end may not pass the categorical eligibility end date; a later date adds
            ' 10417 and marks it invalid.
            If cert.ModifyCertificationEndDt.Date > cert.CategoricalEligibilityEndDt.Date Then
                Dim wICCErrorDisplayfi As cErrorMessage
                wICCErrorDisplayfi = errorservice.GetErrorMessage(10417) 'GetErrorMessageString
                errorMsgList.Add(wICCErrorDisplayfi)
                hasError = True
                cert.IsModifyCEDValid = False
            End If

        End If

        If certTerm IsNot Nothing Then
            ' Before the termination validators run, they receive the dating range from the
            ' FutureTerminationDays parameter and, when a certification was passed, its end date.
            certTerm.DatingRangeMin = NumberOfDaysForDatingRangeMin
            certTerm.DatingRangeMax = NumberOfDaysForDatingRangeMax
            If Not cert Is Nothing Then
                certTerm.CertificationEndDt = cert.CertificationEndDt
            End If

            If Not certTerm.ReinstateDt Is Nothing Then
                ' A reinstate date makes a reason required for the termination validators.
                certTerm.Reasonneeded = True
            End If


            termResults = Validation.Validate(Of cCertificationTermination)(certTerm)
            For Each wValRes As WICValidationResult In termResults
                'GetErrorMessageString
                Dim wICCErrorDisplay As cErrorMessage
                wICCErrorDisplay = errorservice.GetErrorMessage(Convert.ToInt32(wValRes.Message))


                wICCErrorDisplay.PublicErrorDc = String.Format(wICCErrorDisplay.PublicErrorDc, wValRes.Parameters)
                errorMsgList.Add(wICCErrorDisplay)
                hasError = True
            Next

        End If


        'Cert should be In Range of Current SPP
        If (Not cert Is Nothing AndAlso Not certTerm Is Nothing) Then
            ' Date.MinValue means unset, so both dates must be real before they are compared. An
            ' effective date after the certification end adds 9062, formatted with both field
            ' labels.
            If Not cert.CertificationEndDt.Date.Equals(Date.MinValue) Then
                If Not certTerm.EffectiveDt.Date.Equals(Date.MinValue) Then
                    If certTerm.EffectiveDt.Date > cert.CertificationEndDt.Date Then
                        'Termination Effective Date should be less than or equal to the Certification End Date.
                        Dim wICCErrorDisplay As cErrorMessage
                        wICCErrorDisplay = errorservice.GetErrorMessage(9062) 'GetErrorMessageString
                        wICCErrorDisplay.PublicErrorDc = String.Format(wICCErrorDisplay.PublicErrorDc, "Termination Effective Date", "Certification End Date")
                        errorMsgList.Add(wICCErrorDisplay)
                        hasError = True
                    End If
                End If
            End If
        End If
        ' This check reads the view's selected certification rather than the cert argument. A
        ' termination effective before that certification's start adds 9022.
        If (Not Me.View.currentcert Is Nothing AndAlso Not certTerm Is Nothing) Then
            If Not Me.View.currentcert.StartDt.Date.Equals(Date.MinValue) Then
                If Not certTerm.EffectiveDt.Date.Equals(Date.MinValue) Then
                    If certTerm.EffectiveDt.Date < Me.View.currentcert.StartDt.Date Then
                        'Termination Effective Date should not be earlier than the Certification Start Date.
                        Dim wICCErrorDisplay As cErrorMessage
                        wICCErrorDisplay = errorservice.GetErrorMessage(9022)
                        wICCErrorDisplay.PublicErrorDc = String.Format(wICCErrorDisplay.PublicErrorDc, "Termination Effective Date", "Certification Start Date")
                        errorMsgList.Add(wICCErrorDisplay)
                        hasError = True
                    End If
                End If
            End If
        End If
        ' Called even when the list is empty, which clears messages left from an earlier
        ' validation.
        DisplayErrorMessages(errorMsgList)

        'Setting the Save And Release and Terminate SPP button Visibility
        Me.View.SetButtons(hasError)

        Return Not hasError
    End Function

    ''' <summary>
    ''' Rebinds the participant header on the UI thread whenever the ShowOverAgeAndDeceased topic is
    ''' published.
    ''' </summary>
    <EventSubscription("ShowOverAgeAndDeceased", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnShowingOverAgeAndDeceased(ByVal sender As Object, ByVal e As EventArgs)
        View.BindParticipantHeaderData()

    End Sub

    ''' <summary>
    ''' A new termination tied to the given certification id, recording the current staff person as
    ''' the inserting user.
    ''' </summary>
    Public Function CreateCertTerm(ByVal certid As Guid) As cCertificationTermination
        Return New cCertificationTermination(True, certid) With {.InsertStfpID = userID}
    End Function

    ''' <summary>
    ''' Stores the certification and family member under CurrentCert and CurrentFM before raising
    ''' LoadPopUp, so handlers of the ShowSummary topic can read them from state.
    ''' </summary>
    Public Sub ShowCertSummary(ByVal value As cFamilyMember, ByVal cert As cCertification)
        WorkItem.State("CurrentCert") = cert
        WorkItem.State("CurrentFM") = value

        RaiseEvent LoadPopUp(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' Asks for confirmation before a termination. A Yes/No box appears only when the selected
    ''' certification ends after the last-use date of the relevant issuance and the participant has
    ''' a current Rx. Every other path returns True without asking. View.currentcert must be set
    ''' whenever such an issuance exists.
    ''' </summary>
    Public Function GetWarningMessage() As Boolean
        Dim boolEBT As Boolean = True
        Dim confirmation As Boolean = False
        Dim fi As cFI = _dataModule.CurrentParticipant.CurrentFI
        Dim ebt As cParticipantEBTIssuance = _dataModule.CurrentParticipant.CurrentEBTIssuance

        ' boolEBT is the constant True, so this Select branches on IsEBTState: EBT issuance on one
        ' side, food instrument on the other.
        Select Case _dataModule.IsEBTState
            Case boolEBT  'If state is EBT
                If ebt IsNot Nothing Then
                    If Me.View.currentcert.CertificationEndDt.DateTime > ebt.LastUseDt.Value.DateTime Then
                        If Not _dataModule.CurrentParticipant.CurrentParticipantRx Is Nothing Then
                            Dim wICCMessageDisplay = Me.WorkItem.Services.Get(Of IErrorMessageService)(True).GetErrorMessage(10414)
                            wICCMessageDisplay.PublicErrorDc = String.Format(wICCMessageDisplay.PublicErrorDc, "Certification Termination")
                            Dim result As DialogResult
                            ' Message 10414 is formatted with the caption text as its argument;
                            ' only a Yes answer confirms.
                            result = MessageBox.Show(wICCMessageDisplay.PublicErrorDc, "Certification Termination", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
                            confirmation = result.Equals(DialogResult.Yes)
                        Else
                            confirmation = True
                        End If
                    Else
                        confirmation = True
                    End If
                Else
                    confirmation = True
                End If

            Case Else
                If fi IsNot Nothing Then
                    If Me.View.currentcert.CertificationEndDt.DateTime > fi.LastUseDt.Value.DateTime Then
                        If Not _dataModule.CurrentParticipant.CurrentParticipantRx Is Nothing Then
                            Dim wICCMessageDisplay = Me.WorkItem.Services.Get(Of IErrorMessageService)(True).GetErrorMessage(10414)
                            wICCMessageDisplay.PublicErrorDc = String.Format(wICCMessageDisplay.PublicErrorDc, "Certification Termination")
                            confirmation = MessageBox.Show(wICCMessageDisplay.PublicErrorDc, "Certification Termination", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation).Equals(DialogResult.Yes)
                        Else
                            confirmation = True
                        End If
                    Else
                        confirmation = True
                    End If
                Else
                    confirmation = True
                End If
        End Select

        Return confirmation

    End Function

    ''' <summary>
    ''' Shows the error-service message errorcode, which CInt parses and so must be numeric. Its
    ''' first placeholder is filled with substituteText, or with the word Interview when none is
    ''' given. With confirmation True the box offers Yes and No and the result is True for Yes.
    ''' Otherwise only OK is offered, so the function returns False.
    ''' </summary>
    Public Function GetConfirmation(ByVal errorcode As String, Optional ByVal confirmation As Boolean = False, Optional ByVal substituteText As String = Nothing) As Boolean
        Dim errorservice As IErrorMessageService = Me.WorkItem.Services.Get(Of IErrorMessageService)(True)
        Dim errormsg As cErrorMessage = errorservice.GetErrorMessage(CInt(errorcode))
        If substituteText IsNot Nothing Then
            errormsg.PublicErrorDc = String.Format(errormsg.PublicErrorDc, substituteText)
        Else
            errormsg.PublicErrorDc = String.Format(errormsg.PublicErrorDc, "Interview")
        End If

        Dim result As DialogResult
        If confirmation Then
            result = MessageBox.Show(errormsg.PublicErrorDc, "Information", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        Else
            result = MessageBox.Show(errormsg.PublicErrorDc, "Information", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End If
        Return result.Equals(DialogResult.Yes)
    End Function


    ''' <summary>
    ''' Latest date allowed for a termination: now plus FutureTerminationDays, capped at the
    ''' certification end date, which keeps the current time of day. Any result after today is reset
    ''' to 04:00, that is 240 minutes after midnight. For example, 30 allowed days and an end date
    ''' 10 days away give that end date at 04:00. Without a certification it returns now. The
    ''' parameter is ignored until OnViewReady has cached it.
    ''' </summary>
    Public Function GetLatestDate(ByVal cert As cCertification) As DateTime
        Dim ToDayaddsysadmagedays As Date = System.DateTime.Now
        Dim latestDate As Date = System.DateTime.Now()

        If _futureDateParm IsNot Nothing Then
            If (_futureDateParm.IntegerValue.HasValue) Then

                ToDayaddsysadmagedays = ToDayaddsysadmagedays.AddDays(_futureDateParm.IntegerValue.Value)
            End If
        End If

        If cert IsNot Nothing Then
            ' Dates only: when today plus the allowed days comes before the end date, it wins;
            ' otherwise the end date is used.
            If (ToDayaddsysadmagedays.Date < cert.CertificationEndDt.Date) Then
                latestDate = ToDayaddsysadmagedays
            Else
                latestDate = New Date(cert.CertificationEndDt.Year, cert.CertificationEndDt.Month, cert.CertificationEndDt.Day, latestDate.Hour, latestDate.Minute, latestDate.Second)
            End If

        End If

        If (latestDate.Date > System.DateTime.Now.Date) Then
            latestDate = latestDate.Date.AddMinutes(240)
        End If

        Return latestDate
    End Function

    ''' <summary>
    ''' Latest birth or delivery date relevant to the family. It starts at one year before today and
    ''' is replaced by the most recent pregnancy's actual delivery date when there is one, even an
    ''' older one. Any family participant born later then replaces it.
    ''' </summary>
    Public ReadOnly Property InfantBirthDate(ByVal part As cParticipant) As Date
        Get

            Dim PregnantBirth As Date = DateAdd(DateInterval.Year, -1, Today)

            If Not part.MostRecentPregnancy Is Nothing AndAlso part.MostRecentPregnancy.ActualDeliveryDt.HasValue Then
                PregnantBirth = part.MostRecentPregnancy.ActualDeliveryDt.Value.DateTime
            End If

            ' Every family participant must have a birth date, since .Value is read without a
            ' check.
            For Each Infant As cParticipant In Me.currentBenefitFamily.AllParticipants
                If Infant.BirthDtDate.Value.Date > PregnantBirth.Date Then
                    PregnantBirth = Infant.BirthDtDate.Value
                End If

            Next

            Return PregnantBirth
        End Get

    End Property
#Region "Result Popup"
    ''' <summary>
    ''' Publishes a certification result. All inputs plus the current family member go into WorkItem
    ''' state under fixed keys before LoadResultPopUp is raised. EnableDisableCertifyProvButton
    ''' later reads CertProvcert from that state.
    ''' </summary>
    Public Sub ShowResult(ByVal result As String, ByVal warnings As ClientList(Of cErrorMessage), ByVal errors As ClientList(Of cErrorMessage), _
                   ByVal provcert As String, ByVal ProvErrorlist As ClientList(Of cErrorMessage))

        WorkItem.State("CurrentFM") = CurrentFamilyMember
        WorkItem.State("CertResult") = result
        WorkItem.State("CertProvcert") = provcert
        WorkItem.State("CertError") = errors
        WorkItem.State("CertWarning") = warnings
        WorkItem.State("ProvError") = ProvErrorlist
        RaiseEvent LoadResultPopUp(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' Also stores the whole response under CertResponse, which CreateCertSnapshot later reads to
    ''' override proof codes; the result text is trimmed before it is stored.
    ''' </summary>
    Public Sub ShowResult(ByVal result As String, ByVal certresp As CertificationResponse)
        WorkItem.State("CertResponse") = certresp
        ShowResult(result.Trim, certresp.Warnings, certresp.Errors, certresp.ProvcertString, certresp.ProvisionalErrors)
    End Sub

    ''' <summary>
    ''' Raises ShowProvisionalButton with the given value only when the stored provisional string is
    ''' S. A missing key or any other value raises nothing.
    ''' </summary>
    Public Sub EnableDisableCertifyProvButton(ByVal value As Boolean)
        If Not WorkItem.State("CertProvcert") Is Nothing Then
            If WorkItem.State("CertProvcert").ToString.Equals("S") Then
                Dim args As New EventArgs(Of Boolean)
                args.Data = value
                RaiseEvent ShowProvisionalButton(Me, args)
            End If
        End If
    End Sub
#End Region
#End Region

#Region "Save"
    ''' <summary>
    ''' Stores the selected certification under CurrentCert, the same key ShowCertSummary writes.
    ''' </summary>
    Public Sub Savesnap()
        WorkItem.State("CurrentCert") = Me.View.currentcert
    End Sub

    ''' <summary>
    ''' Saves the family with input locked and a wait cursor showing. On success, the view is
    ''' rebound to the same certification and the message area is cleared. The Finally block
    ''' restores the mouse and cursor even when saving throws.
    ''' </summary>
    Protected Overrides Function Save() As Boolean
        Dim savedResults As Boolean
        Dim certid As Guid = Guid.Empty
        Try
            Cursor.Current = Cursors.WaitCursor
            LockMouse()

            View.setfocus()
            If Not Me.View.currentcert Is Nothing Then
                ' certid is captured before saving so the rebinding below can reselect the same
                ' certification.
                certid = Me.View.currentcert.ID()
                'Save certification with ModifyCertEndDt = CertEndDt
                If (Not Me.View.currentcert.ModifyCertificationEndDt = Date.MinValue) Or Me.View.currentcert.ModifyCertificationEndDt.DateTime.ToShortDateString <> String.Empty Then
                    ' The modify end date is replaced by the certification end date before the
                    ' family is saved.
                    Me.View.currentcert.ModifyCertificationEndDt = Me.View.currentcert.CertificationEndDt
                End If
            End If

            ' SaveBenefitFamily saves the whole family. When it returns False, the view is neither
            ' rebound nor cleared of messages.
            savedResults = SaveBenefitFamily()

            If savedResults Then
                If Not Me.View.currentcert Is Nothing Then
                    View.Binddata(certid)
                Else
                    View.Binddata()
                End If
                'reset processing error message
                ClearErrorMessages()
            End If
        Finally
            UnLockMouse()
            Cursor.Current = Cursors.Default
        End Try
        Return savedResults
    End Function

    ''' <summary>
    ''' On success, the view goes read-only and its buttons are refreshed before the base finishes
    ''' the save. The base runs in both cases.
    ''' </summary>
    Protected Overrides Sub EndSave(ByVal isDone As Boolean)
        If (isDone) Then
            View.MakeReadOnly(True)
            View.SetButtons()
        End If
        MyBase.EndSave(isDone)
    End Sub
    ''' <summary>
    ''' Public entry point to the protected Save.
    ''' </summary>
    Public Function SaveData() As Boolean
        Return Save()
    End Function

#End Region



    ''' <summary>
    ''' Builds the input for the certification algorithm from the current participant, the family
    ''' and the system parameters. type selects the risk-counting rule (R, F or any other value).
    ''' For F it also reads proof presence from the selected certification's snapshot, so
    ''' View.currentcert must be set. The rule settings at the end are filled even when there is no
    ''' participant.
    ''' </summary>
    Public Function CreateCertificationRequest(ByVal type As String) As CertificationRequest
        Dim cert As cCertification = Me.View.currentcert

        Dim certReq As New CertificationRequest
        'populate cert request from data modules
        'populate current participant data
        If Not Me.participant Is Nothing Then
            If Not Me.participant.FamilyMember Is Nothing Then
                certReq.PersonId = Me.participant.FamilyMember.FFMemberID
                certReq.FamilyMemFirstName = Me.participant.FamilyMember.FirstName
                certReq.FamilyMemLastName = Me.participant.FamilyMember.LastName
            End If
            If Not Me.participant.CurrentApplication Is Nothing Then
                certReq.ApplicationDate = Me.participant.CurrentApplication.ApplicationDt
                certReq.PreCertifyIn = Me.participant.CurrentApplication.IsPreCertify
                certReq.VOCIn = Me.participant.CurrentApplication.IsVOC
                certReq.InvestigatorCd = Me.currentBenefitFamily.InvestigatorCd
                certReq.ApplicationTypeCd = Me.participant.CurrentApplication.ApplicationTypeCd

                If Me.participant.CurrentApplication.VOCLastCertEndDt.HasValue Then
                    certReq.VOCEnddt = Me.participant.CurrentApplication.VOCLastCertEndDt
                End If
                If Me.participant.CurrentApplication.VOCLastCertBegDt.HasValue Then
                    certReq.VOCStartdt = Me.participant.CurrentApplication.VOCLastCertBegDt
                End If

                ' With no certification in range, today's date is sent as the certification start.
                If Not Me.participant.CurrentApplication.CurrentCertificationWithinRange Is Nothing Then
                    certReq.CertificationStartDt = Me.participant.CurrentApplication.CurrentCertificationWithinRange.StartDt
                Else
                    certReq.CertificationStartDt = Date.Now.Date
                End If
            End If

            certReq.FIIssuancecd = Me.participant.FIIssuanceCd
            certReq.SexCd = Me.participant.SexCd

            If Me.participant.BirthDtDate IsNot Nothing Then
                certReq.DOB = CDate(Me.participant.BirthDtDate)
            End If
            If Me.participant.HispanicIn IsNot Nothing Then
                certReq.HispanicIn = Me.participant.HispanicIn
            End If
            certReq.AgeInMonths = Me.participant.AgeInMonths

            ' Each non-empty race code is appended after a space, so codes A and B add the text "
            ' A B".
            If Me.participant.cParticipantRaceList.Count > 0 Then
                For Each race As cParticipantRace In Me.participant.cParticipantRaceList
                    If Not race.RaceCd = String.Empty Then
                        certReq.RaceCd += " " + race.RaceCd
                    End If
                Next
            End If
            'populate current participant motor voter data
            If Not Me.currentBenefitFamily.CurrentMotorVoter Is Nothing Then
                certReq.MotorVoterRecordDt = Me.currentBenefitFamily.CurrentMotorVoter.RecordedDt
                If Not Me.currentBenefitFamily.CurrentMotorVoter.RegisteredIn Is Nothing Then
                    certReq.MotorvoterRegin = Me.currentBenefitFamily.CurrentMotorVoter.RegisteredIn
                End If
                If Not Me.currentBenefitFamily.CurrentMotorVoter.FormCompletedIn Is Nothing Then
                    certReq.MotorvoterApplyin = Me.currentBenefitFamily.CurrentMotorVoter.FormCompletedIn
                End If
            End If
            'populate current participant  family address data
            If Not Me.currentAddress Is Nothing Then
                certReq.PhyAddr = Me.currentAddress.AddressTypeCd
                certReq.FamilyAddressEffDt = Me.currentAddress.EffectiveDt
            End If
            'populate current participant  identity data
            If Not Me.participant.CurrentParticipantIdentity Is Nothing Then
                certReq.ParticipantEligRecordedDt = Me.participant.CurrentParticipantIdentity.RecordedDt
                certReq.ProofIdentityCd = Me.participant.CurrentParticipantIdentity.ProofOfIdentityCd
                ' Only the exact text Yes sets PhysicallySeenCd True, and any other non-empty
                ' value sets False. An empty or missing code leaves the request's value as it was.
                If Not Me.participant.CurrentParticipantIdentity.PhysicallySeenCd = String.Empty OrElse Not Me.participant.CurrentParticipantIdentity.PhysicallySeenCd = Nothing Then
                    If Not Me.participant.CurrentParticipantIdentity.PhysicallySeenCd = String.Empty Then
                        If Me.participant.CurrentParticipantIdentity.PhysicallySeenCd = "Yes" Then
                            certReq.PhysicallySeenCd = True
                        Else
                            certReq.PhysicallySeenCd = False
                        End If

                    End If

                End If
            End If
            'populate current participant type data
            If Not Me.participant.CurrentParticipantType Is Nothing Then
                certReq.ParticipantTypeCode = Me.participant.CurrentParticipantType.ParticipantTypeCD
                certReq.ParticipantTypeRecordDt = Me.participant.CurrentParticipantType.RecordedDt
            End If
            'populate current participant income determination type data
            Dim endorserIncomeFamily As cIncomeFamily
            ' A foster child's income family is found by the child's full name; everyone else uses
            ' the endorser's current income family.
            If Me.participant.IsFosterChild Then
                endorserIncomeFamily = Me.currentBenefitFamily.GetIncomeFamily(Me.participant.FullNameFirstNameFirst)
            Else
                endorserIncomeFamily = Me.currentBenefitFamily.CurrentEndorserIncomeFamily
            End If

            If Not endorserIncomeFamily Is Nothing Then
                certReq.EconomicUnitDesig = endorserIncomeFamily.Description
                If Not endorserIncomeFamily.CurrentIncomeDeterm Is Nothing Then
                    certReq.IncomeDetermRecordedDate = endorserIncomeFamily.CurrentIncomeDeterm.RecordedDt
                    If Not endorserIncomeFamily.CurrentIncomeDeterm.TotalYearlyIncomeAmt Is Nothing Then
                        certReq.TotalIncAmt = CDec(endorserIncomeFamily.CurrentIncomeDeterm.TotalYearlyIncomeAmt)
                    End If
                    If Not endorserIncomeFamily.CurrentIncomeDeterm.DetermPeriodAmt Is Nothing Then
                        certReq.DetermPeriodAmt = endorserIncomeFamily.CurrentIncomeDeterm.DetermPeriodAmt
                    End If
                    ' Household size gates the USDA guideline lookup, the proof method and every
                    ' adjunct eligibility field below. Without it, none of these is filled.
                    If Not endorserIncomeFamily.CurrentIncomeDeterm.HouseholdSizeNr Is Nothing Then
                        certReq.USDAIncGuideline = Me.GetUSDAInc(CInt(endorserIncomeFamily.CurrentIncomeDeterm.HouseholdSizeNr), endorserIncomeFamily.CurrentIncomeDeterm.DetermPeriodCd)
                        certReq.HouseholdSizeNr = CInt(endorserIncomeFamily.CurrentIncomeDeterm.HouseholdSizeNr)

                        Dim partsinecono As ClientList(Of cParticipant) = Me.currentBenefitFamily.GetCurrentParticipantsWithinEconmicUnit(endorserIncomeFamily)

                        ' DeterminationProof keeps only the first non-empty method code in the
                        ' detail list.
                        For Each det As cIncomeDetermDetail In endorserIncomeFamily.CurrentIncomeDeterm.cIncomeDetermDetailList
                            If Not String.IsNullOrEmpty(det.DetermMethodCd) Then
                                certReq.DeterminationProof = det.DetermMethodCd
                                Exit For
                            End If
                        Next

                        ' Copies the participant's own adjunct indicators, but only from records
                        ' tied to the current income determination. If several match, the last
                        ' one's values remain.
                        For Each adj As cAdjunctEligibility In Me.participant.cAdjunctEligibilityList
                            If endorserIncomeFamily.CurrentIncomeDeterm.ID.Equals(adj.IncD_ID) Then
                                If adj.Part_ID.Equals(participant.ID) Then
                                    certReq.MedicalAssistanceIn = adj.MedicalAssistanceIn
                                    certReq.TANFIn = adj.TANFIn
                                    certReq.FoodStampIn = adj.FoodStampIn

                                    If adj.StateProgramIn IsNot Nothing Then
                                        certReq.StateProgramIn = CBool(adj.StateProgramIn)
                                    End If

                                    certReq.ProofAdjEligCd = adj.ProofOfAdjunctEligCd
                                End If
                            End If
                        Next

                        ' Every other participant in the economic unit adds a
                        ' ParticipantInIncomeFamily entry for each of their adjunct records tied
                        ' to the current determination. The entry carries the program indicators,
                        ' whether they are an infant or pregnant, and the proof code.
                        For Each part As cParticipant In partsinecono
                            Dim participantinfamily As New ParticipantInIncomeFamily
                            For Each adj As cAdjunctEligibility In part.cAdjunctEligibilityList
                                If endorserIncomeFamily.CurrentIncomeDeterm.ID.Equals(adj.IncD_ID) Then
                                    If Not adj.Part_ID.Equals(participant.ID) Then
                                        'populate ParticipantInIncomeFamily list
                                        participantinfamily.FoodStampIn = adj.FoodStampIn
                                        participantinfamily.MedicalAssistanceIn = adj.MedicalAssistanceIn
                                        participantinfamily.TANFIn = adj.TANFIn
                                        participantinfamily.IsInfant = part.IsInfant
                                        participantinfamily.IsPregnant = part.IsPregnant
                                        participantinfamily.ProofofAdjEligibilityCd = adj.ProofOfAdjunctEligCd
                                        certReq.ParticipantInIncomeFamilyList.Add(participantinfamily)
                                    End If
                                End If
                            Next

                        Next
                    End If
                    If Not certReq.ProofOfAddrWithInDays = String.Empty Then
                        certReq.ProofOfAddrWithInDays = certReq.ProofOfAddrWithInDays.TrimStart(",").TrimEnd(",")
                    End If
                    ' The recorded-date test does not depend on the detail, so either every
                    ' non-empty method code is appended or none. The determination must have been
                    ' recorded within SysIncomeMaxDays days up to today. Codes A and B give
                    ' IncomeDetermProof AB, with no separator.
                    If endorserIncomeFamily.CurrentIncomeDeterm.cIncomeDetermDetailList.Count > 0 Then
                        For Each det As cIncomeDetermDetail In endorserIncomeFamily.CurrentIncomeDeterm.cIncomeDetermDetailList
                            If endorserIncomeFamily.CurrentIncomeDeterm.RecordedDt.Date >= DateAdd(DateInterval.Day, -SysIncomeMaxDays, Date.Now.Date) And endorserIncomeFamily.CurrentIncomeDeterm.RecordedDt.Date <= Date.Now.Date AndAlso Not det.DetermMethodCd = String.Empty Then
                                certReq.IncomeDetermProof &= det.DetermMethodCd
                            End If
                        Next
                    End If
                End If
            End If
            'populate residency data
            Dim currentresidency = Me.currentBenefitFamily.CurrentResidency
            If Not currentresidency Is Nothing Then
                certReq.ResidencyRecordedDt = currentresidency.RecordedDt
                certReq.ProofResidency = currentresidency.ProofOfAddressCd
            End If


            ' Reset before the infant or child branch appends recent breastfeeding action codes.
            certReq.BFActionCodeWithInDays = String.Empty
            If Not participant.CurrentParticipantType Is Nothing Then
                If participant.IsInfant OrElse participant.IsChild Then 'Populate the participant Interview only for I and C category for Non-voc
                    Dim bBirthfor11Month As Boolean = DetermineCertificationFor11MonthOld(Date.Now, True, participant)
                    Select Case bBirthfor11Month
                        Case True 'For 24+
                            certReq.CertificationCategory = "C"
                            If Not participant.CurrentInterviewChild Is Nothing Then
                                certReq.BFActionCode = participant.CurrentInterviewChild.BFActionCd

                                ''Collect all the Records within Range into certReq.BFActionCodeWithInDays
                                participant.cInterviewChildList.SortList("RecordedDt", System.ComponentModel.ListSortDirection.Descending)
                                ' The participant's interview list is sorted in place, newest
                                ' first, so the appended action codes run from newest to oldest.
                                ' Only interviews recorded within BreastFeedingMaxDays days up to
                                ' today count.
                                For Each ichild As cInterviewChild In participant.cInterviewChildList
                                    If ichild.RecordedDt.Date >= DateAdd(DateInterval.Day, -BreastFeedingMaxDays, Date.Now.Date) AndAlso ichild.RecordedDt.Date <= Date.Now.Date Then
                                        certReq.BFActionCodeWithInDays &= ichild.BFActionCd
                                    End If
                                Next
                            End If

                        Case Else 'For 0-11
                            certReq.CertificationCategory = "I"

                            If Not participant.CurrentInterviewInfant Is Nothing Then
                                certReq.BFActionCode = participant.CurrentInterviewInfant.BFActionCd

                                ''Collect all the Records within Range into certReq.BFActionCodeWithInDays
                                participant.cInterviewInfantList.SortList("RecordedDt", System.ComponentModel.ListSortDirection.Descending)
                                ' Infant interviews follow the same newest-first, in-window rule
                                ' as child interviews.
                                For Each iinfant As cInterviewInfant In participant.cInterviewInfantList
                                    If iinfant.RecordedDt.Date >= DateAdd(DateInterval.Day, -BreastFeedingMaxDays, Date.Now.Date) AndAlso iinfant.RecordedDt.Date <= Date.Now.Date Then
                                        certReq.BFActionCodeWithInDays &= iinfant.BFActionCd
                                    End If
                                Next

                            End If

                    End Select
                End If

                'populate current participant anthro data
                If Not participant.CurrentParticipantType Is Nothing Then
                    Dim decVal As Decimal = 0

                    If participant.CurrentParticipantType.ParticipantTypeCD.Trim.ToUpper = "I" Then
                        'populate current participant anthro data
                        Dim noBirthAnthro As cAnthro = participant.CurrentNonBirthAnthro
                        Dim BirthAnthro As cAnthro = participant.CurrentBirthAnthro

                        If Not BirthAnthro Is Nothing Then
                            certReq.BirthMeasure = BirthAnthro.BirthMeasureIn
                            certReq.BirthMeasureUn = BirthAnthro.BirthMeasureUnknIn
                            certReq.BirthAnthroRecDt = BirthAnthro.RecordedDt
                            If BirthAnthro.CollectedDt.HasValue Then
                                certReq.BirthAnthroColdt = BirthAnthro.CollectedDt
                            End If

                            If BirthAnthro.WeightLBS IsNot Nothing Then
                                certReq.BirthAnthroWtLbs = CDec(BirthAnthro.WeightLBS)
                            End If

                            If BirthAnthro.HeightInches IsNot Nothing Then
                                certReq.BirthAnthroHtInches = CDec(BirthAnthro.HeightInches)
                            End If
                        Else
                            ' Without a birth anthro record, the birth fields are reset to False,
                            ' Date.MinValue and zero.
                            certReq.BirthMeasure = False
                            certReq.BirthMeasureUn = False
                            certReq.BirthAnthroColdt = Date.MinValue
                            certReq.BirthAnthroWtLbs = decVal
                            certReq.BirthAnthroHtInches = decVal
                        End If


                        If Not noBirthAnthro Is Nothing Then
                            ' The window excludes its old end. With a 60-day limit, a measurement
                            ' recorded exactly 60 days ago is left out and one recorded today is
                            ' kept.
                            If noBirthAnthro.RecordedDt.Date > DateAdd(DateInterval.Day, -AnthroMaxDaysInfant, System.DateTime.Now).Date And noBirthAnthro.RecordedDt.Date <= System.DateTime.Now.Date Then
                                certReq.AnthroRecDt = noBirthAnthro.RecordedDt
                                If Not noBirthAnthro.CollectedDt Is Nothing Then
                                    certReq.AnthroColDt = noBirthAnthro.CollectedDt
                                End If

                                If Not noBirthAnthro.WeightLBS Is Nothing Then
                                    certReq.AnthroWtLbs = noBirthAnthro.WeightLBS
                                End If

                                If Not noBirthAnthro.HeightInches Is Nothing Then
                                    certReq.AnthroHtInches = noBirthAnthro.HeightInches
                                End If
                            Else
                                ' An out-of-window or missing measurement clears the collected
                                ' date and both measures, but leaves AnthroRecDt unset rather than
                                ' cleared.
                                certReq.AnthroColDt = Date.MinValue
                                certReq.AnthroWtLbs = decVal
                                certReq.AnthroHtInches = decVal
                            End If
                        Else
                            certReq.AnthroColDt = Date.MinValue
                            certReq.AnthroWtLbs = decVal
                            certReq.AnthroHtInches = decVal
                        End If
                    Else
                        'For P and W and N
                        'populate current participant anthro data
                        Dim noBirthAnthro As cAnthro = participant.CurrentNonBirthAnthro
                        Dim BirthAnthro As cAnthro = participant.CurrentBirthAnthro

                        If Not BirthAnthro Is Nothing Then
                            certReq.BirthMeasure = BirthAnthro.BirthMeasureIn
                            certReq.BirthMeasureUn = BirthAnthro.BirthMeasureUnknIn
                            certReq.BirthAnthroRecDt = BirthAnthro.RecordedDt
                            If BirthAnthro.CollectedDt.HasValue Then
                                certReq.BirthAnthroColdt = BirthAnthro.CollectedDt
                            End If

                            If BirthAnthro.WeightLBS IsNot Nothing Then
                                certReq.BirthAnthroWtLbs = CDec(BirthAnthro.WeightLBS)
                            End If

                            If BirthAnthro.HeightInches IsNot Nothing Then
                                certReq.BirthAnthroHtInches = CDec(BirthAnthro.HeightInches)
                            End If
                        Else
                            certReq.BirthMeasure = False
                            certReq.BirthMeasureUn = False
                            certReq.BirthAnthroColdt = Date.MinValue
                            certReq.BirthAnthroWtLbs = decVal
                            certReq.BirthAnthroHtInches = decVal
                        End If


                        If Not noBirthAnthro Is Nothing Then
                            If noBirthAnthro.RecordedDt.Date > DateAdd(DateInterval.Day, -AnthroMaxDaysNonInfant, System.DateTime.Now).Date And noBirthAnthro.RecordedDt.Date <= System.DateTime.Now.Date Then

                                certReq.AnthroRecDt = noBirthAnthro.RecordedDt
                                If Not noBirthAnthro.CollectedDt Is Nothing Then
                                    certReq.AnthroColDt = noBirthAnthro.CollectedDt
                                End If

                                If Not noBirthAnthro.WeightLBS Is Nothing Then
                                    certReq.AnthroWtLbs = noBirthAnthro.WeightLBS
                                End If

                                If Not noBirthAnthro.HeightInches Is Nothing Then
                                    certReq.AnthroHtInches = noBirthAnthro.HeightInches
                                End If
                            Else
                                certReq.AnthroColDt = Date.MinValue
                                certReq.AnthroWtLbs = decVal
                                certReq.AnthroHtInches = decVal
                            End If
                        Else
                            certReq.AnthroColDt = Date.MinValue
                            certReq.AnthroWtLbs = decVal
                            certReq.AnthroHtInches = decVal
                        End If
                    End If
                End If

                'populate current participant pregnant data
                If Not participant.LatestPregnancyRecord Is Nothing Then
                    ' Pregnancy fields come from the latest pregnancy record. The pre-pregnancy
                    ' weight is read from PrepregnancyWtLB whenever PrePregnancy is set.
                    certReq.PregeffectiveDt = participant.LatestPregnancyRecord.EffectiveDt
                    If participant.LatestPregnancyRecord.PrePregnancy IsNot Nothing Then
                        certReq.PrePregWt = CDec(participant.LatestPregnancyRecord.PrepregnancyWtLB)
                    End If
                    If participant.LatestPregnancyRecord.WeightGain Is Nothing = False Then
                        certReq.WeightGained = CDec(participant.LatestPregnancyRecord.WeightGain)
                    End If
                    If participant.LatestPregnancyRecord.ExpectedDeliveryDt.HasValue Then
                        certReq.ExpectedDeliveryDt = participant.LatestPregnancyRecord.ExpectedDeliveryDt
                    End If
                    If participant.LatestPregnancyRecord.ActualDeliveryDt.HasValue Then
                        certReq.ActualDeliveryDt = participant.LatestPregnancyRecord.ActualDeliveryDt
                    End If
                    If participant.LatestPregnancyRecord.LastMenstrualPeriod.HasValue Then
                        certReq.LastMenstrualPeriod = participant.LatestPregnancyRecord.LastMenstrualPeriod
                    End If
                End If

                ' Both delivery-date mismatch flags start False and only the mother comparison
                ' below can set them.
                certReq.PregnancyADDError = False
                certReq.PregnancyEDDError = False

                ' For an infant or child, the mother is looked up by MomPart_ID among the family's
                ' current participants; Guid.Empty is searched when the id is unset. Her
                ' pregnancies' infant-born records are matched to this participant by trimmed,
                ' upper-cased full name.
                If participant.IsInfant OrElse participant.IsChild Then
                    Dim EDDErrorFound As Boolean = False
                    Dim MotherGUID As Guid = Guid.Empty
                    If participant.MomPart_ID.HasValue = True Then
                        MotherGUID = participant.MomPart_ID.Value
                    End If

                    Dim mkv As New Hashtable()
                    mkv.Add("ID", MotherGUID)
                    Dim MotherPart As cParticipant = currentBenefitFamily.CurrentParticipants.FindFirstInTheList(mkv)

                    If Not MotherPart Is Nothing Then
                        For Each pregnancy As cPregnancy In MotherPart.cPregnancyList
                            For Each infant As cInfantBorn In pregnancy.cInfantBornList
                                If infant.InfantFullName.Trim().ToUpper().Equals(participant.FullNameFirstNameFirst.Trim().ToUpper()) Then
                                    'compare edd
                                    Dim eddDate As Date = Date.MinValue
                                    ' The Date form ExpectedDeliveryDtDate is preferred over
                                    ' ExpectedDeliveryDt; Date.MinValue here means neither is set.
                                    If pregnancy.ExpectedDeliveryDtDate IsNot Nothing Then
                                        eddDate = CDate(pregnancy.ExpectedDeliveryDtDate)
                                    ElseIf pregnancy.ExpectedDeliveryDt IsNot Nothing Then
                                        eddDate = pregnancy.ExpectedDeliveryDt.Value.Date
                                    End If

                                    ' An EDD mismatch is flagged only when the pregnancy's
                                    ' expected date and the participant's expected birth date are
                                    ' both known and differ.
                                    If eddDate.Equals(Date.MinValue) = False Then
                                        If participant.ExpectedBirthDtDate IsNot Nothing AndAlso participant.ExpectedBirthDtDate.Equals(Date.MinValue) = False Then
                                            If eddDate.Equals(CDate(participant.ExpectedBirthDtDate)) = False Then
                                                certReq.PregnancyEDDError = True
                                                EDDErrorFound = True
                                            End If
                                        End If
                                    End If

                                    'compare ADD
                                    Dim addDate As Date = Date.MinValue
                                    If pregnancy.ActualDeliveryDtDate IsNot Nothing Then
                                        addDate = CDate(pregnancy.ActualDeliveryDtDate)
                                    ElseIf pregnancy.ActualDeliveryDt IsNot Nothing Then
                                        addDate = pregnancy.ActualDeliveryDt.Value.Date
                                    End If

                                    If addDate.Equals(Date.MinValue) = False Then
                                        If participant.BirthDtDate IsNot Nothing Then
                                            ' For a multifetal pregnancy, a birth one day after
                                            ' the actual delivery date is also accepted. With
                                            ' delivery on the 5th, births on the 5th or 6th match,
                                            ' but a birth on the 7th sets PregnancyADDError.
                                            If pregnancy.MultifetalIn = True Then
                                                If addDate.Equals(CDate(participant.BirthDtDate)) = False AndAlso (addDate.AddDays(1).Date).Equals(CDate(participant.BirthDtDate)) = False Then
                                                    certReq.PregnancyADDError = True
                                                    EDDErrorFound = True
                                                End If
                                            Else
                                                If addDate.Equals(CDate(participant.BirthDtDate).Date) = False Then
                                                    certReq.PregnancyADDError = True
                                                    EDDErrorFound = True
                                                End If
                                            End If
                                        End If
                                    End If
                                End If

                                ' EDDErrorFound is set by either mismatch, and it ends both loops
                                ' at the first error found.
                                If EDDErrorFound = True Then
                                    Exit For
                                End If
                            Next infant

                            If EDDErrorFound = True Then
                                Exit For
                            End If
                        Next pregnancy
                    End If
                End If

                'populate current participant blood work data
                Dim filteredbloodlist As New ClientList(Of cBloodWork)
                ' Blood work counts when taken within the last six months. A real collection date
                ' decides when there is one; otherwise the recorded date decides. For example, a
                ' sample collected seven months ago but recorded last week is excluded.
                If participant.cBloodWorkList.Count > 0 Then
                    For Each corebloodwork As cBloodWork In participant.cBloodWorkList
                        If corebloodwork.CollectionDt IsNot Nothing Then
                            If Not corebloodwork.CollectionDt.Value.Equals(CType(Date.MinValue, DateTimeOffset)) Then
                                If corebloodwork.CollectionDt.Value.Date < DateAdd(DateInterval.Month, -6, System.DateTime.Now).Date Then
                                    Continue For
                                Else
                                    filteredbloodlist.Add(corebloodwork)
                                    Continue For
                                End If
                            End If
                        End If
                        If corebloodwork.RecordedDt.Date < DateAdd(DateInterval.Month, -6, System.DateTime.Now).Date Then
                            Continue For
                        Else
                            filteredbloodlist.Add(corebloodwork)
                            Continue For
                        End If

                    Next
                End If
                ' Sorted newest-recorded first, so GettheLatestBloodWorkItemForCertification
                ' returns the most recent usable record.
                filteredbloodlist.SortList("RecordedDt", System.ComponentModel.ListSortDirection.Descending)
                Dim bloodwork As New cBloodWork
                bloodwork = GettheLatestBloodWorkItemForCertification(filteredbloodlist)
                If Not bloodwork Is Nothing Then
                    If Not bloodwork.Hemoglobin Is Nothing Then
                        certReq.BWHbg = CDec(bloodwork.Hemoglobin)
                    End If
                    If Not bloodwork.Hematocrit Is Nothing Then
                        certReq.BWHct = CDec(bloodwork.Hematocrit)
                    End If
                    certReq.NotesPerformed = bloodwork.NoTestPerformedCd
                End If

                ' Zero haemoglobin, zero haematocrit and no no-test code mark blood work as
                ' absent; any reading or code marks it present.
                If certReq.BWHbg = 0 And certReq.BWHct = 0 And certReq.NotesPerformed = Nothing Then
                    certReq.BloodWorkPresent = False
                ElseIf certReq.BWHbg = 0 And certReq.BWHct = 0 And certReq.NotesPerformed = String.Empty Then
                    certReq.BloodWorkPresent = False
                Else
                    certReq.BloodWorkPresent = True
                End If

                'populate current participant risk data
                If Not participant.CurrentRiskHeader Is Nothing Then
                    'If All or Max Risk is High Priority Risk then set flag AssignedRisk in Cert Algorithm.
                    Dim Rcount As Integer = 0
                    Dim RcountMain As Integer = 0
                    ' When lessThan120 is True, risk details are counted. Type R stops counting
                    ' once the risk header belongs to any certification; type F stops only when it
                    ' belongs to a certification other than the selected one. Any other type value
                    ' always counts.
                    Dim lessThan120 As Boolean = True
                    certReq.RiskHeaderRecDt = participant.CurrentRiskHeader.RecordedDt
                    If participant.CurrentRiskHeader.cRiskDetList.Count > 0 Then

                        Select Case type
                            Case "R"
                                If participant.CurrentRiskHeader.Cert_ID.HasValue Then
                                    If Not participant.CurrentRiskHeader.Cert_ID.Value.Equals(Guid.Empty) Then
                                        lessThan120 = False 'Get the latest risk for cert > 120 else get the best risk
                                    End If
                                End If

                            Case "F"
                                If participant.CurrentRiskHeader.Cert_ID.HasValue Then
                                    If Not participant.CurrentRiskHeader.Cert_ID.Value.Equals(Guid.Empty) AndAlso Not participant.CurrentRiskHeader.Cert_ID.Value.Equals(cert.ID) Then
                                        lessThan120 = False
                                    End If
                                End If
                        End Select
                        If lessThan120 Then 'Get the latest risk for cert > 120 else get the best risk
                            For Each risk As cRiskDet In participant.CurrentRiskHeader.cRiskDetList
                                ' The window test reads the header's recorded date, so all details
                                ' are counted or none: the header must be within RiskMaxDays days
                                ' up to today.
                                If participant.CurrentRiskHeader.RecordedDt.Date >= DateAdd(DateInterval.Day, -RiskMaxDays, System.DateTime.Now.Date) And participant.CurrentRiskHeader.RecordedDt.Date <= System.DateTime.Now.Date Then
                                    If Not risk.ParticipantRiskPrtyNr Is Nothing Then
                                        Rcount += 1
                                    End If

                                    If Not risk.ParticipantRiskCd.ToString = String.Empty Then
                                        RcountMain += 1
                                    End If

                                End If
                            Next
                        End If
                    End If
                    ' AssignedRisk reports at least one counted detail with a priority number, and
                    ' RiskCd at least one with a risk code. Both are False when nothing was
                    ' counted.
                    If Rcount > 0 Then
                        certReq.AssignedRisk = True
                    Else
                        certReq.AssignedRisk = False
                    End If

                    If RcountMain > 0 Then
                        certReq.RiskCd = True
                    Else
                        certReq.RiskCd = False
                    End If

                End If
            End If

            ' For type F, the selected certification's snapshot supplies whether identity,
            ' residence and income proofs exist and when they were recorded. A snapshot not yet
            ' linked is searched by start date only, unlike GetCertificationSnapshot, which also
            ' checks the application type. It is linked on the first match.
            If IsEqual(type, "F") Then
                ' Each read of CurrentCertificationSnapShot reloads the family member's snapshots
                ' from the data module, and here it is read twice.
                If cert.CertificationSnapshot Is Nothing AndAlso Not CurrentCertificationSnapShot Is Nothing Then
                    For Each snapshot As cCertificationSnapshot In CurrentCertificationSnapShot.cCertificationSnapshotList
                        If snapshot.CertificationStartDt IsNot Nothing Then
                            If snapshot.CertificationStartDt.Value.Date.Equals(cert.StartDt.Date) Then
                                cert.CertificationSnapshot = snapshot
                                Me._dataModule.BenefitFamilyDatasetEntity.cCertificationSnapshotList.Add(snapshot)
                                Exit For
                            End If
                        End If
                    Next
                End If
                Dim cs As cCertificationSnapshot
                If Not cert.CertificationSnapshot Is Nothing Then
                    cs = cert.CertificationSnapshot
                    ' Identity counts as present when its proof code is not blank. A missing date
                    ' is sent as a DateTimeOffset built from Date.MinValue, as are the residency
                    ' and income dates below.
                    certReq.IdentityExist = Not String.IsNullOrWhiteSpace(cs.ProofOfIdentityCd)
                    If cs.EligRecordedDt IsNot Nothing Then
                        certReq.IdentityCollectedDate = cs.EligRecordedDt.Value
                    Else
                        certReq.IdentityCollectedDate = New DateTimeOffset(Date.MinValue.Date)
                    End If

                    certReq.ResidenceExist = Not String.IsNullOrWhiteSpace(cs.ProofOfAddressCd)
                    If cs.ResidencyRecordedDt IsNot Nothing Then
                        certReq.ResidencyCollectedDate = cs.ResidencyRecordedDt.Value
                    Else
                        certReq.ResidencyCollectedDate = New DateTimeOffset(Date.MinValue.Date)

                    End If

                    ' IncomeExist needs a real recorded date, neither the default DateTimeOffset
                    ' nor Date.MinValue. It also needs either a proof-of-income code or, when that
                    ' is blank, an adjunct eligibility proof code.
                    certReq.IncomeExist = If(cs.IncDetailRecordedDt IsNot Nothing AndAlso Not cs.IncDetailRecordedDt.Value.Equals(New DateTimeOffset()) AndAlso Not cs.IncDetailRecordedDt.Value.Date.Equals(Date.MinValue.Date) _
                                                    AndAlso If(String.IsNullOrWhiteSpace(cs.ProofOfIncCd), Not String.IsNullOrWhiteSpace(cs.ProofOfAdjunctEligCd), True), True, False)

                    If cs.IncDetailRecordedDt IsNot Nothing Then
                        certReq.IncomeCollectedDate = cs.IncDetailRecordedDt.Value
                    Else
                        certReq.IncomeCollectedDate = New DateTimeOffset(Date.MinValue.Date)
                    End If
                End If
            End If
        End If


        ' Rule settings are read from system parameters on every call, whether or not a
        ' participant is loaded.
        certReq.MaxInfantDays = SysMaxInfant
        certReq.UseVoterReg = UseVoterReg
        certReq.RiskAssignmentMaxDays = RiskMaxDays
        certReq.ProofAddr = SysProofofAddress
        certReq.ProofAdjElig = SysProofofAdjElig
        certReq.ProofID = SysProofofID
        certReq.ProofIncome = SysProofofIncome
        certReq.ProofAddrMaxMonths = SysNoProofofaddressMaxMonths
        certReq.ProofAdjEligMaxMonths = SysNoProofofAdjEligMaxMonths
        certReq.ProofIDEligMaxMonths = SysNoProofofIDMaxMonths
        certReq.ProofIncomeEligMaxMonths = SysNoProofofIncomeMaxMonths
        certReq.IncomeMaxDays = SysIncomeMaxDays
        certReq.VoterRegMaxdays = VoterRegMaxDays
        certReq.PregInfoMaxdays = PregMaxDays
        certReq.BFInfoMaxdays = BreastFeedingMaxDays
        certReq.AnthroInfoMaxDaysInfant = AnthroMaxDaysInfant
        certReq.AnthroInfoMaxDaysNonInfant = AnthroMaxDaysNonInfant
        certReq.BypassAnthro = BypassDataAnthro
        certReq.BypassBlood = BypassDataBlood
        Return certReq

    End Function
    ''' <summary>
    ''' Captures the participant's certification data as a new snapshot for the current family
    ''' member. Identity, income and residency proofs are kept only when recorded within
    ''' SysIncomeMaxDays days. Proof codes from the last certification response in WorkItem state
    ''' then override those gathered, and the result is linked to the selected certification.
    ''' certCategoryData must not be Nothing.
    ''' </summary>
    Public Sub CreateCertSnapshot(ByVal certCategoryData As String) 'Done for US 1101
        Dim cert As cCertification = Me.View.currentcert
        Dim certSnap = New cCertificationSnapshot(True, CurrentFamilyMember.ID)

        Dim lowestPriority As Integer
        Dim prioritylist As New ArrayList()
        Dim certreq As CertificationResponse
        'populate cert request from data modules
        'populate current participant data
        If Not Me.participant Is Nothing Then
            ' Only the exact trimmed words Infant and Child map to a category code; anything else
            ' stores an empty code.
            Select Case certCategoryData.Trim()
                Case "Infant"
                    certSnap.CertificationCategoryCd = "I"
                Case "Child"
                    certSnap.CertificationCategoryCd = "C"
                Case Else
                    certSnap.CertificationCategoryCd = String.Empty

            End Select
            If Not participant.LatestPregnancyRecord Is Nothing Then
                If Not participant.LatestPregnancyRecord.ActualDeliveryDt Is Nothing Then
                    certSnap.ActualDeliveryDt = participant.LatestPregnancyRecord.ActualDeliveryDt
                End If
                If Not participant.LatestPregnancyRecord.ExpectedDeliveryDt Is Nothing Then
                    certSnap.ExpectedDeliveryDt = participant.LatestPregnancyRecord.ExpectedDeliveryDt

                End If

                certSnap.PregEffectiveDt = participant.LatestPregnancyRecord.EffectiveDt

            End If
            If Not Me.participant.FamilyMember Is Nothing Then
                certSnap.FFMemberID = participant.FamilyMember.FFMemberID
                certSnap.FirstName = participant.FamilyMember.FirstName
                certSnap.LastName = participant.FamilyMember.LastName
            End If

            ' latestsegment starts as a blank cParticipantRX. Without a current certification
            ' start date, ModelRxName is copied from that blank object.
            Dim latestsegment As New cParticipantRX
            If Not Me.participant.CurrentCertificationStartDate Is Nothing Then
                latestsegment = participant.GetLatestParticipantRx(Me.participant.CurrentCertificationStartDate)
            End If

            If Not latestsegment Is Nothing Then
                certSnap.ModelRxName = latestsegment.Name
            End If


            If Not Me.participant.CurrentApplication Is Nothing Then

                certSnap.ApplicationDt = participant.CurrentApplication.ApplicationDt
                certSnap.ApplicationTypeCd = participant.CurrentApplication.ApplicationTypeCd

                If participant.CurrentApplication.VOCLastCertEndDt IsNot Nothing Then
                    certSnap.VOCLastCertEndDt = participant.CurrentApplication.VOCLastCertEndDt
                End If

                If participant.CurrentApplication.VOCLastCertBegDt IsNot Nothing Then
                    certSnap.VOCLastCertBegDt = participant.CurrentApplication.VOCLastCertBegDt
                End If

                If Not cert Is Nothing Then
                    certSnap.CertificationStartDt = cert.StartDt
                    certSnap.CertificationEndDt = cert.CertificationEndDt
                    certSnap.CategoricalEligibilityEndDt = cert.CategoricalEligibilityEndDt
                    certSnap.CertStfpID = cert.InsertStfpID
                    certSnap.CertTypeCd = cert.ApplicationTypeCd
                End If
            End If

            certSnap.FIIssuanceCd = Me.participant.FIIssuanceCd
            certSnap.SexCd = Me.participant.SexCd

            If Not Me.participant.HispanicIn Is Nothing Then
                certSnap.HispanicIn = Me.participant.HispanicIn
            End If

            ' The birth date as saved is preferred. Otherwise the editable birth date is wrapped
            ' in a DateTimeOffset.
            If Not Me.participant.BirthDtAsSaved Is Nothing Then
                certSnap.BirthDt = Me.participant.BirthDtAsSaved
            ElseIf Not Me.participant.BirthDtDate Is Nothing Then
                certSnap.BirthDt = New DateTimeOffset(CDate(Me.participant.BirthDtDate))
            End If

            ' Each non-empty race code is appended after a comma, and the result is not trimmed
            ' afterwards.
            If Me.participant.cParticipantRaceList.Count > 0 Then
                For Each race As cParticipantRace In Me.participant.cParticipantRaceList
                    If Not race.RaceCd = String.Empty Then
                        certSnap.Races = certSnap.Races & "," & race.RaceCd
                    End If
                Next
            End If
            'populate current participant motor voter data
            Dim motorvoter As cMotorVoter
            motorvoter = Me.currentBenefitFamily.CurrentMotorVoter
            If Not motorvoter Is Nothing Then
                certSnap.MVRecordedDt = motorvoter.RecordedDt
                ' A missing registration indicator is stored as False, while a missing
                ' form-completed indicator leaves ApplyIn as it was.
                If Not motorvoter.RegisteredIn Is Nothing Then
                    certSnap.RegisterIn = motorvoter.RegisteredIn
                Else
                    certSnap.RegisterIn = False
                End If

                If Not motorvoter.FormCompletedIn Is Nothing Then
                    certSnap.ApplyIn = motorvoter.FormCompletedIn
                End If
            End If



            'populate current participant  family address data
            Dim currAddress As cFamilyAddress
            currAddress = Me.currentAddress
            If Not currAddress Is Nothing Then
                certSnap.FAddEffectiveDt = currAddress.EffectiveDt
                certSnap.StreetAddrLine1 = currAddress.StreetAddrLine1
                certSnap.City = currAddress.City
                certSnap.CountyNm = currAddress.CountyNm
                certSnap.State = currAddress.State
                certSnap.ZipCode = currAddress.ZipCode
            End If


            'populate current participant  identity data
            Dim identity = Me.participant.CurrentParticipantIdentity
            If Not identity Is Nothing Then

                ' Identity is copied only when recorded within SysIncomeMaxDays days, the same
                ' window used for income and residency below.
                If identity.RecordedDt.Date >= Date.Now.Date.AddDays(-1 * SysIncomeMaxDays) Then
                    certSnap.EligRecordedDt = identity.RecordedDt
                    certSnap.ProofOfIdentityCd = identity.ProofOfIdentityCd
                    certSnap.IDStfpID = identity.InsertStfpID
                    If Not String.IsNullOrWhiteSpace(identity.PhysicallySeenCd) Then
                        certSnap.PhysicallySeenCd = identity.PhysicallySeenCd
                    End If
                End If
            End If
            'populate current participant type data
            Dim ptype As cParticipantType
            ptype = Me.participant.CurrentParticipantType
            If Not ptype Is Nothing Then
                certSnap.ParticipantTypeCd = ptype.ParticipantTypeCD


            End If
            'populate current participant income determination type data
            Dim endorserIncomeFamily As cIncomeFamily
            ' The income family is chosen as in CreateCertificationRequest: by full name for a
            ' foster child, otherwise the endorser's.
            If Me.participant.IsFosterChild Then
                endorserIncomeFamily = Me.currentBenefitFamily.GetIncomeFamily(Me.participant.FullNameFirstNameFirst)
            Else
                endorserIncomeFamily = Me.currentBenefitFamily.CurrentEndorserIncomeFamily
            End If



            'populate ProxyGuardianData
            Dim proxyGuardian As cFamilyMember = Me.currentBenefitFamily.Endorser
            ' The proxy or guardian names come from the family's endorser.
            If Not proxyGuardian Is Nothing Then
                certSnap.PGFirstName = proxyGuardian.FirstName
                certSnap.PGLastName = proxyGuardian.LastName
            End If

            If Not endorserIncomeFamily Is Nothing Then
                certSnap.IncomeFamilyDesc = endorserIncomeFamily.Description
                Dim incomedeterm = endorserIncomeFamily.CurrentIncomeDeterm
                If incomedeterm IsNot Nothing Then
                    ' Income data is copied only when the current determination was recorded
                    ' within the window and not in the future.
                    If incomedeterm.RecordedDt.Date >= Date.Now.Date.AddDays(-1 * SysIncomeMaxDays) Then
                        If incomedeterm.RecordedDt.Date <= Date.Now.Date Then
                            certSnap.IncDetailRecordedDt = incomedeterm.RecordedDt

                            If incomedeterm.TotalYearlyIncomeAmt IsNot Nothing Then
                                certSnap.TotalYearlyIncomeAmt = incomedeterm.TotalYearlyIncomeAmt
                            End If

                            If incomedeterm.HouseholdSizeNr IsNot Nothing Then
                                certSnap.HouseholdSizeNr = incomedeterm.HouseholdSizeNr
                            End If

                            certSnap.IncStfpID = incomedeterm.InsertStfpID
                            If incomedeterm.cIncomeDetermDetailList.Count > 0 Then
                                For Each det As cIncomeDetermDetail In incomedeterm.cIncomeDetermDetailList
                                    If Not String.IsNullOrWhiteSpace(det.DetermMethodCd) Then
                                        ' Method codes are joined with commas and trimmed after
                                        ' the loop. Codes A and B build ",A,B", which is stored as
                                        ' "A,B".
                                        certSnap.ProofOfIncCd = certSnap.ProofOfIncCd & "," & det.DetermMethodCd
                                        If String.IsNullOrWhiteSpace(certSnap.ProofOfIncCd) Then
                                            certSnap.ProofOfIncCd = certSnap.ProofOfIncCd.TrimStart(",").TrimEnd(",").Trim()
                                        End If

                                    End If
                                Next
                            End If
                            If Not certSnap.ProofOfIncCd Is Nothing Then
                                certSnap.ProofOfIncCd = certSnap.ProofOfIncCd.TrimStart(",").TrimEnd(",").Trim()
                            End If
                            'get Adjunct Eligibility due to Food Stamp/TANF/Medical for Participant based on latest income
                            Dim adjunct As cAdjunctEligibility = Me.participant.GetAdjunctEligibility(incomedeterm.ID)


                            ' Without adjunct eligibility for this determination, the food stamp,
                            ' TANF and medical assistance indicators are all stored as False.
                            If Not adjunct Is Nothing Then
                                certSnap.ProofOfAdjunctEligCd = adjunct.ProofOfAdjunctEligCd
                                certSnap.MedicalAssistanceID = adjunct.MedicalAssistanceID
                                certSnap.MedicalAssistanceIn = adjunct.MedicalAssistanceIn
                                certSnap.FoodStampIn = adjunct.FoodStampIn
                                certSnap.TANFIn = adjunct.TANFIn
                                certSnap.EligStfpID = adjunct.InsertStfpID
                            Else
                                certSnap.FoodStampIn = False
                                certSnap.TANFIn = False
                                certSnap.MedicalAssistanceIn = False
                            End If
                        End If
                    End If
                End If
            End If

            'populate residency data
            Dim currresidency = Me.currentBenefitFamily.CurrentResidency
            If Not currresidency Is Nothing Then
                If currresidency.RecordedDt.Date >= Date.Now.Date.AddDays(-1 * SysIncomeMaxDays) Then
                    certSnap.ProofOfAddressCd = currresidency.ProofOfAddressCd
                    certSnap.ResidencyRecordedDt = currresidency.RecordedDt
                End If
            End If

            ' For BF info
            If Not ptype Is Nothing Then
                If IsEqual(ptype.ParticipantTypeCD, "I") Then ' For infant get the latest interviews Infant and by ignoring child interviews
                    Dim latestInterview As InterviewEvaluation = participant.GetLatestInterviewForInfant(cert.StartDt.DateTime)
                    ' Called without a prompt. Its result decides whether an infant interview or a
                    ' child interview is taken.
                    Dim b11MonthOldBirthOnforCert As Boolean = DetermineCertificationFor11MonthOld(cert.StartDt.DateTime, False, participant)
                    If latestInterview IsNot Nothing Then

                        If Not b11MonthOldBirthOnforCert Then 'Pick the Infant interview When the Date Of Birth is 0 to <11 months on cert start dt normally and => 11 months on Modification Cert End Dt
                            If TypeOf (latestInterview) Is cInterviewInfant Then
                                Dim interviewInfant As cInterviewInfant = latestInterview
                                If interviewInfant IsNot Nothing Then
                                    ' BFNowIn is False for NEVR, TERM or an empty action code and
                                    ' True for any other code; BFEverIn defaults to False when
                                    ' missing.
                                    certSnap.BFActionCd = interviewInfant.BFActionCd
                                    certSnap.BFRecordedDt = interviewInfant.RecordedDt

                                    If interviewInfant.BFEverIn IsNot Nothing Then
                                        certSnap.BFEverIn = interviewInfant.BFEverIn
                                    Else
                                        certSnap.BFEverIn = False
                                    End If
                                    ''BFNowIn = N if  Infant Feeding Status  = Breastfeeding No  (NEVR) or Baby is Drinking Infant Formula (TERM) 
                                    If IsEqual(interviewInfant.BFActionCd, "NEVR") OrElse _
                                    IsEqual(interviewInfant.BFActionCd, "TERM") Then
                                        certSnap.BFNowIn = False
                                    Else
                                        certSnap.BFNowIn = True
                                    End If

                                    If interviewInfant.BFActionCd = String.Empty Then
                                        certSnap.BFNowin = False
                                    End If
                                End If
                            End If
                        Else
                            'For Infant- => 7 months, pick the latest child interview even it is less than 11 months interview, only if the <=24
                            If participant.cInterviewChildList.Count > 0 Then
                                Dim interviewInfant As cInterviewChild = latestInterview
                                If interviewInfant IsNot Nothing Then
                                    certSnap.BFActionCd = interviewInfant.BFActionCd
                                    certSnap.BFRecordedDt = interviewInfant.RecordedDt
                                    If interviewInfant.BFEverIn IsNot Nothing Then
                                        certSnap.BFEverIn = interviewInfant.BFEverIn
                                    Else
                                        certSnap.BFEverIn = False
                                    End If
                                    If IsEqual(interviewInfant.BFActionCd, "NEVR") OrElse _
                                        IsEqual(interviewInfant.BFActionCd, "TERM") Then
                                        certSnap.BFNowIn = False
                                    Else
                                        certSnap.BFNowIn = True
                                    End If
                                    If interviewInfant.BFActionCd = String.Empty Then
                                        certSnap.BFNowin = False
                                    End If
                                End If
                            End If
                        End If


                    Else

                        ' With no interview, both breastfeeding indicators are stored as False.
                        certSnap.BFNowin = False
                        certSnap.BFEverIn = False

                    End If
                ElseIf IsEqual(ptype.ParticipantTypeCD, "C") Then
                    ' Children get breastfeeding data only while under 24 months old, taken from
                    ' the current child interview with the same BFNowIn rule.
                    If Me.participant.AgeInMonths < 24 Then
                        Dim latestInterviewChild As cInterviewChild = participant.CurrentInterviewChild
                        If latestInterviewChild IsNot Nothing Then
                            certSnap.BFActionCd = latestInterviewChild.BFActionCd
                            certSnap.BFRecordedDt = latestInterviewChild.RecordedDt
                            If latestInterviewChild.BFEverIn IsNot Nothing Then
                                certSnap.BFEverIn = latestInterviewChild.BFEverIn
                            Else
                                certSnap.BFEverIn = False
                            End If

                            ''BFNowIn = N if  Infant Feeding Status  = Breastfeeding No  (NEVR) or Baby is Drinking Infant Formula (TERM) 
                            If IsEqual(latestInterviewChild.BFActionCd, "NEVR") OrElse _
                               IsEqual(latestInterviewChild.BFActionCd, "TERM") Then
                                certSnap.BFNowIn = False
                            Else
                                certSnap.BFNowIn = True
                            End If
                            If latestInterviewChild.BFActionCd = String.Empty Then
                                certSnap.BFNowIn = False
                            End If
                        End If
                    End If
                ElseIf IsEqual(ptype.ParticipantTypeCD, "P") Then
                    ' Type P and B participants store only the recorded date of the matching
                    ' interview, together with an empty action code.
                    If participant.CurrentInterviewPregnant IsNot Nothing Then
                        certSnap.BFRecordedDt = participant.CurrentInterviewPregnant.RecordedDt
                    End If
                    certSnap.BFActionCd = String.Empty
                ElseIf IsEqual(ptype.ParticipantTypeCD, "B") Then
                    certSnap.BFActionCd = String.Empty
                    ' To determine between 0 and >6,  to find whether pregnant at cert start dt, from historical pregnancy segments, for determining pp pregnant
                    If Me.participant.CurrentInterviewPPBF IsNot Nothing Then
                        certSnap.BFRecordedDt = participant.CurrentInterviewPPBF.RecordedDt
                    End If
                End If
            End If


            If Not ptype Is Nothing Then
                ' Infant anthro candidates are recorded strictly after today minus
                ' AnthroMaxDaysInfant and not in the future. The candidate with the latest
                ' collected date is chosen, and later list entries win ties. Records without a
                ' collected date never replace the first candidate, and if the first has none, it
                ' stays chosen.
                If IsEqual(ptype.ParticipantTypeCD, "I") Then 'Populate the participant only for I category for Non-voc
                    'populate current participant anthro data
                    Dim anthroList As New ClientList(Of cAnthro)
                    Dim noBirthAnthro As New cAnthro
                    Dim BirthAnthro As New cAnthro
                    For Each noAthro As cAnthro In participant.cAnthroList
                        'Anthro < 4+11 month <From certstartdate> (cycle= rolling & Y) or Anthro < 4+12 month <From cert start dt> (LO Calendar)
                        If noAthro.RecordedDt.Date > DateAdd(DateInterval.Day, -AnthroMaxDaysInfant, System.DateTime.Now.Date) Then
                            If noAthro.RecordedDt.Date <= System.DateTime.Now.Date Then 'Make sure Anthro Recorded Date is between Today and -AnthroMaxDaysInfant
                                anthroList.Add(noAthro)
                                If noAthro.BirthMeasureIn AndAlso Not noAthro.BirthMeasureUnknIn Then
                                    BirthAnthro = noAthro
                                End If
                            End If
                        End If
                    Next


                    If anthroList.Count > 0 Then
                        noBirthAnthro = anthroList.Item(0)
                        For Each latestAnthro As cAnthro In anthroList

                            'Get the anthro record with latest collecteddt
                            If latestAnthro.CollectedDt IsNot Nothing AndAlso noBirthAnthro.CollectedDt IsNot Nothing AndAlso latestAnthro.CollectedDt.Value >= noBirthAnthro.CollectedDt.Value Then
                                noBirthAnthro = latestAnthro
                                If latestAnthro.BirthMeasureIn AndAlso Not latestAnthro.BirthMeasureUnknIn Then
                                    BirthAnthro = latestAnthro
                                End If
                            End If
                        Next
                    End If

                    ' noBirthAnthro starts as a blank cAnthro, so with no candidates the blank
                    ' record's values are copied. The MinValue checks further down clear such
                    ' dates.
                    If noBirthAnthro IsNot Nothing Then
                        certSnap.AnthRecordedDt = noBirthAnthro.RecordedDt
                        If noBirthAnthro.CollectedDt IsNot Nothing Then
                            certSnap.AnthCollectedDt = noBirthAnthro.CollectedDt
                        End If

                        If noBirthAnthro.WeightLBS IsNot Nothing Then
                            certSnap.WeightLBS = noBirthAnthro.WeightLBS
                        End If

                        If noBirthAnthro.HeightInches IsNot Nothing Then
                            certSnap.HeightInches = noBirthAnthro.HeightInches
                        End If

                        certSnap.AnthStfpID = noBirthAnthro.InsertStfpID
                    End If

                    ' Birth values always come from CurrentBirthAnthro, replacing whatever the
                    ' loop picked.
                    BirthAnthro = participant.CurrentBirthAnthro
                    If BirthAnthro IsNot Nothing Then
                        If BirthAnthro.WeightLBS IsNot Nothing Then
                            certSnap.BirthWeightLBS = CDec(BirthAnthro.WeightLBS)
                        End If

                        If BirthAnthro.HeightInches IsNot Nothing Then
                            certSnap.BirthHeightInches = CDec(BirthAnthro.HeightInches)
                        End If

                        ' A diagnosed gestation week count takes precedence over the plain one.
                        If BirthAnthro.DiagnosedWeeksGestationNr IsNot Nothing Then
                            certSnap.GestationalAgeAdjustmentWeek = BirthAnthro.DiagnosedWeeksGestationNr
                        ElseIf BirthAnthro.WeeksGestationNr IsNot Nothing Then
                            certSnap.GestationalAgeAdjustmentWeek = BirthAnthro.WeeksGestationNr
                        End If
                    End If

                Else

                    'populate current participant anthro data
                    Dim BirthAnthro As New cAnthro
                    Dim anthroList As New ClientList(Of cAnthro)
                    Dim noBirthAnthro As New cAnthro

                    ' Non-infants use AnthroMaxDaysNonInfant with the same selection rule. Dates
                    ' equal to Date.MinValue are skipped when copied.
                    For Each noAthro As cAnthro In participant.cAnthroList
                        'Anthro < 4+12 month earliest.recordeddt for  cycle and Y
                        If noAthro.RecordedDt.Date > DateAdd(DateInterval.Day, -AnthroMaxDaysNonInfant, System.DateTime.Now.Date) Then
                            If noAthro.RecordedDt.Date <= System.DateTime.Now.Date Then 'Make sure Anthro Recorded Date is between Today and -AnthroMaxDaysNonInfant
                                anthroList.Add(noAthro)
                            End If
                        End If
                    Next

                    If anthroList.Count > 0 Then
                        noBirthAnthro = anthroList.Item(0)
                        For Each latestAnthro As cAnthro In anthroList
                            'Get the anthro record with latest collecteddt
                            If latestAnthro.CollectedDt IsNot Nothing AndAlso noBirthAnthro.CollectedDt IsNot Nothing AndAlso latestAnthro.CollectedDt.Value >= noBirthAnthro.CollectedDt.Value Then
                                noBirthAnthro = latestAnthro
                                If latestAnthro.BirthMeasureIn AndAlso Not latestAnthro.BirthMeasureUnknIn Then
                                    BirthAnthro = latestAnthro
                                End If
                            End If
                        Next
                    End If

                    If noBirthAnthro IsNot Nothing Then
                        If noBirthAnthro.RecordedDt <> CType(Date.MinValue, DateTimeOffset) Then
                            certSnap.AnthRecordedDt = noBirthAnthro.RecordedDt
                        End If
                        If noBirthAnthro.CollectedDt IsNot Nothing Then
                            If Not (noBirthAnthro.CollectedDt = CType(Date.MinValue, DateTimeOffset)) Then
                                certSnap.AnthCollectedDt = noBirthAnthro.CollectedDt
                            End If
                        End If
                        If noBirthAnthro.WeightLBS IsNot Nothing Then
                            certSnap.WeightLBS = noBirthAnthro.WeightLBS
                        End If

                        If noBirthAnthro.HeightInches IsNot Nothing Then
                            certSnap.HeightInches = noBirthAnthro.HeightInches
                        End If

                        certSnap.AnthStfpID = noBirthAnthro.InsertStfpID
                    End If

                    BirthAnthro = participant.CurrentBirthAnthro
                    If BirthAnthro IsNot Nothing Then
                        If BirthAnthro.WeightLBS IsNot Nothing Then
                            certSnap.BirthWeightLBS = CDec(BirthAnthro.WeightLBS)
                        End If

                        If BirthAnthro.HeightInches IsNot Nothing Then
                            certSnap.BirthHeightInches = CDec(BirthAnthro.HeightInches)
                        End If

                        If BirthAnthro.DiagnosedWeeksGestationNr IsNot Nothing Then
                            certSnap.GestationalAgeAdjustmentWeek = BirthAnthro.DiagnosedWeeksGestationNr

                        ElseIf BirthAnthro.WeeksGestationNr IsNot Nothing Then
                            certSnap.GestationalAgeAdjustmentWeek = BirthAnthro.WeeksGestationNr

                        End If
                    End If

                End If
            End If


            'Do not populate the AnthCollectedDt when it holds the minimum date
            If certSnap.AnthCollectedDt IsNot Nothing Then
                ' Date.MinValue dates become Nothing, so the snapshot holds no date rather than a
                ' placeholder.
                If certSnap.AnthCollectedDt = DateTimeOffset.MinValue Then
                    certSnap.AnthCollectedDt = Nothing
                End If
            End If
            'Do not populate the AnthRecordedDt when it holds the minimum date
            If certSnap.AnthRecordedDt IsNot Nothing Then
                If certSnap.AnthRecordedDt = DateTimeOffset.MinValue Then
                    certSnap.AnthRecordedDt = Nothing
                End If
            End If


            ' Pregnancy values are copied again from the latest record, overwriting the delivery
            ' dates set at the start.
            Dim pregrecord As cPregnancy = participant.LatestPregnancyRecord
            If pregrecord IsNot Nothing Then
                certSnap.PregEffectiveDt = pregrecord.EffectiveDt
                If Not pregrecord.PrePregnancy Is Nothing Then
                    certSnap.PrepregnancyWtLB = pregrecord.PrePregnancy
                End If

                If pregrecord.WeightGain IsNot Nothing Then
                    certSnap.PregnancyWeightGain = pregrecord.WeightGain
                End If
                If pregrecord.ExpectedDeliveryDt IsNot Nothing Then
                    certSnap.ExpectedDeliveryDt = pregrecord.ExpectedDeliveryDt
                End If

                If pregrecord.ActualDeliveryDt IsNot Nothing Then
                    certSnap.ActualDeliveryDt = pregrecord.ActualDeliveryDt
                End If

                If pregrecord.LastMenstrualPeriod IsNot Nothing Then
                    certSnap.LastMenstrualPeriod = pregrecord.LastMenstrualPeriod
                End If
            End If

            ' Blood work uses the same six-month filter and the same selection as
            ' CreateCertificationRequest.
            Dim filteredbloodlist As New ClientList(Of cBloodWork)
            If participant.cBloodWorkList.Count > 0 Then
                For Each corebloodwork As cBloodWork In participant.cBloodWorkList
                    If corebloodwork.CollectionDt IsNot Nothing Then
                        If Not corebloodwork.CollectionDt.Value.Equals(CType(Date.MinValue, DateTimeOffset)) Then
                            If corebloodwork.CollectionDt.Value.Date < DateAdd(DateInterval.Month, -6, System.DateTime.Now).Date Then
                                Continue For
                            Else
                                filteredbloodlist.Add(corebloodwork)
                                Continue For
                            End If
                        End If
                    End If
                    If corebloodwork.RecordedDt.Date < DateAdd(DateInterval.Month, -6, System.DateTime.Now).Date Then
                        Continue For
                    Else
                        filteredbloodlist.Add(corebloodwork)
                        Continue For
                    End If

                Next
            End If
            filteredbloodlist.SortList("RecordedDt", System.ComponentModel.ListSortDirection.Descending)
            Dim bloodwork As New cBloodWork
            bloodwork = GettheLatestBloodWorkItemForCertification(filteredbloodlist)

            If bloodwork IsNot Nothing Then
                If bloodwork.RecordedDt <> DateTimeOffset.MinValue Then
                    certSnap.BWRecordedDt = bloodwork.RecordedDt
                End If

                If Not bloodwork.Hemoglobin Is Nothing Then
                    certSnap.Hemoglobin = bloodwork.Hemoglobin
                End If

                If Not bloodwork.Hematocrit Is Nothing Then
                    certSnap.Hematocrit = bloodwork.Hematocrit
                End If

                'Certsnapshot.CollectionDt populated using Max Collection Date when collection date is not null
                If bloodwork.CollectionDt IsNot Nothing Then
                    certSnap.CollectionDt = bloodwork.CollectionDt
                End If
                certSnap.NoTestPerformedCd = bloodwork.NoTestPerformedCd
                certSnap.BWStfpID = bloodwork.InsertStfpID
            End If

            'Do not populate the CollectionDt when it holds the minimum date
            If certSnap.CollectionDt IsNot Nothing Then
                If certSnap.CollectionDt = DateTimeOffset.MinValue Then
                    certSnap.CollectionDt = Nothing
                End If
            End If


            ' Without a risk header, HighRiskIn is False and the priority ends up 0.
            Dim currrisk As cRiskHeader = participant.CurrentRiskHeader
            If currrisk IsNot Nothing Then
                certSnap.RiskRecordedDt = currrisk.RecordedDt
                certSnap.HighRiskIn = currrisk.HighRiskIn

                If currrisk.cRiskDetList.Count > 0 Then

                    Dim riskList As New ClientList(Of cRiskDet)
                    ' riskList refers to the header's own list, so the sort reorders the
                    ' participant's risk details in place.
                    riskList = currrisk.cRiskDetList
                    riskList.SortList("ParticipantRiskCd", System.ComponentModel.ListSortDirection.Descending)
                    'order by ParticipantRiskCd desc
                    For Each risk As cRiskDet In riskList

                        'Assign the priority based on ParticipantRiskPrtyNr
                        If Not risk.ParticipantRiskPrtyNr Is Nothing Then
                            prioritylist.Add(risk.ParticipantRiskPrtyNr)
                        End If
                        'populate the certSnap.Risks with ParticipantRiskCd
                        If Not risk.ParticipantRiskCd.ToString = String.Empty Then
                            ' Codes are prepended while the loop runs in descending order, so the
                            ' final text is ascending. Codes B then A build "A,B,", which becomes
                            ' "A, B" after the spacing and trimming below.
                            certSnap.Risks = risk.ParticipantRiskCd.Trim() & "," & certSnap.Risks
                        End If
                    Next

                    If certSnap.Risks IsNot Nothing Then
                        If Not certSnap.Risks = String.Empty Then
                            certSnap.Risks = certSnap.Risks.Replace(",", ", ")
                            certSnap.Risks = certSnap.Risks.Trim().TrimStart(",").TrimEnd(",")
                        End If
                    End If

                End If

            Else
                'Default risk cat
                certSnap.HighRiskIn = False
            End If

            'Find the Lowest ParticipantRiskPrty and assign priority
            lowestPriority = 0 'Initialize lowestPriority
            ' The priority is the smallest ParticipantRiskPrtyNr among the details, or 0 when none
            ' has one. Priorities 3, 1 and 2 give 1.
            If prioritylist.Count > 0 Then
                lowestPriority = prioritylist(0) 'Initialize lowestPriority
                'Find LowsetPriority of Risk If component in Sorted List
                For count As Integer = 0 To prioritylist.Count - 1
                    If prioritylist(count) < lowestPriority Then
                        lowestPriority = prioritylist(count)
                    End If
                Next
            End If
            certSnap.Priority = lowestPriority
        End If

        certreq = Nothing
        ' The response stored by ShowResult overrides the adjunct and income proof codes gathered
        ' above.
        If Not WorkItem.State("CertResponse") Is Nothing Then
            certreq = CType(WorkItem.State("CertResponse"), CertificationResponse)
            certSnap = GetProofFromCertResp(certreq, certSnap)
        End If

        'end risks data
        AssignCertificationSnapshot(certSnap)
    End Sub

    ''' <summary>
    ''' Copies the response's adjunct-eligibility and income proof codes onto the snapshot when each
    ''' is present, and returns the same snapshot object. With either argument Nothing, the snapshot
    ''' is returned unchanged.
    ''' </summary>
    Public Function GetProofFromCertResp(ByVal certResp As CertificationResponse, ByVal certsnap As cCertificationSnapshot)
        'Populate the cert response's Adjunct Eligibility and Income Proof into the certification snapshot

        If Not certResp Is Nothing AndAlso Not certsnap Is Nothing Then
            If Not certResp.ProofAdjElig Is Nothing Then
                certsnap.ProofOfAdjunctEligCd = certResp.ProofAdjElig
            End If
            If Not certResp.ProofInc Is Nothing Then
                certsnap.ProofOfIncCd = certResp.ProofInc
            End If

        End If
        Return certsnap
    End Function



    ''' <summary>
    ''' Returns the first record in list order that has a no-test code or any haemoglobin or
    ''' haematocrit reading. When none qualifies, it returns a new blank cBloodWork rather than
    ''' Nothing, so callers always get an object.
    ''' </summary>
    Public Function GettheLatestBloodWorkItemForCertification(ByVal bloodlist As ClientList(Of cBloodWork)) As Object
        Dim certbloodwork As New cBloodWork

        If bloodlist.Count > 0 Then

            For Each BCItem As cBloodWork In bloodlist

                ' VB treats a Nothing string as equal to an empty one, so this is True only for a
                ' non-empty no-test code.
                If Not BCItem.NoTestPerformedCd = String.Empty OrElse Not BCItem.NoTestPerformedCd = Nothing Then
                    certbloodwork = BCItem
                    Exit For
                End If

                If Not BCItem.Hematocrit Is Nothing OrElse Not BCItem.Hemoglobin Is Nothing Then
                    certbloodwork = BCItem
                    Exit For
                End If
            Next
        End If


        Return certbloodwork
    End Function

    ''' <summary>
    ''' True only when the BloodLevel bypass parameter matches YES under IsEqual. A blank value
    ''' means no bypass.
    ''' </summary>
    Public ReadOnly Property BypassDataBlood() As Boolean
        Get
            Dim IsNobloodAvailable As cSystemParameter
            Dim BypassbloodParm As Boolean = False

            IsNobloodAvailable = _systemParamService.GetSystemParameter("ClinicServices.Certify.Bypass.BloodLevel") 'mandatory
            If Not String.IsNullOrWhiteSpace(IsNobloodAvailable.CharacterValue) Then
                If IsEqual(IsNobloodAvailable.CharacterValue, "YES") Then
                    BypassbloodParm = True
                End If
            End If

            Return BypassbloodParm
        End Get
    End Property

    ''' <summary>
    ''' True only when the Anthro bypass parameter matches YES under IsEqual. A blank value means no
    ''' bypass.
    ''' </summary>
    Public ReadOnly Property BypassDataAnthro() As Boolean
        Get
            Dim IsNoanthroAvailable As cSystemParameter
            Dim BypassAnthroParm As Boolean = False

            IsNoanthroAvailable = _systemParamService.GetSystemParameter("ClinicServices.Certify.Bypass.Anthro") 'mandatory
            If Not String.IsNullOrWhiteSpace(IsNoanthroAvailable.CharacterValue) Then
                If IsEqual(IsNoanthroAvailable.CharacterValue, "YES") Then
                    BypassAnthroParm = True
                End If
            End If

            Return BypassAnthroParm
        End Get
    End Property

    ''' <summary>
    ''' Maps FI.MaxPrecertMonthsReceive to a four-character code padded with spaces. 0, unset and
    ''' anything above 3 all give the same code as 0.
    ''' </summary>
    Public Function GetFIIssuances() As String
        Dim intval As Integer = 0
        Dim strval As String = String.Empty

        Dim parm As cSystemParameter = _systemParamService.GetSystemParameter("FI.MaxPrecertMonthsReceive")
        If parm.IntegerValue IsNot Nothing Then intval = CInt(parm.IntegerValue)
        Select Case intval
            Case 0
                strval = "N   "
            Case 1
                strval = "M   "
            Case 2
                strval = "B   "
            Case 3
                strval = "3   "
            Case Else
                strval = "N   "
        End Select

        Return strval

    End Function


    'Performs Certification algorithm
    Public Function DetermineCertificationAlgo(ByVal certreq As CertificationRequest) As CertificationResponse
        Dim certres As New CertificationResponse
        ' The algorithm service is resolved from the root WorkItem with ensure-exists set, so a
        ' missing service raises an error instead of returning Nothing.
        Return WorkItem.RootWorkItem.Services.Get(Of ICertificationAlgorithm)(True).DetermineCertificationAlgorithm(certreq)

    End Function

    Public Function FullfillCertificationAlgo(ByVal certreq As CertificationRequest) As CertificationResponse
        Dim certres As New CertificationResponse
        ' Runs the proof-fulfilment algorithm of the same root service on the request.
        Return WorkItem.RootWorkItem.Services.Get(Of ICertificationAlgorithm)(True).FullfillProofAlgorithm(certreq)
    End Function

#Region "Signature Method"
    ''' <summary>
    ''' Copies the image into a new Bitmap and encodes it as uncompressed BMP bytes. Both the stream
    ''' and the bitmap are disposed before the method returns.
    ''' </summary>
    Public Function GetByteFromImage(ByVal img As Image) As Byte()

        Using ms As New MemoryStream, bmpImage As New Bitmap(img)

            bmpImage.Save(ms, System.Drawing.Imaging.ImageFormat.Bmp)

            Return ms.ToArray()
        End Using

    End Function
    ''' <summary>
    ''' The stream wraps the byte array without copying it, so the array must not change while the
    ''' returned image is in use. The True argument tells GDI+ to apply embedded colour management.
    ''' </summary>
    Public Function GetImageFromByte(ByVal bytePicture As Byte()) As Image
        Dim retImage As Image
        ' The stream stays open, because the image reads from it for as long as it is used.
        Dim ms As New MemoryStream(bytePicture, 0, bytePicture.Length)
        ' Write the data to the stream.
        ms.Write(bytePicture, 0, bytePicture.Length)
        ' Set the image data to the image.
        retImage = Image.FromStream(ms, True)
        Return retImage
    End Function

    ''' <summary>
    ''' Encodes the image in the given format and returns the bytes; the stream is disposed before
    ''' return.
    ''' </summary>
    Private Shared Function ConvertImageToByteArray(ByVal imageToConvert As System.Drawing.Image, ByVal formatOfImage As System.Drawing.Imaging.ImageFormat) As Byte()
        Dim ReturnByteArray As Byte()
        Using MStream As New System.IO.MemoryStream()
            imageToConvert.Save(MStream, formatOfImage)
            ReturnByteArray = MStream.ToArray()
        End Using
        Return ReturnByteArray
    End Function

    ''' <summary>
    ''' Caches the current participant's family member in _fm. When the participant has none, the
    ''' previously cached member, or the initial blank one, is returned. The current participant
    ''' itself must exist.
    ''' </summary>
    Public ReadOnly Property CurrentFamilyMember() As cFamilyMember
        Get
            If Not _dataModule.CurrentParticipant.FamilyMember Is Nothing Then
                _fm = _dataModule.CurrentParticipant.FamilyMember
            End If

            Return _fm
        End Get
    End Property

    ''' <summary>
    ''' Reloads the family member's snapshots from the data module on every read, then returns the
    ''' refreshed dataset.
    ''' </summary>
    Public ReadOnly Property CurrentCertificationSnapShot() As cCertificationSnapshotDataSetEntity
        Get
            _dataModule.GetCertificationSnapshotByFamilyMemberId(Me.CurrentFamilyMember.ID)
            Return _dataModule.CertificationSnapshotDataSetEntity
        End Get
    End Property
    ''' <summary>
    ''' True when the family has a proxy. GetSignatureRequest relies on the same check to add the
    ''' Proxy person type.
    ''' </summary>
    Public ReadOnly Property IsProxyDefined() As Boolean
        Get
            Return If(Me._dataModule.BenefitFamily.Proxy Is Nothing, False, True)
        End Get
    End Property
    ''' <summary>
    ''' Character value used as a person type in signature requests and when SaveSignature
    ''' classifies the signee.
    ''' </summary>
    Public ReadOnly Property HeadOfHouseHoldLabel() As String
        Get
            Return _systemParamService.GetSystemParameter("ClinicServices.HeadofHouseholdLabelToUse").CharacterValue
        End Get
    End Property
    ''' <summary>
    ''' Code list 90 with False as the second argument, unfiltered. ReasonList and AssignedCode read
    ''' the same list.
    ''' </summary>
    Public ReadOnly Property CodeType() As cCodeType
        Get
            Return _codeService.GetCodeList(90, False)
        End Get
    End Property
    Public Property SPPID() As Guid
        Get
            Return _sppID
        End Get
        Set(ByVal value As Guid)
            _sppID = value
        End Set
    End Property


    Public Property UserText() As String
        Get

            Return _usertext
        End Get
        Set(ByVal value As String)

            _usertext = value
        End Set

    End Property

#End Region
#Region "Get Reason Lists"
    ''' <summary>
    ''' Active entries (Status A) of code list 90, fetched fresh on every read.
    ''' </summary>
    Public ReadOnly Property ReasonList() As ClientList(Of cCode)
        Get
            Dim ActiveClinicList = New ClientList(Of cCode)
            Dim ClinicList As ClientList(Of cCode) = _codeService.GetCodeList(90, False).cCodeList
            Dim ht As New Hashtable
            ht.Add("Status", "A")
            ClinicList.FindIntheList(ht, ActiveClinicList)
            Return ActiveClinicList
        End Get
    End Property
#End Region

#Region "GetSignature"
    ''' <summary>
    ''' Passes the request to the signature capture service and returns its response unchanged.
    ''' </summary>
    Public Function GetSignatureFromPad(ByVal request As SignatureRequest) As SignatureResponse
        Dim response = New SignatureResponse()
        response = _signatureservice.GetSignature(request)
        Return response
    End Function

    ''' <summary>
    ''' Looks up the code list 90 entry whose LongDc equals the text and returns its AssignedCd.
    ''' Empty or Nothing text returns an empty string without calling the service.
    ''' </summary>
    Private Function AssignedCode(ByVal longDescription As String) As String
        Dim assignedCd As String = String.Empty
        If Not String.IsNullOrEmpty(longDescription) Then
            Dim reason As New cCode
            Dim ReasonList As ClientList(Of cCode) = _codeService.GetCodeList(90, False).cCodeList
            Dim kv As New Hashtable
            kv.Add("LongDc", longDescription)
            ReasonList.FindFirstInTheList(kv, reason)
            assignedCd = reason.AssignedCd
        End If

        Return assignedCd
    End Function

    ''' <summary>
    ''' Records the captured signature as a new family signature image and links it to the given
    ''' certification. It then links the same image to other participants' certifications that have
    ''' none. Nothing happens when response is Nothing.
    ''' </summary>
    Public Sub SaveSignature(ByVal certification As cCertification, ByVal response As SignatureResponse)
        Dim SignatureImage As New cSignatureImage(BenefitFamilyID)
        If Not response Is Nothing Then
            If Not response.ImageCapture Is Nothing Then
                SignatureImage.CapturedImage = response.ImageCapture
            End If
            SignatureImage.CaptureDt = System.DateTimeOffset.Now
            SignatureImage.InsertDt = System.DateTime.UtcNow
            SignatureImage.InsertStfpId = CurrentStfpID
            SignatureImage.NoSignatureReasonCd = response.ReasonCode
            SignatureImage.FMem_ID = response.FMemId
            SignatureImage.ProofofIdentityCd = response.ProofOfId
            ' Without a family member id, the person type stays Nothing. Otherwise the family
            ' classifies the signee, using the head-of-household label.
            If response.FMemId.Equals(Guid.Empty) OrElse response.FMemId.Equals(Nothing) Then
                SignatureImage.PersonType = Nothing
            Else
                SignatureImage.PersonType = Me.currentBenefitFamily.GetSigneeType(response.FMemId, HeadOfHouseHoldLabel)
            End If

            SignatureImage.SPP_ID = response.SPP_ID
            SignatureImage.UserText = response.SignaturePadText
            ' The certification passed in is linked unconditionally. Participants below are linked
            ' only where no signature image id is set yet.
            certification.SI_ID = SignatureImage.ID
            Me.currentBenefitFamily.cSignatureImageList.Add(SignatureImage)

            'update all participants not populated in current family (common for FW and DF proxy flow)

            Dim participantList = New ClientList(Of cParticipant)

            If Me.participant.FosterChildIn Then 'Foster flow (a parent and an infant in the cert data model)
                participantList.Add(participant)
            Else 'Ensure list does not have participants that already signed
                ' Participants already named in the view's signed list are left out; names are
                ' compared trimmed and case-insensitively.
                Dim tempFamilyParticipantlist = From p In Datamodule.BenefitFamily.GetActiveandPendingParticipantsWithNoSIRecord(False) Where Not View.ListofSigPartNames.Contains(p.FullNameFirstNameFirst.Trim(), StringComparer.CurrentCultureIgnoreCase) Select p

                Dim newPL As List(Of cParticipant) = tempFamilyParticipantlist.ToList()
                participantList.AddRange(newPL)
            End If


            'populateparticipant
            For Each partcipant As cParticipant In participantList
                ' Both the latest and the current certification of each participant receive the
                ' new image id when their own is empty.
                Dim certfication As cCertification = partcipant.LatestCertification
                If Not certfication Is Nothing Then
                    If certfication.SI_ID = Guid.Empty OrElse certfication.SI_ID Is Nothing Then
                        certfication.SI_ID = SignatureImage.ID
                    End If
                End If

                Dim currcertification As cCertification = partcipant.CurrentCertification
                If Not currcertification Is Nothing Then
                    If currcertification.SI_ID = Guid.Empty OrElse currcertification.SI_ID Is Nothing Then
                        currcertification.SI_ID = SignatureImage.ID
                    End If
                End If
            Next

        End If
    End Sub


    ''' <summary>
    ''' Requests a signature of type RTS in the family's output language, or in ENGL when the family
    ''' has none.
    ''' </summary>
    Public Sub ReleaseInfoPopup(ByVal certification As cCertification)
        Dim langCode As String
        If String.IsNullOrEmpty(_dataModule.BenefitFamily.OutputLanguageCd) Then
            langCode = "ENGL"
        Else
            langCode = _dataModule.BenefitFamily.OutputLanguageCd
        End If
        GetSignatureRequest("RTS", langCode, certification)
    End Sub

    ''' <summary>
    ''' Prepares the signature pad request: person types, signees, language, signature type and the
    ''' names still to sign, then saves the signature when the pad reports no error. It returns the
    ''' request that was sent, not the response.
    ''' </summary>
    Public Function GetSignatureRequest(ByVal signatureType As String, ByVal langcd As String, ByVal certification As cCertification) As SignatureRequest
        'update all  persontype
        Dim request = New SignatureRequest()
        Dim response = New SignatureResponse
        Dim NewCertificationList = New ClientList(Of cParticipant)
        Dim newStringList As String = Nothing
        Dim DateofBirthListOfnewParticipants As New List(Of KeyValuePair(Of String, DateTime))
        request.SignaturePadText = String.Empty
        Dim strUseText As String = HeadOfHouseHoldLabel
        If request.PersonType Is Nothing Then
            request.PersonType = New ClientList(Of String)
        Else
            request.PersonType.Clear()
        End If
        ' The person-type list starts with an empty entry and the head-of-household label; Proxy
        ' is added only for a family with a proxy.
        request.PersonType.Add(String.Empty)
        request.PersonType.Add(strUseText)
        If Not currentBenefitFamily.Proxy Is Nothing Then
            request.PersonType.Add("Proxy")
        End If
        request.LanguageCd = langcd
        request.SignatureType = signatureType
        request.Signees = currentBenefitFamily.GetSignees
        If Me.participant.FosterChildIn Then
            NewCertificationList.Add(Me.participant)
        Else
            NewCertificationList = Datamodule.BenefitFamily.GetActiveandPendingParticipantsWithNoSIRecord(False)
        End If

        ' Names and birth dates are collected only when more than one participant is pending. A
        ' pair already present, with the same name and date, is not added again. CDate of the
        ' short date string drops the time of day.
        If NewCertificationList.Count > 1 Then
            For Each part As cParticipant In NewCertificationList
                Dim newpair = New KeyValuePair(Of String, DateTime)(part.FullNameFirstNameFirst, CDate(part.BirthDtDate.Value.ToShortDateString))
                If Not DateofBirthListOfnewParticipants.Contains(newpair) Then
                    DateofBirthListOfnewParticipants.Add(newpair)
                End If
            Next
        End If

        If DateofBirthListOfnewParticipants.Count > 0 Then
            ' Sorted by birth date, oldest first, so the pad text lists participants from oldest
            ' to youngest.
            DateofBirthListOfnewParticipants.Sort(Function(ByVal kv1 As KeyValuePair(Of String, DateTime), ByVal kv2 As KeyValuePair(Of String, DateTime)) kv1.Value.CompareTo(kv2.Value))
        End If

        ' Names already in the view's signed list are skipped, and the rest are joined with a
        ' comma and space. With A (older) and B pending and A already signed, the text is B.
        For Each part As KeyValuePair(Of String, DateTime) In DateofBirthListOfnewParticipants
            If String.IsNullOrWhiteSpace(newStringList) AndAlso Not View.ListofSigPartNames.Contains(part.Key.Trim()) Then
                newStringList = part.Key
            Else
                If Not View.ListofSigPartNames.Contains(part.Key.Trim()) Then
                    newStringList = newStringList & ", " & part.Key
                End If
            End If
        Next

        ' With nothing new to list, the pad shows the current participant's name.
        If Not String.IsNullOrWhiteSpace(newStringList) Then
            request.Variable = newStringList
        Else
            request.Variable = Datamodule.CurrentParticipant.FullNameFirstNameFirst
        End If

        response = GetSignatureFromPad(request)
        If Not response Is Nothing Then
            If String.IsNullOrWhiteSpace(response.ErrorMessage) Then
                SaveSignature(certification, response)
            End If
        End If


        Return request

    End Function
#End Region
#Region "Warning Message"
    ''' <summary>
    ''' Asks the user, through a Yes/No box built from message 99341, whether to go on with the
    ''' modified certification end date. It returns that answer. currcert must not be Nothing.
    ''' </summary>
    Public Function GetWarningMessage(ByVal currcert As cCertification) As MsgBoxResult
        Dim certempty As New ValidationResults
        Dim errorservice As IErrorMessageService = Me.WorkItem.Services.Get(Of IErrorMessageService)()

        Dim errorMsgList = New ClientList(Of cErrorMessage)

        Dim term As New ValidationResults()

        If _strErrorMsg Is Nothing Then
            _strErrorMsg = New System.Text.StringBuilder()
        Else
            _strErrorMsg.Length = 0
        End If
        Dim returnval As MsgBoxResult

        Dim subststring As New List(Of String)
        subststring.Add("Modify Certification End Date")
        subststring.Add("Certification End Date " + currcert.CertificationEndDtstring)

        ' The single result carries message code 99341 and two format arguments: the field label
        ' and the certification end date text.
        certempty.AddResult(New WICValidationResult(subststring, "99341", currcert, "Measurement Date", Nothing, Nothing))

        ' The first pass sorts messages into errorMsgList, term and _strErrorMsg by message box
        ' type and error code. Only _strErrorMsg, a field, keeps its contents after the call.
        For Each wValRes As WICValidationResult In certempty
            'GetErrorMessageString
            Dim wICCErrorDisplay As cErrorMessage
            wICCErrorDisplay = errorservice.GetErrorMessage(Convert.ToInt32(wValRes.Message))

            wICCErrorDisplay.PublicErrorDc = String.Format(wICCErrorDisplay.PublicErrorDc, wValRes.Parameters)

            If (wICCErrorDisplay.MessageBoxType Is Nothing OrElse wICCErrorDisplay.MessageBoxType.Value = 16 OrElse wICCErrorDisplay.MessageBoxType.Value = 48) Then
                If (wICCErrorDisplay.PublicErrorCd <> 4225) Then
                    errorMsgList.Add(wICCErrorDisplay)
                    If (wICCErrorDisplay.MessageBoxType.GetValueOrDefault() <> 48) Then
                        _strErrorMsg.AppendLine(wICCErrorDisplay.PublicErrorDc)
                    End If
                Else
                    term.AddResult(wValRes)
                End If
            End If
        Next

        ' The second pass shows each message in a Yes/No box captioned with its first argument, so
        ' with one result the return value is that single answer. The DialogResult is stored in a
        ' MsgBoxResult; both enumerations number Yes and No the same.
        For Each wValRes As WICValidationResult In certempty
            'GetErrorMessageString
            Dim wICCErrorDisplay As cErrorMessage
            wICCErrorDisplay = errorservice.GetErrorMessage(Convert.ToInt32(wValRes.Message))
            wICCErrorDisplay.PublicErrorDc = String.Format(wICCErrorDisplay.PublicErrorDc, wValRes.Parameters)
            returnval = MessageBox.Show(wICCErrorDisplay.PublicErrorDc, wValRes.Parameters(0), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)

        Next
        Return returnval
    End Function

    ''' <summary>
    ''' Fetches the signature pad text for a type and language from the system-admin clinic service.
    ''' </summary>
    Public Function GetSignaturePadEntity(ByVal typeCode As String, ByVal langcode As String) As SignaturePadDatasetEntity
        Dim signaturePadEntity As New SignaturePadDatasetEntity
        signaturePadEntity = _systemAdminClinicService.GetSignaturePadTextByCode(typeCode, langcode)
        Return signaturePadEntity
    End Function
#End Region


#Region "Events"
    ''' <summary>
    ''' Forwards both values of the ProcessedCertification topic to the view on the UI thread.
    ''' </summary>
    <EventSubscription("ProcessedCertification", Thread:=ThreadOption.UserInterface)> _
    Public Sub ProcessedCertification(ByVal sender As Object, ByVal e As EventArgs(Of String, Boolean))
        View.ProcessedCertification(e.First, e.Second)
    End Sub
    ''' <summary>
    ''' True only when the family has a current clinic and its CT Certification access allows
    ''' viewing but not editing. A family without a clinic, or missing access, gives False.
    ''' </summary>
    Public Function ReadOnlySecurity() As Boolean
        Dim value As Boolean
        Dim tempAccess As IUnitAccess = Nothing
        If currentBenefitFamily IsNot Nothing Then
            If currentBenefitFamily.CurrentFamilyClinic IsNot Nothing Then
                tempAccess = GetAccess("CT Certification", currentBenefitFamily.LocalAgencyId, currentBenefitFamily.ClinicId)
                If tempAccess IsNot Nothing AndAlso tempAccess.CanEdit = False AndAlso tempAccess.CanView Then
                    value = True
                End If
            End If
        End If
        Return value
    End Function
    ''' <summary>
    ''' The provisional button is hidden before the base handles the change of area. The hide is
    ''' asked for only through ShowProvisionalButton, which fires only for an S result.
    ''' </summary>
    <EventSubscription("ChangingCSUIArea", Thread:=ThreadOption.UserInterface)> _
    Public Overrides Sub OnChangingCSUIArea(sender As Object, e As EventArgs(Of String, Boolean))
        EnableDisableCertifyProvButton(False)
        MyBase.OnChangingCSUIArea(sender, e)
    End Sub

    ''' <summary>
    ''' Calls the base method with False as its third argument and passes the date, prompt flag and
    ''' participant through unchanged.
    ''' </summary>
    Public Overloads Function DetermineCertificationFor11MonthOld(ByVal theDate As DateTime, ByVal withprompt As Boolean, ByVal participant As cParticipant) As Boolean
        Return MyBase.DetermineCertificationFor11MonthOld(theDate, withprompt, False, participant)
    End Function

#End Region
End Class
