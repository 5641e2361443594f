Namespace CertificationAlgorithmController.Interface.BusinessEntities
    ''' <summary>
    ''' Another participant of the same income family, with the programs that may make the whole family adjunct eligible.
    ''' </summary>
    Public Class ParticipantInIncomeFamily
        Public Property FoodStampIn As Boolean
        Public Property MedicalAssistanceIn As Boolean
        Public Property TANFIn As Boolean
        Public Property IsInfant As Boolean
        Public Property IsPregnant As Boolean
        Public Property ProofofAdjEligibilityCd As String
    End Class
End Namespace
