' Presenter for the certification result pop-up. It reads a certification outcome, errors,
' warnings and provisional-certification data that other code stores in WorkItem.State, and
' exposes them to the view. It also supplies lookups: reason code lists, system parameter
' thresholds, the current participant and family, and income guideline amounts. The workspace
' lifecycle runs in a fixed order: OnViewReady marks the window open and blocks closing,
' SaveResult records the user's choice, and CloseMyView clears the open flag and broadcasts
' CloseResultPopup so a subscriber can remove the window. Most services arrive through
' ServiceDependency setters; two come in through the constructor.
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.BFPCController.Interface.Services
Imports System.String
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.LAClinicCountiesController.Interface.Services
Imports TALMEBEX.SystemParameterController.Interface.Services
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.ClinicServicesDataModule.Interface.Services
Imports TALMEBEX.CodeController.Interface.Services
Imports TALMEBEX.SignatureCaptureController.Interface.Services
Imports TALMEBEX.LoginController.Services
Imports TALMEBEX.LAClinicCountiesController.Services
Imports TALMEBEX.Infrastructure.Library.UI
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.Custom
Imports TALMEBEX.ClinicProxyService
Imports DomainBFPC = TALMEBEX.BFPCController.Interface.BusinessEntities
Imports DomainCS = TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports DomainCode = TALMEBEX.CodeController.Interface.BusinessEntities
Imports DomainLA = TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities
Imports Zip = TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities
Imports DomainErrorMsg = TALMEBEX.ErrorMessageController.Interface.BusinessEntities
Imports TALMEBEX.IncomeGuidelineController.Interface.Services
Imports TALMEBEX.IncomeGuidelineController.Interface.BusinessEntities


''' <summary>
''' Inherits Presenter(Of ICertificationResultPopUp), which supplies View, WorkItem and CloseView
''' used below.
''' </summary>
Public Class CertificationResultPopUpPresenter
    Inherits Presenter(Of ICertificationResultPopUp)

#Region "Class level variables"

    Private _SACS As IBFPCService
    Private _dataModule As IClinicServicesDataModuleService
    Private _codeService As ICodeService
    Private _translator As IEntityTranslatorService
    Dim _localAgencyService As ILocalAgencyService
    Private _strErrorMsg As System.Text.StringBuilder = Nothing
    Private _loginservice As ILoginService
    Private _preg As DomainCS.cPregnancy
    Private _clnService As IClinicProxyService
    Private _BFPCSearchEntity As cBFPCAssignmentSearchDatasetEntity
    Private _userID, _firstName As String
    Private _incomeGuideline As IIncomeGuidelineService
    Private _lastName, _bfpcfirstName, _bfpclastName As String
    Private _localAgencyID As Integer?
    Private _clinicID As Integer?
    Private _notassigned As Integer
    Private _assigned As Integer
    Private _participantcount As Integer

    Private _strError As System.Text.StringBuilder
    Private _userLAFFID As Object
    Private _category As String
    Private _sppID As Guid
    Private _usertext As String
    Private _signatureservice As ISignatureCaptureService
    Private _systemParamService As TALMEBEX.SystemParameterController.Interface.Services.ISystemParameterService

    ''' <summary>
    ''' Cached in OnViewReady. It stays Nothing until the view is ready, so MyWorkSpace returns
    ''' Nothing before that point.
    ''' </summary>
    Private _myWorkSpace As WindowWorkspace

