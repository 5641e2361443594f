' Backs the certification summary pop-up, with injected services and system parameters supplying
' what the view shows and prints. OnViewReady loads the header and footer images first and then
' asks the view to bind its data, so HeaderImage and FooterImage are ready before the view reads
' them. Participant, family and certification data are read from the clinic services data module
' and the work item's state. A certification's snapshot is loaded once and then cached on that
' certification.
Imports TALMEBEX.CodeController.Interface.Services
Imports TALMEBEX.BFPCController.Interface.Services
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.BFPCController.Services
Imports TALMEBEX.LAClinicCountiesController.Interface.Services
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.SystemParameterController.Interface.Services
Imports Microsoft.Practices.CompositeUI
Imports TALMEBEX.Infrastructure.Interface.WICExtensions.WICExtensions
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports System.Drawing
Imports System.IO
Imports System.Text
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.UIOutputImageController.Interface.Services
Imports TALMEBEX.UIOutputImageController.Interface.BusinessEntities

Public Class CertificationSummaryPopUpPresenter
    Inherits TALMEBEX.Infrastructure.Interface.Presenter(Of ICertificationSummaryPopUp)

#Region "Membership"
    ''' <summary>
    ''' Set through the ClinicServiceDataModule property; the current participant, benefit family
    ''' and certification snapshots all come from it.
    ''' </summary>
    Private _dataModule As TALMEBEX.ClinicServicesDataModule.Interface.Services.IClinicServicesDataModuleService
    Private _codeService As ICodeService
    Private _SACSDataset As BFPCService
    Private _SACS As IBFPCService
    Private _translator As TALMEBEX.Infrastructure.Interface.Services.IEntityTranslatorService
    Private _laClinicService As TALMEBEX.LAClinicCountiesController.Interface.Services.ILocalAgencyService

    Dim _strErrorMsg As StringBuilder = Nothing
    Private _loginservice As ILoginService
    Private _systemParamService As ISystemParameterService

    ''' <summary>
    ''' Filled by GetUIOutputImages, while HeaderImage and FooterImage decode the stored bytes on
    ''' demand.
    ''' </summary>
    Private _headerImage As cUIOutputImage
    Private _footerImage As cUIOutputImage
    Private _UIOutputImagesService As IUIOutputImageService
    Private _certsnap As cCertificationSnapshotDataSetEntity
#End Region

    <ServiceDependency()> _
    Public WriteOnly Property LoginService() As TALMEBEX.LoginController.Interface.Services.ILoginService
       Set(ByVal value As ILoginService)
            _loginservice = value
        End Set
    End Property

    <ServiceDependency()> _
    Public WriteOnly Property CodeService1() As TALMEBEX.CodeController.Interface.Services.ICodeService
        Set(ByVal value As TALMEBEX.CodeController.Interface.Services.ICodeService)
            _codeService = value
        End Set
    End Property

    ''' <summary>
    ''' The translator arrives through the constructor, while the other services are set through the
    ''' ServiceDependency properties.
    ''' </summary>
    Public Sub New(<ServiceDependency()> ByVal translator As TALMEBEX.Infrastructure.Interface.Services.IEntityTranslatorService)
        _translator = translator
    End Sub

    <ServiceDependency()> _
    Public WriteOnly Property ClinicServiceDataModule() As TALMEBEX.ClinicServicesDataModule.Interface.Services.IClinicServicesDataModuleService
        Set(ByVal value As TALMEBEX.ClinicServicesDataModule.Interface.Services.IClinicServicesDataModuleService)
            _dataModule = value
        End Set
    End Property

    <ServiceDependency()> _
    Public WriteOnly Property SACS() As TALMEBEX.BFPCController.Interface.Services.IBFPCService
        Set(ByVal value As TALMEBEX.BFPCController.Interface.Services.IBFPCService)
            _SACS = value
        End Set
    End Property

    <ServiceDependency()> _
Public WriteOnly Property SystemParmService() As TALMEBEX.SystemParameterController.Interface.Services.ISystemParameterService
        Set(ByVal value As TALMEBEX.SystemParameterController.Interface.Services.ISystemParameterService)
            _systemParamService = value
        End Set
    End Property

    <ServiceDependency()> _
    Public WriteOnly Property LAClinicService() As TALMEBEX.LAClinicCountiesController.Interface.Services.ILocalAgencyService
        Set(ByVal value As TALMEBEX.LAClinicCountiesController.Interface.Services.ILocalAgencyService)
            _laClinicService = value
        End Set
    End Property

