Namespace Infrastructure.Control
    ''' <summary>
    ''' The screens' binding. A date shown as text without a format string reads MM/dd/yyyy, and an
    ''' unset date (MinValue) shows blank. An empty control value reaches the data source as
    ''' Nothing, which a nullable property accepts.
    ''' </summary>
    Public Class WicBinding
        Inherits Binding

        Private Shared ReadOnly OnCurrentItemChangedMethod As Reflection.MethodInfo = GetType(BindingSource).GetMethod("OnCurrentItemChanged", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        Private _sourceValue As Object
        Private _shownValue As Object
        Private _enteredValue As Object
        Private _parsedValue As Object
        Private _modified As Boolean

        Public Sub New(ByVal propertyName As String, ByVal dataSource As Object, ByVal dataMember As String, ByVal formattingEnabled As Boolean)
            MyBase.New(propertyName, dataSource, dataMember, formattingEnabled)
            Initialize(formattingEnabled)
        End Sub

        Public Sub New(ByVal propertyName As String, ByVal dataSource As Object, ByVal dataMember As String, ByVal formattingEnabled As Boolean, ByVal dataSourceUpdateMode As DataSourceUpdateMode)
            MyBase.New(propertyName, dataSource, dataMember, formattingEnabled, dataSourceUpdateMode)
            Initialize(formattingEnabled)
        End Sub

        Public Sub New(ByVal propertyName As String, ByVal dataSource As Object, ByVal dataMember As String, ByVal formattingEnabled As Boolean, ByVal dataSourceUpdateMode As DataSourceUpdateMode, ByVal nullValue As Object, ByVal formatString As String)
            MyBase.New(propertyName, dataSource, dataMember, formattingEnabled, dataSourceUpdateMode, nullValue, formatString)
            Initialize(formattingEnabled)
        End Sub

        Private Sub Initialize(ByVal formattingEnabled As Boolean)
            ' Mono's Binding constructors drop formattingEnabled, so it is set again here.
            Me.FormattingEnabled = formattingEnabled
            DataSourceNullValue = Nothing
            Dim source As BindingSource = TryCast(DataSource, BindingSource)
            If source IsNot Nothing Then AddHandler source.ListChanged, AddressOf ShowNothingWhileEmpty
        End Sub

        ''' <summary>
        ''' While the list is empty the control shows Nothing (a blank text or date, no selection), as .NET's binding
        ''' does when there is no current record; Mono's leaves the last record's value on screen.
        ''' </summary>
        Private Sub ShowNothingWhileEmpty(ByVal sender As Object, ByVal e As EventArgs)
            If DirectCast(sender, BindingSource).Count > 0 OrElse Control Is Nothing Then Return
            If TypeOf Control Is ListControl AndAlso PropertyName = "SelectedValue" Then
                ' Mono's SelectedValue refuses Nothing; .NET's selects nothing.
                DirectCast(Control, ListControl).SelectedIndex = -1
            Else
                System.ComponentModel.TypeDescriptor.GetProperties(Control)(PropertyName).SetValue(Control, Nothing)
            End If
        End Sub

        Protected Overrides Sub OnFormat(ByVal cevent As ConvertEventArgs)
            _sourceValue = cevent.Value
            MyBase.OnFormat(cevent)
            If cevent.DesiredType Is GetType(String) Then cevent.Value = AsText(cevent.Value)
            _shownValue = cevent.Value
        End Sub

        ''' <summary>
        ''' Text the binding showed itself goes back as the value it came from, so writing a shown
        ''' value back (as a control bound OnPropertyChanged does) keeps a date's time and offset.
        ''' </summary>
        Protected Overrides Sub OnParse(ByVal cevent As ConvertEventArgs)
            _enteredValue = cevent.Value
            _modified = Not Equals(cevent.Value, _shownValue)
            If Not _modified Then cevent.Value = _sourceValue
            MyBase.OnParse(cevent)
            _parsedValue = cevent.Value
        End Sub

        ''' <summary>
        ''' A value the user changed, once written, is announced as a change of the BindingSource's current record
        ''' (CurrentItemChanged, then ListChanged ItemChanged), as .NET's BindingSource does when a bound property is
        ''' set; Mono's raises nothing, so the screens would not validate what was entered.
        ''' </summary>
        Protected Overrides Sub OnBindingComplete(ByVal e As BindingCompleteEventArgs)
            MyBase.OnBindingComplete(e)
            If e.BindingCompleteContext <> BindingCompleteContext.DataSourceUpdate OrElse e.BindingCompleteState <> BindingCompleteState.Success OrElse Not _modified Then Return
            _modified = False
            _shownValue = _enteredValue
            _sourceValue = _parsedValue
            Dim source As BindingSource = TryCast(DataSource, BindingSource)
            If source Is Nothing OrElse source.Position < 0 OrElse source.Count = 0 Then Return
            OnCurrentItemChangedMethod.Invoke(source, New Object() {EventArgs.Empty})
            source.ResetCurrentItem()
        End Sub

        Private Function AsText(ByVal value As Object) As Object
            If Not String.IsNullOrEmpty(FormatString) Then
                Return If(TypeOf value Is IFormattable, DirectCast(value, IFormattable).ToString(FormatString, FormatInfo), value)
            End If
            Dim shown As Date
            If TypeOf value Is DateTimeOffset Then
                shown = DirectCast(value, DateTimeOffset).DateTime
            ElseIf TypeOf value Is Date Then
                shown = DirectCast(value, Date)
            Else
                Return value
            End If
            Return If(shown = Date.MinValue, String.Empty, shown.ToString("MM/dd/yyyy"))
        End Function
    End Class
End Namespace
