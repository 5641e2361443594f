Imports System.Runtime.CompilerServices

Namespace Infrastructure.Interface.WICExtensions

    Public Module WICExtensions

        ''' <summary>
        ''' Codes compare trimmed and case-insensitively; Nothing counts as empty.
        ''' </summary>
        <Extension()>
        Public Function IsEqual(ByVal value As String, ByVal compareTo As String) As Boolean
            Return String.Equals(If(value, String.Empty).Trim(), If(compareTo, String.Empty).Trim(), StringComparison.OrdinalIgnoreCase)
        End Function

        ''' <summary>
        ''' Makes the stored form of a code: trimmed and padded with spaces to 4 characters ("T" -> "T   ").
        ''' </summary>
        <Extension()>
        Public Function AssignCode(ByVal code As String) As String
            If code Is Nothing Then Return Nothing
            Return code.Trim().PadRight(4)
        End Function

        ''' <summary>
        ''' The clock time the offset value shows, or Nothing.
        ''' </summary>
        <Extension()>
        Public Function GetDateTime(ByVal value As Nullable(Of DateTimeOffset)) As Nullable(Of Date)
            If Not value.HasValue Then Return Nothing
            Return value.Value.DateTime
        End Function

    End Module

End Namespace
