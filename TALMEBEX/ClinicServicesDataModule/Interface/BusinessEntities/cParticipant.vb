Imports Newtonsoft.Json
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.WICExtensions

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' The WIC participant record of a family member, with everything recorded for the participant.
    ''' </summary>
    Public Class cParticipant
        Inherits BaseEntity

#Region "Stored"
        ''' <summary>
        ''' For an infant or child: the participant ID of the mother.
        ''' </summary>
        Public Property MomPart_ID As Nullable(Of Guid)
        Public Property SexCd As String
        Public Property HispanicIn As Nullable(Of Boolean)
        ''' <summary>
        ''' BirthDt and ExpectedBirthDt keep their offset. BirthDtDate and ExpectedBirthDtDate
        ''' reduce them to the calendar date in that offset.
        ''' </summary>
        Public Property BirthDt As Nullable(Of DateTimeOffset)
        Public Property ExpectedBirthDt As Nullable(Of DateTimeOffset)
        Public Property FIIssuanceCd As String
        Public Property FosterChildIn As Boolean
        ''' <summary>
        ''' Infants over 6 months get a child-length certification.
        ''' </summary>
        Public Property ChildCertificationIn As Boolean
        Public Property IsAdjunctivelyEligible As Boolean

        ''' <summary>
        ''' Every list is created with the instance, so the lookups below can enumerate them without
        ''' null checks. Statuses and certifications are not held here; they sit under each
        ''' cApplication.
        ''' </summary>
        Public Property cApplicationList As New ClientList(Of cApplication)
        Public Property cParticipantTypeList As New ClientList(Of cParticipantType)
        Public Property cParticipantIdentityList As New ClientList(Of cParticipantIdentity)
        Public Property cParticipantRaceList As New ClientList(Of cParticipantRace)
        Public Property cPregnancyList As New ClientList(Of cPregnancy)
        Public Property cAdjunctEligibilityList As New ClientList(Of cAdjunctEligibility)
        Public Property cInterviewInfantList As New ClientList(Of cInterviewInfant)
        Public Property cInterviewChildList As New ClientList(Of cInterviewChild)
        Public Property cInterviewPregnantList As New ClientList(Of cInterviewPregnant)
        Public Property cInterviewPPBFList As New ClientList(Of cInterviewPPBF)
        Public Property cAnthroList As New ClientList(Of cAnthro)
        Public Property cBloodWorkList As New ClientList(Of cBloodWork)
        Public Property cRiskHeaderList As New ClientList(Of cRiskHeader)
        Public Property cFIList As New ClientList(Of cFI)
        Public Property cParticipantEBTIssuanceList As New ClientList(Of cParticipantEBTIssuance)
        Public Property cParticipantRXList As New ClientList(Of cParticipantRX)
