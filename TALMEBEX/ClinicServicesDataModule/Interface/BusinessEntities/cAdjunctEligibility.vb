Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' A participant's adjunct eligibility (Medicaid, TANF, food stamps, state program) under an income determination.
    ''' </summary>
    Public Class cAdjunctEligibility
        Inherits BaseEntity

        Public Property IncD_ID As Guid
        Public Property Part_ID As Guid
        Public Property MedicalAssistanceIn As Boolean
        Public Property TANFIn As Boolean
        Public Property FoodStampIn As Boolean
        Public Property StateProgramIn As Nullable(Of Boolean)
        Public Property ProofOfAdjunctEligCd As String
        Public Property MedicalAssistanceID As String
        Public Property InsertStfpID As Guid

    End Class

End Namespace
