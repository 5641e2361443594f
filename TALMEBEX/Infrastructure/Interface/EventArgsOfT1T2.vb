Namespace Infrastructure.Interface
    ''' <summary>
    ''' Event data carrying two values.
    ''' </summary>
    Public Class EventArgs(Of T1, T2)
        Inherits System.EventArgs

        ''' <summary>
        ''' Both values are fixed by the constructor; First and Second are read-only afterwards, so
        ''' handlers cannot answer through them.
        ''' </summary>
        Public Sub New(ByVal first As T1, ByVal second As T2)
            Me.First = first
            Me.Second = second
        End Sub

        Public ReadOnly Property First As T1
        Public ReadOnly Property Second As T2
    End Class
End Namespace
