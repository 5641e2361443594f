' Stand-in for the sign-in server's staff record: a staff member of the data file with the rights on each unit.
Namespace ClinicServer
    Public Class StaffMember
        Public Property ID As Guid
        Public Property FirstName As String
        Public Property LastName As String
        ''' <summary>The staff member the program runs as; without one, the data file's first staff member.</summary>
        Public Property SignedIn As Boolean
        Public Property Units As New List(Of UnitRights)
    End Class
End Namespace
