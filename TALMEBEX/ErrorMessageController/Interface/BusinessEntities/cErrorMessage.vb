Namespace ErrorMessageController.Interface.BusinessEntities
    Public Class cErrorMessage
        Public Property PublicErrorCd As Integer
        Public Property PublicErrorDc As String
        ''' <summary>
        ''' Nullable, so a message may carry no message box type, which differs from zero.
        ''' </summary>
        Public Property MessageBoxType As Nullable(Of Integer)
    End Class
End Namespace
