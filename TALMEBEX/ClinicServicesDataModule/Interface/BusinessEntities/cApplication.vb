Imports Newtonsoft.Json
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.WICExtensions

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' A WIC application of a participant, open from ApplicationDt until ApplicationEndDt, with its certifications
    ''' and statuses.
    ''' </summary>
    Public Class cApplication
        Inherits BaseEntity

        Public Property ApplicationDt As DateTimeOffset
        Public Property ApplicationEndDt As Nullable(Of DateTimeOffset)
        ''' <summary>
        ''' REG, PROV (provisional), VOC (verification of certification), PREC (pre-certified), ...
        ''' </summary>
        Public Property ApplicationTypeCd As String
        ''' <summary>
        ''' Optional dates that are stored and serialized as they are; nothing in this class reads
        ''' them.
        ''' </summary>
        Public Property VOCLastCertBegDt As Nullable(Of DateTimeOffset)
        Public Property VOCLastCertEndDt As Nullable(Of DateTimeOffset)
        ''' <summary>
        ''' Both lists exist as soon as the entity is built, so the lookups below can scan them
        ''' without a null check unless a caller replaces a list with Nothing.
        ''' </summary>
        Public Property cCertificationList As New ClientList(Of cCertification)
        Public Property cParticipantStatusList As New ClientList(Of cParticipantStatus)

        ''' <summary>
        ''' JsonIgnore keeps statuses removed on this side out of the serialized payload; they exist
        ''' only in memory.
        ''' </summary>
        <JsonIgnore>
        Public Property cParticipantStatusDeletedList As New ClientList(Of cParticipantStatus)

        <JsonIgnore>
        Public ReadOnly Property ApplicationType As String
            Get
                Return ApplicationTypeText(ApplicationTypeCd)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property IsPreCertify As Boolean
            Get
                ' IsEqual is an extension method, so a Nothing ApplicationTypeCd is passed into it
                ' rather than failing on this line.
                Return ApplicationTypeCd.IsEqual("PREC")
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property IsVOC As Boolean
            Get
                Return ApplicationTypeCd.IsEqual("VOC")
            End Get
        End Property

        ''' <summary>
        ''' The latest certification running today.
        ''' </summary>
        <JsonIgnore>
        Public ReadOnly Property CurrentCertification As cCertification
            Get
                ' Newest orders by StartDt and keeps only certifications whose StartDt to
                ' CertificationEndDt span covers today. When spans overlap, the one that starts
                ' last is returned.
                Return Newest(cCertificationList, Function(c) c.StartDt, Function(c) InEffectToday(c.StartDt, c.CertificationEndDt))
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property LatestCertification As cCertification
            Get
                ' There is no filter, so an ended certification or one that has not started yet
                ' still counts; the result can be a future certification.
                Return Newest(cCertificationList, Function(c) c.StartDt)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property FutureCertification As cCertification
            Get
                ' Only dates are compared, so a certification starting later today is not future.
                ' Example: today is the 10th; a start on the 10th is excluded and a start on the
                ' 11th is included. Of several future ones, the latest start wins.
                Return Newest(cCertificationList, Function(c) c.StartDt, Function(c) c.StartDt.Date > Date.Today)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property AreThereAnyFutureDatedCertifications As Boolean
            Get
                ' True only when some certification starts on a date after today.
                Return FutureCertification IsNot Nothing
            End Get
        End Property

        ''' <summary>
        ''' The current certification, else the latest one that has started.
        ''' </summary>
        <JsonIgnore>
        Public ReadOnly Property CurrentCertificationWithinRange As cCertification
            Get
                ' If() returns CurrentCertification when there is one. Otherwise it falls back to
                ' the newest certification that has started by today, even one that has already
                ' ended. Example: the only certification ran from January to June and today is in
                ' August; CurrentCertification is Nothing, so that one is returned.
                Return If(CurrentCertification, Newest(cCertificationList, Function(c) c.StartDt, Function(c) StartedBy(c.StartDt, Date.Today)))
            End Get
        End Property

        ''' <summary>
        ''' The latest status recorded by today.
        ''' </summary>
        <JsonIgnore>
        Public ReadOnly Property CurrentParticipantStatus As cParticipantStatus
            Get
                ' RecordedDt serves both for ordering and for the filter, so a status recorded
                ' with a future date is skipped until that day arrives.
                Return Newest(cParticipantStatusList, Function(s) s.RecordedDt, Function(s) StartedBy(s.RecordedDt, Date.Today))
            End Get
        End Property

        ''' <summary>
        ''' The latest status recorded on that day.
        ''' </summary>
        Public Function GetParticipantStatus(ByVal recordedDate As Date) As cParticipantStatus
            ' Both sides are reduced to .Date, so the time of day in recordedDate and in each
            ' RecordedDt has no effect; of several statuses on that day, the latest one is
            ' returned.
            Return Newest(cParticipantStatusList, Function(s) s.RecordedDt, Function(s) s.RecordedDt.Date = recordedDate.Date)
        End Function

    End Class

End Namespace
