' Tests that entries in a custom property collection appear in a property grid as property
' descriptors, and that reads, writes and button editors pass through those descriptors back to
' the entries. The first test shows that turning on ShowCustomProperties makes the collection
' itself the grid's selected object. The last test drives an editor by hand, with Ctx standing in
' for the context a real grid would supply.
Imports System.ComponentModel
Imports NORNERIO.Standard.PropertyGridEx

Public Class Part024Tests

    <Fact>
    Public Sub PropertyGridEx_ShowsVisibleItemsAsProperties()
        Using g As New PropertyGridEx
            ' The two entries differ in their third and last arguments. Only the first one comes
            ' back as a descriptor, and it reports IsReadOnly.
            Dim i = g.Items.Add("Version", "1.2", True, "A: Datenbank", "Versionsnummer", True)
            g.Items.Add("Versteckt", "x", False, "A: Datenbank", "", False)
            g.Items(i).DefaultValue = g.Items(i).Value
            g.ShowCustomProperties = True
            Assert.Same(g.Items, g.SelectedObject)
            ' Plain reflection over a collection would not yield one property named Version, so
            ' this count shows that the collection supplies its own descriptors.
            Dim props = TypeDescriptor.GetProperties(g.SelectedObject)
            Assert.Equal(1, props.Count)
            Dim pd = CType(props(0), CustomProperty.CustomPropertyDescriptor)
            Assert.Equal("Version", pd.DisplayName)
            Assert.Equal("A: Datenbank", pd.Category)
            Assert.True(pd.IsReadOnly)
            ' The component passed is the collection, not an item; the descriptor finds its own
            ' entry inside it.
            Assert.Equal("1.2", pd.GetValue(g.Items))
        End Using
    End Sub

    <Fact>
    Public Sub CustomPropertyDescriptor_WritesBackToItem()
        Dim items As New CustomPropertyCollection
        items.Add("Pfad", "C:\a", False, "B", "", True)
        ' Index 0 is the only entry, added with its third argument False, so this descriptor
        ' accepts SetValue.
        Dim pd = TypeDescriptor.GetProperties(items)(0)
        pd.SetValue(items, "C:\b")
        Assert.Equal("C:\b", items(0).Value)
    End Sub

    <Fact>
    Public Sub ButtonEditors_AreModal_AndCustomEditorCallsOnClickWithItsRow()
        ' Modal is the edit style for which a PropertyGrid shows an ellipsis button that opens the
        ' editor.
        Assert.Equal(Drawing.Design.UITypeEditorEditStyle.Modal, New UIButtonEditor().GetEditStyle(Nothing))
        Dim items As New CustomPropertyCollection
        Dim idx = items.Add("FFH", "2019 (3)", True, "D", "", True)
        ' Description carries the pipe-separated payload that the handler reads back through its
        ' sender.
        items(idx).Description = "2019|12|0"
        Dim seen As String = Nothing
        ' The handler returns Nothing. The assertion below shows that EditValue then gives back
        ' the value it was passed, unchanged.
        items(idx).OnClick = New UICustomEventEditor.OnClick(Function(s, e)
                                                                  seen = s.CustomProperty.Description
                                                                  Return Nothing
                                                              End Function)
        Dim pd = TypeDescriptor.GetProperties(items)(0)
        ' An entry with OnClick set yields a UICustomEventEditor from its descriptor.
        Dim ed = CType(pd.GetEditor(GetType(Drawing.Design.UITypeEditor)), UICustomEventEditor)
        Dim ctx As New Ctx(pd)
        ' The editor reaches the entry only through ctx.PropertyDescriptor. The service provider
        ' is Nothing, so the editor gets no services from it.
        Assert.Equal("2019 (3)", ed.EditValue(ctx, Nothing, "2019 (3)"))
        Assert.Equal("2019|12|0", seen)
    End Sub

    ''' <summary>
    ''' Minimal context: Container and Instance stay Nothing, changes are always allowed, and no
    ''' services are offered.
    ''' </summary>
    Private Class Ctx
        Implements ITypeDescriptorContext
        Private ReadOnly _pd As PropertyDescriptor
        Public Sub New(pd As PropertyDescriptor)
            _pd = pd
        End Sub
        Public ReadOnly Property Container As IContainer Implements ITypeDescriptorContext.Container
        Public ReadOnly Property Instance As Object Implements ITypeDescriptorContext.Instance
        Public ReadOnly Property PropertyDescriptor As PropertyDescriptor Implements ITypeDescriptorContext.PropertyDescriptor
            Get
                Return _pd
            End Get
        End Property
        Public Sub OnComponentChanged() Implements ITypeDescriptorContext.OnComponentChanged
        End Sub
        Public Function OnComponentChanging() As Boolean Implements ITypeDescriptorContext.OnComponentChanging
            Return True
        End Function
        Public Function GetService(serviceType As Type) As Object Implements IServiceProvider.GetService
            Return Nothing
        End Function
    End Class

End Class
