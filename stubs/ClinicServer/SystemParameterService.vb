' Stand-in for the clinic server's system parameter service: the parameters of the data file.
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.SystemParameterController.Interface.BusinessEntities
Imports TALMEBEX.SystemParameterController.Interface.Services

Namespace ClinicServer
    Public Class SystemParameterService
        Implements ISystemParameterService

        Private ReadOnly _database As ClinicDatabase

        Public Sub New(ByVal database As ClinicDatabase)
            _database = database
        End Sub

        ''' <summary>
        ''' The parameter by name, compared without case; Nothing when the data file has none.
        ''' </summary>
        Public Function GetSystemParameter(ByVal name As String) As cSystemParameter Implements ISystemParameterService.GetSystemParameter
            Return _database.SystemParameters.FirstOrDefault(Function(p) String.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Function GetSystemParameters() As ClientList(Of cSystemParameter) Implements ISystemParameterService.GetSystemParameters
            Dim parameters As New ClientList(Of cSystemParameter)
            parameters.AddRange(_database.SystemParameters)
            Return parameters
        End Function
    End Class
End Namespace
