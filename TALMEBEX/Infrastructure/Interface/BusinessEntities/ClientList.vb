Imports System.ComponentModel
Imports System.Reflection
Imports TALMEBEX.Infrastructure.Interface.WICExtensions

Namespace Infrastructure.Interface.BusinessEntities

    ''' <summary>
    ''' Entity list with look-ups by a Hashtable of property name -> value. String values match trimmed and
    ''' case-insensitively, as codes do; other values match with Equals.
    ''' </summary>
    <TypeDescriptionProvider(GetType(ClientListDescriptionProvider))> _
    Public Class ClientList(Of T)
        Inherits List(Of T)

        Public Sub New()
        End Sub

        Public Sub New(ByVal items As IEnumerable(Of T))
            MyBase.New(items)
        End Sub

        Public Function FindFirstInTheList(ByVal criteria As Hashtable) As T
            Return Me.FirstOrDefault(Function(item) Matches(item, criteria))
        End Function

        ''' <summary>
        ''' Puts the first match in result; result keeps its value when nothing matches.
        ''' </summary>
        Public Sub FindFirstInTheList(ByVal criteria As Hashtable, ByRef result As T)
            For Each item As T In Me
                If Matches(item, criteria) Then
                    result = item
                    Exit Sub
                End If
            Next
        End Sub

        ''' <summary>
        ''' Adds every match to result.
        ''' </summary>
        Public Sub FindIntheList(ByVal criteria As Hashtable, ByVal result As ClientList(Of T))
            result.AddRange(Me.Where(Function(item) Matches(item, criteria)))
        End Sub

        ''' <summary>
        ''' Sorts in place by the named property; the order of equal items is kept.
        ''' </summary>
        Public Sub SortList(ByVal propertyName As String, ByVal direction As ListSortDirection)
            Dim prop As PropertyInfo = GetType(T).GetProperty(propertyName, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
            Dim sorted As List(Of T)
            If direction = ListSortDirection.Ascending Then
                sorted = Me.OrderBy(Function(item) prop.GetValue(item, Nothing), Comparer(Of Object).Default).ToList()
            Else
                sorted = Me.OrderByDescending(Function(item) prop.GetValue(item, Nothing), Comparer(Of Object).Default).ToList()
            End If
            Clear()
            AddRange(sorted)
        End Sub

        Private Shared Function Matches(ByVal item As T, ByVal criteria As Hashtable) As Boolean
            For Each entry As DictionaryEntry In criteria
                Dim value As Object = GetType(T).GetProperty(CStr(entry.Key), BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase).GetValue(item, Nothing)
                If TypeOf value Is String OrElse TypeOf entry.Value Is String Then
                    If Not IsEqual(TryCast(value, String), TryCast(entry.Value, String)) Then Return False
                ElseIf Not Object.Equals(value, entry.Value) Then
                    Return False
                End If
            Next
            Return True
        End Function

    End Class

End Namespace
