' Adapts one clsPropertyGridItem to the PropertyDescriptor contract, so a property grid reads and
' writes the item's own Name, Description, Kategorie, Type, IsReadOnly and Value.
Namespace Components


    Public Class clsPropertyGridItemDescriptor
        Inherits System.ComponentModel.PropertyDescriptor

        Private m_Property As clsPropertyGridItem

        ''' <summary>
        ''' The descriptor's name comes from the item's Name, and the item itself is kept so that
        ''' every get and set goes straight to it.
        ''' </summary>
        Public Sub New(ByRef myProperty As clsPropertyGridItem, ByVal attrs() As Attribute)
            MyBase.New(myProperty.Name, attrs)
            m_Property = myProperty
        End Sub

        Public Overrides Function CanResetValue(ByVal component As Object) As Boolean
            Return False
        End Function

        Public Overrides ReadOnly Property ComponentType() As System.Type
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' The component argument is ignored. The value always comes from the wrapped item,
        ''' whichever object the grid passes in.
        ''' </summary>
        Public Overrides Function GetValue(ByVal component As Object) As Object
            Return m_Property.Value
        End Function

        Public Overrides ReadOnly Property Description() As String
            Get
                ' An empty description falls back to the item's name, so the grid's help text is
                ' never blank.
                If m_Property.Description = "" Then
                    Return m_Property.Name
                Else
                    Return m_Property.Description
                End If
            End Get
        End Property

        Public Overrides ReadOnly Property Category() As String
            Get
                Return m_Property.Kategorie
            End Get
        End Property

        Public Overrides ReadOnly Property DisplayName() As String
            Get
                Return m_Property.Name
            End Get
        End Property

        Public Overrides ReadOnly Property IsReadOnly() As Boolean
            Get
                Return m_Property.IsReadOnly
            End Get
        End Property

        Public Overrides Sub ResetValue(ByVal component As Object)
            'Nothing
        End Sub

        ''' <summary>
        ''' Always False, together with CanResetValue and the empty ResetValue, so no value is
        ''' treated as changed from a default or as resettable.
        ''' </summary>
        Public Overrides Function ShouldSerializeValue(ByVal component As Object) As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Writes into the wrapped item without type conversion or read-only checks here. Any check
        ''' on the value is left to the grid and the item.
        ''' </summary>
        Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
            m_Property.Value = value
        End Sub

        Public Overrides ReadOnly Property PropertyType() As System.Type
            Get
                Return m_Property.Type
            End Get
        End Property

    End Class


End Namespace
