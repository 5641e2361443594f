Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.ClinicServicesDataModule.Interface.Services
Imports TALMEBEX.CSViewModule.Enumerations
Imports TALMEBEX.ErrorMessageController.Interface.BusinessEntities
Imports TALMEBEX.IncomeGuidelineController.Interface.BusinessEntities
Imports TALMEBEX.IncomeGuidelineController.Interface.Services
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.Services.SystemAdministration.BusinessObjects
Imports TALMEBEX.SystemAdminCSProxyService

Namespace CSViewModule
    ''' <summary>
    ''' Base of the clinic-services screen presenters: saving the shared family when the shell saves, messages in the
    ''' shell's message area, the staff member's rights, and locking the screen while it works.
    ''' </summary>
    Public MustInherit Class ClinicServicePresenter(Of TView)
        Inherits Presenter(Of TView)

        ''' <summary>The signature-pad type signed at certification, whose texts read "This certification supersedes ...".</summary>
        Private Const CertificationPadType As String = "RTS"

        Private _locked As Boolean
        Private _blocker As InputBlocker

        ''' <summary>The messages to show in the shell's message area; an empty list clears it.</summary>
        <EventPublication("DisplayErrorMessages", PublicationScope.Global)>
        Public Event ErrorMessagesChanged As EventHandler(Of EventArgs(Of ClientList(Of cErrorMessage)))

        ''' <summary>Whether a family alert (First) now holds for the family (Second).</summary>
        <EventPublication("FamilyAlertsChanged", PublicationScope.Global)>
        Public Event FamilyAlertChanged As EventHandler(Of EventArgs(Of FamilyAlertUpdateData, Boolean))

        Private Function Service(Of TService)() As TService
            Return WorkItem.Services.Get(Of TService)(True)
        End Function

#Region "Save"
        ''' <summary>The shell's Save: saves, then ends the save with the outcome.</summary>
        <EventSubscription("SaveClinicServices", Thread:=ThreadOption.UserInterface)>
        Public Sub OnSaveClinicServices(ByVal sender As Object, ByVal e As EventArgs)
            EndSave(Save())
        End Sub

        Protected Overridable Function Save() As Boolean
            Return SaveBenefitFamily()
        End Function

        Protected Overridable Sub EndSave(ByVal isDone As Boolean)
            If Not isDone Then
                MessageBox.Show("The changes could not be saved.", "Save", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Sub

        Protected Function SaveBenefitFamily() As Boolean
            Return Service(Of IClinicServicesDataModuleService)().SaveBenefitFamily()
        End Function

        <EventSubscription("RefreshFamily", Thread:=ThreadOption.UserInterface)>
        Public Sub OnFamilyRefreshed(ByVal sender As Object, ByVal e As EventArgs)
            OnRefreshFamily()
        End Sub

        ''' <summary>Called after the family was loaded again (as after a save), so the screen rebinds.</summary>
        Protected Overridable Sub OnRefreshFamily()
        End Sub

        ''' <summary>Called when the user moves to another clinic-services area; the messages of this one no longer apply.</summary>
        Public Overridable Sub OnChangingCSUIArea(ByVal sender As Object, ByVal e As EventArgs(Of String, Boolean))
            DisplayErrorMessages(New ClientList(Of cErrorMessage)())
        End Sub
#End Region

#Region "Messages and questions"
        Protected Sub DisplayErrorMessages(ByVal messages As ClientList(Of cErrorMessage))
            RaiseEvent ErrorMessagesChanged(Me, New EventArgs(Of ClientList(Of cErrorMessage))(If(messages, New ClientList(Of cErrorMessage)())))
        End Sub

        Public Function ConfirmDeletion(ByVal recordDescription As String) As Boolean
            Return MessageBox.Show(String.Format("Delete this {0}?", recordDescription), "Confirm Deletion", MessageBoxButtons.YesNo,
                                   MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes
        End Function

        ''' <summary>
        ''' Whether the participant is certified as a child on theDate rather than as an infant: always from 12 months of
        ''' age, never under 11 months. At 11 months the staff member is asked when withPrompt is set and the child
        ''' category is not already confirmed; otherwise the answer is yes.
        ''' </summary>
        Public Function DetermineCertificationFor11MonthOld(ByVal theDate As Date, ByVal withPrompt As Boolean, ByVal confirmed As Boolean, ByVal participant As cParticipant) As Boolean
            If participant Is Nothing OrElse participant.BirthDtDate Is Nothing Then Return False
            Dim months As Integer = participant.CalculateAgeInMonths(participant.BirthDtDate, theDate)
            If months < 11 Then Return False
            If months >= 12 OrElse confirmed OrElse Not withPrompt Then Return True
            TempUnLockMouse()
            Try
                Return MessageBox.Show(String.Format("{0} is 11 months old on {1:MM/dd/yyyy}. Certify as a child?", participant.FullNameFirstNameFirst, theDate),
                                       "Certification", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes
            Finally
                TempReLockMouse()
            End Try
        End Function
#End Region

#Region "Access"
        ''' <summary>The signed-in staff member's rights on a unit such as "CT Certification".</summary>
        Public Function GetAccess(ByVal unitName As String) As IUnitAccess
            Return Service(Of ILoginService)().GetUnitAccess(unitName)
        End Function

        ''' <summary>The rights on a unit for a record entered at asOf; the sign-in service grants rights per unit only.</summary>
        Public Function GetAccess(ByVal unitName As String, ByVal asOf As Date) As IUnitAccess
            Return GetAccess(unitName)
        End Function

        ''' <summary>The rights on a unit for a family of that agency and clinic; the sign-in service grants rights per unit only.</summary>
        Public Function GetAccess(ByVal unitName As String, ByVal localAgencyId As Integer?, ByVal clinicId As Integer?) As IUnitAccess
            Return GetAccess(unitName)
        End Function
#End Region

#Region "Family"
        ''' <summary>Works out whether the alert holds for any of the family's participants and publishes it.</summary>
        Public Sub UpdateFamilyAlerts(ByVal data As FamilyAlertUpdateData)
            Dim family As cBenefitFamily = Service(Of IClinicServicesDataModuleService)().BenefitFamily
            If family Is Nothing Then Return
            Dim holds As Func(Of cParticipant, Boolean)
            Select Case data
                Case FamilyAlertUpdateData.HasFutureCertificationEnd
                    holds = Function(p) p.LatestCertification IsNot Nothing AndAlso p.LatestCertification.CertificationEndDt.Date > Date.Today
                Case FamilyAlertUpdateData.HasCurrentAndFutureCertification
                    holds = Function(p) p.CurrentCertification IsNot Nothing AndAlso p.FutureCertification IsNot Nothing
                Case Else
                    holds = Function(p) p.CurrentCertification Is Nothing AndAlso p.FutureCertification Is Nothing
            End Select
            RaiseEvent FamilyAlertChanged(Me, New EventArgs(Of FamilyAlertUpdateData, Boolean)(data, family.CurrentParticipants.Any(holds)))
        End Sub

        ''' <summary>
        ''' The USDA income limit for the household size and pay period (A annual, M monthly, S twice monthly, B biweekly,
        ''' W weekly; none means annual), from the guideline in effect today; 0 when none applies.
        ''' </summary>
        Public Function GetUSDAInc(ByVal housesizenr As Integer, ByVal determPeriodCd As String) As Decimal
            Dim guideline As cIncomeGuidelineRO = Service(Of IIncomeGuidelineService)().GetIncomeGuidelines().
                Where(Function(g) g.FamilySizeQt = housesizenr AndAlso g.EffectiveDt.Date <= Date.Today).
                OrderByDescending(Function(g) g.EffectiveDt.Date).FirstOrDefault()
            If guideline Is Nothing Then Return 0D
            Select Case If(determPeriodCd, String.Empty).Trim()
                Case String.Empty, "A"
                    Return guideline.AnnualAmt
                Case "M"
                    Return guideline.MonthlyAmt
                Case "S"
                    Return guideline.TwiceMonthlyAmt
                Case "B"
                    Return guideline.BiWeeklyAmt
                Case "W"
                    Return guideline.WeeklyAmt
                Case Else
                    Return 0D
            End Select
        End Function

        ''' <summary>The ids of the signature-pad texts a certification is signed on.</summary>
        Public Function GetSignatureFromPadByType() As List(Of Integer)
            Return CertificationPads().Select(Function(pad) pad.SPP_ID).ToList()
        End Function

        ''' <summary>The texts of those pads ("This certification supersedes ... {0}").</summary>
        Public Function GetSignatureFromPadByDisplayText() As List(Of String)
            Return CertificationPads().Select(Function(pad) pad.SignaturePadText).ToList()
        End Function

        ''' <summary>The certification pad in English and in the family's output language, the languages it is signed in.</summary>
        Private Function CertificationPads() As List(Of SignaturePadDatasetEntity)
            Dim admin As ISystemAdminClinicService = Service(Of ISystemAdminClinicService)()
            Dim family As cBenefitFamily = Service(Of IClinicServicesDataModuleService)().BenefitFamily
            Dim languages As String() = {"ENGL", If(family Is Nothing, Nothing, family.OutputLanguageCd)}
            Return languages.Where(Function(language) Not String.IsNullOrWhiteSpace(language)).
                Select(Function(language) language.Trim()).Distinct(StringComparer.OrdinalIgnoreCase).
                Select(Function(language) admin.GetSignaturePadTextByCode(CertificationPadType, language)).
                Where(Function(pad) pad IsNot Nothing).ToList()
        End Function
#End Region

#Region "Mouse lock"
        ''' <summary>Shows the wait cursor and blocks mouse and keyboard input to the screen until UnLockMouse.</summary>
        Protected Sub LockMouse()
            _locked = True
            ApplyLock(True)
        End Sub

        Protected Sub UnLockMouse()
            _locked = False
            ApplyLock(False)
        End Sub

        ''' <summary>Lifts a lock while a pop-up is shown.</summary>
        Protected Sub TempUnLockMouse()
            If _locked Then ApplyLock(False)
        End Sub

        Protected Sub TempReLockMouse()
            If _locked Then ApplyLock(True)
        End Sub

        Private Sub ApplyLock(ByVal lock As Boolean)
            Dim screen As Control = TryCast(CObj(View), Control)
            If screen Is Nothing OrElse lock = (_blocker IsNot Nothing) Then Return
            If lock Then
                _blocker = New InputBlocker(screen)
                Application.AddMessageFilter(_blocker)
            Else
                Application.RemoveMessageFilter(_blocker)
                _blocker = Nothing
            End If
            screen.UseWaitCursor = lock
            Cursor.Current = If(lock, Cursors.WaitCursor, Cursors.Default)
        End Sub

        ''' <summary>Drops mouse and keyboard messages aimed at the screen or its controls.</summary>
        Private Class InputBlocker
            Implements IMessageFilter

            Private ReadOnly _screen As Control

            Public Sub New(ByVal screen As Control)
                _screen = screen
            End Sub

            Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
                Const WM_KEYFIRST As Integer = &H100, WM_KEYLAST As Integer = &H109, WM_MOUSEFIRST As Integer = &H200, WM_MOUSELAST As Integer = &H20E
                If (m.Msg < WM_KEYFIRST OrElse m.Msg > WM_KEYLAST) AndAlso (m.Msg < WM_MOUSEFIRST OrElse m.Msg > WM_MOUSELAST) Then Return False
                Dim target As Control = Control.FromChildHandle(m.HWnd)
                Return target IsNot Nothing AndAlso (target Is _screen OrElse _screen.Contains(target))
            End Function
        End Class
#End Region
    End Class
End Namespace
