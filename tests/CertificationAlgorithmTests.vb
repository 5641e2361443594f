Imports TALMEBEX.Certification
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.ErrorMessageController.Interface.BusinessEntities
Imports TALMEBEX.SystemParameterController.Interface.Services
Imports Xunit

''' <summary>
''' The certification algorithm's rules and its provisional outcome, on the request the Certification screen builds for
''' the selected participant as Certify does, after one change to the family's data; and the USDA income limits the
''' screen's and the result pop-up's presenters look up.
''' </summary>
Public Class CertificationAlgorithmTests

    Private Shared Sub Change(ByVal screen As CertificationScreen, ByVal participant As cParticipant, ByVal what As String)
        Dim family As cBenefitFamily = screen.Presenter.currentBenefitFamily
        Dim determination As cIncomeDeterm = family.CurrentEndorserIncomeFamily.CurrentIncomeDeterm
        Dim yearAgo As DateTimeOffset = Date.Today.AddDays(-400)
        Select Case what
            Case "adjunct proof" : participant.cAdjunctEligibilityList.Single().ProofOfAdjunctEligCd = "MEDI"
            Case "adjunct proof not provisional"
                screen.RootWorkItem.Services.Get(Of ISystemParameterService)().GetSystemParameter("ClinicServices.Certify.Provisional.ProofOfAdjunctEligibility").CharacterValue = "No"
            Case "no blood work" : participant.cBloodWorkList.Clear()
            Case "no delivery date" : participant.LatestPregnancyRecord.ActualDeliveryDt = Nothing
            Case "voter registered" : family.CurrentMotorVoter.RecordedDt = Date.Today
            Case "income over" : determination.TotalYearlyIncomeAmt = 99000
            Case "income over, infant on Medicaid"
                determination.TotalYearlyIncomeAmt = 99000
                Dim sofia As cParticipant = family.AllParticipants.Single(Function(p) p.FamilyMember.FirstName = "Sofia")
                sofia.cAdjunctEligibilityList.Add(New cAdjunctEligibility With {.IncD_ID = determination.ID, .Part_ID = sofia.ID, .MedicalAssistanceIn = True, .ProofOfAdjunctEligCd = "MEDI"})
            Case "old income" : determination.RecordedDt = yearAgo
            Case "no household size" : determination.HouseholdSizeNr = Nothing
            Case "no proof of identity" : participant.CurrentParticipantIdentity.ProofOfIdentityCd = Nothing
            Case "old residency" : family.CurrentResidency.RecordedDt = yearAgo
            Case "old measurement" : participant.cAnthroList.Single().RecordedDt = yearAgo
            Case "no breastfeeding interview" : participant.cInterviewChildList.Clear()
            Case "other expected birth date" : participant.ExpectedBirthDt = participant.ExpectedBirthDt.Value.AddDays(3)
            Case "precertified" : participant.CurrentApplication.ApplicationTypeCd = "PREC"
        End Select
    End Sub

    Private Shared Function Codes(ByVal messages As IEnumerable(Of cErrorMessage)) As String
        Return String.Join(" ", messages.Select(Function(m) m.PublicErrorCd).OrderBy(Function(n) n))
    End Function

    ''' <summary>
    ''' errors and warnings are the message numbers; provisional is "S" when only missing proofs that may be brought
    ''' later stand in the way, which makes the application provisional.
    ''' </summary>
    <Theory>
    <InlineData("Maria", "", "15119", "15111", "S")>
    <InlineData("Maria", "adjunct proof", "", "15111", "F")>
    <InlineData("Maria", "adjunct proof not provisional", "15119", "15111", "F")>
    <InlineData("Maria", "no blood work", "15103 15119", "15111", "F")>
    <InlineData("Maria", "no delivery date", "15107 15119", "15111", "F")>
    <InlineData("Mateo", "voter registered", "", "", "F")>
    <InlineData("Mateo", "income over", "15115", "15111", "F")>
    <InlineData("Mateo", "income over, infant on Medicaid", "", "15111", "F")>
    <InlineData("Mateo", "old income", "15118", "15111", "S")>
    <InlineData("Mateo", "no household size", "15113", "15111", "F")>
    <InlineData("Mateo", "no proof of identity", "15116", "15111", "S")>
    <InlineData("Mateo", "old residency", "15117", "15111", "S")>
    <InlineData("Mateo", "old measurement", "15102", "15111", "F")>
    <InlineData("Mateo", "no breastfeeding interview", "15108", "15111", "F")>
    <InlineData("Sofia", "", "15104", "15111", "F")>
    <InlineData("Sofia", "other expected birth date", "15104 15109", "15111", "F")>
    <InlineData("Sofia", "precertified", "15104 15112", "15111", "F")>
    Public Sub TheAlgorithmDecidesOnTheRequestTheScreenBuilds(ByVal firstName As String, ByVal what As String, ByVal errors As String, ByVal warnings As String, ByVal provisional As String)
        Using screen As New CertificationScreen()
            Dim participant As cParticipant = screen.ShowParticipant(firstName)
            Change(screen, participant, what)
            Dim applicationType As String = participant.CurrentApplication.ApplicationTypeCd
            screen.Presenter.participant = participant

            Dim response = screen.Presenter.DetermineCertificationAlgo(screen.Presenter.CreateCertificationRequest("R"))

            Assert.Equal(errors, Codes(response.Errors))
            Assert.Equal(warnings, Codes(response.Warnings))
            Assert.Equal(errors <> String.Empty, response.NotValidData)
            Assert.Equal(provisional, response.ProvcertString)
            Assert.Equal(If(provisional = "S", "PROV", applicationType), response.ApplicationTypecd)
        End Using
    End Sub

    ''' <summary>
    ''' The request starts with the certification in range of the current application (Sofia's of 09/20/2026), or today
    ''' where there is none (Mateo's new application).
    ''' </summary>
    <Theory>
    <InlineData("Sofia", "2026-09-20")>
    <InlineData("Mateo", Nothing)>
    Public Sub TheRequestStartsWithTheCertificationInRange(ByVal firstName As String, ByVal start As String)
        Using screen As New CertificationScreen()
            screen.Presenter.participant = screen.ShowParticipant(firstName)
            Assert.Equal(If(start Is Nothing, Date.Today, Date.Parse(start)), screen.Presenter.CreateCertificationRequest("R").CertificationStartDt.Date)
        End Using
    End Sub

    ''' <summary>
    ''' The tests' data file has three guidelines for a household of 9: effective in 2024, in 2027 (not yet) and in
    ''' 2026, the one in effect. Both presenters give its amount for the pay period (A, M, S, B, W; none is annual),
    ''' and 0 for another code or a household size without a guideline.
    ''' </summary>
    <Theory>
    <InlineData(9, "A", 111600)>
    <InlineData(9, " M ", 9300)>
    <InlineData(9, "S", 4650)>
    <InlineData(9, "B", 4293)>
    <InlineData(9, "W", 2147)>
    <InlineData(9, Nothing, 111600)>
    <InlineData(9, "X", 0)>
    <InlineData(10, "A", 0)>
    Public Sub GetUSDAIncGivesTheLimitInEffectForThePayPeriod(ByVal householdSize As Integer, ByVal period As String, ByVal expected As Integer)
        Using screen As New CertificationScreen()
            Dim popupPresenter As CertificationResultPopUpPresenter = screen.RootWorkItem.Items.AddNew(Of CertificationResultPopUpPresenter)()
            Assert.Equal(CDec(expected), screen.Presenter.GetUSDAInc(householdSize, period))
            Assert.Equal(CDec(expected), popupPresenter.GetUSDAInc(householdSize, period))
        End Using
    End Sub
End Class
