''' <summary>
''' Keeps the set of parent GUIDs linked to one file GUID in tblFilesMapping. It loads the set
''' lazily and writes back only the differences. GUID_Parents fills the list from the database on
''' first read. ParentsAdd, ParentsRemove and ParentsClear change the cached list in memory and set
''' the change flag. Store then reconciles the database rows with that list and updates the file's
''' change date. Assigning Application drops the cached list and the flag, so the next read reloads
''' through the new application's connection and transaction.
''' </summary>
Public Class clsFileMapping
  Private _App As clsApplication
  Private _GUID_File As String = ""
  Private _GUIDs_Parent As List(Of String) = Nothing
  Private _HasChanges As Boolean = False

  Public ReadOnly Property HasChanges
    Get
      Return _HasChanges
    End Get
  End Property

  Public ReadOnly Property GUID_Parents As List(Of String)
    Get
      ' Nothing means the list has not been loaded yet, so the first read queries the database.
      If _GUIDs_Parent Is Nothing Then FillParents()
      Return _GUIDs_Parent
    End Get
  End Property

  Public Property Application As clsApplication
    Get
      Return _App
    End Get
    Set(value As clsApplication)
      _App = value
      _GUIDs_Parent = Nothing
      _HasChanges = False
    End Set
  End Property

  Public Sub New(ByVal Application As clsApplication, ByVal GUID_File As String)
    _App = Application
    _GUID_File = GUID_File
    _GUIDs_Parent = Nothing
  End Sub


  Public Sub ParentsAdd(ByVal GUID_Parent As String)
    ' With a blank file GUID the edit methods do nothing, so no change is recorded.
    If _GUID_File.Trim = "" Then Exit Sub
    ' Going through GUID_Parents instead of the field loads the list first, so _GUIDs_Parent on
    ' the next line is not Nothing. The value is normalised the same way as the loaded entries, so
    ' duplicates are detected.
    If Not GUID_Parents.Contains(clsGlobalFunctions.FormatGUID_Std(GUID_Parent)) Then
      _GUIDs_Parent.Add(clsGlobalFunctions.FormatGUID_Std(GUID_Parent))
      _HasChanges = True
    End If
  End Sub

  Public Sub ParentsRemove(ByVal GUID_Parent As String)
    If _GUID_File.Trim = "" Then Exit Sub
    If GUID_Parents.Contains(clsGlobalFunctions.FormatGUID_Std(GUID_Parent)) Then
      _GUIDs_Parent.Remove(clsGlobalFunctions.FormatGUID_Std(GUID_Parent))
      _HasChanges = True
    End If
  End Sub

  Public Sub ParentsClear()
    If _GUID_File.Trim = "" Then Exit Sub
    ' The stored rows are not loaded here. Store then deletes every row for this file, because
    ' none of them appear in the empty list.
    _GUIDs_Parent = New List(Of String)
    _HasChanges = True
  End Sub

  Private Sub FillParents()
    Dim ds As DataSet
    Dim dr As DataRow
    Dim GUID As String
    _GUIDs_Parent = New List(Of String)
    ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Parent AS GUID_Parent FROM tblFilesMapping WHERE GUID_File=" & clsGlobalFunctions.FormatGUID(_GUID_File, _App.Database.OLEDBConnection), _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)
    For Each dr In ds.Tables(0).Rows
      GUID = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ((dr("GUID_Parent")), "").ToString)
      ' Duplicate rows in the table collapse to a single entry.
      If Not _GUIDs_Parent.Contains(GUID) Then _GUIDs_Parent.Add(GUID)
    Next
    _HasChanges = False
    ds?.Dispose()
  End Sub


  Public Sub [Store]()
    Dim SQL As String
    Dim dtNow As String
    Dim ds As DataSet
    Dim dr As DataRow
    Dim GUID As String
    Dim ParentsAdded As New List(Of String)
    If HasChanges = False Then Exit Sub
    ' If the list was never loaded or edited, there is nothing to reconcile.
    If _GUIDs_Parent Is Nothing Then Exit Sub
    dtNow = clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False)
    ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Parent AS GUID_Parent FROM tblFilesMapping WHERE GUID_File=" & clsGlobalFunctions.FormatGUID(_GUID_File, _App.Database.OLEDBConnection), _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)
    For Each dr In ds.Tables(0).Rows
      GUID = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ((dr("GUID_Parent")), "").ToString)
      ' Stored rows that are no longer in the list are deleted. Rows that are still listed go into
      ' ParentsAdded, so the insert loop skips them. For example, stored {A,B} and listed {B,C}
      ' deletes A, keeps B and inserts C.
      If Not _GUIDs_Parent.Contains(GUID) Then 'Löschen
        SQL = "DELETE FROM tblFilesMapping WHERE GUID_Parent=" & clsGlobalFunctions.FormatGUID(GUID, _App.Database.OLEDBConnection) & " AND GUID_File=" & clsGlobalFunctions.FormatGUID(_GUID_File, _App.Database.OLEDBConnection)
        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
      Else
        ParentsAdded.Add(GUID)
      End If
    Next
    For Each Parent_GUID As String In Me._GUIDs_Parent
      If clsGlobalFunctions.GUID_Empty(Parent_GUID) Then Continue For
      GUID = clsGlobalFunctions.FormatGUID_Std(Parent_GUID)
      If Not ParentsAdded.Contains(GUID) Then
        ' Each new link gets a freshly generated GUID_FileMapping key.
        SQL = "INSERT INTO tblFilesMapping (GUID_FileMapping,GUID_Parent,GUID_File) VALUES (" & clsGlobalFunctions.FormatGUID(System.Guid.NewGuid.ToString, _App.Database.OLEDBConnection) & "," & clsGlobalFunctions.FormatGUID(Parent_GUID, _App.Database.OLEDBConnection) & "," & clsGlobalFunctions.FormatGUID(_GUID_File, _App.Database.OLEDBConnection) & ")"
        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
      End If
    Next
    clsGlobalFunctions.UpdateChangeDateByGUID(_App, clsCloudTables.eCloudTables.tblFiles, _GUID_File)
    _HasChanges = False
  End Sub

  Public Sub Delete()
    ' All links for this file are removed. The cached list and the change flag are left as they
    ' were.
    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblFilesMapping WHERE GUID_File=" & clsGlobalFunctions.FormatGUID(_GUID_File, _App.Database.OLEDBConnection), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
    clsGlobalFunctions.UpdateChangeDateByGUID(_App, clsCloudTables.eCloudTables.tblFiles, _GUID_File)
  End Sub

End Class
