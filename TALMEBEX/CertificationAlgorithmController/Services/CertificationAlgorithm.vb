Imports Microsoft.Practices.CompositeUI
Imports TALMEBEX.CertificationAlgorithmController.Interface.BusinessEntities
Imports TALMEBEX.CertificationAlgorithmController.Interface.Services
Imports TALMEBEX.ErrorMessageController.Interface.BusinessEntities
Imports TALMEBEX.ErrorMessageController.Interface.Services
Imports TALMEBEX.IncomeGuidelineController.Interface.BusinessEntities
Imports TALMEBEX.IncomeGuidelineController.Interface.Services
Imports TALMEBEX.Infrastructure.Interface.WICExtensions
Imports TALMEBEX.SystemParameterController.Interface.Services

Namespace CertificationAlgorithmController.Services
    ''' <summary>
    ''' Decides from a CertificationRequest whether the participant can be certified. Missing proofs that the
    ''' system parameters allow to be brought later are also listed as ProvisionalErrors; when they are the
    ''' only errors a provisional certification is offered (ProvcertString "S", application type PROV).
    ''' </summary>
    Public Class CertificationAlgorithm
        Implements ICertificationAlgorithm

        ''' <summary>
        ''' HasProof treats this code as no proof, and CheckIncome writes it into ProofAdjElig or
        ''' ProofInc when no proof is found.
        ''' </summary>
        Private Const MissingProof As String = "MISS"
        Private _errorMessageService As IErrorMessageService
        Private _systemParameterService As ISystemParameterService
        Private _incomeGuidelineService As IIncomeGuidelineService

        ''' <summary>
        ''' The three services come from the work item's service dependencies and are kept for every
        ''' later call.
        ''' </summary>
        Public Sub New(<ServiceDependency()> ByVal errorMessageService As IErrorMessageService, <ServiceDependency()> ByVal systemParameterService As ISystemParameterService, <ServiceDependency()> ByVal incomeGuidelineService As IIncomeGuidelineService)
            _errorMessageService = errorMessageService
            _systemParameterService = systemParameterService
            _incomeGuidelineService = incomeGuidelineService
        End Sub

        ''' <summary>
        ''' The checks run in a fixed order and never stop early, so Errors collects every problem
        ''' found. For example, a missing residency proof with ProofAddr Yes and ProofAddrMaxMonths
        ''' 6 gives one error that is also provisional, so the result is S and PROV. Add a missing
        ''' measurement and there are two errors against one provisional error, so the result is F.
        ''' </summary>
        Public Function DetermineCertificationAlgorithm(ByVal request As CertificationRequest) As CertificationResponse Implements ICertificationAlgorithm.DetermineCertificationAlgorithm
            Dim response As New CertificationResponse
            ' IncomeMaxDays serves as the recording window for identity and residency proofs as
            ' well as income.
            Dim days As Integer = request.IncomeMaxDays

            ' A null type becomes an empty string, which CheckRequiredData reports as error 15101.
            CheckRequiredData(request, If(request.ParticipantTypeCode, String.Empty).Trim.ToUpper, response)
            CheckIncome(request, response)
            RequireProof(response, HasProof(request.ProofIdentityCd) AndAlso Within(request.ParticipantEligRecordedDt, days), 15116, days, Allows(request.ProofID, request.ProofIDEligMaxMonths))
            RequireProof(response, HasProof(request.ProofResidency) AndAlso Within(request.ResidencyRecordedDt, days), 15117, days, Allows(request.ProofAddr, request.ProofAddrMaxMonths))

            ' Only errors decide validity; voter-registration warnings do not.
            response.NotValidData = response.Errors.Count > 0
            ' ProvisionalErrors only grows through RequireProof, which always adds the same
            ' message to Errors, so equal counts mean every error may wait for a provisional
            ' certification.
            response.ProvcertString = If(response.ProvisionalErrors.Count > 0 AndAlso response.ProvisionalErrors.Count = response.Errors.Count, "S", "F")
            response.ApplicationTypecd = If(response.ProvcertString = "S", "PROV", request.ApplicationTypeCd)
            Return response
        End Function

        ''' <summary>
        ''' The proofs taken from the provisional certification's snapshot must now all be there.
        ''' </summary>
        Public Function FullfillProofAlgorithm(ByVal request As CertificationRequest) As CertificationResponse Implements ICertificationAlgorithm.FullfillProofAlgorithm
            ' No provisional allowance is passed to RequireProof here, so ProvisionalErrors stays
            ' empty and the result is never provisional.
            Dim response As New CertificationResponse
            Dim days As Integer = request.IncomeMaxDays

            ' Collected sets no age limit: the date only has to be set and not in the future.
            RequireProof(response, request.IdentityExist AndAlso Collected(request.IdentityCollectedDate), 15116, days)
            RequireProof(response, request.ResidenceExist AndAlso Collected(request.ResidencyCollectedDate), 15117, days)
            RequireProof(response, request.IncomeExist, 15118, days)

            response.NotValidData = response.Errors.Count > 0
            response.ProvcertString = "F"
            response.ApplicationTypecd = request.ApplicationTypeCd
            Return response
        End Function

        ''' <summary>
        ''' The type arrives already trimmed and upper-cased; each failed check adds its own error,
        ''' so several can appear together.
        ''' </summary>
        Private Sub CheckRequiredData(ByVal request As CertificationRequest, ByVal type As String, ByVal response As CertificationResponse)
            If type = String.Empty Then response.Errors.Add(GetMessage(15101))

            If Not request.BypassAnthro Then
                Dim days As Integer = If(type = "I", request.AnthroInfoMaxDaysInfant, request.AnthroInfoMaxDaysNonInfant)
                Dim measured As Boolean = Within(request.AnthroRecDt, days) AndAlso (request.AnthroWtLbs > 0 OrElse request.AnthroHtInches > 0)
                ' An infant may pass on a birth measurement in place of a recent one.
                If type = "I" Then measured = measured OrElse (Within(request.BirthAnthroRecDt, days) AndAlso (request.BirthAnthroWtLbs > 0 OrElse request.BirthAnthroHtInches > 0))
                If Not measured Then response.Errors.Add(GetMessage(15102, days))
            End If

            ' Young infants are not tested: blood work counts from the age the parameter gives.
            Dim bloodAgeMonths As Integer = _systemParameterService.GetSystemParameter("ClinicServices.Certify.BloodWorkMinAgeMonths").IntegerValue.GetValueOrDefault()
            ' Without a parameter value the minimum age is 0, so blood work is required at every
            ' age. With a value of 6, a 4-month-old passes without blood work while a 6-month-old
            ' does not.
            If Not request.BypassBlood AndAlso Not request.BloodWorkPresent AndAlso request.AgeInMonths >= bloodAgeMonths Then response.Errors.Add(GetMessage(15103))

            ' The risk check needs a set flag and a recent header together; either one failing
            ' adds 15104.
            If Not ((request.AssignedRisk OrElse request.RiskCd) AndAlso Within(request.RiskHeaderRecDt, request.RiskAssignmentMaxDays)) Then
                response.Errors.Add(GetMessage(15104, request.RiskAssignmentMaxDays))
            End If

            ' The ElseIf chain reports at most one pregnancy error per request: stale information
            ' is reported first and hides a missing delivery date.
            Select Case type
                Case "P", "B", "N"
                    If Not Within(request.PregeffectiveDt, request.PregInfoMaxdays) Then
                        response.Errors.Add(GetMessage(15105, request.PregInfoMaxdays))
                    ElseIf type = "P" AndAlso Not request.ExpectedDeliveryDt.HasValue Then
                        response.Errors.Add(GetMessage(15106))
                    ElseIf type <> "P" AndAlso Not request.ActualDeliveryDt.HasValue Then
                        response.Errors.Add(GetMessage(15107))
                    End If
                ' The window was already applied when BFActionCodeWithInDays was filled;
                ' BFInfoMaxdays only goes into the message.
                Case "I", "C"
                    If String.IsNullOrWhiteSpace(request.BFActionCodeWithInDays) Then response.Errors.Add(GetMessage(15108, request.BFInfoMaxdays))
            End Select
            If request.PregnancyEDDError Then response.Errors.Add(GetMessage(15109))
            If request.PregnancyADDError Then response.Errors.Add(GetMessage(15110))

            ' TotalDays counts whole days from birth to today. With MaxInfantDays 30, an infant
            ' born 31 days ago gets the error and one born 30 days ago does not.
            If request.PreCertifyIn AndAlso type = "I" AndAlso (Date.Today - request.DOB.Date).TotalDays > request.MaxInfantDays Then
                response.Errors.Add(GetMessage(15112, request.MaxInfantDays))
            End If

            ' This adds only a warning, so it never blocks a certification.
            If request.UseVoterReg.IsEqual("Yes") AndAlso Not Within(request.MotorVoterRecordDt, request.VoterRegMaxdays) Then
                response.Warnings.Add(GetMessage(15111, request.VoterRegMaxdays))
            End If
        End Sub

        ''' <summary>
        ''' Adjunct eligibility (own, or a family member's Food Stamps or TANF, or Medical Assistance of a pregnant
        ''' woman or an infant in the family) stands in for the income test; otherwise the yearly income must be
        ''' within the USDA guideline for the household size.
        ''' </summary>
        Private Sub CheckIncome(ByVal request As CertificationRequest, ByVal response As CertificationResponse)
            Dim days As Integer = request.IncomeMaxDays
            ' Returning here skips the adjunct, guideline and income-proof checks, so the request
            ' gets no income-proof error.
            If request.HouseholdSizeNr <= 0 Then
                response.Errors.Add(GetMessage(15113))
                Return
            End If

            Dim adjunct As Boolean = request.MedicalAssistanceIn OrElse request.TANFIn OrElse request.FoodStampIn OrElse request.StateProgramIn
            Dim adjunctProof As String = request.ProofAdjEligCd
            If Not adjunct Then
                ' A family member's Medical Assistance counts only when that member is an infant
                ' or pregnant; Food Stamps or TANF count for any member.
                Dim member As ParticipantInIncomeFamily = request.ParticipantInIncomeFamilyList.FirstOrDefault(Function(p) p.FoodStampIn OrElse p.TANFIn OrElse (p.MedicalAssistanceIn AndAlso (p.IsInfant OrElse p.IsPregnant)))
                If member IsNot Nothing Then
                    adjunct = True
                    adjunctProof = member.ProofofAdjEligibilityCd
                End If
            End If

            If adjunct Then
                ' The adjunct proof code must be present and the income determination recorded
                ' within the window.
                Dim found As Boolean = HasProof(adjunctProof) AndAlso Within(request.IncomeDetermRecordedDate, days)
                response.ProofAdjElig = If(found, adjunctProof, MissingProof)
                RequireProof(response, found, 15119, days, Allows(request.ProofAdjElig, request.ProofAdjEligMaxMonths))
                ' Adjunct eligibility replaces both the guideline test and the income proof.
                Return
            End If

            ' Takes the guideline for this exact household size with the latest effective date on
            ' or before today; a guideline starting tomorrow is ignored.
            Dim guideline As cIncomeGuidelineRO = _incomeGuidelineService.GetIncomeGuidelines().Where(Function(g) g.FamilySizeQt = request.HouseholdSizeNr AndAlso g.EffectiveDt.Date <= Date.Today).OrderByDescending(Function(g) g.EffectiveDt).FirstOrDefault()
            If guideline Is Nothing Then
                response.Errors.Add(GetMessage(15114, request.HouseholdSizeNr))
            ElseIf request.TotalIncAmt > guideline.AnnualAmt Then
                response.Errors.Add(GetMessage(15115, request.TotalIncAmt.ToString("N2"), guideline.AnnualAmt.ToString("N2")))
            End If

            ' Presence is judged on IncomeDetermProof, but ProofInc reports DeterminationProof.
            Dim incomeProof As Boolean = HasProof(request.IncomeDetermProof)
            response.ProofInc = If(incomeProof, request.DeterminationProof, MissingProof)
            RequireProof(response, incomeProof, 15118, days, Allows(request.ProofIncome, request.ProofIncomeEligMaxMonths))
        End Sub

        ''' <summary>
        ''' A missing proof is an error; where the certification may go without it for a while it is also a
        ''' provisional error.
        ''' </summary>
        Private Sub RequireProof(ByVal response As CertificationResponse, ByVal found As Boolean, ByVal number As Integer, ByVal days As Integer, Optional ByVal provisionalAllowed As Boolean = False)
            If found Then Return
            ' The window is always passed as a format value, even to messages whose text has no
            ' place for it.
            Dim message As cErrorMessage = GetMessage(number, days)
            response.Errors.Add(message)
            ' The same message object goes into both lists.
            If provisionalAllowed Then response.ProvisionalErrors.Add(message)
        End Sub

        ''' <summary>
        ''' A zero or negative max-months value turns the allowance off even when the parameter is
        ''' Yes.
        ''' </summary>
        Private Shared Function Allows(ByVal proofParameter As String, ByVal maxMonths As Integer) As Boolean
            Return proofParameter.IsEqual("Yes") AndAlso maxMonths > 0
        End Function

        ''' <summary>
        ''' Null, blank and the MISS marker all count as no proof.
        ''' </summary>
        Private Shared Function HasProof(ByVal code As String) As Boolean
            Return Not String.IsNullOrWhiteSpace(code) AndAlso Not code.IsEqual(MissingProof)
        End Function

        ''' <summary>
        ''' True when the date is today or up to days before.
        ''' </summary>
        Private Shared Function Within(ByVal value As DateTimeOffset, ByVal days As Integer) As Boolean
            ' With days 30, today and a date 30 days back pass, while a date 31 days back or any
            ' future date fails; a negative window lets no date pass.
            Return value.Date <= Date.Today AndAlso value.Date >= Date.Today.AddDays(-days)
        End Function

        Private Shared Function Collected(ByVal value As DateTimeOffset) As Boolean
            ' An unset DateTimeOffset has Date.MinValue as its date, so it fails.
            Return value.Date > Date.MinValue AndAlso value.Date <= Date.Today
        End Function

        ''' <summary>
        ''' The placeholders in the message's public text are filled from values, in order.
        ''' </summary>
        Private Function GetMessage(ByVal number As Integer, ByVal ParamArray values() As Object) As cErrorMessage
            Dim message As cErrorMessage = _errorMessageService.GetErrorMessage(number)
            message.PublicErrorDc = String.Format(message.PublicErrorDc, values)
            Return message
        End Function
    End Class
End Namespace
