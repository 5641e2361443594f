Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' Adds nothing to InterviewEvaluation; cParticipant keeps these records in their own list.
    ''' </summary>
    Public Class cInterviewPPBF
        Inherits InterviewEvaluation

    End Class

End Namespace
