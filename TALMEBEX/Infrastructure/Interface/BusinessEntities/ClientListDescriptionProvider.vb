Imports System.ComponentModel

Namespace Infrastructure.Interface.BusinessEntities

    ''' <summary>
    ''' Describes a ClientList type by its element's properties. Mono gives a BindingSource chained to a parent
    ''' without a current item a list whose item type is the member's list type, and looks up the DataMembers and
    ''' bindings chained to it among that type's properties; described this way, they are found there.
    ''' </summary>
    Friend Class ClientListDescriptionProvider
        Inherits TypeDescriptionProvider

        Public Sub New()
            MyBase.New(TypeDescriptor.GetProvider(GetType(Object)))
        End Sub

        Public Overrides Function GetTypeDescriptor(ByVal objectType As Type, ByVal instance As Object) As ICustomTypeDescriptor
            Return New ElementDescriptor(MyBase.GetTypeDescriptor(objectType, instance), objectType.GetGenericArguments().Single())
        End Function

        Private Class ElementDescriptor
            Inherits CustomTypeDescriptor

            Private ReadOnly _elementType As Type

            Public Sub New(ByVal parent As ICustomTypeDescriptor, ByVal elementType As Type)
                MyBase.New(parent)
                _elementType = elementType
            End Sub

            Public Overrides Function GetProperties() As PropertyDescriptorCollection
                Return TypeDescriptor.GetProperties(_elementType)
            End Function

            Public Overrides Function GetProperties(ByVal attributes As Attribute()) As PropertyDescriptorCollection
                Return TypeDescriptor.GetProperties(_elementType, attributes)
            End Function
        End Class
    End Class
End Namespace
