' Stand-in for the clinic server's code service: the code tables of the data file, by number.
Imports TALMEBEX.CodeController.Interface.BusinessEntities
Imports TALMEBEX.CodeController.Interface.Services

Namespace ClinicServer
    Public Class CodeService
        Implements ICodeService

        Private ReadOnly _database As ClinicDatabase

        Public Sub New(ByVal database As ClinicDatabase)
            _database = database
        End Sub

        ''' <summary>
        ''' A new cCodeType each call, in display order; an unknown table gives an empty list.
        ''' </summary>
        Public Function GetCodeList(ByVal codeTypeId As Integer, ByVal includeInactive As Boolean) As cCodeType Implements ICodeService.GetCodeList
            Dim result As New cCodeType With {.CodeTypeID = codeTypeId}
            Dim table As cCodeType = _database.CodeTypes.FirstOrDefault(Function(t) t.CodeTypeID = codeTypeId)
            If table Is Nothing Then Return result

            For Each code As cCode In table.cCodeList.OrderBy(Function(c) c.DisplaySeqNr.GetValueOrDefault(Integer.MaxValue))
                If includeInactive OrElse code.Status = "A" Then
                    result.cCodeList.Add(New cCode With {.AssignedCd = code.AssignedCd, .LongDc = code.LongDc, .Status = code.Status, .DisplaySeqNr = code.DisplaySeqNr})
                End If
            Next
            Return result
        End Function
    End Class
End Namespace
