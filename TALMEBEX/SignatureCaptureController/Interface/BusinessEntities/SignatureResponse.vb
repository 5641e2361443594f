Namespace SignatureCaptureController.Interface.BusinessEntities
    ''' <summary>
    ''' Returned by ISignatureCaptureService.GetSignature. SPP_ID and SignaturePadText have the same
    ''' names and types as in SignaturePadDatasetEntity.
    ''' </summary>
    Public Class SignatureResponse
        Public Property ErrorMessage As String
        Public Property ImageCapture As Byte()
        Public Property ReasonCode As String
        Public Property FMemId As Guid
        Public Property ProofOfId As String
        Public Property SPP_ID As Integer
        Public Property SignaturePadText As String
    End Class
End Namespace
