Imports Newtonsoft.Json
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.WICExtensions

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' A benefit family: its members (and their participant records), addresses, clinics, income and signatures.
    ''' </summary>
    Public Class cBenefitFamily
        Inherits BaseEntity

        ''' <summary>
        ''' Stored as it is; nothing in this class reads it.
        ''' </summary>
        Public Property InvestigatorCd As String
        Public Property OutputLanguageCd As String
        ''' <summary>
        ''' The day of the month the family's benefit cycle starts on (rolling cycle); 0 or Nothing for none set.
        ''' </summary>
        Public Property FloatingDay As Nullable(Of Short)
        ''' <summary>
        ''' The member list is the root of every participant lookup below, because each participant
        ''' is reached through its family member.
        ''' </summary>
        Public Property cFamilyMemberList As New ClientList(Of cFamilyMember)
        Public Property cFamilyAddressList As New ClientList(Of cFamilyAddress)
        Public Property cFamilyClinicList As New ClientList(Of cFamilyClinic)
        Public Property cResidencyList As New ClientList(Of cResidency)
        Public Property cMotorVoterList As New ClientList(Of cMotorVoter)
        Public Property cIncomeFamilyList As New ClientList(Of cIncomeFamily)
        Public Property cSignatureImageList As New ClientList(Of cSignatureImage)

        ''' <summary>
        ''' Removed signature images are held only in memory; JsonIgnore keeps them out of the
        ''' serialized family.
        ''' </summary>
        <JsonIgnore>
        Public Property cSignatureImageDeletedList As New ClientList(Of cSignatureImage)

#Region "Members"
        <JsonIgnore>
        Public ReadOnly Property AllParticipants As ClientList(Of cParticipant)
            Get
                ' Members without a participant record are skipped. A new list is built on each
                ' read, so adding to or removing from the result does not change the family.
                Return New ClientList(Of cParticipant)(From m In cFamilyMemberList Where m.Participant IsNot Nothing Select m.Participant)
            End Get
        End Property

        ''' <summary>
        ''' The participants with an application open today.
        ''' </summary>
        <JsonIgnore>
        Public ReadOnly Property CurrentParticipants As ClientList(Of cParticipant)
            Get
                ' Rebuilt from AllParticipants on every read; a participant counts only when its
                ' CurrentApplication is not Nothing.
                Return New ClientList(Of cParticipant)(AllParticipants.Where(Function(p) p.CurrentApplication IsNot Nothing))
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property Endorser As cFamilyMember
            Get
                ' Returns the first member flagged as endorser, in list order. If several are
                ' flagged, the later ones are ignored; if none is flagged, the result is Nothing.
                Return cFamilyMemberList.FirstOrDefault(Function(m) m.EndorserIn)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property Proxy As cFamilyMember
            Get
                ' Returns the first member flagged as proxy, in list order. If none is flagged,
                ' the result is Nothing.
                Return cFamilyMemberList.FirstOrDefault(Function(m) m.ProxyIn)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property EndorserFullNameFirstNameFirst As String
            Get
                ' Endorser is read twice, and each read scans the member list again; with no
                ' endorser, empty text is returned.
                Return If(Endorser Is Nothing, String.Empty, Endorser.FullNameFirstNameFirst)
            End Get
        End Property

        ''' <summary>
        ''' The active and pending participants whose latest certification has no signature yet; foster children
        ''' only when includeFosterChildren.
        ''' </summary>
        Public Function GetActiveandPendingParticipantsWithNoSIRecord(ByVal includeFosterChildren As Boolean) As ClientList(Of cParticipant)
            ' A participant must meet three conditions: active or pending status; not a foster
            ' child unless includeFosterChildren is True; and a latest certification that is
            ' missing or has no signature. GetValueOrDefault turns a Nothing SI_ID into
            ' Guid.Empty, so both count as unsigned. Example: an active participant whose latest
            ' certification has SI_ID Nothing is included, while a pending foster child is
            ' included only when the flag is True.
            Return New ClientList(Of cParticipant)(From p In AllParticipants
                                                   Where (p.IsActiveStatus OrElse p.IsPendingStatus) AndAlso (includeFosterChildren OrElse Not p.IsFosterChild) _
                                                       AndAlso (p.LatestCertification Is Nothing OrElse p.LatestCertification.SI_ID.GetValueOrDefault() = Guid.Empty))
        End Function

        ''' <summary>
        ''' Who may sign on the pad: the endorser, then the proxy.
        ''' </summary>
        Public Function GetSignees() As ClientList(Of cFamilyMember)
            ' The order is fixed: endorser, then proxy. Missing ones are dropped, so the list
            ' holds zero to two entries. A member flagged as both endorser and proxy appears
            ' twice.
            Return New ClientList(Of cFamilyMember)(New cFamilyMember() {Endorser, Proxy}.Where(Function(m) m IsNot Nothing))
        End Function

        ''' <summary>
        ''' headOfHouseholdLabel for the endorser, "Proxy" for the proxy, else empty.
        ''' </summary>
        Public Function GetSigneeType(ByVal familyMemberId As Guid, ByVal headOfHouseholdLabel As String) As String
            ' The endorser is checked first, so a member who is both endorser and proxy gets
            ' headOfHouseholdLabel.
            If Endorser IsNot Nothing AndAlso Endorser.ID = familyMemberId Then Return headOfHouseholdLabel
            If Proxy IsNot Nothing AndAlso Proxy.ID = familyMemberId Then Return "Proxy"
            ' Any other ID, including one not in the family, gets empty text.
            Return String.Empty
        End Function
