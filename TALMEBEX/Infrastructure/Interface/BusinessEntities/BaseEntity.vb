Imports System.Reflection
Imports System.Runtime.Serialization
Imports Newtonsoft.Json

Namespace Infrastructure.Interface.BusinessEntities

    ''' <summary>
    ''' What every business entity carries: its key, whether it is new or changed, and the stored values it was
    ''' loaded (or created) with.
    ''' </summary>
    Public MustInherit Class BaseEntity

        Protected Sub New()
            KeepOriginalValues()
        End Sub

        ''' <summary>
        ''' isNew True makes a record that is not saved yet, with a new ID.
        ''' </summary>
        Protected Sub New(ByVal isNew As Boolean)
            Me.isNew = isNew
            If isNew Then ID = Guid.NewGuid()
            KeepOriginalValues()
        End Sub

        Public Property ID As Guid

        <JsonIgnore>
        Public Property isNew As Boolean

        ''' <summary>
        ''' Property name -> value as loaded; only simple stored values (no lists or linked entities).
        ''' </summary>
        <JsonIgnore>
        Public Property OriginalValues As New Dictionary(Of String, Object)

        ''' <summary>
        ''' True when a stored value differs from its value in OriginalValues.
        ''' </summary>
        <JsonIgnore>
        Public ReadOnly Property isChanged As Boolean
            Get
                Return StoredValueProperties().Any(Function(p) OriginalValues.ContainsKey(p.Name) AndAlso Not Object.Equals(OriginalValues(p.Name), p.GetValue(Me, Nothing)))
            End Get
        End Property

        <OnDeserialized>
        Private Sub OnLoaded(ByVal context As StreamingContext)
            KeepOriginalValues()
        End Sub

        Private Sub KeepOriginalValues()
            OriginalValues = StoredValueProperties().ToDictionary(Function(p) p.Name, Function(p) p.GetValue(Me, Nothing))
        End Sub

        Private Function StoredValueProperties() As IEnumerable(Of PropertyInfo)
            Return From p In Me.GetType().GetProperties(BindingFlags.Public Or BindingFlags.Instance)
                   Where p.CanRead AndAlso p.CanWrite AndAlso p.GetIndexParameters().Length = 0 _
                       AndAlso (p.PropertyType.IsValueType OrElse p.PropertyType Is GetType(String)) _
                       AndAlso Not p.IsDefined(GetType(JsonIgnoreAttribute), True)
        End Function

    End Class

End Namespace
