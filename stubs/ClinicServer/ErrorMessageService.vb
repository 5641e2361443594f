' Stand-in for the clinic server's error message service: the message texts of the data file.
Imports TALMEBEX.ErrorMessageController.Interface.BusinessEntities
Imports TALMEBEX.ErrorMessageController.Interface.Services

Namespace ClinicServer
    Public Class ErrorMessageService
        Implements IErrorMessageService

        Private ReadOnly _database As ClinicDatabase

        Public Sub New(ByVal database As ClinicDatabase)
            _database = database
        End Sub

        ''' <summary>
        ''' A copy on every call, since callers format PublicErrorDc in place. A number the data file lacks
        ''' still gives a message, naming the number, so that the screen can go on.
        ''' </summary>
        Public Function GetErrorMessage(ByVal errorNumber As Integer) As cErrorMessage Implements IErrorMessageService.GetErrorMessage
            Dim stored As cErrorMessage = _database.ErrorMessages.FirstOrDefault(Function(m) m.PublicErrorCd = errorNumber)
            If stored Is Nothing Then
                Return New cErrorMessage With {.PublicErrorCd = errorNumber, .PublicErrorDc = "Message " & errorNumber & " is not in the data file.", .MessageBoxType = 16}
            End If
            Return New cErrorMessage With {.PublicErrorCd = stored.PublicErrorCd, .PublicErrorDc = stored.PublicErrorDc, .MessageBoxType = stored.MessageBoxType}
        End Function
    End Class
End Namespace
