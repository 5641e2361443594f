Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    Public Class cParticipantType
        Inherits BaseEntity

        Public Sub New()
        End Sub

        ''' <summary>
        ''' isNew True makes an unsaved type record of that participant.
        ''' </summary>
        Public Sub New(ByVal isNew As Boolean, ByVal participantId As Guid)
            MyBase.New(isNew)
            Part_ID = participantId
        End Sub

        Public Property Part_ID As Guid
        ''' <summary>
        ''' I infant, C child, P pregnant, B breastfeeding, N not breastfeeding (4-character code).
        ''' </summary>
        Public Property ParticipantTypeCD As String
        Public Property RecordedDt As DateTimeOffset
        Public Property InsertStfpID As Guid

    End Class

End Namespace
