Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.SmartParts

Namespace Infrastructure.Interface
    ''' <summary>
    ''' Base of the presenters: the WorkItem that built it and the view it drives.
    ''' </summary>
    Public MustInherit Class Presenter(Of TView)

        <ServiceDependency()>
        Public Property WorkItem As WorkItem

        Public Property View As TView

        ''' <summary>Called by the view once it is loaded.</summary>
        Public Overridable Sub OnViewReady()
        End Sub

        ''' <summary>
        ''' Closes the view in the workspace that shows it (this WorkItem's or a parent's), or else closes the form it is.
        ''' </summary>
        Public Sub CloseView()
            PrepareToClose()
            Dim item As WorkItem = WorkItem
            Do While item IsNot Nothing
                For Each workspace As IWorkspace In item.Workspaces
                    If workspace.SmartParts.Contains(View) Then
                        workspace.Close(View)
                        Return
                    End If
                Next
                item = item.Parent
            Loop
            Dim form As Form = TryCast(CObj(View), Form)
            If form IsNot Nothing Then form.Close()
        End Sub

        ''' <summary>Called before the view closes.</summary>
        Protected Overridable Sub PrepareToClose()
        End Sub
    End Class
End Namespace
