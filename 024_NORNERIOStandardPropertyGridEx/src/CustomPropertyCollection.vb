' Keeps CustomProperty rows in CollectionBase's untyped list and answers the designer's
' type-description queries itself. GetProperties builds one CustomPropertyDescriptor per visible
' row, and every other ICustomTypeDescriptor member hands off to TypeDescriptor with
' noCustomTypeDesc set to True. That flag makes TypeDescriptor use the default reflection
' description and skip this implementation; without it, each call would come back into these same
' methods without end.
Imports System.ComponentModel

''' <summary>
''' The rows of a PropertyGridEx. As the grid's SelectedObject it describes itself by its visible
''' rows, so each row shows as one property.
''' </summary>
Public Class CustomPropertyCollection
    Inherits CollectionBase
    Implements ICustomTypeDescriptor

    Default Public ReadOnly Property Item(ByVal Index As Integer) As CustomProperty
        Get
            ' The cast is needed because CollectionBase stores plain objects. An Index outside 0
            ' to Count - 1 throws from the underlying list.
            Return CType(List(Index), CustomProperty)
        End Get
    End Property

    ''' <summary>Adds a row and returns its index.</summary>
    Public Function Add(ByVal Name As String, ByVal Value As Object, ByVal IsReadOnly As Boolean, ByVal Category As String, ByVal Description As String, ByVal Visible As Boolean) As Integer
        Return List.Add(New CustomProperty(Name, Value, IsReadOnly, Category, Description, Visible))
    End Function

    Public Function Add(ByVal Item As CustomProperty) As Integer
        Return List.Add(Item)
    End Function

#Region "ICustomTypeDescriptor"
    Public Function GetProperties() As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        Dim Descriptors As New List(Of PropertyDescriptor)
        ' i counts hidden rows too, so descriptor names follow a row's position in the list and
        ' not in the grid. For example, rows A (hidden), B and C yield the descriptors B#1 and
        ' C#2.
        For i As Integer = 0 To Count - 1
            If Item(i).Visible Then Descriptors.Add(New CustomProperty.CustomPropertyDescriptor(Item(i), i))
        Next
        Return New PropertyDescriptorCollection(Descriptors.ToArray())
    End Function

    ''' <summary>
    ''' The attribute filter is ignored, so every visible row comes back whatever attributes the
    ''' grid asks for.
    ''' </summary>
    Public Function GetProperties(ByVal attributes() As Attribute) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        Return GetProperties()
    End Function

    Public Function GetAttributes() As AttributeCollection Implements ICustomTypeDescriptor.GetAttributes
        Return TypeDescriptor.GetAttributes(Me, True)
    End Function

    Public Function GetClassName() As String Implements ICustomTypeDescriptor.GetClassName
        Return TypeDescriptor.GetClassName(Me, True)
    End Function

    Public Function GetComponentName() As String Implements ICustomTypeDescriptor.GetComponentName
        Return TypeDescriptor.GetComponentName(Me, True)
    End Function

    Public Function GetConverter() As TypeConverter Implements ICustomTypeDescriptor.GetConverter
        Return TypeDescriptor.GetConverter(Me, True)
    End Function

    Public Function GetDefaultEvent() As EventDescriptor Implements ICustomTypeDescriptor.GetDefaultEvent
        Return TypeDescriptor.GetDefaultEvent(Me, True)
    End Function

    Public Function GetDefaultProperty() As PropertyDescriptor Implements ICustomTypeDescriptor.GetDefaultProperty
        Return Nothing
    End Function

    Public Function GetEditor(ByVal editorBaseType As Type) As Object Implements ICustomTypeDescriptor.GetEditor
        Return TypeDescriptor.GetEditor(Me, editorBaseType, True)
    End Function

    Public Function GetEvents() As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, True)
    End Function

    Public Function GetEvents(ByVal attributes() As Attribute) As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, attributes, True)
    End Function

    ''' <summary>
    ''' The collection is the owner, so descriptors receive it as their component;
    ''' CustomPropertyDescriptor reads and writes its own row regardless.
    ''' </summary>
    Public Function GetPropertyOwner(ByVal pd As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
        Return Me
    End Function
#End Region

End Class
