Imports TALMEBEX.Infrastructure.Interface

Namespace LoginController.Interface.Services
    Public Interface ILoginService
        ''' <summary>The signed-in staff member's ID.</summary>
        Function GetStfpID() As Guid
        Function GetUserName(ByVal id As Guid) As String
        ''' <summary>The signed-in staff member's rights on a unit such as "CT Certification".</summary>
        Function GetUnitAccess(ByVal unitName As String) As IUnitAccess
    End Interface
End Namespace
