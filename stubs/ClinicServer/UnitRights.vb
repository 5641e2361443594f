' Stand-in for the sign-in server's security data: what a staff member may do on one unit, as the data file holds it.
Namespace ClinicServer
    Public Class UnitRights
        Public Property UnitName As String
        Public Property CanView As Boolean
        Public Property CanAdd As Boolean
        Public Property CanEdit As Boolean
        Public Property CanDelete As Boolean
    End Class
End Namespace
