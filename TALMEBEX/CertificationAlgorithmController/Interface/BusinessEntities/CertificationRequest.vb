Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace CertificationAlgorithmController.Interface.BusinessEntities
    ''' <summary>
    ''' The participant's data and the system parameters the certification algorithm decides on.
    ''' </summary>
    Public Class CertificationRequest
        'participant and application
        Public Property PersonId As String
        ''' <summary>
        ''' Not read by CertificationAlgorithm; none of the checks depends on the name.
        ''' </summary>
        Public Property FamilyMemFirstName As String
        Public Property FamilyMemLastName As String
        Public Property ApplicationDate As DateTimeOffset
        ''' <summary>
        ''' Passed back as the response's ApplicationTypecd, except when a provisional certification
        ''' is offered and PROV replaces it.
        ''' </summary>
        Public Property ApplicationTypeCd As String
        ''' <summary>
        ''' With participant type I, this asks that the infant be at most MaxInfantDays old, counted
        ''' from DOB to today.
        ''' </summary>
        Public Property PreCertifyIn As Boolean
        Public Property VOCIn As Boolean
        Public Property InvestigatorCd As String
        Public Property VOCEnddt As Nullable(Of DateTimeOffset)
        Public Property VOCStartdt As Nullable(Of DateTimeOffset)
        Public Property CertificationStartDt As DateTimeOffset
        Public Property CertificationCategory As String
        Public Property FIIssuancecd As String
        Public Property SexCd As String
        Public Property DOB As Date
        Public Property HispanicIn As Boolean
        ''' <summary>
        ''' Compared with the ClinicServices.Certify.BloodWorkMinAgeMonths parameter to decide
        ''' whether blood work is required.
        ''' </summary>
        Public Property AgeInMonths As Integer
        Public Property RaceCd As String
        Public Property ParticipantTypeCode As String
        Public Property ParticipantTypeRecordDt As DateTimeOffset
        ''' <summary>
        ''' Must fall within VoterRegMaxdays when UseVoterReg is Yes; otherwise a warning is added,
        ''' never an error.
        ''' </summary>
        Public Property MotorVoterRecordDt As DateTimeOffset
        Public Property MotorvoterRegin As Boolean
        Public Property MotorvoterApplyin As Boolean

        'identity, residency and income
        Public Property PhyAddr As String
        Public Property FamilyAddressEffDt As DateTimeOffset
        ''' <summary>
        ''' The identity proof counts only when this falls within IncomeMaxDays days.
        ''' </summary>
        Public Property ParticipantEligRecordedDt As DateTimeOffset
        Public Property ProofIdentityCd As String
        Public Property PhysicallySeenCd As Boolean
        Public Property ResidencyRecordedDt As DateTimeOffset
        Public Property ProofResidency As String
        Public Property EconomicUnitDesig As String
        Public Property IncomeDetermRecordedDate As DateTimeOffset
        ''' <summary>
        ''' Compared as a yearly amount with the guideline's AnnualAmt; an amount equal to the limit
        ''' passes.
        ''' </summary>
        Public Property TotalIncAmt As Decimal
        Public Property DetermPeriodAmt As Decimal
        Public Property USDAIncGuideline As Decimal
        ''' <summary>
        ''' Zero or less is an error that ends the income check; otherwise it picks the guideline by
        ''' FamilySizeQt.
        ''' </summary>
        Public Property HouseholdSizeNr As Integer
        Public Property DeterminationProof As String
        ''' <summary>The income proof codes of a determination recorded within IncomeMaxDays.</summary>
        Public Property IncomeDetermProof As String
        ''' <summary>
        ''' Any of these four flags makes the participant adjunct eligible, which replaces the
        ''' income test.
        ''' </summary>
        Public Property MedicalAssistanceIn As Boolean
        Public Property TANFIn As Boolean
        Public Property FoodStampIn As Boolean
        Public Property StateProgramIn As Boolean
        Public Property ProofAdjEligCd As String
        Public Property ProofOfAddrWithInDays As String
        ''' <summary>
        ''' Searched only when the participant is not adjunct eligible: the first member with Food
        ''' Stamps, TANF, or Medical Assistance as an infant or pregnant woman lends its proof code.
        ''' </summary>
        Public Property ParticipantInIncomeFamilyList As New ClientList(Of ParticipantInIncomeFamily)

        'nutrition and health
        Public Property BFActionCode As String
        ''' <summary>The breastfeeding action codes of the interviews recorded within BFInfoMaxdays.</summary>
        Public Property BFActionCodeWithInDays As String
        Public Property BirthMeasure As Boolean
        Public Property BirthMeasureUn As Boolean
        ''' <summary>
        ''' Birth measurements count only for type I, within the infant window, when weight or
        ''' height is above zero.
        ''' </summary>
        Public Property BirthAnthroRecDt As DateTimeOffset
        Public Property BirthAnthroColdt As DateTimeOffset
        Public Property BirthAnthroWtLbs As Decimal
        Public Property BirthAnthroHtInches As Decimal
        Public Property AnthroRecDt As DateTimeOffset
        Public Property AnthroColDt As DateTimeOffset
        Public Property AnthroWtLbs As Decimal
        Public Property AnthroHtInches As Decimal
        Public Property PregeffectiveDt As DateTimeOffset
        Public Property PrePregWt As Decimal
        Public Property WeightGained As Decimal
        Public Property ExpectedDeliveryDt As Nullable(Of DateTimeOffset)
        Public Property ActualDeliveryDt As Nullable(Of DateTimeOffset)
        Public Property LastMenstrualPeriod As Nullable(Of DateTimeOffset)
        ''' <summary>
        ''' Each flag adds its own error whatever the participant type.
        ''' </summary>
        Public Property PregnancyADDError As Boolean
        Public Property PregnancyEDDError As Boolean
        Public Property BWHbg As Decimal
        Public Property BWHct As Decimal
        Public Property NotesPerformed As String
        Public Property BloodWorkPresent As Boolean
        ''' <summary>
        ''' Risk counts when AssignedRisk or RiskCd is set and this date falls within
        ''' RiskAssignmentMaxDays.
        ''' </summary>
        Public Property RiskHeaderRecDt As DateTimeOffset
        Public Property AssignedRisk As Boolean
        Public Property RiskCd As Boolean

        'proofs of the certification being fulfilled
        Public Property IdentityExist As Boolean
        ''' <summary>
        ''' Proof fulfilment accepts this only when it is set and not after today; an unset value
        ''' fails.
        ''' </summary>
        Public Property IdentityCollectedDate As DateTimeOffset
        Public Property ResidenceExist As Boolean
        Public Property ResidencyCollectedDate As DateTimeOffset
        ''' <summary>
        ''' Proof fulfilment reads only this flag for income, not a collection date.
        ''' </summary>
        Public Property IncomeExist As Boolean
        Public Property IncomeCollectedDate As DateTimeOffset

        'system parameters
        Public Property MaxInfantDays As Integer
        Public Property UseVoterReg As String
        Public Property RiskAssignmentMaxDays As Integer
        ''' <summary>
        ''' When one of these is Yes and its matching max-months value is above zero, that missing
        ''' proof may be provisional.
        ''' </summary>
        Public Property ProofAddr As String
        Public Property ProofAdjElig As String
        Public Property ProofID As String
        Public Property ProofIncome As String
        ''' <summary>
        ''' Only whether each of these is above zero is read.
        ''' </summary>
        Public Property ProofAddrMaxMonths As Integer
        Public Property ProofAdjEligMaxMonths As Integer
        Public Property ProofIDEligMaxMonths As Integer
        Public Property ProofIncomeEligMaxMonths As Integer
        ''' <summary>
        ''' The recording window for identity, residency and adjunct proofs, and the number shown in
        ''' the proof messages.
        ''' </summary>
        Public Property IncomeMaxDays As Integer
        Public Property VoterRegMaxdays As Integer
        Public Property PregInfoMaxdays As Integer
        Public Property BFInfoMaxdays As Integer
        Public Property AnthroInfoMaxDaysInfant As Integer
        Public Property AnthroInfoMaxDaysNonInfant As Integer
        Public Property BypassAnthro As Boolean
        Public Property BypassBlood As Boolean
    End Class
End Namespace
