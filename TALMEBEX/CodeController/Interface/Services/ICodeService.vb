Imports TALMEBEX.CodeController.Interface.BusinessEntities

Namespace CodeController.Interface.Services
    Public Interface ICodeService
        ''' <summary>
        ''' The code table codeTypeId; includeInactive True gives every code, False only those with Status "A".
        ''' </summary>
        Function GetCodeList(ByVal codeTypeId As Integer, ByVal includeInactive As Boolean) As cCodeType
    End Interface
End Namespace
