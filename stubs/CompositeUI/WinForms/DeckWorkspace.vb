' Stand-in for the Composite UI Application Block (Microsoft.Practices.CompositeUI.WinForms): shows smart parts
' docked inside itself, the last one shown on top.
Imports System.Collections.ObjectModel
Imports Microsoft.Practices.CompositeUI.SmartParts

Namespace Microsoft.Practices.CompositeUI.WinForms
    Public Class DeckWorkspace
        Inherits Panel
        Implements IWorkspace

        Private ReadOnly _parts As New List(Of Object)

        Public ReadOnly Property ActiveSmartPart As Object Implements IWorkspace.ActiveSmartPart
            Get
                Return _parts.LastOrDefault()
            End Get
        End Property

        Public ReadOnly Property SmartParts As ReadOnlyCollection(Of Object) Implements IWorkspace.SmartParts
            Get
                Return _parts.AsReadOnly()
            End Get
        End Property

        Public Overloads Sub Show(ByVal smartPart As Object) Implements IWorkspace.Show
            Show(smartPart, Nothing)
        End Sub

        Public Overloads Sub Show(ByVal smartPart As Object, ByVal smartPartInfo As ISmartPartInfo) Implements IWorkspace.Show
            Dim view As Control = DirectCast(smartPart, Control)
            Dim asForm As Form = TryCast(view, Form)
            If asForm IsNot Nothing Then
                asForm.TopLevel = False
                asForm.FormBorderStyle = FormBorderStyle.None
            End If
            view.Dock = DockStyle.Fill
            If Not _parts.Contains(smartPart) Then
                _parts.Add(smartPart)
                Controls.Add(view)
                AddHandler view.Disposed, Sub(sender, e) _parts.Remove(smartPart)
            End If
            view.Show()
            Activate(smartPart)
        End Sub

        ''' <summary>
        ''' Raises no SmartPartActivated event, unlike CAB's workspaces.
        ''' </summary>
        Public Sub Activate(ByVal smartPart As Object) Implements IWorkspace.Activate
            _parts.Remove(smartPart)
            _parts.Add(smartPart)
            DirectCast(smartPart, Control).BringToFront()
        End Sub

        ''' <summary>
        ''' Raises no SmartPartClosing event, so nothing can cancel this close as it can in CAB.
        ''' </summary>
        Public Sub Close(ByVal smartPart As Object) Implements IWorkspace.Close
            If Not _parts.Remove(smartPart) Then Return
            Dim view As Control = DirectCast(smartPart, Control)
            Controls.Remove(view)
            view.Dispose()
        End Sub
    End Class
End Namespace
