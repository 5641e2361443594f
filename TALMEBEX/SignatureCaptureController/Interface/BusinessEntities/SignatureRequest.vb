Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace SignatureCaptureController.Interface.BusinessEntities
    ''' <summary>
    ''' What the signature pad shows and who may sign.
    ''' </summary>
    Public Class SignatureRequest
        Public Property SignaturePadText As String
        Public Property PersonType As ClientList(Of String)
        Public Property LanguageCd As String
        Public Property SignatureType As String
        Public Property Signees As Object
        ''' <summary>Text put into the pad text's {0}, such as the participants' names.</summary>
        Public Property Variable As String
    End Class
End Namespace
