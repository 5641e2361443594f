Imports TALMEBEX.ErrorMessageController.Interface.BusinessEntities

Namespace ErrorMessageController.Interface.Services
    Public Interface IErrorMessageService
        ''' <summary>
        ''' A new copy of message errorNumber on every call: callers format PublicErrorDc in place.
        ''' </summary>
        Function GetErrorMessage(ByVal errorNumber As Integer) As cErrorMessage
    End Interface
End Namespace
