' Stand-in for the clinic server's output image service: the header and footer images of the data file.
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.UIOutputImageController.Interface.BusinessEntities
Imports TALMEBEX.UIOutputImageController.Interface.Services

Namespace ClinicServer
    Public Class UIOutputImageService
        Implements IUIOutputImageService

        Private ReadOnly _database As ClinicDatabase

        Public Sub New(ByVal database As ClinicDatabase)
            _database = database
        End Sub

        Public Function GetUIOutputImages() As ClientList(Of cUIOutputImage) Implements IUIOutputImageService.GetUIOutputImages
            Dim images As New ClientList(Of cUIOutputImage)
            images.AddRange(_database.OutputImages)
            Return images
        End Function
    End Class
End Namespace
