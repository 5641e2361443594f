' Stand-in for Enterprise Library Validation (Microsoft.Practices.EnterpriseLibrary.Validation): the results of a validation run.
Namespace Microsoft.Practices.EnterpriseLibrary.Validation

    ''' <summary>
    ''' Unlike Enterprise Library's ValidationResults, this stub has no AddAllResults and no FindAll
    ''' by tag; it only adds, counts and enumerates.
    ''' </summary>
    Public Class ValidationResults
        Implements IEnumerable(Of ValidationResult)

        Private ReadOnly _results As New List(Of ValidationResult)

        Public Sub AddResult(ByVal validationResult As ValidationResult)
            _results.Add(validationResult)
        End Sub

        Public ReadOnly Property IsValid As Boolean
            Get
                Return _results.Count = 0
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _results.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of ValidationResult) Implements IEnumerable(Of ValidationResult).GetEnumerator
            Return _results.GetEnumerator()
        End Function

        Private Function GetNonGenericEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _results.GetEnumerator()
        End Function

    End Class

End Namespace
