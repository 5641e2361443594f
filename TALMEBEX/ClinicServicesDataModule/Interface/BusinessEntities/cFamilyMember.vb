Imports Newtonsoft.Json
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.WICExtensions

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' Holds one family member's name parts, hide reason, endorser and proxy flags and economic
    ''' unit link, plus an optional participant record that the Participant setter links back to
    ''' this member.
    ''' </summary>
    Public Class cFamilyMember
        Inherits BaseEntity

        Public Property FFMemberID As String
        Public Property FirstName As String
        Public Property MiddleName As String
        Public Property LastName As String
        Public Property LastNameSuffix As String
        ''' <summary>
        ''' Why the member is hidden: D deceased, NOFM no longer in the family.
        ''' </summary>
        Public Property HideReasonCd As String
        Public Property EndorserIn As Boolean
        Public Property ProxyIn As Boolean
        ''' <summary>
        ''' The economic unit (cIncomeFamily) the member belongs to.
        ''' </summary>
        Public Property IncF_ID As Nullable(Of Guid)

        ''' <summary>
        ''' The backing field exists so the setter can also set the back link; assigning
        ''' _participant directly skips that link.
        ''' </summary>
        Private _participant As cParticipant
        ''' <summary>
        ''' The member's participant record, if any; setting it links the participant back to this member.
        ''' </summary>
        Public Property Participant As cParticipant
            Get
                Return _participant
            End Get
            Set(ByVal value As cParticipant)
                _participant = value
                ' cParticipant reads the member's names and EndorserIn through this back link, so
                ' a participant not assigned here shows an empty name and is never an endorser. A
                ' Nothing value is stored with no back link set.
                If value IsNot Nothing Then value.FamilyMember = Me
            End Set
        End Property

        <JsonIgnore>
        Public ReadOnly Property FirstMiddleAndLastName As String
            Get
                ' Blank parts drop out, e.g. "Ana", Nothing, "Ruiz" gives "Ana Ruiz".
                Return JoinNames(FirstName, MiddleName, LastName)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property FullNameFirstNameFirst As String
            Get
                ' The suffix follows the last name, e.g. "Ana", "Ruiz", " Jr " gives "Ana Ruiz
                ' Jr".
                Return JoinNames(FirstName, LastName, LastNameSuffix)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property IsDeceased As Boolean
            Get
                ' Derived from HideReasonCd on each read and kept out of JSON, like the other
                ' computed properties here.
                Return HideReasonCd.IsEqual("D")
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property IsNoLongerWithFamily As Boolean
            Get
                Return HideReasonCd.IsEqual("NOFM")
            End Get
        End Property

        Private Shared Function JoinNames(ParamArray names As String()) As String
            ' Nothing and whitespace-only parts are removed before trimming, so no double spaces
            ' appear. When every part is blank the result is an empty string.
            Return String.Join(" ", names.Where(Function(n) Not String.IsNullOrWhiteSpace(n)).Select(Function(n) n.Trim()))
        End Function

    End Class

End Namespace
