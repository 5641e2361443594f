Imports System.ComponentModel

Namespace Infrastructure.Control
    ''' <summary>
    ''' Gives the screens' controls their WIC settings. A required label shows in red with a
    ''' leading "*", and loses both when it is no longer required.
    ''' </summary>
    <ProvideProperty("Required", GetType(System.Windows.Forms.Control))>
    <ProvideProperty("NeverResize", GetType(System.Windows.Forms.Control))>
    <ProvideProperty("CanBeNegative", GetType(System.Windows.Forms.Control))>
    <ProvideProperty("IntegerLength", GetType(System.Windows.Forms.Control))>
    <ProvideProperty("ValueType", GetType(System.Windows.Forms.Control))>
    Public Class WICExtender
        Inherits Component
        Implements IExtenderProvider

        ''' <summary>
        ''' Holds each extended control's settings by property name. A control gets an entry on its
        ''' first set, and unset properties are never stored, so reads fall back to the getters'
        ''' defaults.
        ''' </summary>
        Private ReadOnly _values As New Dictionary(Of System.Windows.Forms.Control, Dictionary(Of String, Object))

        ''' <summary>
        ''' Adding itself to the container ties its lifetime to that container's disposal. A Nothing
        ''' container throws here.
        ''' </summary>
        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        ''' <summary>
        ''' Every Control qualifies, so each one, not only labels, gets all five properties in the
        ''' designer.
        ''' </summary>
        Public Function CanExtend(ByVal extendee As Object) As Boolean Implements IExtenderProvider.CanExtend
            Return TypeOf extendee Is System.Windows.Forms.Control
        End Function

        Public Function GetRequired(ByVal control As System.Windows.Forms.Control) As Boolean
            Return GetValue(control, "Required", False)
        End Function

        Public Sub SetRequired(ByVal control As System.Windows.Forms.Control, ByVal value As Boolean)
            ' This is read before storing so that only a control that really was required gets its
            ' color and text restored. Setting False on a control never marked leaves it
            ' untouched.
            Dim wasRequired As Boolean = GetRequired(control)
            SetValue(control, "Required", value)
            If value Then
                control.ForeColor = Color.Red
                ' The check keeps repeated True sets from stacking stars: "Name" becomes "*Name"
                ' once and stays so.
                If Not control.Text.StartsWith("*") Then control.Text = "*" & control.Text
            ElseIf wasRequired Then
                ' The control goes back to the system text color, not to whatever color it had
                ' before it was marked.
                control.ForeColor = SystemColors.ControlText
                ' TrimStart removes every leading star, so "**Total" ends as "Total", including a
                ' star that was part of the original text.
                control.Text = control.Text.TrimStart("*"c)
            End If
        End Sub

        Public Function GetNeverResize(ByVal control As System.Windows.Forms.Control) As Boolean
            Return GetValue(control, "NeverResize", False)
        End Function

        Public Sub SetNeverResize(ByVal control As System.Windows.Forms.Control, ByVal value As Boolean)
            SetValue(control, "NeverResize", value)
        End Sub

        Public Function GetCanBeNegative(ByVal control As System.Windows.Forms.Control) As Boolean
            Return GetValue(control, "CanBeNegative", False)
        End Function

        Public Sub SetCanBeNegative(ByVal control As System.Windows.Forms.Control, ByVal value As Boolean)
            SetValue(control, "CanBeNegative", value)
        End Sub

        Public Function GetIntegerLength(ByVal control As System.Windows.Forms.Control) As Byte
            Return GetValue(control, "IntegerLength", CByte(0))
        End Function

        Public Sub SetIntegerLength(ByVal control As System.Windows.Forms.Control, ByVal value As Byte)
            SetValue(control, "IntegerLength", value)
        End Sub

        Public Function GetValueType(ByVal control As System.Windows.Forms.Control) As AcceptedType
            Return GetValue(control, "ValueType", AcceptedType.String)
        End Function

        Public Sub SetValueType(ByVal control As System.Windows.Forms.Control, ByVal value As AcceptedType)
            SetValue(control, "ValueType", value)
        End Sub

        ''' <summary>
        ''' Two lookups: first the control's entry, then the named value. A miss at either step
        ''' returns defaultValue without creating an entry. DirectCast expects the stored object to
        ''' be exactly T, which the matching setters ensure.
        ''' </summary>
        Private Function GetValue(Of T)(ByVal control As System.Windows.Forms.Control, ByVal name As String, ByVal defaultValue As T) As T
            Dim values As Dictionary(Of String, Object) = Nothing
            Dim value As Object = Nothing
            If _values.TryGetValue(control, values) AndAlso values.TryGetValue(name, value) Then Return DirectCast(value, T)
            Return defaultValue
        End Function

        Private Sub SetValue(ByVal control As System.Windows.Forms.Control, ByVal name As String, ByVal value As Object)
            ' Creates the control's inner dictionary on its first set. Later sets overwrite the
            ' value under the same name.
            If Not _values.ContainsKey(control) Then _values(control) = New Dictionary(Of String, Object)
            _values(control)(name) = value
        End Sub
    End Class
End Namespace
