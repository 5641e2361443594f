Imports System.ComponentModel
Imports TALMEBEX.CodeController.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace Infrastructure.Control
    ''' <summary>
    ''' A code list. It offers the active codes of MyActiveList (all of MyList when there is none)
    ''' and, when the bound code is an inactive one of MyList, shows that one as well so the record
    ''' still reads right. ReadOnly keeps the user from changing the selection; AllowNull lets
    ''' Delete or Backspace clear it.
    ''' </summary>
    Public Class WICComboBox
        Inherits ComboBox

        Private _myList As ClientList(Of cCode)
        Private _myActiveList As ClientList(Of cCode)
        Private _boundValue As Object
        Private _inactiveCode As cCode

        Public Sub New()
            AddHandler DataBindings.CollectionChanged, AddressOf OnDataBindingsChanged
        End Sub

        Public Property AllowNull As Boolean
        Public Property [ReadOnly] As Boolean
        Public Property Type As AcceptedType

        Public Property MyList As ClientList(Of cCode)
            Get
                Return _myList
            End Get
            Set(ByVal value As ClientList(Of cCode))
                _myList = value
                FillList()
            End Set
        End Property

        Public Property MyActiveList As ClientList(Of cCode)
            Get
                Return _myActiveList
            End Get
            Set(ByVal value As ClientList(Of cCode))
                _myActiveList = value
                FillList()
            End Set
        End Property

        Private ReadOnly Property OfferedCodes As ClientList(Of cCode)
            Get
                Return If(_myActiveList, _myList)
            End Get
        End Property

        Private Shared Function SameCode(ByVal code As cCode, ByVal value As Object) As Boolean
            Return String.Equals(If(code.AssignedCd, String.Empty).Trim(), Convert.ToString(value).Trim(), StringComparison.OrdinalIgnoreCase)
        End Function

        ''' <summary>The inactive code of MyList the bound value names, when no offered code does.</summary>
        Private Function FindInactiveCode(ByVal value As Object) As cCode
            If _myList Is Nothing OrElse String.IsNullOrWhiteSpace(Convert.ToString(value)) Then Return Nothing
            If OfferedCodes.Any(Function(c) SameCode(c, value)) Then Return Nothing
            Return _myList.FirstOrDefault(Function(c) SameCode(c, value))
        End Function

        Private Sub FillList()
            If OfferedCodes Is Nothing Then
                DataSource = Nothing
                Return
            End If
            _inactiveCode = FindInactiveCode(_boundValue)
            Dim codes As New List(Of cCode)(OfferedCodes)
            If _inactiveCode IsNot Nothing Then codes.Add(_inactiveCode)
            DataSource = codes
            SelectedIndex = codes.FindIndex(Function(c) SameCode(c, _boundValue))
        End Sub

        Private Sub OnDataBindingsChanged(ByVal sender As Object, ByVal e As CollectionChangeEventArgs)
            Dim binding As Binding = TryCast(e.Element, Binding)
            If e.Action = CollectionChangeAction.Add AndAlso binding IsNot Nothing AndAlso binding.PropertyName = "SelectedValue" Then
                AddHandler binding.Format, AddressOf OnBoundValueFormat
            End If
        End Sub

        ''' <summary>
        ''' Runs before the binding shows a record's code: puts an inactive code in the list when
        ''' needed and hands the binding the list's own spelling of the code.
        ''' </summary>
        Private Sub OnBoundValueFormat(ByVal sender As Object, ByVal e As ConvertEventArgs)
            _boundValue = e.Value
            If OfferedCodes Is Nothing Then Return
            If FindInactiveCode(e.Value) IsNot _inactiveCode Then FillList()
            Dim code As cCode = DirectCast(DataSource, List(Of cCode)).FirstOrDefault(Function(c) SameCode(c, e.Value))
            If code IsNot Nothing Then e.Value = code.AssignedCd
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            If AllowNull AndAlso Not [ReadOnly] AndAlso (e.KeyCode = Keys.Delete OrElse e.KeyCode = Keys.Back) Then
                SelectedIndex = -1
                OnSelectionChangeCommitted(EventArgs.Empty)
                e.Handled = True
            End If
            MyBase.OnKeyDown(e)
        End Sub

        Protected Overrides Sub WndProc(ByRef m As Message)
            ' While read-only, key presses, clicks and the mouse wheel never reach the list.
            If [ReadOnly] AndAlso IsUserInput(m) Then Return
            MyBase.WndProc(m)
        End Sub
    End Class
End Namespace
