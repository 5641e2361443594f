Namespace Infrastructure.Control
    ''' <summary>
    ''' The screens' binding. A date shown as text without a format string reads MM/dd/yyyy, and an
    ''' unset date (MinValue) shows blank. An empty control value reaches the data source as
    ''' Nothing, which a nullable property accepts.
    ''' </summary>
    Public Class WicBinding
        Inherits Binding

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
        End Sub

        Protected Overrides Sub OnFormat(ByVal cevent As ConvertEventArgs)
            MyBase.OnFormat(cevent)
            If cevent.DesiredType IsNot GetType(String) OrElse Not String.IsNullOrEmpty(FormatString) Then Return
            Dim value As Date
            If TypeOf cevent.Value Is DateTimeOffset Then
                value = DirectCast(cevent.Value, DateTimeOffset).DateTime
            ElseIf TypeOf cevent.Value Is Date Then
                value = DirectCast(cevent.Value, Date)
            Else
                Return
            End If
            cevent.Value = If(value = Date.MinValue, String.Empty, value.ToString("MM/dd/yyyy"))
        End Sub
    End Class
End Namespace
