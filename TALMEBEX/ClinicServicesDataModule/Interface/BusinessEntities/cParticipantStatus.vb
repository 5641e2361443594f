Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' A WIC status (A active, P pending, T terminated, I inactive, ...) of an application from RecordedDt on.
    ''' </summary>
    Public Class cParticipantStatus
        Inherits BaseEntity

        Public Sub New()
        End Sub

        ''' <summary>
        ''' isNew True makes an unsaved status of that application.
        ''' </summary>
        Public Sub New(ByVal isNew As Boolean, ByVal applicationId As Guid)
            MyBase.New(isNew)
            App_ID = applicationId
        End Sub

        Public Property App_ID As Guid
        Public Property RecordedDt As DateTimeOffset
        Public Property WICStatusCd As String
        Public Property ChangeReasonCd As String
        ''' <summary>
        ''' The termination that caused the status, or Guid.Empty.
        ''' </summary>
        Public Property CertTermID As Guid
        Public Property InsertDt As Date
        Public Property ModifiedDate As Date
        Public Property InsertStfpID As Guid

    End Class

End Namespace