#End Region

        ''' <summary>
        ''' The family member this participant belongs to (set by cFamilyMember.Participant).
        ''' </summary>
        <JsonIgnore>
        Public Property FamilyMember As cFamilyMember

#Region "Person"
        <JsonIgnore>
        Public ReadOnly Property FullNameFirstNameFirst As String
            Get
                ' Returns an empty string, not Nothing, when no family member is linked. Otherwise
                ' it returns the member's name, e.g. "Ana Ruiz Jr".
                Return If(FamilyMember Is Nothing, String.Empty, FamilyMember.FullNameFirstNameFirst)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property BirthDtDate As Nullable(Of Date)
            Get
                ' A missing birth date stays Nothing. Otherwise the time of day and the offset are
                ' dropped.
                If Not BirthDt.HasValue Then Return Nothing
                Return BirthDt.Value.Date
            End Get
        End Property

        ''' <summary>
        ''' The birth date as it was loaded.
        ''' </summary>
        <JsonIgnore>
        Public ReadOnly Property BirthDtAsSaved As Nullable(Of DateTimeOffset)
            Get
                Dim saved As Object = Nothing
                ' OriginalValues comes from BaseEntity. A missing key leaves saved as Nothing,
                ' which converts to an empty Nullable, so an untracked birth date reads as none
                ' instead of throwing.
                OriginalValues.TryGetValue("BirthDt", saved)
                Return CType(saved, Nullable(Of DateTimeOffset))
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property ExpectedBirthDtDate As Nullable(Of Date)
            Get
                If Not ExpectedBirthDt.HasValue Then Return Nothing
                Return ExpectedBirthDt.Value.Date
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property AgeInMonths As Integer
            Get
                ' Measured against the local machine's today. A missing birth date is passed on to
                ' EntityHelper.AgeInMonths as Nothing.
                Return CalculateAgeInMonths(BirthDtDate, Date.Today)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property IsEndorser As Boolean
            Get
                ' False when no family member is linked, e.g. before cFamilyMember.Participant was
                ' set.
                Return FamilyMember IsNot Nothing AndAlso FamilyMember.EndorserIn
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property IsFosterChild As Boolean
            Get
                ' The foster flag counts only while the current type is infant or child, so a
                ' pregnant participant with FosterChildIn set reads False.
                Return FosterChildIn AndAlso (IsInfant OrElse IsChild)
            End Get
        End Property

        Public Function CalculateAgeInMonths(ByVal birthDate As Nullable(Of Date), ByVal asOf As Date) As Integer
            ' Every age figure in this class goes through this call. Changing how months are
            ' counted here changes all the age texts and the certification category below.
            Return EntityHelper.AgeInMonths(birthDate, asOf)
        End Function

        ''' <summary>
        ''' Age as months and days, e.g. "7 Months 12 Days".
        ''' </summary>
        Public Function AgeForInfant(ByVal birthDate As Date, ByVal asOf As Date) As String
            Dim months As Integer = CalculateAgeInMonths(birthDate, asOf)
            ' Days are counted from birthDate plus the whole months to asOf. For example, if 7
            ' months have passed and asOf falls on the 15th of a month while birth was on the 3rd,
            ' the result is "7 Months 12 Days".
            Return String.Format("{0} Months {1} Days", months, (asOf.Date - birthDate.Date.AddMonths(months)).Days)
        End Function

        ''' <summary>
        ''' Age in whole months.
        ''' </summary>
        Public Function AgeForChild(ByVal birthDate As Date, ByVal asOf As Date) As Integer
            Return CalculateAgeInMonths(birthDate, asOf)
        End Function

        Public Function AgeForAdult(ByVal birthDate As Date, ByVal asOf As Date) As String
            ' Integer division drops partial years, e.g. 59 months gives "4 Years".
            Return String.Format("{0} Years", CalculateAgeInMonths(birthDate, asOf) \ 12)
        End Function

        ''' <summary>
        ''' The age corrected for prematurity: counted from the date a 40-week pregnancy would have ended.
        ''' </summary>
        Public Function GetGAAge(ByVal birthDate As Date, ByVal asOf As Date, ByVal gestationWeeks As Integer) As String
            ' The birth date moves forward by the missing weeks. For example, 34 weeks adds (40 −
            ' 34) × 7 = 42 days. A gestation over 40 weeks gives a negative shift, which moves the
            ' start earlier.
            Return AgeForInfant(birthDate.AddDays((40 - gestationWeeks) * 7), asOf)
        End Function

        ''' <summary>
        ''' "Infant" under 12 months old on startDate, else "Child"; empty without a birth date.
        ''' </summary>
        Public Function DisplayCertificationCategory(ByVal startDate As Date) As String
            If Not BirthDtDate.HasValue Then Return String.Empty
            ' The age is taken at startDate, not today. An age of 11 months gives "Infant" and 12
            ' months gives "Child".
            Return If(CalculateAgeInMonths(BirthDtDate, startDate) < 12, "Infant", "Child")
        End Function
#End Region

