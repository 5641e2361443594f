Imports Newtonsoft.Json
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' The termination of a certification from EffectiveDt on, and its reinstatement.
    ''' </summary>
    <CertificationTerminationValidator>
    Public Class cCertificationTermination
        Inherits BaseEntity

        Public Sub New()
        End Sub

        ''' <summary>
        ''' isNew True makes an unsaved termination of that certification, inserted now.
        ''' </summary>
        Public Sub New(ByVal isNew As Boolean, ByVal certificationId As Guid)
            MyBase.New(isNew)
            Cert_ID = certificationId
            If isNew Then InsertDt = Date.UtcNow
        End Sub

        Public Property Cert_ID As Guid
        Public Property EffectiveDt As DateTimeOffset
        Public Property CertTermReasonCd As String
        Public Property OriginalCertTermReasonCd As String
        Public Property ReinstateDt As Nullable(Of DateTimeOffset)
        Public Property ReinstateReasonCd As String
        Public Property ReinstateStfpID As Guid
        Public Property ReinstateInsertStaff As String
        ''' <summary>
        ''' The name of the staff member who entered the termination.
        ''' </summary>
        Public Property InsertStaff As String
        ''' <summary>
        ''' UTC.
        ''' </summary>
        Public Property InsertDt As Date
        Public Property InsertStfpID As Guid
        Public Property CreatedByEligibility As Boolean

        ''' <summary>
        ''' The certification's end date, copied on before validation.
        ''' </summary>
        <JsonIgnore>
        Public Property CertificationEndDt As DateTimeOffset
        ''' <summary>
        ''' A new or changed effective date may lie from DatingRangeMin days before today to DatingRangeMax days after.
        ''' </summary>
        <JsonIgnore>
        Public Property DatingRangeMin As Integer
        <JsonIgnore>
        Public Property DatingRangeMax As Integer
        ''' <summary>
        ''' A reinstate reason is required (a reinstate date was entered).
        ''' </summary>
        <JsonIgnore>
        Public Property Reasonneeded As Boolean
        ''' <summary>
        ''' The termination is being reinstated in this session.
        ''' </summary>
        <JsonIgnore>
        Public Property ReinstateState As Boolean

        <JsonIgnore>
        Public ReadOnly Property RecordedDtString As String
            Get
                Return DateText(EffectiveDt)
            End Get
        End Property

        Public Function CloneMe() As cCertificationTermination
            Return DirectCast(MemberwiseClone(), cCertificationTermination)
        End Function

    End Class

End Namespace