#End Region

#Region "Income"
        ''' <summary>
        ''' The economic unit described by that name (a foster child's own unit).
        ''' </summary>
        Public Function GetIncomeFamily(ByVal fullName As String) As cIncomeFamily
            ' Compares each unit's Description to the name through IsEqual; when descriptions
            ' repeat, the first match wins.
            Return cIncomeFamilyList.FirstOrDefault(Function(i) i.Description.IsEqual(fullName))
        End Function

        <JsonIgnore>
        Public ReadOnly Property CurrentEndorserIncomeFamily As cIncomeFamily
            Get
                ' Returns Nothing when there is no endorser or when the endorser has no IncF_ID.
                If Endorser Is Nothing OrElse Not Endorser.IncF_ID.HasValue Then Return Nothing
                ' Also returns Nothing when IncF_ID refers to a unit that is not in this family's
                ' list.
                Return cIncomeFamilyList.FirstOrDefault(Function(i) i.ID = Endorser.IncF_ID.Value)
            End Get
        End Property

        Public Function GetCurrentParticipantsWithinEconmicUnit(ByVal incomeFamily As cIncomeFamily) As ClientList(Of cParticipant)
            ' Participants whose family member has no IncF_ID are left out. incomeFamily.ID is
            ' read for each participant that has one, so passing Nothing fails as soon as such a
            ' participant exists. Each current participant's FamilyMember is dereferenced.
            Return New ClientList(Of cParticipant)(CurrentParticipants.Where(Function(p) p.FamilyMember.IncF_ID.HasValue AndAlso p.FamilyMember.IncF_ID.Value = incomeFamily.ID))
        End Function
#End Region

#Region "Family records"
        ''' <summary>
        ''' The latest PHYS address in effect by today.
        ''' </summary>
        <JsonIgnore>
        Public ReadOnly Property CurrentPhysicalAddress As cFamilyAddress
            Get
                ' Only PHYS addresses count, and other types are ignored even when newer. An
                ' address whose EffectiveDt is after today is skipped until that day.
                Return Newest(cFamilyAddressList, Function(a) a.EffectiveDt, Function(a) a.AddressTypeCd.IsEqual("PHYS") AndAlso StartedBy(a.EffectiveDt, Date.Today))
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property CurrentMotorVoter As cMotorVoter
            Get
                ' Records dated after today are skipped; among the rest, the latest RecordedDt
                ' wins.
                Return Newest(cMotorVoterList, Function(m) m.RecordedDt, Function(m) StartedBy(m.RecordedDt, Date.Today))
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property CurrentResidency As cResidency
            Get
                ' Same rule as the motor voter lookup: future-dated residency records do not count
                ' yet.
                Return Newest(cResidencyList, Function(r) r.RecordedDt, Function(r) StartedBy(r.RecordedDt, Date.Today))
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property CurrentFamilyClinic As cFamilyClinic
            Get
                ' The clinic assignment whose EffectiveDt to EndDt span covers today;
                ' LocalAgencyId and ClinicId both depend on it.
                Return Newest(cFamilyClinicList, Function(c) c.EffectiveDt, Function(c) InEffectToday(c.EffectiveDt, c.EndDt))
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property LocalAgencyId As Nullable(Of Integer)
            Get
                ' Read once into a local, so the list is scanned once and the null check and the
                ' return use the same clinic.
                Dim clinic As cFamilyClinic = CurrentFamilyClinic
                If clinic Is Nothing Then Return Nothing
                ' Returns Nothing when the family has no clinic in effect today.
                Return clinic.LocalAgencyId
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property ClinicId As Nullable(Of Integer)
            Get
                ' Same pattern as LocalAgencyId, for the same clinic.
                Dim clinic As cFamilyClinic = CurrentFamilyClinic
                If clinic Is Nothing Then Return Nothing
                Return clinic.ClinicId
            End Get
        End Property

        ''' <summary>
        ''' FloatingDay when set; otherwise the start day of the earliest certification running today among the
        ''' current participants; 0 when there is none.
        ''' </summary>
        <JsonIgnore>
        Public ReadOnly Property FamilyFloatingDayToUse As Short
            Get
                ' A FloatingDay of Nothing, 0 or less falls through to the derived day.
                If FloatingDay.GetValueOrDefault() > 0 Then Return FloatingDay.Value
                ' This is a deferred query, enumerated once by Any and again by Min; only
                ' participants whose certification runs today contribute.
                Dim starts = From p In CurrentParticipants Let c = p.CurrentCertification Where c IsNot Nothing Select c.StartDt
                ' Returns 0 when no current participant has a certification running today.
                If Not starts.Any() Then Return 0
                ' Takes the earliest StartDt and then its day of the month, not the smallest day.
                ' Example: one certification starts on the 15th of a later month and another on
                ' the 20th of an earlier month; the earlier start wins, so 20 is returned.
                Return CShort(starts.Min().Day)
            End Get
        End Property
#End Region

    End Class

End Namespace