#Region "Type and status"
        <JsonIgnore>
        Public ReadOnly Property CurrentParticipantType As cParticipantType
            Get
                ' Each Is… type check below calls this again on every read, always against today.
                Return GetLatestParticipantType(Date.Today)
            End Get
        End Property

        ''' <summary>
        ''' The latest type recorded by asOf.
        ''' </summary>
        Public Function GetLatestParticipantType(ByVal asOf As Date) As cParticipantType
            ' CreateParticipantType stamps RecordedDt with the current time, so a type it adds can
            ' be picked here from that moment on.
            Return Newest(cParticipantTypeList, Function(t) t.RecordedDt, Function(t) StartedBy(t.RecordedDt, asOf))
        End Function

        <JsonIgnore>
        Public ReadOnly Property IsInfant As Boolean
            Get
                ' Only the current type record is compared. With no type record, IsInfant,
                ' IsChild, IsPregnant, IsBreastfeeding and IsNotBreastfeeding all read False.
                Return IsCurrentType("I")
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property IsChild As Boolean
            Get
                Return IsCurrentType("C")
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property IsPregnant As Boolean
            Get
                Return IsCurrentType("P")
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property IsBreastfeeding As Boolean
            Get
                Return IsCurrentType("B")
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property IsNotBreastfeeding As Boolean
            Get
                Return IsCurrentType("N")
            End Get
        End Property

        Private Function IsCurrentType(ByVal typeCd As String) As Boolean
            Dim current As cParticipantType = CurrentParticipantType
            Return current IsNot Nothing AndAlso current.ParticipantTypeCD.IsEqual(typeCd)
        End Function

        ''' <summary>
        ''' The latest status recorded by today, over all applications.
        ''' </summary>
        <JsonIgnore>
        Public ReadOnly Property CurrentParticipantStatus As cParticipantStatus
            Get
                ' Statuses are pooled from all applications, so a status on an older application
                ' can be current if its RecordedDt is later.
                Return Newest(AllStatuses, Function(s) s.RecordedDt, Function(s) StartedBy(s.RecordedDt, Date.Today))
            End Get
        End Property

        ''' <summary>
        ''' The latest status over all applications, including one recorded for a later date.
        ''' </summary>
        <JsonIgnore>
        Public ReadOnly Property MostRecentParticipantStatus As cParticipantStatus
            Get
                Return Newest(AllStatuses, Function(s) s.RecordedDt)
            End Get
        End Property

        Private Function AllStatuses() As IEnumerable(Of cParticipantStatus)
            ' Flattens each application's status list lazily, so every read walks the applications
            ' again.
            Return cApplicationList.SelectMany(Function(a) a.cParticipantStatusList)
        End Function

        <JsonIgnore>
        Public ReadOnly Property CurrentWicStatusCd As String
            Get
                Dim status As cParticipantStatus = CurrentParticipantStatus
                ' Nothing when no status is current.
                Return If(status Is Nothing, Nothing, status.WICStatusCd)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property IsActiveStatus As Boolean
            Get
                Return CurrentWicStatusCd.IsEqual("A")
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property IsPendingStatus As Boolean
            Get
                Return CurrentWicStatusCd.IsEqual("P")
            End Get
        End Property

        ''' <summary>
        ''' Adds a status to the current (else latest) application; a T status also ends the application then.
        ''' </summary>
        Public Sub CreateParticipantStatus(ByVal participant As cParticipant, ByVal wicStatusCd As String, ByVal changeReasonCd As String, ByVal recordedDt As DateTimeOffset, ByVal certTermId As Guid, ByVal staffId As Guid)
            ' Falls back to the latest application when none is open today, e.g. after its end
            ' date. The participant argument is used here, not Me.
            Dim app As cApplication = If(participant.CurrentApplication, participant.LatestApplicationRec)
            ' Without any application, nothing is recorded and no error is raised.
            If app Is Nothing Then Exit Sub
            ' The status is created as new and tied to the chosen application's ID. InsertDt and
            ' ModifiedDate are UTC, while RecordedDt keeps the caller's offset.
            app.cParticipantStatusList.Add(New cParticipantStatus(True, app.ID) With {.RecordedDt = recordedDt, .WICStatusCd = wicStatusCd, .ChangeReasonCd = changeReasonCd,
                                           .CertTermID = certTermId, .InsertStfpID = staffId, .InsertDt = Date.UtcNow, .ModifiedDate = Date.UtcNow})
            ' A termination status also sets the application's end date to the same recordedDt,
            ' which CurrentApplication's open-today test then sees.
            If wicStatusCd.IsEqual("T") Then app.ApplicationEndDt = recordedDt
        End Sub

        Public Sub CreateParticipantStatus(ByVal participant As cParticipant, ByVal wicStatusCd As String, ByVal changeReasonCd As String, ByVal recordedDt As DateTimeOffset, ByVal staffId As Guid)
            ' For statuses not tied to a certification termination: CertTermID is left as
            ' Guid.Empty.
            CreateParticipantStatus(participant, wicStatusCd, changeReasonCd, recordedDt, Guid.Empty, staffId)
        End Sub

        ''' <summary>
        ''' Records a new participant type from now on.
        ''' </summary>
        Public Sub CreateParticipantType(ByVal participant As cParticipant, ByVal participantTypeCd As String, ByVal staffId As Guid)
            ' Earlier type records are kept, not ended. The new one wins in
            ' GetLatestParticipantType because its RecordedDt is now.
            participant.cParticipantTypeList.Add(New cParticipantType(True, participant.ID) With {.ParticipantTypeCD = participantTypeCd, .RecordedDt = DateTimeOffset.Now, .InsertStfpID = staffId})
        End Sub
#End Region

#Region "Applications and certifications"
        ''' <summary>
        ''' The latest application open today.
        ''' </summary>
        <JsonIgnore>
        Public ReadOnly Property CurrentApplication As cApplication
            Get
                ' Among applications whose range from ApplicationDt to ApplicationEndDt passes the
                ' InEffectToday test, the latest ApplicationDt wins.
                Return Newest(cApplicationList, Function(a) a.ApplicationDt, Function(a) InEffectToday(a.ApplicationDt, a.ApplicationEndDt))
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property LatestApplicationRec As cApplication
            Get
                ' Has no date filter, so this can return an ended application or one dated in the
                ' future.
                Return Newest(cApplicationList, Function(a) a.ApplicationDt)
            End Get
        End Property

        Public Function GetApplication(ByVal appId As Guid) As cApplication
            ' Returns Nothing when no application has that ID.
            Return cApplicationList.FirstOrDefault(Function(a) a.ID = appId)
        End Function

        <JsonIgnore>
        Public ReadOnly Property IsVOCApplicationType As Boolean
            Get
                ' Reads CurrentApplication twice, and it is recomputed on each read.
                Return CurrentApplication IsNot Nothing AndAlso CurrentApplication.IsVOC
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property IsPreCertifiedApplicationType As Boolean
            Get
                Return CurrentApplication IsNot Nothing AndAlso CurrentApplication.IsPreCertify
            End Get
        End Property

        ''' <summary>
        ''' The certifications of all applications, latest start first (a new list on each read).
        ''' </summary>
        <JsonIgnore>
        Public ReadOnly Property SortedCertificationList As ClientList(Of cCertification)
            Get
                ' Because the list is newly built, adding to it does not add a certification to
                ' any application. Certifications must be added through an application's
                ' cCertificationList.
                Return New ClientList(Of cCertification)(AllCertifications.OrderByDescending(Function(c) c.StartDt))
            End Get
        End Property

        Private Function AllCertifications() As IEnumerable(Of cCertification)
            Return cApplicationList.SelectMany(Function(a) a.cCertificationList)
        End Function

        ''' <summary>
        ''' The latest certification running today.
        ''' </summary>
        <JsonIgnore>
        Public ReadOnly Property CurrentCertification As cCertification
            Get
                ' When certifications overlap, the one that started last is returned.
                Return Newest(AllCertifications, Function(c) c.StartDt, Function(c) InEffectToday(c.StartDt, c.CertificationEndDt))
            End Get
        End Property

        ''' <summary>
        ''' The certification with the latest start, over all applications.
        ''' </summary>
        <JsonIgnore>
        Public ReadOnly Property LatestCertificationOfThisParticipant As cCertification
            Get
                Return Newest(AllCertifications, Function(c) c.StartDt)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property LatestCertification As cCertification
            Get
                ' Plain alias. CreateTermination and LatestCertificationTermination go through
                ' this name.
                Return LatestCertificationOfThisParticipant
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property FutureCertification As cCertification
            Get
                ' Compares calendar dates, so a certification starting today is not future. Of
                ' several future ones, the latest start wins.
                Return Newest(AllCertifications, Function(c) c.StartDt, Function(c) c.StartDt.Date > Date.Today)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property CurrentCertificationStartDate As Nullable(Of Date)
            Get
                Dim current As cCertification = CurrentCertification
                If current Is Nothing Then Return Nothing
                Return current.StartDt.Date
            End Get
        End Property

        ''' <summary>
        ''' The start of the first certification of the latest application.
        ''' </summary>
        <JsonIgnore>
        Public ReadOnly Property InitialCertificationStartDate As String
            Get
                Dim app As cApplication = LatestApplicationRec
                ' Only the latest application is examined. The result is an empty string, not
                ' Nothing, when there is no application or it has no certification.
                If app Is Nothing OrElse app.cCertificationList.Count = 0 Then Return String.Empty
                Return DateText(app.cCertificationList.Min(Function(c) c.StartDt))
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property LatestCertificationTermination As cCertificationTermination
            Get
                Dim latest As cCertification = LatestCertification
                ' Follows LatestCertification, so this may give the termination of a future
                ' certification while CurrentCertificationTermination gives the running one's.
                Return If(latest Is Nothing, Nothing, latest.CurrentCertificationTerm)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property CurrentCertificationTermination As cCertificationTermination
            Get
                Dim current As cCertification = CurrentCertification
                Return If(current Is Nothing, Nothing, current.CurrentCertificationTerm)
            End Get
        End Property

        ''' <summary>
        ''' Adds a termination, made by eligibility, to the latest certification; Nothing without a certification.
        ''' </summary>
        Public Function CreateTermination(ByVal participant As cParticipant, ByVal reasonCd As String, ByVal effectiveDate As DateTimeOffset, ByVal staffId As Guid) As cCertificationTermination
            ' Uses the latest certification, which may be a future or an ended one, not
            ' necessarily the one running today.
            Dim cert As cCertification = participant.LatestCertification
            If cert Is Nothing Then Return Nothing
            ' Both reason codes start equal. The constructor marks the record as new, links it to
            ' the certification's ID and stamps InsertDt in UTC.
            Dim term As New cCertificationTermination(True, cert.ID) With {.CertTermReasonCd = reasonCd, .OriginalCertTermReasonCd = reasonCd,
                                                                           .EffectiveDt = effectiveDate, .InsertStfpID = staffId, .CreatedByEligibility = True}
            ' The same instance is added to the certification's list and returned, so the caller's
            ' later changes show in that list.
            cert.cCertificationTerminationList.Add(term)
            Return term
        End Function
#End Region

#Region "Assessment records"
        <JsonIgnore>
        Public ReadOnly Property CurrentParticipantIdentity As cParticipantIdentity
            Get
                Return Newest(cParticipantIdentityList, Function(i) i.RecordedDt, Function(i) StartedBy(i.RecordedDt, Date.Today))
            End Get
        End Property

        ''' <summary>
        ''' The latest pregnancy begun by today and not delivered before today.
        ''' </summary>
        <JsonIgnore>
        Public ReadOnly Property CurrentPregnancy As cPregnancy
            Get
                Return Newest(cPregnancyList, Function(p) p.EffectiveDt, Function(p) InEffectToday(p.EffectiveDt, p.ActualDeliveryDt))
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property LatestPregnancyRecord As cPregnancy
            Get
                Return Newest(cPregnancyList, Function(p) p.EffectiveDt)
            End Get
        End Property

        ''' <summary>
        ''' The pregnancy that ended (or is due to end) last.
        ''' </summary>
        <JsonIgnore>
        Public ReadOnly Property MostRecentPregnancy As cPregnancy
            Get
                ' The key falls back from ActualDeliveryDt to ExpectedDeliveryDt to EffectiveDt,
                ' so a record with only an effective date still competes, compared by that date.
                Return Newest(cPregnancyList, Function(p) If(p.ActualDeliveryDt, If(p.ExpectedDeliveryDt, p.EffectiveDt)))
            End Get
        End Property

        Public Function GetAdjunctEligibility(ByVal incomeDetermId As Guid) As cAdjunctEligibility
            ' Returns the first record whose IncD_ID matches, or Nothing if none does.
            Return cAdjunctEligibilityList.FirstOrDefault(Function(a) a.IncD_ID = incomeDetermId)
        End Function

        ''' <summary>
        ''' Each interview kind is looked up in its own list, keyed on RecordedDt and limited to
        ''' records started by today.
        ''' </summary>
        <JsonIgnore>
        Public ReadOnly Property CurrentInterviewInfant As cInterviewInfant
            Get
                Return Newest(cInterviewInfantList, Function(i) i.RecordedDt, Function(i) StartedBy(i.RecordedDt, Date.Today))
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property CurrentInterviewChild As cInterviewChild
            Get
                Return Newest(cInterviewChildList, Function(i) i.RecordedDt, Function(i) StartedBy(i.RecordedDt, Date.Today))
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property CurrentInterviewPregnant As cInterviewPregnant
            Get
                Return Newest(cInterviewPregnantList, Function(i) i.RecordedDt, Function(i) StartedBy(i.RecordedDt, Date.Today))
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property CurrentInterviewPPBF As cInterviewPPBF
            Get
                Return Newest(cInterviewPPBFList, Function(i) i.RecordedDt, Function(i) StartedBy(i.RecordedDt, Date.Today))
            End Get
        End Property

        ''' <summary>
        ''' The latest infant or child interview recorded by asOf.
        ''' </summary>
        Public Function GetLatestInterviewForInfant(ByVal asOf As Date) As InterviewEvaluation
            ' Cast lifts the infant list to the base type so the two lists can be concatenated.
            ' Infant and child records then compete on RecordedDt alone, so a child interview
            ' recorded later wins.
            Dim interviews As IEnumerable(Of InterviewEvaluation) = cInterviewInfantList.Cast(Of InterviewEvaluation)().Concat(cInterviewChildList)
            Return Newest(interviews, Function(i) i.RecordedDt, Function(i) StartedBy(i.RecordedDt, asOf))
        End Function

        <JsonIgnore>
        Public ReadOnly Property CurrentBirthAnthro As cAnthro
            Get
                ' BirthMeasureIn splits the measurement records, so birth measurements and later
                ' ones are picked separately and never replace each other.
                Return Newest(cAnthroList, Function(a) a.RecordedDt, Function(a) a.BirthMeasureIn AndAlso StartedBy(a.RecordedDt, Date.Today))
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property CurrentNonBirthAnthro As cAnthro
            Get
                Return Newest(cAnthroList, Function(a) a.RecordedDt, Function(a) Not a.BirthMeasureIn AndAlso StartedBy(a.RecordedDt, Date.Today))
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property CurrentRiskHeader As cRiskHeader
            Get
                Return Newest(cRiskHeaderList, Function(r) r.RecordedDt, Function(r) StartedBy(r.RecordedDt, Date.Today))
            End Get
        End Property
