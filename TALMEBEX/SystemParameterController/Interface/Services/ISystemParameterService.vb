Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.SystemParameterController.Interface.BusinessEntities

Namespace SystemParameterController.Interface.Services
    Public Interface ISystemParameterService
        ''' <summary>
        ''' Reads one setting by name. GetSystemParameters returns them as a ClientList, where
        ''' FindFirstInTheList matches names trimmed and case-insensitively.
        ''' </summary>
        Function GetSystemParameter(ByVal name As String) As cSystemParameter
        Function GetSystemParameters() As ClientList(Of cSystemParameter)
    End Interface
End Namespace
