Imports System.ComponentModel

''' <summary>
''' A PropertyGrid that shows only part of its object's properties: those named in BrowsableProperties (all when
''' empty), less those named in HiddenProperties and those carrying one of HiddenAttributes. The filter sits on the
''' selected object itself (a type description provider for that instance, removed when another object is chosen),
''' so the grid shows and edits the object.
''' </summary>
Public Class FilteredPropertyGrid
    Inherits PropertyGrid

    Private _Object As Object
    Private _Provider As FilterProvider
    Private _BrowsableProperties As String()
    Private _HiddenProperties As String()
    Private _HiddenAttributes As AttributeCollection

    Public Property BrowsableProperties As String()
        Get
            Return _BrowsableProperties
        End Get
        Set(value As String())
            _BrowsableProperties = value
            RefreshFilter()
        End Set
    End Property

    Public Property HiddenProperties As String()
        Get
            Return _HiddenProperties
        End Get
        Set(value As String())
            _HiddenProperties = value
            RefreshFilter()
        End Set
    End Property

    Public Property HiddenAttributes As AttributeCollection
        Get
            Return _HiddenAttributes
        End Get
        Set(value As AttributeCollection)
            _HiddenAttributes = value
            RefreshFilter()
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property SelectedObject As Object
        Get
            Return _Object
        End Get
        Set(value As Object)
            _Object = value
            RefreshFilter()
        End Set
    End Property

    ''' <summary>
    ''' Sets the name column to 1/Divisor of the grid's width, through the grid view's MoveSplitterTo where the
    ''' runtime has it.
    ''' </summary>
    Public Sub SetLabelColumnWidth(Divisor As Integer)
        Dim view = Controls.OfType(Of Control).FirstOrDefault(Function(c) c.GetType.Name = "PropertyGridView")
        view?.GetType.GetMethod("MoveSplitterTo", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.Invoke(view, New Object() {Width \ Divisor})
    End Sub

    Private Sub RefreshFilter()
        If _Provider IsNot Nothing Then TypeDescriptor.RemoveProvider(_Provider, _Provider.Instance)
        _Provider = Nothing
        If _Object IsNot Nothing Then
            _Provider = New FilterProvider(_Object, Me)
            TypeDescriptor.AddProvider(_Provider, _Object)
        End If
        MyBase.SelectedObject = _Object
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing AndAlso _Provider IsNot Nothing Then TypeDescriptor.RemoveProvider(_Provider, _Provider.Instance)
        _Provider = Nothing
        MyBase.Dispose(disposing)
    End Sub

    Private Function IsShown(p As PropertyDescriptor) As Boolean
        If _HiddenProperties IsNot Nothing AndAlso _HiddenProperties.Contains(p.Name) Then Return False
        If _BrowsableProperties IsNot Nothing AndAlso _BrowsableProperties.Length > 0 AndAlso Not _BrowsableProperties.Contains(p.Name) Then Return False
        If _HiddenAttributes IsNot Nothing AndAlso _HiddenAttributes.Cast(Of Attribute).Any(Function(a) p.Attributes.Contains(a)) Then Return False
        Return True
    End Function

    Private Class FilterProvider
        Inherits TypeDescriptionProvider

        Public ReadOnly Instance As Object
        Private ReadOnly _Grid As FilteredPropertyGrid

        Public Sub New(Instance As Object, Grid As FilteredPropertyGrid)
            MyBase.New(TypeDescriptor.GetProvider(Instance))
            Me.Instance = Instance
            _Grid = Grid
        End Sub

        Public Overrides Function GetTypeDescriptor(objectType As Type, instance As Object) As ICustomTypeDescriptor
            Return New FilteredObject(MyBase.GetTypeDescriptor(objectType, instance), _Grid)
        End Function
    End Class

    ''' <summary>The object's own type description with the filtered property list.</summary>
    Private Class FilteredObject
        Inherits CustomTypeDescriptor

        Private ReadOnly _Grid As FilteredPropertyGrid

        Public Sub New(Parent As ICustomTypeDescriptor, Grid As FilteredPropertyGrid)
            MyBase.New(Parent)
            _Grid = Grid
        End Sub

        Public Overrides Function GetProperties() As PropertyDescriptorCollection
            Return GetProperties(Nothing)
        End Function

        Public Overrides Function GetProperties(attributes() As Attribute) As PropertyDescriptorCollection
            Return New PropertyDescriptorCollection(MyBase.GetProperties(attributes).Cast(Of PropertyDescriptor).Where(AddressOf _Grid.IsShown).ToArray())
        End Function
    End Class

End Class
