Imports Newtonsoft.Json
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.WICExtensions

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' What a participant's record held when a certification was given, for the certification summary. The
    ''' lower part holds the texts the summary binds to.
    ''' </summary>
    Public Class cCertificationSnapshot
        Inherits BaseEntity

        ''' <summary>
        ''' Leaves FMem_ID as Guid.Empty and uses BaseEntity's parameterless constructor.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' isNew True makes an unsaved snapshot of that family member.
        ''' </summary>
        Public Sub New(ByVal isNew As Boolean, ByVal familyMemberId As Guid)
            ' BaseEntity receives the isNew flag; this class adds only the family member link.
            MyBase.New(isNew)
            FMem_ID = familyMemberId
        End Sub

        ''' <summary>
        ''' Links the snapshot to one family member. The Guid-typed StfpID fields below stay
        ''' Guid.Empty when not set.
        ''' </summary>
        Public Property FMem_ID As Guid
        ''' <summary>
        ''' Nullable here, unlike the same dates on cCertification, so a snapshot can lack them; the
        ''' text properties below format them for display.
        ''' </summary>
        Public Property CertificationStartDt As Nullable(Of DateTimeOffset)
        Public Property CertificationEndDt As Nullable(Of DateTimeOffset)
        Public Property CategoricalEligibilityEndDt As Nullable(Of DateTimeOffset)
        Public Property CertificationCategoryCd As String
        Public Property CertStfpID As Guid
        Public Property CertTypeCd As String
        Public Property ApplicationTypeCd As String
        Public Property ApplicationDt As Nullable(Of DateTimeOffset)
        Public Property VOCLastCertBegDt As Nullable(Of DateTimeOffset)
        Public Property VOCLastCertEndDt As Nullable(Of DateTimeOffset)
        Public Property FIIssuanceCd As String
        Public Property FFMemberID As String
        Public Property FirstName As String
        Public Property LastName As String
        Public Property SexCd As String
        ''' <summary>
        ''' Three states (Nothing, True, False), all passed to YesNo as a nullable value.
        ''' </summary>
        Public Property HispanicIn As Nullable(Of Boolean)
        Public Property BirthDt As Nullable(Of DateTimeOffset)
        ''' <summary>
        ''' A comma-separated list of codes; RaceCode removes surrounding spaces and end commas but
        ''' keeps the inner ones.
        ''' </summary>
        Public Property Races As String
        Public Property ParticipantTypeCd As String
        Public Property ModelRxName As String
        ''' <summary>
        ''' The only source of EndorserName.
        ''' </summary>
        Public Property PGFirstName As String
        Public Property PGLastName As String
        ''' <summary>
        ''' These three motor voter fields are shown through MVRecDt, RegAlval and formval.
        ''' </summary>
        Public Property MVRecordedDt As Nullable(Of DateTimeOffset)
        Public Property RegisterIn As Nullable(Of Boolean)
        Public Property ApplyIn As Nullable(Of Boolean)
        Public Property FAddEffectiveDt As Nullable(Of DateTimeOffset)
        Public Property StreetAddrLine1 As String
        Public Property City As String
        Public Property CountyNm As String
        Public Property State As String
        Public Property ZipCode As String
        Public Property EligRecordedDt As Nullable(Of DateTimeOffset)
        Public Property ProofOfIdentityCd As String
        Public Property PhysicallySeenCd As String
        Public Property IDStfpID As Guid
        Public Property ProofOfAddressCd As String
        Public Property ResidencyRecordedDt As Nullable(Of DateTimeOffset)
        Public Property IncomeFamilyDesc As String
        Public Property IncDetailRecordedDt As Nullable(Of DateTimeOffset)
        ''' <summary>
        ''' Shown through TotalYearlyIncomeAmtString.
        ''' </summary>
        Public Property TotalYearlyIncomeAmt As Nullable(Of Decimal)
        Public Property HouseholdSizeNr As Nullable(Of Integer)
        Public Property IncStfpID As Guid
        Public Property ProofOfIncCd As String
        Public Property ProofOfAdjunctEligCd As String
        Public Property MedicalAssistanceID As String
        ''' <summary>
        ''' These three flags are plain Booleans, so YesNo receives a value for them even when no
        ''' adjunct data was copied.
        ''' </summary>
        Public Property MedicalAssistanceIn As Boolean
        Public Property FoodStampIn As Boolean
        Public Property TANFIn As Boolean
        Public Property EligStfpID As Guid
        Public Property BFActionCd As String
        Public Property BFRecordedDt As Nullable(Of DateTimeOffset)
        Public Property BFEverIn As Nullable(Of Boolean)
        Public Property BFNowIn As Boolean
        Public Property AnthRecordedDt As Nullable(Of DateTimeOffset)
        Public Property AnthCollectedDt As Nullable(Of DateTimeOffset)
        Public Property AnthStfpID As Guid
        Public Property WeightLBS As Nullable(Of Decimal)
        Public Property HeightInches As Nullable(Of Decimal)
        ''' <summary>
        ''' Birth measurements are kept apart from the current weight and height and have no text
        ''' wrapper here.
        ''' </summary>
        Public Property BirthWeightLBS As Nullable(Of Decimal)
        Public Property BirthHeightInches As Nullable(Of Decimal)
        Public Property GestationalAgeAdjustmentWeek As Nullable(Of Integer)
        Public Property PregEffectiveDt As Nullable(Of DateTimeOffset)
        Public Property ExpectedDeliveryDt As Nullable(Of DateTimeOffset)
        Public Property ActualDeliveryDt As Nullable(Of DateTimeOffset)
        Public Property LastMenstrualPeriod As Nullable(Of DateTimeOffset)
        ''' <summary>
        ''' Bound again, unchanged, through PrePregnancyWeight and WeightGain.
        ''' </summary>
        Public Property PrepregnancyWtLB As Nullable(Of Decimal)
        Public Property PregnancyWeightGain As Nullable(Of Decimal)
        Public Property BWRecordedDt As Nullable(Of DateTimeOffset)
        Public Property CollectionDt As Nullable(Of DateTimeOffset)
        Public Property Hemoglobin As Nullable(Of Decimal)
        Public Property Hematocrit As Nullable(Of Decimal)
        Public Property NoTestPerformedCd As String
        Public Property BWStfpID As Guid
        Public Property RiskRecordedDt As Nullable(Of DateTimeOffset)
        Public Property HighRiskIn As Boolean
        Public Property Risks As String
        Public Property Priority As Integer

        ' Names of the staff members behind the *StfpID values.
        Public Property Certstaffname As String
        ''' <summary>
        ''' Plain text set along with the snapshot; nothing here resolves these names from the
        ''' StfpID values.
        ''' </summary>
        Public Property Idstaffname As String
        Public Property Incstaffname As String
        Public Property AdjEligstaffname As String
        Public Property Anthrostaffname As String
        Public Property BWstaffname As String

        <JsonIgnore>
        Public ReadOnly Property BirthDtDate As Nullable(Of Date)
            Get
                ' A missing birth date stays Nothing rather than becoming a default date.
                If Not BirthDt.HasValue Then Return Nothing
                ' .Date drops the time but keeps the calendar date at the stored offset; it is not
                ' converted to local time.
                Return BirthDt.Value.Date
            End Get
        End Property

        ''' <summary>
        ''' Shown with date and time.
        ''' </summary>
        <JsonIgnore>
        Public ReadOnly Property Eligrecdtdate As Nullable(Of Date)
            Get
                ' A missing value stays Nothing.
                If Not EligRecordedDt.HasValue Then Return Nothing
                ' .DateTime keeps the time of day, unlike BirthDtDate. It is the clock time at the
                ' stored offset, with no conversion.
                Return EligRecordedDt.Value.DateTime
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property CertstDt As String
            Get
                ' DateText receives the nullable date directly; the text shown for Nothing is
                ' whatever DateText gives.
                Return DateText(CertificationStartDt)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property CertendDt As String
            Get
                Return DateText(CertificationEndDt)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property CategoricalEligibilityEndDtDate As String
            Get
                Return DateText(CategoricalEligibilityEndDt)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property CertificationCategory As String
            Get
                Return If(CertificationCategoryCd.IsEqual("I"), "Infant", If(CertificationCategoryCd.IsEqual("C"), "Child", String.Empty))
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property ProvCertVal As String
            Get
                ' Passes a plain Boolean: the true side only for PROV, and the false side for any
                ' other or missing code.
                Return YesNo(ApplicationTypeCd.IsEqual("PROV"))
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property AppCd As String
            Get
                ' Same mapping as ApplicationType on cApplication and cCertification.
                Return ApplicationTypeText(ApplicationTypeCd)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property Appdt As String
            Get
                Return DateText(ApplicationDt)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property VOCLastCertBeginDt As String
            Get
                Return DateText(VOCLastCertBegDt)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property VOCLastCertEndDate As String
            Get
                Return DateText(VOCLastCertEndDt)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property FIcd As String
            Get
                ' Trimmed turns Nothing into empty text first, so this and the other Trimmed-based
                ' properties return empty text rather than Nothing.
                Return Trimmed(FIIssuanceCd)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property Sex As String
            Get
                Return Trimmed(SexCd)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property Hispval As String
            Get
                Return YesNo(HispanicIn)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property BirthDtStr As String
            Get
                Return DateText(BirthDt)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property RaceCode As String
            Get
                ' Trims spaces, then commas at both ends; example: " W,B, " becomes "W,B," and
                ' then "W,B". Inner commas remain.
                Return Trimmed(Races).Trim(","c)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property category As String
            Get
                ' ParticipantTypeText maps the code to the text shown.
                Return ParticipantTypeText(ParticipantTypeCd)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property EndorserName As String
            Get
                ' Joins only the non-blank parts, with one space. With only a first name it gives
                ' that name alone; with both parts blank, empty text.
                Return String.Join(" ", New String() {PGFirstName, PGLastName}.Where(Function(n) Not String.IsNullOrWhiteSpace(n)))
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property MVRecDt As String
            Get
                Return DateText(MVRecordedDt)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property RegAlval As String
            Get
                ' Nullable, so an unanswered register question reaches YesNo as Nothing rather
                ' than False.
                Return YesNo(RegisterIn)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property formval As String
            Get
                ' Same handling as RegAlval, for the apply answer.
                Return YesNo(ApplyIn)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property AddressEffectiveDt As String
            Get
                Return DateText(FAddEffectiveDt)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property ProofIdCd As String
            Get
                Return Trimmed(ProofOfIdentityCd)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property Physicalseen As String
            Get
                Return Trimmed(PhysicallySeenCd)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property proofaddr As String
            Get
                Return Trimmed(ProofOfAddressCd)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property ResidencyRecordedDate As String
            Get
                Return DateText(ResidencyRecordedDt)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property incdetermRecdtString As String
            Get
                Return DateText(IncDetailRecordedDt)
            End Get
        End Property

        ''' <summary>
        ''' In US dollars whatever the machine's culture (without one, "C" gives the generic currency sign).
        ''' </summary>
        <JsonIgnore>
        Public ReadOnly Property TotalYearlyIncomeAmtString As String
            Get
                ' The en-US culture is fixed, so the text does not follow the machine's culture.
                ' Example: 18250.5 gives "$18,250.50"; Nothing gives empty text.
                Return If(TotalYearlyIncomeAmt.HasValue, TotalYearlyIncomeAmt.Value.ToString("C", Globalization.CultureInfo.GetCultureInfo("en-US")), String.Empty)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property ProofIncCd As String
            Get
                Return Trimmed(ProofOfIncCd)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property AdjElig As String
            Get
                Return Trimmed(ProofOfAdjunctEligCd)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property MedicalAssisstanceval As String
            Get
                ' This and the next two pass non-nullable flags to YesNo.
                Return YesNo(MedicalAssistanceIn)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property foodval As String
            Get
                Return YesNo(FoodStampIn)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property TANval As String
            Get
                Return YesNo(TANFIn)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property BFAction As String
            Get
                Return Trimmed(BFActionCd)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property BFRecDt As String
            Get
                Return DateText(BFRecordedDt)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property BfPrevval As String
            Get
                ' Nullable, unlike BFNowIn below, so "never breastfed" can also be unknown.
                Return YesNo(BFEverIn)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property Bfnowval As String
            Get
                Return YesNo(BFNowIn)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property AnthroRecdt As String
            Get
                Return DateText(AnthRecordedDt)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property AnthroColdt As String
            Get
                Return DateText(AnthCollectedDt)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property PregEffDt As String
            Get
                Return DateText(PregEffectiveDt)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property EDDStr As String
            Get
                Return DateText(ExpectedDeliveryDt)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property ADD As String
            Get
                Return DateText(ActualDeliveryDt)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property LMPStr As String
            Get
                Return DateText(LastMenstrualPeriod)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property PrePregnancyWeight As Nullable(Of Decimal)
            Get
                ' The same value under another name for binding, with no conversion or rounding.
                Return PrepregnancyWtLB
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property WeightGain As Nullable(Of Decimal)
            Get
                ' The same value under another name for binding, with no conversion.
                Return PregnancyWeightGain
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property BWRecDt As String
            Get
                Return DateText(BWRecordedDt)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property BWColDtString As String
            Get
                ' Formats CollectionDt, the blood collection date, not the anthropometric one.
                Return DateText(CollectionDt)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property NoBloodTest As String
            Get
                Return Trimmed(NoTestPerformedCd)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property RiskRecdt As String
            Get
                Return DateText(RiskRecordedDt)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property Highriskval As String
            Get
                ' A plain Boolean, so there is no unknown state here.
                Return YesNo(HighRiskIn)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property Risktrim As String
            Get
                ' Trims spaces, then end commas, then spaces again. The last Trim matters.
                ' Example: ", A, B ," becomes " A, B " after the comma trim, and "A, B" after the
                ' final Trim.
                Return Trimmed(Risks).Trim(","c).Trim()
            End Get
        End Property

        Private Shared Function Trimmed(ByVal value As String) As String
            ' If() replaces Nothing with empty text before Trim, so Trim is never called on
            ' Nothing.
            Return If(value, String.Empty).Trim()
        End Function

    End Class

End Namespace
