Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace CodeController.Interface.BusinessEntities
    Public Class cCodeType
        Public Property CodeTypeID As Integer
        ''' <summary>
        ''' Starts empty for each instance, ready to hold the codes of CodeTypeID.
        ''' </summary>
        Public Property cCodeList As New ClientList(Of cCode)
    End Class
End Namespace
