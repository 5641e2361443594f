Imports System.IO
Imports ClinicServer
Imports Microsoft.Practices.CompositeUI
Imports TALMEBEX.Certification
Imports TALMEBEX.CertificationAlgorithmController.Interface.Services
Imports TALMEBEX.CertificationAlgorithmController.Services
Imports TALMEBEX.ClinicProxyService
Imports TALMEBEX.ClinicServicesDataModule.Interface.Services
Imports TALMEBEX.ClinicServicesDataModule.Services
Imports TALMEBEX.CodeController.Interface.Services
Imports TALMEBEX.ErrorMessageController.Interface.Services
Imports TALMEBEX.IncomeGuidelineController.Interface.Services
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.LAClinicCountiesController.Interface.Services
Imports TALMEBEX.BFPCController.Interface.Services
Imports TALMEBEX.BFPCController.Services
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.LoginController.Services
Imports TALMEBEX.SignatureCaptureController.Interface.Services
Imports TALMEBEX.SystemAdminCSProxyService
Imports TALMEBEX.SystemParameterController.Interface.Services
Imports TALMEBEX.UIOutputImageController.Interface.Services

''' <summary>
''' The start: opens the data file (the first argument, else the one beside the program), creates the root
''' WorkItem with the services, loads a family (the second argument, else the file's first) and shows the
''' Certification screen in the main window.
''' </summary>
Public Module ShellApplication
    ''' <summary>
    ''' The ShellForm must be constructed before LoadFamily and ShowCertification, because its
    ''' constructor registers the "MainWorkspace" and "ModalWindows" workspaces that
    ''' ShowCertification looks up. Application.Run then shows it as the main window.
    ''' </summary>
    <STAThread()> _
    Public Sub Main(ByVal args As String())
        Application.EnableVisualStyles()
        ' With no arguments, ClinicData.json is read from the program's own folder, whatever the
        ' current directory is.
        Dim dataFile As String = If(args.Length > 0, args(0), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ClinicData.json"))
        Dim rootWorkItem As WorkItem = CreateRootWorkItem(dataFile)
        Dim shell As New ShellForm(rootWorkItem)
        ' A second argument must be a Guid string, or New Guid throws a FormatException.
        ' Guid.Empty asks LoadFamily for the data file's first family.
        LoadFamily(rootWorkItem, If(args.Length > 1, New Guid(args(1)), Guid.Empty))
        ShowCertification(rootWorkItem)
        Application.Run(shell)
    End Sub

    ''' <summary>
    ''' Every data service gets the same ClinicDatabase opened here. SignatureCaptureService is
    ''' built from the ISystemAdminClinicService already in the collection, so it must stay below
    ''' that registration. The last two services are created by the WorkItem through AddNew, after
    ''' the others are in place.
    ''' </summary>
    Public Function CreateRootWorkItem(ByVal dataFile As String) As WorkItem
        Dim database As ClinicDatabase = ClinicDatabase.Open(dataFile)
        Dim rootWorkItem As New WorkItem()
        With rootWorkItem.Services
            .Add(Of IClinicProxyService)(New ClinicServer.ClinicProxyService(database))
            .Add(Of ICodeService)(New CodeService(database))
            .Add(Of IErrorMessageService)(New ErrorMessageService(database))
            .Add(Of ISystemParameterService)(New SystemParameterService(database))
            .Add(Of IIncomeGuidelineService)(New IncomeGuidelineService(database))
            .Add(Of IUIOutputImageService)(New UIOutputImageService(database))
            .Add(Of ISystemAdminClinicService)(New SystemAdminClinicService(database))
            .Add(Of ISignatureCaptureService)(New SignatureCaptureService(.Get(Of ISystemAdminClinicService)()))
            .Add(Of ILocalAgencyService)(New LocalAgencyService())
            .Add(Of IBFPCService)(New BFPCService())
            .Add(Of IEntityTranslatorService)(New EntityTranslatorService())
            .Add(Of ILoginService)(New LoginService())
            .AddNew(Of IClinicServicesDataModuleService, ClinicServicesDataModuleService)()
            .AddNew(Of ICertificationAlgorithm, CertificationAlgorithm)()
        End With
        ' The ModuleController is added only after every service is registered, so the WorkItem
        ' can supply them when it builds it.
        rootWorkItem.Items.AddNew(Of ModuleController)()
        Return rootWorkItem
    End Function

    ''' <summary>Loads the family with that id, or the data file's first when the id is empty.</summary>
    Public Sub LoadFamily(ByVal rootWorkItem As WorkItem, ByVal familyId As Guid)
        ' Get with True fails when the service is missing instead of returning Nothing. First
        ' throws if the data file lists no families.
        If familyId = Guid.Empty Then familyId = rootWorkItem.Services.Get(Of IClinicProxyService)(True).GetBenefitFamilyIds().First()
        rootWorkItem.Services.Get(Of IClinicServicesDataModuleService)(True).LoadBenefitFamily(familyId)
    End Sub

    ''' <summary>
    ''' AddNew lets the root WorkItem build the view. It is then shown in "MainWorkspace", which
    ''' exists only once a ShellForm has been constructed for this WorkItem.
    ''' </summary>
    Public Function ShowCertification(ByVal rootWorkItem As WorkItem) As TALMEBEX.Certification.Certification
        Dim view As TALMEBEX.Certification.Certification = rootWorkItem.Items.AddNew(Of TALMEBEX.Certification.Certification)()
        rootWorkItem.Workspaces("MainWorkspace").Show(view)
        Return view
    End Function
End Module