#Region "System Params"

    ''' <summary>
    ''' Reads the voter-registration parameter again on every access and returns its character
    ''' value, or an empty string when the parameter is missing or blank. The print code shows the
    ''' voter section only when the trimmed value is exactly "Yes".
    ''' </summary>
    Public ReadOnly Property UseVoterReg() As String
        Get
            Dim useVoterRegStr As String = String.Empty
            Dim useVoterRegParam As TALMEBEX.SystemParameterController.Interface.BusinessEntities.cSystemParameter = _systemParamService.GetSystemParameter("ClinicServices.UseVoterRegistration")
            If useVoterRegParam IsNot Nothing AndAlso _
                Not String.IsNullOrWhiteSpace(useVoterRegParam.CharacterValue) Then
                useVoterRegStr = useVoterRegParam.CharacterValue
            End If
            Return useVoterRegStr

        End Get
    End Property

    ''' <summary>
    ''' Uses the same pattern for the head-of-household label parameter and is empty when that
    ''' parameter is missing or blank.
    ''' </summary>
    Public ReadOnly Property HeadOfHouseHoldLabel() As String
        Get
            Dim hoh As String = String.Empty
            Dim hohvalue As TALMEBEX.SystemParameterController.Interface.BusinessEntities.cSystemParameter = _systemParamService.GetSystemParameter("ClinicServices.HeadofHouseholdLabelToUse")
            If hohvalue IsNot Nothing AndAlso _
    Not String.IsNullOrWhiteSpace(hohvalue.CharacterValue) Then
                hoh = hohvalue.CharacterValue
            End If
            Return hoh

        End Get
    End Property

    ''' <summary>
    ''' Uses the same pattern for the food stamps display parameter, returning its value as stored.
    ''' </summary>
    Public ReadOnly Property AEligFoodStampsFDPIRDisplay() As String
        Get
            Dim AEligFoodStampsFDPIRDisplayValue As String = String.Empty
            Dim AEligFoodStampsFDPIRDisplayParam As TALMEBEX.SystemParameterController.Interface.BusinessEntities.cSystemParameter = _systemParamService.GetSystemParameter("ClinicServices.AEligFoodStampsFDPIRDisplay")
            If AEligFoodStampsFDPIRDisplayParam IsNot Nothing AndAlso _
                Not String.IsNullOrWhiteSpace(AEligFoodStampsFDPIRDisplayParam.CharacterValue) Then
                AEligFoodStampsFDPIRDisplayValue = AEligFoodStampsFDPIRDisplayParam.CharacterValue.ToString()
            End If
            Return AEligFoodStampsFDPIRDisplayValue

        End Get
    End Property
