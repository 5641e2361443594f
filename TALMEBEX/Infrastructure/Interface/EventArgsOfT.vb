Namespace Infrastructure.Interface
    ''' <summary>
    ''' Event data carrying one value; handlers may also set it to answer the sender.
    ''' </summary>
    Public Class EventArgs(Of T)
        Inherits System.EventArgs

        Public Sub New()
        End Sub

        Public Sub New(ByVal data As T)
            Me.Data = data
        End Sub

        Public Property Data As T
    End Class
End Namespace
