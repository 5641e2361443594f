Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports Microsoft.Practices.CompositeUI.WinForms
Imports TALMEBEX.Infrastructure.Interface

''' <summary>
''' Shows the module's pop-ups in the "ModalWindows" workspace when the presenters ask for them, and reports
''' the closed result pop-up back to the Certification screen.
''' </summary>
Public Class ModuleController

    ''' <summary>
    ''' Global scope lets subscribers anywhere in the application receive this, not just those in
    ''' this WorkItem; it carries on the pair from CloseResultPopup.
    ''' </summary>
    <EventPublication("ProcessedCertification", PublicationScope.Global)> _
    Public Event ProcessedCertification As EventHandler(Of EventArgs(Of String, Boolean))

    ''' <summary>
    ''' Injected by CompositeUI; every handler reaches the workspace and items through it, so it
    ''' must be set before a subscribed event fires.
    ''' </summary>
    <ServiceDependency()> _
    Public Property WorkItem As WorkItem

    <EventSubscription("ShowSummary", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnShowSummary(ByVal sender As Object, ByVal e As EventArgs)
        ' Each event adds a new view to the WorkItem's items rather than reusing an earlier one.
        ShowModal(WorkItem.Items.AddNew(Of CertificationSummary)(), "Certification Summary")
    End Sub

    <EventSubscription("ShowResult", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnShowResult(ByVal sender As Object, ByVal e As EventArgs)
        ShowModal(WorkItem.Items.AddNew(Of ProvisionalCertificationResults)(), "Certification Results")
    End Sub

    <EventSubscription("CloseResultPopup", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnCloseResultPopup(ByVal sender As Object, ByVal e As EventArgs(Of String, Boolean))
        ' Copies First and Second into new arguments, so subscribers never share the object the
        ' closing pop-up sent.
        RaiseEvent ProcessedCertification(Me, New EventArgs(Of String, Boolean)(e.First, e.Second))
    End Sub

    Private Sub ShowModal(ByVal view As Control, ByVal title As String)
        ' A workspace named exactly "ModalWindows" must be registered on this WorkItem for the
        ' lookup to find it.
        WorkItem.Workspaces("ModalWindows").Show(view, New WindowSmartPartInfo With {.Title = title, .Modal = True})
    End Sub
End Class
