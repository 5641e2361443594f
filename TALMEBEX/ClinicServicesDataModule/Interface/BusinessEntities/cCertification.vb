Imports Newtonsoft.Json
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    <CertificationValidator>
    Public Class cCertification
        Inherits BaseEntity

        Public Sub New()
        End Sub

        ''' <summary>
        ''' isNew True makes an unsaved certification of that application.
        ''' </summary>
        Public Sub New(ByVal isNew As Boolean, ByVal applicationId As Guid)
            MyBase.New(isNew)
            App_ID = applicationId
        End Sub

        Public Property App_ID As Guid
        Public Property StartDt As DateTimeOffset
        Public Property CertificationEndDt As DateTimeOffset
        ''' <summary>
        ''' The end date as first calculated, before any modification.
        ''' </summary>
        Public Property OriginalCEDt As DateTimeOffset
        Public Property CategoricalEligibilityEndDt As DateTimeOffset
        Public Property ApplicationTypeCd As String
        Public Property InsertStfpID As Guid
        Public Property ModifyStfpID As Guid
        ''' <summary>
        ''' The signature image given for the certification.
        ''' </summary>
        Public Property SI_ID As Nullable(Of Guid)
        Public Property cCertificationTerminationList As New ClientList(Of cCertificationTermination)

        <JsonIgnore>
        Public Property cCertificationTerminationDeletedList As New ClientList(Of cCertificationTermination)
        ''' <summary>
        ''' The snapshot taken at certification, once looked up.
        ''' </summary>
        <JsonIgnore>
        Public Property CertificationSnapshot As cCertificationSnapshot
        ''' <summary>
        ''' The end date being entered on the screen.
        ''' </summary>
        <JsonIgnore>
        Public Property ModifyCertificationEndDt As DateTimeOffset
        ''' <summary>
        ''' False while the modified end date picker holds an incomplete date.
        ''' </summary>
        <JsonIgnore>
        Public Property CEDValid As Boolean = True
        ''' <summary>
        ''' Set by validation: the modified end date may replace the end date.
        ''' </summary>
        <JsonIgnore>
        Public Property IsModifyCEDValid As Boolean

        ' Copied on before validation.
        <JsonIgnore>
        Public Property ParticipantAge As Integer
        <JsonIgnore>
        Public Property ParticipantType As String
        <JsonIgnore>
        Public Property CurrParticipant As cParticipant
        <JsonIgnore>
        Public Property CalendarCycle As Boolean
        <JsonIgnore>
        Public Property IsInvestigtorFamily As Boolean

        <JsonIgnore>
        Public ReadOnly Property StartDtString As String
            Get
                Return DateText(StartDt)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property CertificationEndDtstring As String
            Get
                Return DateText(CertificationEndDt)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property CategoricalEligibilityEndDtstring As String
            Get
                Return DateText(CategoricalEligibilityEndDt)
            End Get
        End Property

        <JsonIgnore>
        Public ReadOnly Property ApplicationType As String
            Get
                Return ApplicationTypeText(ApplicationTypeCd)
            End Get
        End Property

        ''' <summary>
        ''' The termination in force: a new one, else the one with the latest effective date.
        ''' </summary>
        <JsonIgnore>
        Public ReadOnly Property CurrentCertificationTerm As cCertificationTermination
            Get
                Return If(cCertificationTerminationList.LastOrDefault(Function(t) t.isNew), Newest(cCertificationTerminationList, Function(t) t.EffectiveDt))
            End Get
        End Property

        Public Function GetMonthLastDay(ByVal value As Date) As Date
            Return MonthLastDay(value)
        End Function

        Public Function GetMonthLastDay(ByVal value As DateTimeOffset) As Date
            Return MonthLastDay(value.Date)
        End Function

        Public Function CalculateAgeInMonths(ByVal birthDate As Nullable(Of Date), ByVal asOf As Date) As Integer
            Return AgeInMonths(birthDate, asOf)
        End Function

    End Class

End Namespace
