Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports Microsoft.Practices.CompositeUI.WinForms
Imports TALMEBEX.ErrorMessageController.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

''' <summary>
''' The main window: the workspace where the screen shows, Save and Close, and the message area. The pop-ups
''' show in the "ModalWindows" workspace, owned by this window.
''' </summary>
Public Class ShellForm
    Inherits Form

    ''' <summary>
    ''' Kept only to fire the SaveClinicServices topic from the Save button.
    ''' </summary>
    Private ReadOnly _rootWorkItem As WorkItem
    Friend ReadOnly MainWorkspace As New DeckWorkspace With {.Dock = DockStyle.Fill}
    Friend ReadOnly Messages As New ListBox With {.Dock = DockStyle.Bottom, .Height = 80}
    Friend WithEvents btnSave As New Button With {.Text = "Save", .Width = 90}
    Friend WithEvents btnClose As New Button With {.Text = "Close", .Width = 90}

    ''' <summary>
    ''' BuildUp runs last, after both workspaces are registered, so the WorkItem wires the
    ''' DisplayErrorMessages subscription on this form. The pop-up workspace is given this form as
    ''' its owner.
    ''' </summary>
    Public Sub New(ByVal rootWorkItem As WorkItem)
        _rootWorkItem = rootWorkItem
        Text = "Clinic Services"
        ClientSize = New Size(1000, 760)
        ' RightToLeft flow puts Close, added first, at the right edge and Save to its left.
        Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 36, .FlowDirection = FlowDirection.RightToLeft}
        buttons.Controls.AddRange(New Control() {btnClose, btnSave})
        ' The Fill workspace is added first, so it is laid out last and takes only the space the
        ' two bottom-docked controls leave. The buttons, added last, sit below Messages.
        Controls.Add(MainWorkspace)
        Controls.Add(Messages)
        Controls.Add(buttons)
        rootWorkItem.Workspaces.Add(MainWorkspace, "MainWorkspace")
        rootWorkItem.Workspaces.Add(New TALMEBEX.Infrastructure.Library.UI.WindowWorkspace(Me), "ModalWindows")
        rootWorkItem.BuildUp(Me)
    End Sub

    ''' <summary>Shows the messages a presenter reports; an empty list clears them.</summary>
    <EventSubscription("DisplayErrorMessages", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnDisplayErrorMessages(ByVal sender As Object, ByVal e As EventArgs(Of ClientList(Of cErrorMessage)))
        ' Each event replaces the whole list, so a Nothing or empty list leaves the area blank.
        Messages.Items.Clear()
        If e.Data IsNot Nothing Then
            For Each message As cErrorMessage In e.Data
                Messages.Items.Add(message.PublicErrorDc)
            Next
        End If
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        ' The topic is published globally from the root WorkItem, so subscribers in any WorkItem
        ' receive it; the form itself saves nothing.
        _rootWorkItem.EventTopics("SaveClinicServices").Fire(Me, EventArgs.Empty, _rootWorkItem, PublicationScope.Global)
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
        ' This is the form passed to Application.Run, so closing it ends the application.
        Close()
    End Sub
End Class