#End Region

    ''' <summary>
    ''' Published with global scope, so any subscriber to "CloseResultPopup" in the application
    ''' receives it, not only subscribers in this WorkItem. The String carries the certification
    ''' result and the Boolean the provisional flag.
    ''' </summary>
    <EventPublication("CloseResultPopup", PublicationScope.Global)> _
       Public Event CloseResultPopUp As EventHandler(Of EventArgs(Of String, Boolean))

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

    <ServiceDependency()> _
    Public WriteOnly Property IncomeGuideline() As IIncomeGuidelineService
        Set(ByVal value As IIncomeGuidelineService)
            _incomeGuideline = value
        End Set
    End Property


    ''' <summary>
    ''' These two services are injected at construction. The ones set through the ServiceDependency
    ''' properties are assigned after the object exists, so the constructor must not use them.
    ''' </summary>
    Sub New(<ServiceDependency()> ByVal clnService As IClinicProxyService, ByVal translator As IEntityTranslatorService)
        MyBase.new()
        _clnService = clnService
        _translator = translator
    End Sub

    <ServiceDependency()> _
    Public WriteOnly Property ClinicServiceDataModule() As IClinicServicesDataModuleService
        Set(ByVal value As IClinicServicesDataModuleService)
            _dataModule = value
        End Set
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

    ''' <summary>
    ''' Returns every guideline row without filtering. GetUSDAInc narrows the rows by household size
    ''' and effective date.
    ''' </summary>
    Public Function GetUSDAincomeguideline() As Infrastructure.Interface.BusinessEntities.ClientList(Of IncomeGuidelineController.Interface.BusinessEntities.cIncomeGuidelineRO)

        Return _incomeGuideline.GetIncomeGuidelines

    End Function


    ''' <summary>
    ''' Finds the guideline rows for housesizenr whose effective date is today or earlier, keeps the
    ''' one with the latest effective date, and returns its amount for the period code. "A" gives
    ''' annual, "M" monthly, "S" twice-monthly, "B" biweekly, "W" weekly, and an empty or Nothing
    ''' code gives annual. Any other code, including a lowercase one, returns 0, and so does a
    ''' household size with no eligible row. Example: size 4 has row X effective last year and row Y
    ''' effective last month, both in the past, and the code is "M", so Y.MonthlyAmt is returned.
    ''' </summary>
    Public Function GetUSDAInc(ByVal housesizenr As Integer, ByVal determPeriodCd As String) As Decimal
        Dim USDAguidline As Infrastructure.Interface.BusinessEntities.ClientList(Of cIncomeGuidelineRO) = New Infrastructure.Interface.BusinessEntities.ClientList(Of cIncomeGuidelineRO)
        Dim USDAFilteredByHouseSize As Infrastructure.Interface.BusinessEntities.ClientList(Of cIncomeGuidelineRO) = New Infrastructure.Interface.BusinessEntities.ClientList(Of cIncomeGuidelineRO)

        Dim annualAmt As Decimal
        Dim USDARO As cIncomeGuidelineRO = New cIncomeGuidelineRO

        ' The code is trimmed so padded values such as "M " still match below. The comparisons
        ' stay case-sensitive.
        If Not String.IsNullOrEmpty(determPeriodCd) Then determPeriodCd = determPeriodCd.Trim

        USDAguidline = Me.GetUSDAincomeguideline()
        For Each guideline As cIncomeGuidelineRO In USDAguidline
            If guideline.FamilySizeQt = housesizenr Then
                ' Rows with a future effective date are excluded, so a guideline takes effect only
                ' on its effective day.
                If guideline.EffectiveDt.Date <= Date.Now.Date Then
                    USDAFilteredByHouseSize.Add(guideline)
                End If
            End If
        Next

        If USDAFilteredByHouseSize.Count > 0 Then
            ' Starts from the first matching row in list order. The loop below replaces it only
            ' with a row whose effective date is strictly later, so when two rows share the latest
            ' date the earlier-listed one wins.
            USDARO = USDAFilteredByHouseSize(0)
            If Not String.IsNullOrEmpty(determPeriodCd) Then
                If determPeriodCd = "A" Then
                    annualAmt = USDARO.AnnualAmt
                End If
                If determPeriodCd = "M" Then
                    annualAmt = USDARO.MonthlyAmt
                End If
                If determPeriodCd = "S" Then
                    annualAmt = USDARO.TwiceMonthlyAmt
                End If
                If determPeriodCd = "B" Then
                    annualAmt = USDARO.BiWeeklyAmt
                End If
                If determPeriodCd = "W" Then
                    annualAmt = USDARO.WeeklyAmt
                End If
            Else
                annualAmt = USDARO.AnnualAmt
            End If

            Dim datefrom As DateTimeOffset = USDARO.EffectiveDt

            For Each item As cIncomeGuidelineRO In USDAFilteredByHouseSize
                ' Only the calendar date of the item is compared against the running latest date.
                ' datefrom then takes the item's full value, and later rows are compared against
                ' that.
                If item.EffectiveDt.Date > datefrom Then
                    datefrom = item.EffectiveDt
                    If Not String.IsNullOrEmpty(determPeriodCd) Then
                        If determPeriodCd = "A" Then
                            annualAmt = item.AnnualAmt
                        End If
                        If determPeriodCd = "M" Then
                            annualAmt = item.MonthlyAmt
                        End If
                        If determPeriodCd = "S" Then
                            annualAmt = item.TwiceMonthlyAmt
                        End If
                        If determPeriodCd = "B" Then
                            annualAmt = item.BiWeeklyAmt
                        End If
                        If determPeriodCd = "W" Then
                            annualAmt = item.WeeklyAmt
                        End If
                    Else
                        annualAmt = item.AnnualAmt
                    End If
                End If
            Next
        End If

        Return annualAmt

    End Function

    ''' <summary>
    ''' Reads and writes pass straight through to the data module, so the participant is shared with
    ''' every other user of that service, not held by this presenter.
    ''' </summary>
    Public Property participant() As DomainCS.cParticipant
        Get
            Return _dataModule.CurrentParticipant
        End Get
        Set(ByVal Value As DomainCS.cParticipant)
            _dataModule.CurrentParticipant = Value
        End Set
    End Property

    Public Property CurrentparticipantIdentity() As DomainCS.cParticipantIdentity
        Get
            Return _dataModule.CurrentParticipantIdentity
        End Get
        Set(ByVal Value As DomainCS.cParticipantIdentity)
            _dataModule.CurrentParticipantIdentity = Value
        End Set
    End Property

    ''' <summary>
    ''' Goes through BenefitFamily, so this throws a NullReferenceException when the data module has
    ''' no benefit family loaded.
    ''' </summary>
    ReadOnly Property currentAddress() As DomainCS.cFamilyAddress
        Get

            Return _dataModule.BenefitFamily.CurrentPhysicalAddress

        End Get
    End Property

    Public ReadOnly Property currentBenefitFamily() As DomainCS.cBenefitFamily

        Get
            Return _dataModule.BenefitFamily

        End Get
    End Property

    ''' <summary>
    ''' Fetches code type 39 from the code service on every access, without caching, and returns its
    ''' full list whatever the status.
    ''' </summary>
    Friend ReadOnly Property InAccurateReasonCodes() As Infrastructure.Interface.BusinessEntities.ClientList(Of DomainCode.cCode)
        Get
            Dim newcodeType As DomainCode.cCodeType = New DomainCode.cCodeType
            newcodeType = _codeService.GetCodeList(39, True)
            Dim newlist As New Infrastructure.Interface.BusinessEntities.ClientList(Of DomainCode.cCode)
            Return newcodeType.cCodeList

        End Get
    End Property

    ''' <summary>
    ''' Filters the list through FindIntheList with the criterion Status = "A" and returns only the
    ''' matching codes. Each access refetches the underlying list.
    ''' </summary>
    Friend ReadOnly Property ActiveInAccurateReasonCodes() As Infrastructure.Interface.BusinessEntities.ClientList(Of DomainCode.cCode)

        Get
            Dim newlist As New Infrastructure.Interface.BusinessEntities.ClientList(Of DomainCode.cCode)
            Dim oldlist As Infrastructure.Interface.BusinessEntities.ClientList(Of DomainCode.cCode) = Me.InAccurateReasonCodes
            Dim acceptedlist As New Infrastructure.Interface.BusinessEntities.ClientList(Of DomainCode.cCode)
            Dim codesearch As Hashtable = New Hashtable()
            codesearch.Add("Status", "A")
            oldlist.FindIntheList(codesearch, acceptedlist)
            Return acceptedlist
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as InAccurateReasonCodes, but for code type 115.
    ''' </summary>
    Friend ReadOnly Property InAccurateReinstateReasonCodes() As Infrastructure.Interface.BusinessEntities.ClientList(Of DomainCode.cCode)
        Get
            Dim newcodeType As DomainCode.cCodeType = New DomainCode.cCodeType
            newcodeType = _codeService.GetCodeList(115, True)
            Dim newlist As New Infrastructure.Interface.BusinessEntities.ClientList(Of DomainCode.cCode)
            Return newcodeType.cCodeList

        End Get
    End Property

    ''' <summary>
    ''' Keeps only the reinstate reason codes whose Status is "A", by the same FindIntheList lookup.
    ''' </summary>
    Friend ReadOnly Property ActiveInAccurateReinstateReasonCodes() As Infrastructure.Interface.BusinessEntities.ClientList(Of DomainCode.cCode)

        Get
            Dim newlist As New Infrastructure.Interface.BusinessEntities.ClientList(Of DomainCode.cCode)
            Dim oldlist As Infrastructure.Interface.BusinessEntities.ClientList(Of DomainCode.cCode) = Me.InAccurateReinstateReasonCodes
            Dim acceptedlist As New Infrastructure.Interface.BusinessEntities.ClientList(Of DomainCode.cCode)
            Dim codesearch As Hashtable = New Hashtable()
            codesearch.Add("Status", "A")
            oldlist.FindIntheList(codesearch, acceptedlist)
            Return acceptedlist
        End Get
    End Property

    ''' <summary>
    ''' The minimum and the maximum come from the same parameter. The minimum is its PairMin, and
    ''' the maximum below is its IntegerValue.
    ''' </summary>
    Public ReadOnly Property NumberOfDaysForDatingRangeMin() As Integer
        Get
            ' Each system-parameter property queries the service on every access. None of them
            ' caches its value, so a parameter changed at run time is seen on the next read.
            Return System.Convert.ToInt32(_systemParamService.GetSystemParameter("ClinicServices.FutureTerminationDays").PairMin.Value)
        End Get
    End Property

    Public ReadOnly Property NumberOfDaysForDatingRangeMax() As Integer
        Get
            Return _systemParamService.GetSystemParameter("ClinicServices.FutureTerminationDays").IntegerValue.Value
        End Get
    End Property

    Public ReadOnly Property SysMaxInfant() As Integer
        Get
            Return _systemParamService.GetSystemParameter("ClinicServices.MaxAgeDaysInfantPrecert").IntegerValue.Value
        End Get
    End Property

    ''' <summary>
    ''' The Proof* properties return the parameter's CharacterValue as stored, with no trimming or
    ''' conversion, so callers compare the raw string.
    ''' </summary>
    Public ReadOnly Property SysProofofAdjElig() As String
        Get
            Return _systemParamService.GetSystemParameter("ClinicServices.Certify.Provisional.ProofOfAdjunctEligibility").CharacterValue
        End Get
    End Property

    Public ReadOnly Property SysProofofID() As String
        Get
            Return _systemParamService.GetSystemParameter("ClinicServices.Certify.Provisional.ProofOfID").CharacterValue
        End Get
    End Property

    Public ReadOnly Property SysProofofIncome() As String
        Get
            Return _systemParamService.GetSystemParameter("ClinicServices.Certify.Provisional.ProofOfIncome").CharacterValue
        End Get
    End Property

    Public ReadOnly Property SysProofofAddress() As String
        Get
            Return _systemParamService.GetSystemParameter("ClinicServices.Certify.Provisional.ProofOfAddress").CharacterValue
        End Get
    End Property

    ''' <summary>
    ''' The MaxMonths properties read IntegerValue.Value, so they need the parameter to carry an
    ''' integer value.
    ''' </summary>
    Public ReadOnly Property SysNoProofofAdjEligMaxMonths() As Integer
        Get
            Return _systemParamService.GetSystemParameter("ClinicServices.ProvisionalCertificationNoProofAdjEligMaxMonths").IntegerValue.Value
        End Get
    End Property

    Public ReadOnly Property SysNoProofofIDMaxMonths() As Integer
        Get
            Return _systemParamService.GetSystemParameter("ClinicServices.ProvisionalCertificationNoProofIDMaxMonths").IntegerValue.Value
        End Get
    End Property

    Public ReadOnly Property SysNoProofofIncomeMaxMonths() As Integer
        Get
            Return _systemParamService.GetSystemParameter("ClinicServices.ProvisionalCertificationNoProofIncomeMaxMonths").IntegerValue.Value
        End Get
    End Property

    Public ReadOnly Property SysNoProofofaddressMaxMonths() As Integer
        Get
            Return _systemParamService.GetSystemParameter("ClinicServices.ProvisionalCertificationNoProofAddrMaxMonths").IntegerValue.Value
        End Get
    End Property

    Public ReadOnly Property SysIncomeMaxDays() As Integer
        Get
            Return _systemParamService.GetSystemParameter("ClinicServices.Certify.ProofsMaxDays").IntegerValue.Value
        End Get
    End Property

    Public ReadOnly Property UseVoterReg() As String
        Get
            Return _systemParamService.GetSystemParameter("ClinicServices.UseVoterRegistration").CharacterValue

        End Get
    End Property


    Public ReadOnly Property RiskMaxDays() As Integer
        Get
            Return _systemParamService.GetSystemParameter("ClinicServices.Certify.RiskAssignmentMaxDays").IntegerValue.Value
        End Get
    End Property

    Public ReadOnly Property VoterRegMaxDays() As Integer
        Get
            Return _systemParamService.GetSystemParameter("ClinicServices.Certify.VoterRegistrationMaxDays").IntegerValue.Value
        End Get
    End Property
    Public ReadOnly Property PregMaxDays() As Integer
        Get
            Return _systemParamService.GetSystemParameter("ClinicServices.Certify.PregInfoMaxDays").IntegerValue.Value
        End Get
    End Property

    Public ReadOnly Property BreastFeedingMaxDays() As Integer
        Get
            Return _systemParamService.GetSystemParameter("ClinicServices.Certify.BreastfeedingDataMaxDays").IntegerValue.Value
        End Get
    End Property

    Public ReadOnly Property AnthroMaxDaysInfant() As Integer
        Get
            Return _systemParamService.GetSystemParameter("ClinicServices.Certify.AnthroMaxDaysInfant").IntegerValue.Value
        End Get
    End Property

    Public ReadOnly Property AnthroMaxDaysNonInfant() As Integer
        Get
            Return _systemParamService.GetSystemParameter("ClinicServices.Certify.AnthroMaxDaysNonInfant").IntegerValue.Value
        End Get
    End Property

    ''' <summary>
    ''' Resolves the name of the logged-in staff ID. The lookup goes through GetUserName, which
    ''' builds its own LoginService instance.
    ''' </summary>
    Public ReadOnly Property Username() As String
        Get
            Return Me.GetUserName(_loginservice.GetStfpID)
        End Get
    End Property

    Public ReadOnly Property userID() As Guid
        Get
            Return _loginservice.GetStfpID
        End Get
    End Property

    ''' <summary>
    ''' The getter always recounts CurrentParticipants on the data module's benefit family and
    ''' overwrites the field. A value assigned through the setter therefore never survives the next
    ''' read.
    ''' </summary>
    Public Property participantcount() As Integer
        Get
            _participantcount = _dataModule.BenefitFamily.CurrentParticipants.Count
            Return _participantcount
        End Get
        Set(ByVal Value As Integer)
            _participantcount = Value

        End Set
    End Property

    ''' <summary>
    ''' Creates a new LoginService on every call. The injected _loginservice is not used for this
    ''' lookup.
    ''' </summary>
    Private Function GetUserName(ByVal id As Guid) As String
        Return New LoginService().GetUserName(id)
    End Function

    ''' <summary>
    ''' Runs once the view is attached. The three steps depend on the base class's OnViewReady
    ''' having run first.
    ''' </summary>
    Public Overrides Sub OnViewReady()
        ' Takes the shared "ModalWindows" workspace. Setting CanClose False there stops the pop-up
        ' from being dismissed except through CloseMyView's event path.
        MyBase.OnViewReady()

        'Module Level
        _myWorkSpace = Me.WorkItem.Workspaces("ModalWindows")

        'Don't let anyone close this window.
        _myWorkSpace.CanClose = False

        'Flag that this window is open
        WorkItem.State("CertResultPopupOpen") = True
    End Sub

    ''' <summary>
    ''' Subscribed on the UI thread, so View.ShowProvisional can update controls directly whichever
    ''' thread published "ProvisionalButton".
    ''' </summary>
    <EventSubscription("ProvisionalButton", Thread:=ThreadOption.UserInterface)> _
   Public Sub ShowProvisionalButton(ByVal sender As Object, ByVal e As EventArgs(Of Boolean))

        View.ShowProvisional(e.Data)

    End Sub

    ''' <summary>
    ''' Dereferences CurrentParticipant, so this throws when no participant is selected in the data
    ''' module.
    ''' </summary>
    Public ReadOnly Property CurrentFamilyMember() As ClinicServicesDataModule.Interface.BusinessEntities.cFamilyMember
        Get
            Return _dataModule.CurrentParticipant.FamilyMember
        End Get
    End Property


    ''' <summary>
    ''' Returns whatever another component stored under "CertProvcert". This presenter never writes
    ''' that key.
    ''' </summary>
    Public ReadOnly Property Provcert() As String
        Get

            Return WorkItem.State("CertProvcert")
        End Get

    End Property

    Friend ReadOnly Property MyWorkSpace() As WindowWorkspace
        Get
            Return _myWorkSpace
        End Get
    End Property

    ''' <summary>
    ''' Reads "CertResult", set elsewhere. The user's decision goes back under different keys
    ''' through SaveResult.
    ''' </summary>
    Public ReadOnly Property Results() As String
        Get
            Return WorkItem.State("CertResult")
        End Get

    End Property


    ''' <summary>
    ''' CType throws InvalidCastException if "CertError" holds something other than this list type.
    ''' A Nothing entry passes through as Nothing.
    ''' </summary>
    Public ReadOnly Property Errors() As Infrastructure.Interface.BusinessEntities.ClientList(Of DomainErrorMsg.cErrorMessage)
        Get

            Return CType(WorkItem.State("CertError"), Infrastructure.Interface.BusinessEntities.ClientList(Of DomainErrorMsg.cErrorMessage))

        End Get
    End Property

    ''' <summary>
    ''' Same cast and behaviour as Errors, for the "CertWarning" entry.
    ''' </summary>
    Public ReadOnly Property Warnings() As Infrastructure.Interface.BusinessEntities.ClientList(Of DomainErrorMsg.cErrorMessage)
        Get

            Return CType(WorkItem.State("CertWarning"), Infrastructure.Interface.BusinessEntities.ClientList(Of DomainErrorMsg.cErrorMessage))

        End Get
    End Property

    ''' <summary>
    ''' Same cast as Errors, for the provisional-certification errors under "ProvError".
    ''' </summary>
    Public ReadOnly Property ProvErrorlist() As Infrastructure.Interface.BusinessEntities.ClientList(Of DomainErrorMsg.cErrorMessage)
        Get

            Return CType(WorkItem.State("ProvError"), Infrastructure.Interface.BusinessEntities.ClientList(Of DomainErrorMsg.cErrorMessage))

        End Get
    End Property

    ''' <summary>
    ''' Writes to "Certification" and "ProvCertification", not to the "CertResult" and
    ''' "CertProvcert" keys read above, so the results shown to the view are left unchanged.
    ''' </summary>
    Public Sub SaveResult(ByVal res As String, ByVal provcert As String)

        WorkItem.State("Certification") = res
        WorkItem.State("ProvCertification") = provcert


    End Sub

    ''' <summary>
    ''' Closes through the base presenter only. It neither clears the "CertResultPopupOpen" flag nor
    ''' raises CloseResultPopUp, so code waiting on either sees the pop-up as still open.
    ''' </summary>
    Sub OnCloseView()

        Me.CloseView()

    End Sub

    Public Sub CloseMyView(ByVal certificationSuccessful As String, ByVal provisionalCertification As Boolean)

        ' The flag is cleared before the event is raised, so handlers of CloseResultPopUp already
        ' see the pop-up as closed.
        WorkItem.State("CertResultPopupOpen") = False

        ' Broadcasts the outcome to global subscribers, which are expected to close the window
        ' because CanClose was set False in OnViewReady.
        RaiseEvent CloseResultPopUp(Me, New EventArgs(Of String, Boolean)(certificationSuccessful, provisionalCertification))

    End Sub

End Class
