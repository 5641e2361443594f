Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.WinForms

''' <summary>
''' The main window: the workspace where the screen shows, Save and Close, and the message area.
''' </summary>
Public Class ShellForm
    Inherits Form

    Private ReadOnly _rootWorkItem As WorkItem
    Friend ReadOnly MainWorkspace As New DeckWorkspace With {.Dock = DockStyle.Fill}
    Friend ReadOnly Messages As New ListBox With {.Dock = DockStyle.Bottom, .Height = 80}
    Friend WithEvents btnSave As New Button With {.Text = "Save", .Width = 90}
    Friend WithEvents btnClose As New Button With {.Text = "Close", .Width = 90}

    Public Sub New(ByVal rootWorkItem As WorkItem)
        _rootWorkItem = rootWorkItem
        Text = "Clinic Services"
        ClientSize = New Size(1000, 760)
        Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 36, .FlowDirection = FlowDirection.RightToLeft}
        buttons.Controls.AddRange(New Control() {btnClose, btnSave})
        Controls.Add(MainWorkspace)
        Controls.Add(Messages)
        Controls.Add(buttons)
        rootWorkItem.Workspaces.Add(MainWorkspace, "MainWorkspace")
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        _rootWorkItem.EventTopics("SaveClinicServices").Fire(Me, EventArgs.Empty, _rootWorkItem, EventBroker.PublicationScope.Global)
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
        Close()
    End Sub
End Class
