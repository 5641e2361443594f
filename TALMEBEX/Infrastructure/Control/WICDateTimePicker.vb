Namespace Infrastructure.Control
    ''' <summary>
    ''' A date picker bound to a DateTimeOffset through Offset, or through NullableOffset when the
    ''' date may be empty. An unset date (Nothing, or outside MinDate..MaxDate such as MinValue)
    ''' shows blank. A date the user enters counts once it is complete: picked from the calendar,
    ''' confirmed with Enter, or on leaving the picker. It is then written to the data source, even
    ''' when the binding never updates on its own, and ValidDateEntered is raised. Delete or
    ''' Backspace clears the date; unless it may be empty that leaves an incomplete date and raises
    ''' IncompleteDateEntered. SuppressValidation silences both events. ReadOnly blocks the user's
    ''' input.
    ''' </summary>
    Public Class WICDateTimePicker
        Inherits DateTimePicker

        Public Enum BindTypes
            DateTimeOffset
        End Enum

        Public Enum DateTypes
            Date_Only
            Date_and_Time
        End Enum

        Public Event ValidDateEntered As EventHandler
        Public Event IncompleteDateEntered As EventHandler

        Private _value As DateTimeOffset?
        Private _customFormat As String = "MM/dd/yyyy"
        Private _usingShortDate As Boolean
        Private _showing, _entering, _droppedDown As Boolean

        Public Sub New()
            MyBase.Format = DateTimePickerFormat.Custom
            ShowValue(Nothing)
        End Sub

        Public Property BindType As BindTypes
        Public Property CanBeNull As Boolean
        Public Property DateType As DateTypes
        Public Property IncompleteDate As Boolean
        Public Property [ReadOnly] As Boolean
        Public Property SuppressValidation As Boolean
        ''' <summary>
        ''' A date the user enters keeps the time of day of the value it replaces (the current time
        ''' on a blank picker), as it does for Date_and_Time; otherwise it starts at midnight.
        ''' </summary>
        Public Property UseTime As Boolean
        ''' <summary>The value is kept in UTC and shown in local time.</summary>
        Public Property UseUTC As Boolean
        ''' <summary>The value last read from or written to the data source.</summary>
        Public Property DateAsSaved As DateTimeOffset
        Public Property NullableDateAsSaved As DateTimeOffset?

        Public Property Offset As DateTimeOffset
            Get
                Return _value.GetValueOrDefault()
            End Get
            Set(ByVal value As DateTimeOffset)
                NullableOffset = value
            End Set
        End Property

        Public Property NullableOffset As DateTimeOffset?
            Get
                Return _value
            End Get
            Set(ByVal value As DateTimeOffset?)
                ShowValue(value)
                Saved()
            End Set
        End Property

        ''' <summary>The shown date and time; MinValue when the date is unset.</summary>
        Public Shadows Property Value As Date
            Get
                Return If(_value.HasValue OrElse _entering, MyBase.Value, Date.MinValue)
            End Get
            Set(ByVal value As Date)
                If value < MinDate OrElse value > MaxDate Then
                    ShowValue(Nothing)
                Else
                    ShowValue(New DateTimeOffset(value))
                End If
            End Set
        End Property

        Public Property DateOnly As Date
            Get
                Return Value.Date
            End Get
            Set(ByVal value As Date)
                Me.Value = value.Date
            End Set
        End Property

        Public Shadows Property CustomFormat As String
            Get
                Return _customFormat
            End Get
            Set(ByVal value As String)
                _customFormat = value
                ApplyFormat()
            End Set
        End Property

        ''' <summary>Shows the culture's short date instead of CustomFormat.</summary>
        Public Property UsingShortDate As Boolean
            Get
                Return _usingShortDate
            End Get
            Set(ByVal value As Boolean)
                _usingShortDate = value
                ApplyFormat()
            End Set
        End Property

        Private Function ShownDate(ByVal value As DateTimeOffset) As Date
            Return If(UseUTC, value.LocalDateTime, value.DateTime)
        End Function

        Private Sub ShowValue(ByVal value As DateTimeOffset?)
            If value.HasValue AndAlso (ShownDate(value.Value) < MinDate OrElse ShownDate(value.Value) > MaxDate) Then value = Nothing
            _value = value
            _entering = False
            If value.HasValue Then
                _showing = True
                MyBase.Value = ShownDate(value.Value)
                _showing = False
            End If
            ApplyFormat()
        End Sub

        Private Sub ApplyFormat()
            If Not _value.HasValue AndAlso Not _entering Then
                MyBase.CustomFormat = " "
            Else
                MyBase.CustomFormat = If(_usingShortDate, Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern, _customFormat)
            End If
            ' Mono's picker does not draw itself again when only its format changes.
            Invalidate()
        End Sub

        Private Sub Saved()
            NullableDateAsSaved = _value
            DateAsSaved = _value.GetValueOrDefault()
        End Sub

        Private Sub WriteValue()
            For Each binding As Binding In DataBindings
                binding.WriteValue()
            Next
            Saved()
        End Sub

        ''' <summary>Takes the date the user entered, unless it is the saved date again.</summary>
        Private Sub EndEntry()
            If Not _entering Then Return
            If NullableDateAsSaved.HasValue AndAlso _value.HasValue AndAlso ShownDate(NullableDateAsSaved.Value).Date = MyBase.Value.Date Then
                ShowValue(NullableDateAsSaved)
                Return
            End If
            Dim entered As Date = MyBase.Value.Date
            If UseTime OrElse DateType = DateTypes.Date_and_Time Then entered = entered.Add(If(_value.HasValue, MyBase.Value, Date.Now).TimeOfDay)
            Dim value As New DateTimeOffset(entered)
            ShowValue(If(UseUTC, value.ToUniversalTime(), value))
            IncompleteDate = False
            WriteValue()
            If Not SuppressValidation Then RaiseEvent ValidDateEntered(Me, EventArgs.Empty)
        End Sub

        Private Sub ClearDate()
            ShowValue(Nothing)
            If CanBeNull Then
                WriteValue()
            Else
                IncompleteDate = True
                If Not SuppressValidation Then RaiseEvent IncompleteDateEntered(Me, EventArgs.Empty)
            End If
        End Sub

        Protected Overrides Sub OnValueChanged(ByVal eventargs As System.EventArgs)
            If Not _showing Then
                _entering = True
                ApplyFormat()
            End If
            MyBase.OnValueChanged(eventargs)
        End Sub

        Private Sub Me_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DropDown
            _droppedDown = True
        End Sub

        Private Sub CalendarClosed()
            If Not _droppedDown Then Return
            _droppedDown = False
            ' Picking on a blank picker enters the date the calendar showed, even an unchanged one.
            If Not _value.HasValue Then _entering = True
            EndEntry()
        End Sub

        Protected Overrides Sub OnCloseUp(ByVal eventargs As System.EventArgs)
            CalendarClosed()
            MyBase.OnCloseUp(eventargs)
        End Sub

        Protected Overrides Sub OnGotFocus(ByVal e As System.EventArgs)
            MyBase.OnGotFocus(e)
            ' Mono's calendar hands the focus back instead of raising CloseUp.
            CalendarClosed()
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            If e.KeyCode = Keys.Delete OrElse e.KeyCode = Keys.Back Then
                ClearDate()
                e.Handled = True
                Return
            End If
            MyBase.OnKeyDown(e)
            If e.KeyCode = Keys.Enter Then EndEntry()
        End Sub

        Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
            EndEntry()
            MyBase.OnLeave(e)
        End Sub

        Protected Overrides Sub WndProc(ByRef m As Message)
            ' While read-only, key presses, clicks and the mouse wheel never reach the picker.
            If [ReadOnly] AndAlso IsUserInput(m) Then Return
            MyBase.WndProc(m)
        End Sub
    End Class
End Namespace
