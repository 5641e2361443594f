Namespace CodeController.Interface
    ''' <summary>
    ''' Code values the program compares against by name.
    ''' </summary>
    Public NotInheritable Class COLLECTIONS
        Public NotInheritable Class ApplicationType
            Public Const Data_conversion As String = "CONV"
        End Class
    End Class
End Namespace
