''' <summary>
''' The criteria of DevEx.frmQueryBuilder, keyed by GUID_Item in the order they were added. They
''' are stored as XML, either in the form settings of the registry (Name is the form's registry
''' name, one value per filter entity) or in the file Name.
''' </summary>
Public Class clsQueryBuilderItems

    ''' <summary>
    ''' Keeps query-builder criteria in a dictionary for lookup by GUID_Item, plus a key list that
    ''' remembers the order in which they were added. Every change goes through Add, Remove or
    ''' Clear, which update both collections together. SaveProperties writes FilterItems in key
    ''' order as one XML-serialized list, either to a registry form setting or to a file.
    ''' LoadProperties reads that XML back and re-adds each item under its own GUID_Item.
    ''' </summary>
    Private ReadOnly _Items As New Dictionary(Of String, BaseClasses.clsQueryBuilderItem)
    Private ReadOnly _Keys As New List(Of String)

    Public ReadOnly Property GUID_Items As List(Of String)
        Get
            ' Returns a copy, so callers cannot change the stored order.
            Return New List(Of String)(_Keys)
        End Get
    End Property

    Public ReadOnly Property FilterItems As List(Of BaseClasses.clsQueryBuilderItem)
        Get
            ' Builds a new list on each call, in insertion order.
            Return _Keys.Select(Function(k) _Items(k)).ToList()
        End Get
    End Property

    ''' <summary>Nothing for an unknown key.</summary>
    Public ReadOnly Property Item(GUID_Item As String) As BaseClasses.clsQueryBuilderItem
        Get
            Dim oItem As BaseClasses.clsQueryBuilderItem = Nothing
            _Items.TryGetValue(GUID_Item, oItem)
            Return oItem
        End Get
    End Property

    Public Function Contains(GUID_Item As String) As Boolean
        Return _Items.ContainsKey(GUID_Item)
    End Function

    Public Sub Add(GUID_Item As String, oItem As BaseClasses.clsQueryBuilderItem)
        ' A duplicate key makes Dictionary.Add throw before _Keys is touched, so both collections
        ' stay in step.
        _Items.Add(GUID_Item, oItem)
        _Keys.Add(GUID_Item)
    End Sub

    Public Sub Remove(GUID_Item As String)
        If _Items.Remove(GUID_Item) Then _Keys.Remove(GUID_Item)
    End Sub

    Public Sub Clear()
        _Items.Clear()
        _Keys.Clear()
    End Sub

    Public Function SaveProperties(Name As String, IsRegistry As Boolean, AppTitle As String, FilterEntity As BaseClasses.clsEnums.eFilterEntity) As Boolean
        Try
            Dim oWriter As New IO.StringWriter
            Dim oSerializer As New Xml.Serialization.XmlSerializer(GetType(List(Of BaseClasses.clsQueryBuilderItem)))
            oSerializer.Serialize(oWriter, FilterItems)
            If IsRegistry Then
                ' The value name carries the enum's number, e.g. entity 2 gives "FilterItems_2",
                ' so each filter entity has its own value.
                Return New Standard.BaseClasses.clsRegistry().Save34uFormSetting(AppTitle, Name, "FilterItems_" & CInt(FilterEntity), oWriter.ToString)
            End If
            IO.File.WriteAllText(Name, oWriter.ToString)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>Replaces the criteria by the stored ones; nothing stored leaves them empty.</summary>
    Public Function LoadProperties(Name As String, IsRegistry As Boolean, AppTitle As String, FilterEntity As BaseClasses.clsEnums.eFilterEntity) As Boolean
        Try
            Dim sXml As String
            If IsRegistry Then
                sXml = New Standard.BaseClasses.clsRegistry().Get34uFormSetting(AppTitle, Name, "FilterItems_" & CInt(FilterEntity), "")
            Else
                sXml = IO.File.ReadAllText(Name)
            End If
            ' Runs only after a successful read, so a missing file keeps the current items.
            Clear()
            If sXml.Trim = "" Then Return False
            Dim oSerializer As New Xml.Serialization.XmlSerializer(GetType(List(Of BaseClasses.clsQueryBuilderItem)))
            For Each oItem As BaseClasses.clsQueryBuilderItem In CType(oSerializer.Deserialize(New IO.StringReader(sXml)), List(Of BaseClasses.clsQueryBuilderItem))
                ' A duplicate GUID_Item in the stored XML throws here, and the items added so far
                ' are kept while the function returns False.
                Add(oItem.GUID_Item, oItem)
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