#End Region

    ''' <summary>
    ''' Images are loaded before BindData so that the view can read HeaderImage and FooterImage
    ''' while binding.
    ''' </summary>
    Public Overrides Sub OnViewReady()
        MyBase.OnViewReady()
        GetUIOutputImages()
        View.BindData()

    End Sub

    Public ReadOnly Property CurrentFamilyMember() As TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cFamilyMember
        Get
            ' Returns Nothing when the data module has no current participant; callers that read
            ' .ID from it need one to exist.
            Return If(_dataModule.CurrentParticipant Is Nothing, Nothing, _dataModule.CurrentParticipant.FamilyMember)
        End Get
    End Property

    Public ReadOnly Property CurrentCertification() As TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cCertification
        Get
            ' Cast from the work item's shared state under the key "CurrentCert"; it is Nothing
            ' when nothing is stored there.
            Return CType(WorkItem.State("CurrentCert"), cCertification)
        End Get
    End Property

    Public ReadOnly Property CurrentParticipant() As TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cParticipant
        Get
            Return _dataModule.CurrentParticipant
        End Get
    End Property

    Public ReadOnly Property CurrentBenefitFamily() As TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cBenefitFamily
        Get
            Return _dataModule.BenefitFamily
        End Get
    End Property


    ''' <summary>
    ''' Asks the data module to load the snapshot for the current family member on every access,
    ''' then returns the module's dataset entity. The current family member must not be Nothing, or
    ''' reading .ID throws.
    ''' </summary>
    Public ReadOnly Property CurrentCertificationSnapShot() As cCertificationSnapshotDataSetEntity
        Get
            _dataModule.GetCertificationSnapshotByFamilyMemberId(CurrentFamilyMember.ID)
            Return _dataModule.CertificationSnapshotDataSetEntity
        End Get
    End Property

    ''' <summary>
    ''' Finds the participant's application whose ID equals the certification's App_ID, using a
    ''' one-entry criteria table; it returns Nothing when cert is Nothing.
    ''' </summary>
    Private Function GetApplication(ByVal cert As cCertification) As cApplication
        Dim app As cApplication = Nothing
        If cert IsNot Nothing Then
            Dim hshAppSearch As New Hashtable
            Dim appID As Guid = cert.App_ID

            hshAppSearch.Add("ID", appID)
            app = Me.CurrentParticipant.cApplicationList.FindFirstInTheList(hshAppSearch)

        End If
        Return app
    End Function

    ''' <summary>
    ''' Returns the current certification's snapshot, loading it only on first use. A loaded
    ''' snapshot is stored on the certification and appended to the benefit family dataset's
    ''' snapshot list, so later calls reuse it. It returns Nothing when there is no current
    ''' certification or no matching application.
    ''' </summary>
    Public Function GetCertificationSnapshot() As TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cCertificationSnapshot
        Dim snapshot As cCertificationSnapshot = Nothing
        Dim selectedCert As cCertification = Me.CurrentCertification
        If selectedCert IsNot Nothing Then
            If selectedCert.CertificationSnapshot Is Nothing Then
                Dim app As cApplication = GetApplication(selectedCert)
                If app IsNot Nothing Then
                    snapshot = _dataModule.GetCertificationSnapshotByFamilyMemberId(CurrentFamilyMember.ID, selectedCert)

                    selectedCert.CertificationSnapshot = snapshot
                    Me._dataModule.BenefitFamilyDatasetEntity.cCertificationSnapshotList.Add(snapshot)

                End If
            Else
                snapshot = selectedCert.CertificationSnapshot
            End If
        End If
        Return snapshot
    End Function

    ''' <summary>
    ''' Gets the image service from the work item and picks the first image of type "CLNS" as the
    ''' header and the first of type "BRST" as the footer. Any exception is swallowed, leaving an
    ''' image that was not found as Nothing, which the print code treats as no image.
    ''' </summary>
    Private Sub GetUIOutputImages()
        Try

            Dim _UIOutputImagesService As IUIOutputImageService
            Dim uiImages As ClientList(Of cUIOutputImage)
            Dim hshImageType As Hashtable

            _UIOutputImagesService = WorkItem.Services.Get(Of IUIOutputImageService)(True)
            uiImages = _UIOutputImagesService.GetUIOutputImages

            hshImageType = New Hashtable
            hshImageType.Add("ImageTypeCd", "CLNS")
            _headerImage = uiImages.FindFirstInTheList(hshImageType)

            ' Clearing the table keeps the footer search to a single criterion.
            hshImageType.Clear()

            hshImageType.Add("ImageTypeCd", "BRST")
            _footerImage = uiImages.FindFirstInTheList(hshImageType)

        Catch ex As Exception
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Returns an empty string when there is no benefit family.
    ''' </summary>
    Public Function Endorser() As String
        Dim endorserName As String = String.Empty
        If _dataModule.BenefitFamily IsNot Nothing Then
            endorserName = _dataModule.BenefitFamily.EndorserFullNameFirstNameFirst
        End If
        Return endorserName
    End Function

    ''' <summary>
    ''' Each access builds a new Image from the stored bytes, and the result is Nothing when no
    ''' header image was found.
    ''' </summary>
    Public ReadOnly Property HeaderImage() As System.Drawing.Image
        Get
            Dim readIMG As Image = Nothing
            Dim memStream As New System.IO.MemoryStream
            If _headerImage IsNot Nothing Then
                readIMG = System.Drawing.Image.FromStream(New MemoryStream((_headerImage.OutputImage)))
            End If
            Return readIMG

        End Get
    End Property

    ''' <summary>
    ''' Works like HeaderImage, but for the footer image.
    ''' </summary>
    Public ReadOnly Property FooterImage() As System.Drawing.Image
        Get
            Dim readIMG As Image = Nothing
            Dim memStream As New System.IO.MemoryStream
            If _footerImage IsNot Nothing Then
                readIMG = System.Drawing.Image.FromStream(New MemoryStream((_footerImage.OutputImage)))
            End If
            Return readIMG

        End Get
    End Property

    Public Sub OnCloseView()
        MyBase.CloseView()
    End Sub
    ''' <summary>
    ''' Runs the base close preparation and then the view's own.
    ''' </summary>
    Protected Overrides Sub PrepareToClose()
        MyBase.PrepareToClose()
        View.PrepareToClose()
    End Sub

End Class