#End Region

#Region "Benefits"
        ''' <summary>
        ''' The latest food instrument usable today.
        ''' </summary>
        <JsonIgnore>
        Public ReadOnly Property CurrentFI As cFI
            Get
                ' When instruments overlap, the latest FirstUseDt among those usable today is
                ' returned.
                Return Newest(cFIList, Function(f) f.FirstUseDt, Function(f) InEffectToday(f.FirstUseDt, f.LastUseDt))
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property CurrentEBTIssuance As cParticipantEBTIssuance
            Get
                Return Newest(cParticipantEBTIssuanceList, Function(e) e.FirstUseDt, Function(e) InEffectToday(e.FirstUseDt, e.LastUseDt))
            End Get
        End Property

        ''' <summary>
        ''' The issuance with the latest first use date, a future one included.
        ''' </summary>
        <JsonIgnore>
        Public ReadOnly Property LastEBTIssuance As cParticipantEBTIssuance
            Get
                Return Newest(cParticipantEBTIssuanceList, Function(e) e.FirstUseDt)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property CurrentParticipantRx As cParticipantRX
            Get
                Return Newest(cParticipantRXList, Function(r) r.EffectiveDt, Function(r) InEffectToday(r.EffectiveDt, r.EndDt))
            End Get
        End Property

        ''' <summary>
        ''' The latest prescription in effect by asOf (today when Nothing).
        ''' </summary>
        Public Function GetLatestParticipantRx(ByVal asOf As Nullable(Of Date)) As cParticipantRX
            ' Unlike CurrentParticipantRx, only the start is tested here, so a prescription whose
            ' EndDt passed before asOf can still be returned.
            Return Newest(cParticipantRXList, Function(r) r.EffectiveDt, Function(r) StartedBy(r.EffectiveDt, If(asOf, Date.Today)))
        End Function
#End Region

    End Class

End Namespace
