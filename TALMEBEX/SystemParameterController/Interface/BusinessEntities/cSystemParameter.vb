Namespace SystemParameterController.Interface.BusinessEntities
    ''' <summary>
    ''' A named setting. CharacterValue, IntegerValue and the PairMin/PairMax range are separate
    ''' slots, and the numeric ones may be empty.
    ''' </summary>
    Public Class cSystemParameter
        Public Property Name As String
        Public Property CharacterValue As String
        Public Property IntegerValue As Nullable(Of Integer)
        Public Property PairMin As Nullable(Of Decimal)
        Public Property PairMax As Nullable(Of Decimal)
    End Class
End Namespace
