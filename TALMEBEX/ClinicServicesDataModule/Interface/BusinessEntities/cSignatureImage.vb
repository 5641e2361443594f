Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' A signature captured on the pad for the family.
    ''' </summary>
    Public Class cSignatureImage
        Inherits BaseEntity

        Public Sub New()
        End Sub

        ''' <summary>
        ''' A new, unsaved signature of that benefit family.
        ''' </summary>
        Public Sub New(ByVal benefitFamilyId As Guid)
            MyBase.New(True)
            BFam_ID = benefitFamilyId
        End Sub

        Public Property BFam_ID As Guid
        ''' <summary>
        ''' The signature pad text the signature was given on.
        ''' </summary>
        Public Property SPP_ID As Nullable(Of Integer)
        Public Property UserText As String
        Public Property CaptureDt As DateTimeOffset
        Public Property InsertDt As Date
        Public Property InsertStfpId As Guid
        Public Property NoSignatureReasonCd As String
        ''' <summary>
        ''' The family member who signed.
        ''' </summary>
        Public Property FMem_ID As Guid
        Public Property ProofofIdentityCd As String
        Public Property PersonType As String
        Public Property CapturedImage As Byte()

    End Class

End Namespace
