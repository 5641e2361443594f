' Stand-in for the sign-in service: the signed-in staff member, staff names and unit rights from the open data file.
Imports ClinicServer
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.LoginController.Interface.Services

Namespace TALMEBEX.LoginController.Services
    ''' <summary>
    ''' Reads ClinicDatabase.Current, so the data file must be opened before the first call.
    ''' </summary>
    Public Class LoginService
        Implements ILoginService

        Public Function GetStfpID() As Guid Implements ILoginService.GetStfpID
            Dim staff As StaffMember = SignedInStaff()
            Return If(staff Is Nothing, Guid.Empty, staff.ID)
        End Function

        ''' <summary>
        ''' "First Last" of the staff member; empty for an ID the data file does not know.
        ''' </summary>
        Public Function GetUserName(ByVal id As Guid) As String Implements ILoginService.GetUserName
            Return Database.StaffName(id)
        End Function

        ''' <summary>
        ''' The signed-in staff member's rights on the unit, by name without case; no rights at all on a unit
        ''' the data file does not list for them.
        ''' </summary>
        Public Function GetUnitAccess(ByVal unitName As String) As IUnitAccess Implements ILoginService.GetUnitAccess
            Dim staff As StaffMember = SignedInStaff()
            Dim rights As UnitRights = Nothing
            If staff IsNot Nothing Then
                rights = staff.Units.FirstOrDefault(Function(u) String.Equals(u.UnitName, unitName, StringComparison.OrdinalIgnoreCase))
            End If
            If rights Is Nothing Then rights = New UnitRights With {.UnitName = unitName}
            Return New UnitAccess With {.CanView = rights.CanView, .CanAdd = rights.CanAdd, .CanEdit = rights.CanEdit, .CanDelete = rights.CanDelete}
        End Function

        Private Function SignedInStaff() As StaffMember
            Return If(Database.Staff.FirstOrDefault(Function(s) s.SignedIn), Database.Staff.FirstOrDefault())
        End Function

        Private ReadOnly Property Database As ClinicDatabase
            Get
                If ClinicDatabase.Current Is Nothing Then Throw New InvalidOperationException("No data file is open: call ClinicDatabase.Open first.")
                Return ClinicDatabase.Current
            End Get
        End Property
    End Class
End Namespace
