Namespace ClinicServicesDataModule.Interface.BusinessEntities.Custom

    ''' <summary>
    ''' Result set of a breastfeeding peer counselor assignment search.
    ''' </summary>
    Public Class cBFPCAssignmentSearchDatasetEntity

    End Class

End Namespace
