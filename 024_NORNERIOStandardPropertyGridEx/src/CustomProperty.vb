Imports System.ComponentModel
Imports System.Drawing.Design

''' <summary>
''' One row of a PropertyGridEx: name, value, category, description and whether it may be edited
''' or is shown at all. The grid reads it through a CustomPropertyDescriptor.
''' </summary>
Public Class CustomProperty

    Public Property Name As String
    Public Property Value As Object
    ''' <summary>A value the caller may keep to restore Value, e.g. after an edit of a row shown only for information.</summary>
    Public Property DefaultValue As Object
    Public Property IsReadOnly As Boolean
    Public Property Category As String
    Public Property Description As String
    ''' <summary>Only visible rows are shown in the grid.</summary>
    Public Property Visible As Boolean = True
    ''' <summary>When set, the row gets a "..." button that calls this handler.</summary>
    Public Property OnClick As UICustomEventEditor.OnClick

    Public Sub New(ByVal Name As String, ByVal Value As Object, ByVal IsReadOnly As Boolean, ByVal Category As String, ByVal Description As String, ByVal Visible As Boolean)
        Me.Name = Name
        Me.Value = Value
        Me.IsReadOnly = IsReadOnly
        Me.Category = Category
        Me.Description = Description
        Me.Visible = Visible
    End Sub

    ''' <summary>
    ''' Describes a CustomProperty to the PropertyGrid; the grid reads and writes the value through it.
    ''' </summary>
    Public Class CustomPropertyDescriptor
        Inherits PropertyDescriptor

        Private ReadOnly _CustomProperty As CustomProperty

        Public Sub New(ByVal CustomProperty As CustomProperty, ByVal Index As Integer)
            ' The index keeps two rows with the same name apart.
            MyBase.New(CustomProperty.Name & "#" & Index, New Attribute() {})
            _CustomProperty = CustomProperty
        End Sub

        Public ReadOnly Property CustomProperty As CustomProperty
            Get
                Return _CustomProperty
            End Get
        End Property

        Public Overrides ReadOnly Property DisplayName As String
            Get
                Return _CustomProperty.Name
            End Get
        End Property

        Public Overrides ReadOnly Property Category As String
            Get
                Return _CustomProperty.Category
            End Get
        End Property

        Public Overrides ReadOnly Property Description As String
            Get
                Return _CustomProperty.Description
            End Get
        End Property

        Public Overrides ReadOnly Property IsReadOnly As Boolean
            Get
                Return _CustomProperty.IsReadOnly
            End Get
        End Property

        Public Overrides ReadOnly Property ComponentType As Type
            Get
                Return GetType(CustomPropertyCollection)
            End Get
        End Property

        Public Overrides ReadOnly Property PropertyType As Type
            Get
                If _CustomProperty.Value Is Nothing OrElse TypeOf _CustomProperty.Value Is DBNull Then Return GetType(String)
                Return _CustomProperty.Value.GetType()
            End Get
        End Property

        Public Overrides Function GetValue(ByVal component As Object) As Object
            Return _CustomProperty.Value
        End Function

        Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
            _CustomProperty.Value = value
            OnValueChanged(component, EventArgs.Empty)
        End Sub

        Public Overrides Function CanResetValue(ByVal component As Object) As Boolean
            Return False
        End Function

        Public Overrides Sub ResetValue(ByVal component As Object)
        End Sub

        Public Overrides Function ShouldSerializeValue(ByVal component As Object) As Boolean
            Return False
        End Function

        Public Overrides Function GetEditor(ByVal editorBaseType As Type) As Object
            If _CustomProperty.OnClick IsNot Nothing AndAlso editorBaseType Is GetType(UITypeEditor) Then
                Return New UICustomEventEditor()
            End If
            Return MyBase.GetEditor(editorBaseType)
        End Function
    End Class

End Class
