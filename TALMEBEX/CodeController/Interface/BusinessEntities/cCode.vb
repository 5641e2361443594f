Namespace CodeController.Interface.BusinessEntities
    Public Class cCode
        Public Property AssignedCd As String
        Public Property LongDc As String
        Public Property Status As String
        ''' <summary>
        ''' Nullable, so a code may have no display sequence number, which differs from zero.
        ''' </summary>
        Public Property DisplaySeqNr As Nullable(Of Integer)
    End Class
End Namespace
