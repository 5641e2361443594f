Namespace Infrastructure.Library.UI
    ''' <summary>
    ''' A window workspace whose windows the user cannot close while CanClose is False, so a
    ''' pop-up can insist on being closed through its own buttons.
    ''' </summary>
    Public Class WindowWorkspace
        Inherits Microsoft.Practices.CompositeUI.WinForms.WindowWorkspace

        Public Sub New()
        End Sub

        Public Sub New(ByVal owner As IWin32Window)
            MyBase.New(owner)
        End Sub

        Public Property CanClose As Boolean = True

        Protected Overrides Sub OnWindowFormClosing(ByVal window As Form, ByVal e As FormClosingEventArgs)
            If Not CanClose Then e.Cancel = True
            MyBase.OnWindowFormClosing(window, e)
        End Sub
    End Class
End Namespace
