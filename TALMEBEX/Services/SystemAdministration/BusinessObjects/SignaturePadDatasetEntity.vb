Namespace Services.SystemAdministration.BusinessObjects
    ''' <summary>
    ''' A text shown on the signature pad, by signature type and language.
    ''' </summary>
    Public Class SignaturePadDatasetEntity
        Public Property SPP_ID As Integer
        Public Property SignatureTypeCd As String
        Public Property LanguageCd As String
        Public Property SignaturePadText As String
    End Class
End Namespace
