' Holds clsPropertyGridItem objects and presents them to a property grid as if each item were a
' property of this object. GetProperties with attributes builds one clsPropertyGridItemDescriptor
' per item, and those descriptors read and write the items directly. Every other
' ICustomTypeDescriptor member defers to the ordinary TypeDescriptor view of the class.
Imports System.ComponentModel
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions

Namespace Components

    Public Class clsPropertyGridItems
        Inherits System.Collections.CollectionBase
        Implements System.ComponentModel.ICustomTypeDescriptor

        ''' <summary>
        ''' No check for duplicate names is made, so two items may share a Name. Remove then deletes
        ''' only the first one.
        ''' </summary>
        Public Sub Add(ByVal Value As clsPropertyGridItem)
            List.Add(Value)
        End Sub

        Public Sub Remove(ByVal Name As String)

            ' Only the first item with a matching name is removed. Leaving the loop right after
            ' Remove avoids continuing a For Each over a list that has just changed.
            For Each prop As clsPropertyGridItem In List
                If prop.Name = Name Then
                    List.Remove(prop)
                    Exit Sub
                End If
            Next

        End Sub

        Public Sub Clear()
            List.Clear()
        End Sub

        ''' <summary>
        ''' A new list is built on every read by passing each item's Kategorie, in item order, to
        ''' AddItem from clsGlobalFunctions.
        ''' </summary>
        Public ReadOnly Property Categories() As List(Of String)
            Get

                Dim myArr As New List(Of String)

                For Each prop As clsPropertyGridItem In List
                    AddItem(myArr, prop.Kategorie)
                Next

                Return myArr

            End Get
        End Property

        Default Public Property Item(ByVal index As Integer) As clsPropertyGridItem
            Get
                Return DirectCast(Me.List(index), clsPropertyGridItem)
            End Get

            Set(ByVal value As clsPropertyGridItem)
                Me.List(index) = value
            End Set
        End Property

#Region " ICustomTypeDescriptor implementation "
        ''' <summary>
        ''' Passing True as the last argument makes TypeDescriptor skip this class's own
        ''' ICustomTypeDescriptor. Without it these calls would come back into this implementation
        ''' and recurse. The same holds for every delegating member below.
        ''' </summary>
        Public Function GetClassName() As String Implements ICustomTypeDescriptor.GetClassName
            Return TypeDescriptor.GetClassName(Me, True)
        End Function

        Public Function GetAttributes() As AttributeCollection Implements ICustomTypeDescriptor.GetAttributes
            Return TypeDescriptor.GetAttributes(Me, True)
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
            Return TypeDescriptor.GetDefaultProperty(Me, True)
        End Function

        Public Function GetEditor(ByVal editorBaseType As Type) As Object Implements ICustomTypeDescriptor.GetEditor
            Return TypeDescriptor.GetEditor(Me, editorBaseType, True)
        End Function

        Public Overloads Function GetEvents(ByVal attributes() As Attribute) As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
            Return TypeDescriptor.GetEvents(Me, attributes, True)
        End Function

        Public Overloads Function GetEvents() As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
            Return TypeDescriptor.GetEvents(Me, True)
        End Function

        ''' <summary>
        ''' This overload is the one that exposes the items, one descriptor per item in list order,
        ''' each given the caller's attributes. An empty collection gives a zero-length array, since
        ''' the bound is Count - 1 = -1.
        ''' </summary>
        Public Overloads Function GetProperties(ByVal attributes() As Attribute) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties

            ' Create an array to hold the property descriptors
            Dim pds(Me.Count - 1) As PropertyDescriptor

            For i As Integer = 0 To Me.Count - 1

                Dim prop As clsPropertyGridItem = DirectCast(Me.Item(i), clsPropertyGridItem)

                ' Create a property descriptor for the item and add to the property descriptor collection
                pds(i) = New clsPropertyGridItemDescriptor(prop, attributes)
            Next

            ' return the property descriptor collection
            Return New PropertyDescriptorCollection(pds)

        End Function

        ''' <summary>
        ''' Unlike the overload above, this returns the class's real reflected properties, not the
        ''' items.
        ''' </summary>
        Public Overloads Function GetProperties() As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
            Return TypeDescriptor.GetProperties(Me, True)
        End Function

        ''' <summary>
        ''' Returning the collection itself is enough, because the item descriptors ignore the
        ''' component they are given.
        ''' </summary>
        Public Function GetPropertyOwner(ByVal pd As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
            Return Me
        End Function
#End Region

    End Class

End Namespace
