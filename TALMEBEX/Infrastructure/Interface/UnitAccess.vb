Namespace Infrastructure.Interface
    ''' <summary>
    ''' A settable IUnitAccess. Every right defaults to False, so a new instance grants nothing
    ''' until its properties are set.
    ''' </summary>
    Public Class UnitAccess
        Implements IUnitAccess

        Public Property CanAdd As Boolean Implements IUnitAccess.CanAdd
        Public Property CanEdit As Boolean Implements IUnitAccess.CanEdit
        Public Property CanDelete As Boolean Implements IUnitAccess.CanDelete
        Public Property CanView As Boolean Implements IUnitAccess.CanView
    End Class
End Namespace
