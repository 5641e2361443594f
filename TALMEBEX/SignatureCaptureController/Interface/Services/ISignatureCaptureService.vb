Imports TALMEBEX.SignatureCaptureController.Interface.BusinessEntities

Namespace SignatureCaptureController.Interface.Services
    ''' <summary>
    ''' The shell builds its implementation from the ISystemAdminClinicService registered just
    ''' before it.
    ''' </summary>
    Public Interface ISignatureCaptureService
        Function GetSignature(ByVal request As SignatureRequest) As SignatureResponse
    End Interface
End Namespace
