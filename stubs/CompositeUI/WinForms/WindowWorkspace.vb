' Stand-in for the Composite UI Application Block (Microsoft.Practices.CompositeUI.WinForms): shows each smart
' part in a window of its own (modal when asked); the window and the smart part close together.
Imports System.Collections.ObjectModel
Imports Microsoft.Practices.CompositeUI.SmartParts

Namespace Microsoft.Practices.CompositeUI.WinForms
    Public Class WindowWorkspace
        Implements IWorkspace

        Private ReadOnly _owner As IWin32Window
        Private ReadOnly _windows As New Dictionary(Of Object, Form)
        Private ReadOnly _closing As New List(Of Form)
        Private _active As Object

        Public Sub New()
        End Sub

        Public Sub New(ByVal owner As IWin32Window)
            _owner = owner
        End Sub

        Public ReadOnly Property ActiveSmartPart As Object Implements IWorkspace.ActiveSmartPart
            Get
                Return _active
            End Get
        End Property

        Public ReadOnly Property SmartParts As ReadOnlyCollection(Of Object) Implements IWorkspace.SmartParts
            Get
                Return New ReadOnlyCollection(Of Object)(_windows.Keys.ToList())
            End Get
        End Property

        Public Sub Show(ByVal smartPart As Object) Implements IWorkspace.Show
            Show(smartPart, New WindowSmartPartInfo())
        End Sub

        Public Sub Show(ByVal smartPart As Object, ByVal smartPartInfo As ISmartPartInfo) Implements IWorkspace.Show
            Dim view As Control = DirectCast(smartPart, Control)
            Dim info As WindowSmartPartInfo = If(TryCast(smartPartInfo, WindowSmartPartInfo), New WindowSmartPartInfo With {.Title = smartPartInfo?.Title})
            Dim window As New Form With {.Text = If(info.Title, view.Text), .ShowInTaskbar = False, .StartPosition = FormStartPosition.CenterParent,
                                         .ControlBox = info.ControlBox, .MinimizeBox = info.MinimizeBox, .MaximizeBox = info.MaximizeBox}
            Dim asForm As Form = TryCast(view, Form)
            If asForm IsNot Nothing Then
                asForm.TopLevel = False
                asForm.FormBorderStyle = FormBorderStyle.None
            End If
            window.ClientSize = New Size(If(info.Width > 0, info.Width, view.Width), If(info.Height > 0, info.Height, view.Height))
            view.Dock = DockStyle.Fill
            window.Controls.Add(view)
            view.Show()
            _windows(smartPart) = window
            _active = smartPart
            ' A user close raises no SmartPartClosing event as it does in CAB; only an override of
            ' OnWindowFormClosing can cancel it.
            AddHandler window.FormClosing, Sub(sender, e)
                                               If Not _closing.Contains(window) AndAlso e.CloseReason = CloseReason.UserClosing Then OnWindowFormClosing(window, e)
                                           End Sub
            ' Mono's modal loop disables every other form, the hosted view (a form too) among them.
            AddHandler window.Shown, Sub(sender, e) view.Enabled = True
            AddHandler window.FormClosed, Sub(sender, e) Forget(smartPart, view)
            AddHandler view.Disposed, Sub(sender, e) Close(smartPart)
            If info.Modal Then
                window.ShowDialog(_owner)
                window.Dispose()
            Else
                window.Show(_owner)
            End If
        End Sub

        ''' <summary>
        ''' Raises no SmartPartActivated event, unlike CAB's WindowWorkspace.
        ''' </summary>
        Public Sub Activate(ByVal smartPart As Object) Implements IWorkspace.Activate
            Dim window As Form = Nothing
            If _windows.TryGetValue(smartPart, window) Then
                _active = smartPart
                window.Activate()
            End If
        End Sub

        ''' <summary>Closes the smart part's window; this close is never refused.</summary>
        Public Sub Close(ByVal smartPart As Object) Implements IWorkspace.Close
            Dim window As Form = Nothing
            If smartPart Is Nothing OrElse Not _windows.TryGetValue(smartPart, window) Then Return
            _closing.Add(window)
            window.Close()
            If Not window.Modal Then window.Dispose()
        End Sub

        ''' <summary>Called when the user closes a window; set e.Cancel to keep it open.</summary>
        Protected Overridable Sub OnWindowFormClosing(ByVal window As Form, ByVal e As FormClosingEventArgs)
        End Sub

        Private Sub Forget(ByVal smartPart As Object, ByVal view As Control)
            Dim window As Form = Nothing
            If Not _windows.TryGetValue(smartPart, window) Then Return
            _windows.Remove(smartPart)
            _closing.Remove(window)
            If _active Is smartPart Then _active = _windows.Keys.LastOrDefault()
            If Not view.IsDisposed Then view.Dispose()
        End Sub
    End Class
End Namespace
