Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.UIOutputImageController.Interface.BusinessEntities

Namespace UIOutputImageController.Interface.Services
    Public Interface IUIOutputImageService
        ''' <summary>
        ''' Returns the images as a ClientList, so a caller can find one by ImageTypeCd with
        ''' FindFirstInTheList.
        ''' </summary>
        Function GetUIOutputImages() As ClientList(Of cUIOutputImage)
    End Interface
End Namespace
