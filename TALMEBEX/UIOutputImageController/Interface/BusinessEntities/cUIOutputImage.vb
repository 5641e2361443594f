Namespace UIOutputImageController.Interface.BusinessEntities
    ''' <summary>
    ''' Pairs an image type code with its raw image bytes.
    ''' </summary>
    Public Class cUIOutputImage
        Public Property ImageTypeCd As String
        Public Property OutputImage As Byte()
    End Class
End Namespace
