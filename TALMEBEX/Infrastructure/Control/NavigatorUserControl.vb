Imports System.ComponentModel
Imports TALMEBEX.Infrastructure.Interface

Namespace Infrastructure.Control
    ''' <summary>
    ''' A record navigator over its BindingSource: first, previous, next and last, and a list of the
    ''' records by their DisplayMember to pick the position from, then New, Edit and Delete.
    ''' Moving raises MoveNextItemClick or MovePreviousItemClick before the position changes, and
    ''' ends the adding or editing of this navigator and of its child navigators. New raises
    ''' AddingNew first; a handler that sets e.Data to True cancels the add. Edit and Delete only
    ''' raise their events: the screen edits or removes the record.
    ''' </summary>
    Public Class NavigatorUserControl
        Inherits UserControl

        ''' <summary>
        ''' Raised by New with Data False; setting it to True returns before the flags are cleared
        ''' or any record is created, leaving the navigator as it was.
        ''' </summary>
        Public Event AddingNew As EventHandler(Of EventArgs(Of Boolean))
        Public Event EditItemClick As EventHandler
        Public Event DeleteItemClick As EventHandler
        ''' <summary>
        ''' MoveTo raises these from the direction of the jump, not the button used: going from
        ''' record 3 to 0 by First or the list raises MovePreviousItemClick, while the old record is
        ''' still current.
        ''' </summary>
        Public Event MoveNextItemClick As EventHandler
        Public Event MovePreviousItemClick As EventHandler

        ''' <summary>
        ''' WithEvents lets the Handles clauses below follow whichever source the BindingSource
        ''' property assigns.
        ''' </summary>
        Private WithEvents _bindingSource As BindingSource
        Private ReadOnly _label As New ToolStripLabel()
        Private WithEvents _moveFirst As New ToolStripButton("|<") With {.ToolTipText = "Move first"}
        Private WithEvents _movePrevious As New ToolStripButton("<") With {.ToolTipText = "Move previous"}
        ''' <summary>
        ''' FillPositions rebuilds the entries from index 0 in source order, so entry i stands for
        ''' record i and MoveTo takes the selected index as a position.
        ''' </summary>
        Private WithEvents _position As New ToolStripComboBox() With {.DropDownStyle = ComboBoxStyle.DropDownList, .ToolTipText = "Current position"}
        Private ReadOnly _count As New ToolStripLabel()
        Private WithEvents _moveNext As New ToolStripButton(">") With {.ToolTipText = "Move next"}
        Private WithEvents _moveLast As New ToolStripButton(">|") With {.ToolTipText = "Move last"}
        Private WithEvents _addNew As New ToolStripButton("New")
        Private WithEvents _edit As New ToolStripButton("Edit")
        Private WithEvents _delete As New ToolStripButton("Delete")
        Private _displayMember As String
        Private _enableNavigation As Boolean = True
        ''' <summary>
        ''' An error blocks all moving, the position list included, but leaves New, Edit and Delete
        ''' to their own switches.
        ''' </summary>
        Private _anyError As Boolean
        Private _addIsEnabled As Boolean = True
        Private _editIsEnabled As Boolean = True
        Private _deleteIsEnabled As Boolean = True
        Private _canAdd As Boolean = True
        Private _canEdit As Boolean = True
        Private _canDelete As Boolean = True
        Private _mychildNavigator As NavigatorUserControl
        ''' <summary>
        ''' True while code changes the list's selection, so Position_SelectedIndexChanged does not
        ''' call MoveTo and raise move events for a change that only mirrors the source.
        ''' </summary>
        Private _filling As Boolean

        Public Sub New()
            Dim strip As New ToolStrip() With {.GripStyle = ToolStripGripStyle.Hidden, .Dock = DockStyle.Fill}
            strip.Items.AddRange(New ToolStripItem() {_label, _moveFirst, _movePrevious, _position, _count, _moveNext, _moveLast,
                                                      New ToolStripSeparator(), _addNew, _edit, _delete})
            Controls.Add(strip)
            Size = New Size(600, 25)
            ' With no source, Count is 0 and position -1, so every button and the list start
            ' disabled and the count reads "of 0".
            UpdateItems()
        End Sub

        ''' <summary>
        ''' The live strip item is returned, so changes show at once, though UpdateItems still
        ''' resets its Enabled.
        ''' </summary>
        Public ReadOnly Property BindingNavigatorAddNewItem As ToolStripButton
            Get
                Return _addNew
            End Get
        End Property

        Public ReadOnly Property BindingNavigatorEditItem As ToolStripButton
            Get
                Return _edit
            End Get
        End Property

        Public ReadOnly Property BindingNavigatorDeleteItem As ToolStripButton
            Get
                Return _delete
            End Get
        End Property

        Public Property BindingSource As BindingSource
            Get
                Return _bindingSource
            End Get
            Set(ByVal value As BindingSource)
                _bindingSource = value
                ' Assigning Nothing empties the list and clears the selection to -1.
                FillPositions()
            End Set
        End Property

        ''' <summary>The property of the records that the position list shows; dates read MM/dd/yyyy.</summary>
        Public Property DisplayMember As String
            Get
                Return _displayMember
            End Get
            Set(ByVal value As String)
                _displayMember = value
                FillPositions()
            End Set
        End Property

        Public Property ValueMember As String
        Public Property DateValue As Date
        Public Property UseDateTimeOffset As Boolean
        Public Property PenEnabled As Boolean
        Public Property PenVisible As Boolean
        ''' <summary>Set by New until the navigator moves on.</summary>
        Public Property CurrentlyAdding As Boolean
        ''' <summary>Set by Edit until the navigator moves on.</summary>
        Public Property CurrentlyEditing As Boolean

        Public Property NavigatorLabelText As String
            Get
                Return _label.Text
            End Get
            Set(ByVal value As String)
                _label.Text = value
            End Set
        End Property

        ''' <summary>False keeps the user on the current record.</summary>
        Public Property EnableNavigation As Boolean
            Get
                Return _enableNavigation
            End Get
            Set(ByVal value As Boolean)
                _enableNavigation = value
                UpdateItems()
            End Set
        End Property

        ''' <summary>True while the current record has errors: the user stays on it.</summary>
        Public Property AnyError As Boolean
            Get
                Return _anyError
            End Get
            Set(ByVal value As Boolean)
                _anyError = value
                UpdateItems()
            End Set
        End Property

        Public Property NavigatorAddIsUsed As Boolean
            Get
                ' Available removes the button from the strip, whereas the Enabled switches only
                ' grey it; UpdateItems never touches Available.
                Return _addNew.Available
            End Get
            Set(ByVal value As Boolean)
                _addNew.Available = value
            End Set
        End Property

        Public Property NavigatorEditIsUsed As Boolean
            Get
                Return _edit.Available
            End Get
            Set(ByVal value As Boolean)
                _edit.Available = value
            End Set
        End Property

        Public Property NavigatorDeleteIsUsed As Boolean
            Get
                Return _delete.Available
            End Get
            Set(ByVal value As Boolean)
                _delete.Available = value
            End Set
        End Property

        Public Property NavigatorAddIsEnabled As Boolean
            Get
                Return _addIsEnabled
            End Get
            Set(ByVal value As Boolean)
                _addIsEnabled = value
                ' Takes effect only through UpdateItems, which also needs the add right and a
                ' binding source.
                UpdateItems()
            End Set
        End Property

        Public Property NavigatorEditIsEnabled As Boolean
            Get
                Return _editIsEnabled
            End Get
            Set(ByVal value As Boolean)
                _editIsEnabled = value
                UpdateItems()
            End Set
        End Property

        Public Property NavigatorDeleteIsEnabled As Boolean
            Get
                Return _deleteIsEnabled
            End Get
            Set(ByVal value As Boolean)
                _deleteIsEnabled = value
                UpdateItems()
            End Set
        End Property

        ''' <summary>The navigator of the records under this one's current record; it names this one as its parent.</summary>
        Public Property MychildNavigator As NavigatorUserControl
            Get
                Return _mychildNavigator
            End Get
            Set(ByVal value As NavigatorUserControl)
                _mychildNavigator = value
                ' One assignment links both ways; EndAddingAndEditing follows only the downward
                ' link.
                If value IsNot Nothing Then value.MyParentNavigator = Me
            End Set
        End Property

        Public Property MyParentNavigator As NavigatorUserControl

        ''' <summary>The user's rights on these records; New, Edit and Delete need them as well as their switches.</summary>
        Public Sub SetSecurity(ByVal canAdd As Boolean, ByVal canEdit As Boolean, ByVal canDelete As Boolean)
            _canAdd = canAdd
            _canEdit = canEdit
            _canDelete = canDelete
            UpdateItems()
        End Sub

        Private ReadOnly Property Count As Integer
            Get
                Return If(_bindingSource Is Nothing, 0, _bindingSource.Count)
            End Get
        End Property

        Private Sub UpdateItems()
            ' At position p of n records, First and Previous need p above 0, Next and Last p below
            ' n - 1, the list n above 1: at 0 of 3 only Next and Last light; with no source p is
            ' -1 and nothing moves.
            Dim position As Integer = If(_bindingSource Is Nothing, -1, _bindingSource.Position)
            Dim canMove As Boolean = _enableNavigation AndAlso Not _anyError
            _moveFirst.Enabled = canMove AndAlso position > 0
            _movePrevious.Enabled = _moveFirst.Enabled
            _moveNext.Enabled = canMove AndAlso position < Count - 1
            _moveLast.Enabled = _moveNext.Enabled
            _position.Enabled = canMove AndAlso Count > 1
            _count.Text = "of " & Count
            ' New needs only a source, so it works on an empty list; Edit and Delete need a
            ' record.
            _addNew.Enabled = _addIsEnabled AndAlso _canAdd AndAlso _bindingSource IsNot Nothing
            _edit.Enabled = _editIsEnabled AndAlso _canEdit AndAlso Count > 0
            _delete.Enabled = _deleteIsEnabled AndAlso _canDelete AndAlso Count > 0
        End Sub

        Private Function DisplayText(ByVal item As Object) As String
            ' Find ignores letter case; an empty member, or one the item lacks, falls back to the
            ' item itself.
            Dim member As PropertyDescriptor = If(String.IsNullOrEmpty(_displayMember), Nothing, TypeDescriptor.GetProperties(item).Find(_displayMember, True))
            Dim value As Object = If(member Is Nothing, item, member.GetValue(item))
            ' A boxed Nullable date arrives as a plain Date or DateTimeOffset, so it formats the
            ' same; Nothing becomes an empty string through Convert.ToString.
            If TypeOf value Is DateTimeOffset Then Return DirectCast(value, DateTimeOffset).ToString("MM/dd/yyyy")
            If TypeOf value Is Date Then Return DirectCast(value, Date).ToString("MM/dd/yyyy")
            Return Convert.ToString(value)
        End Function

        Private Sub FillPositions()
            _filling = True
            _position.Items.Clear()
            ' The selection is then clamped to the rebuilt list: position 4 with 3 records selects
            ' 2, and an empty list gives -1.
            For index As Integer = 0 To Count - 1
                _position.Items.Add(DisplayText(_bindingSource(index)))
            Next
            ' A list emptied under Mono can keep its old position.
            _position.SelectedIndex = If(_bindingSource Is Nothing, -1, Math.Min(_bindingSource.Position, Count - 1))
            _filling = False
            UpdateItems()
        End Sub

        Private Sub EndAddingAndEditing()
            CurrentlyAdding = False
            CurrentlyEditing = False
            ' Clears the flags of each navigator further down the MychildNavigator chain.
            If _mychildNavigator IsNot Nothing Then _mychildNavigator.EndAddingAndEditing()
        End Sub

        Private Sub MoveTo(ByVal position As Integer)
            ' Picking the current record raises nothing and leaves the add and edit flags set.
            If position = _bindingSource.Position Then Return
            If position > _bindingSource.Position Then
                RaiseEvent MoveNextItemClick(Me, EventArgs.Empty)
            Else
                RaiseEvent MovePreviousItemClick(Me, EventArgs.Empty)
            End If
            ' Handlers see the old record, then flags clear, then the position moves: at 1 of 4,
            ' Last calls MoveTo(3) and raises MoveNextItemClick.
            EndAddingAndEditing()
            _bindingSource.Position = position
        End Sub

        Private Sub BindingSource_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles _bindingSource.ListChanged, _bindingSource.DataSourceChanged, _bindingSource.DataMemberChanged
            ' Any list change, records added or removed included, rebuilds every entry.
            FillPositions()
        End Sub

        Private Sub BindingSource_PositionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _bindingSource.PositionChanged
            _filling = True
            ' Skips a position the entries do not yet hold; FillPositions sets the selection once
            ' the list is rebuilt.
            If _bindingSource.Position < _position.Items.Count Then _position.SelectedIndex = _bindingSource.Position
            _filling = False
            UpdateItems()
        End Sub

        Private Sub Position_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _position.SelectedIndexChanged
            ' Only user picks pass: code changes run under _filling, and -1 is no selection.
            If Not _filling AndAlso _position.SelectedIndex >= 0 Then MoveTo(_position.SelectedIndex)
        End Sub

        Private Sub MoveFirst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _moveFirst.Click
            MoveTo(0)
        End Sub

        Private Sub MovePrevious_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _movePrevious.Click
            ' Previous is disabled at position 0, so the button never asks for -1.
            MoveTo(_bindingSource.Position - 1)
        End Sub

        Private Sub MoveNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _moveNext.Click
            MoveTo(_bindingSource.Position + 1)
        End Sub

        Private Sub MoveLast_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _moveLast.Click
            MoveTo(Count - 1)
        End Sub

        Private Sub AddNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _addNew.Click
            Dim args As New EventArgs(Of Boolean)()
            RaiseEvent AddingNew(Me, args)
            If args.Data Then Return
            ' Clears this navigator's and its children's flags before the new record is created.
            EndAddingAndEditing()
            ' Mono's BindingSource leaves the position where it was; the new record becomes current.
            _bindingSource.Position = _bindingSource.IndexOf(_bindingSource.AddNew())
            ' The move to the new record goes through PositionChanged, not MoveTo, so no move
            ' event fires; the flag lasts until this navigator or a parent next moves or adds.
            CurrentlyAdding = True
        End Sub

        Private Sub Edit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _edit.Click
            ' Set before the event, so EditItemClick handlers already see it; a pending add is not
            ' ended.
            CurrentlyEditing = True
            RaiseEvent EditItemClick(Me, EventArgs.Empty)
        End Sub

        Private Sub Delete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _delete.Click
            ' Nothing is removed here; when a handler removes the record, ListChanged refills the
            ' list and buttons.
            RaiseEvent DeleteItemClick(Me, EventArgs.Empty)
        End Sub
    End Class
End Namespace
