' Shows the change-protected items of one of four entity kinds in a read-only grid and lets the
' user mark selected rows so that their protection is lifted or kept. Choosing an entity in the
' combo, or setting ID_Entity, calls RefreshList. RefreshList loads the entity's table from
' LockItems and binds it to the grid. It then applies the visible columns, positions and widths
' stored in the registry under cRegistryName, using keys that end in the entity number, and
' finally reapplies the in-memory sort list. Unlock marks are kept only in
' _Hashtable_Unlocked_Items, keyed by entity. The Sperrdatum icon reflects these marks, and
' callers read them back through the default property GUIDs_Disable_LockStatus. _LoadingInProgress
' keeps the grid's moved, sorted and resized handlers from saving while the form rearranges
' columns itself.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.DevEx
Imports DevExpress.Utils.Menu

Imports System.ComponentModel
Imports System.Text

Namespace DevEx
Public Class frmLockedItems
  Inherits frmBase

#Region "Deklarationen"
  ''' <summary>
  ''' Registry section for every persisted setting of this form. Each key adds the entity number,
  ''' for example "Columns_" &amp; CInt(entity), so each entity keeps its own layout.
  ''' </summary>
  Private Const cRegistryName As String = "Forms.frmLockedItems"
  Private ReadOnly _MenuHelfer As clsContextMenu = New clsContextMenu()
  Private _ContextMenu As DXPopupMenu = Nothing
  ''' <summary>
  ''' Declared WithEvents so ApplyButtonClick reaches ApplyColSelection. It is created lazily,
  ''' reused on each ShowColumnSelector call and disposed in the Disposed handler.
  ''' </summary>
  Private WithEvents _ColSelection As frmColumnSelection = Nothing
  ''' <summary>
  ''' The entity shown in the grid. The default Beobachtungen matches the value the combo is set to
  ''' in the Shown handler.
  ''' </summary>
  Private _ID_Entity As clsEnums.eLockEntity = clsEnums.eLockEntity.Beobachtungen
  ''' <summary>
  ''' The table bound by RefreshList. ApplyColumnsPositionToGrid checks grid columns against it, so
  ''' only real data columns get appended to the stored order.
  ''' </summary>
  Private _DataTable As DataTable
  ''' <summary>
  ''' Holds entries of the form "Name|Ascending" or "Name|Descending". Only the sort-changed handler
  ''' fills it and only ApplySortedColumnsToGrid reads it, so the order survives a reload within
  ''' this form instance.
  ''' </summary>
  Private _SortedColumns As List(Of String) = New List(Of String)
  ''' <summary>
  ''' Column names from the stored Columns_ setting, or from the default StdFields list. Each name
  ''' is also its own key, so the stored list must not repeat a name.
  ''' </summary>
  Private _VisibleFields As Collection = New Collection
  ''' <summary>
  ''' Replaced with AllFields on every SetVisibleColumns call, then stripped of the visible names.
  ''' Whatever remains is hidden in the grid.
  ''' </summary>
  Private _ExcludeColumns As Collection = New Collection
  ''' <summary>
  ''' Maps an entity to a List(Of String) of standardized GUIDs the user marked for unlocking. The
  ''' data stays in memory here; the form writes nothing to tblLockStatus.
  ''' </summary>
  Private _Hashtable_Unlocked_Items As Hashtable = New Hashtable

  ''' <summary>
  ''' Records the user's answer to whether locked observations under unlocked places may be unlocked
  ''' too. Unknown means the question has not been asked yet.
  ''' </summary>
  Public Enum eUnlockChildItems
    Unknown
    Unlock
    Lock
  End Enum

  ''' <summary>
  ''' Only Check_Disable_Lock_Geometrie sets this field, and it is never reset to Unknown. The
  ''' question is therefore asked at most once per form instance, and later places reuse the answer.
  ''' </summary>
  Private _Unlock_Child_Items As eUnlockChildItems = eUnlockChildItems.Unknown

  ''' <summary>
  ''' True while RefreshList or ApplyColSelection reshapes the grid. The moved, sorted and resized
  ''' handlers return early so they don't overwrite stored settings with intermediate states.
  ''' </summary>
  Private _LoadingInProgress As Boolean = False

  Private _Bildliste As ImageList = Nothing
  ''' <summary>
  ''' Built on first use. Index 0 is the lock icon and index 1 is an empty 16x16 bitmap, matching
  ''' cBild_Gesperrt and cBild_Frei by the order in which they are added. Creating it in components
  ''' ties it to the form's container.
  ''' </summary>
  Private ReadOnly Property Bildliste As ImageList
    Get
      If _Bildliste Is Nothing Then
        _Bildliste = New ImageList(components)
        With _Bildliste
          .ColorDepth = ColorDepth.Depth32Bit
          .ImageSize = New Size(16, 16)
          .Images.Add("gesperrt", Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Sperren))
          .Images.Add("frei", New Bitmap(16, 16))
        End With
      End If
      Return _Bildliste
    End Get
  End Property

  Private Const cBild_Gesperrt As Integer = 0
  Private Const cBild_Frei As Integer = 1

  ''' <summary>
  ''' Menu_Clicked identifies the chosen entry by comparing its Tag with these IDs.
  ''' </summary>
  Private Const cCMenu_ShowColumnSelector As Integer = 200001
  Private Const cCMenu_EnableLock As Integer = 200002
  Private Const cCMenu_DisableLock As Integer = 200003
  Private Const cCMenu_CopyValue As Integer = 200004

  Public Property Application As clsApplication = New clsApplication
#End Region

  ''' <summary>
  ''' Calls Clear_GUID_Items on LockItems for all four entities before the dialog is used.
  ''' </summary>
  Public Sub New()
    ' Dieser Aufruf ist für den Designer erforderlich.
    InitializeComponent()

    ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
    Application.NetObjects.LockItems.Clear_GUID_Items(clsEnums.eLockEntity.Beobachtungen)
    Application.NetObjects.LockItems.Clear_GUID_Items(clsEnums.eLockEntity.OrteUndGebiete)
    Application.NetObjects.LockItems.Clear_GUID_Items(clsEnums.eLockEntity.Beobachter)
    Application.NetObjects.LockItems.Clear_GUID_Items(clsEnums.eLockEntity.Herkunft)
  End Sub

#Region "Auto-Scaling Helfer (DPI-Scaling)"
  ''' <summary>
  ''' Pins the filter layout item to the filter bar's minimum height so DPI scaling cannot stretch
  ''' or squash it. A height of zero or less means the value isn't known yet, so the layout is left
  ''' unchanged.
  ''' </summary>
  Private Sub UebernehmeMasse()
    Dim H_Filterbar As Integer = Me.SimpleFilterBar.MinimumSize.Height

    If H_Filterbar <= 0 Then Return

    Me.LayoutMain.BeginUpdate()
    Me.itemFilter.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    Me.itemFilter.MinSize = New Size(0, H_Filterbar)
    Me.itemFilter.MaxSize = New Size(0, H_Filterbar)
    Me.LayoutMain.EndUpdate()
  End Sub

  Protected Overrides Sub OnLoad(e As EventArgs)
    MyBase.OnLoad(e)
    UebernehmeMasse()
    ' Runs once immediately and again through BeginInvoke after queued messages, so the height
    ' still holds once the first layout pass has finished.
    If Me.IsHandleCreated Then
      Me.BeginInvoke(New MethodInvoker(AddressOf UebernehmeMasse))
    End If
  End Sub

  ''' <summary>
  ''' After a DPI change the resize is deferred so that it uses the filter bar's updated minimum
  ''' height.
  ''' </summary>
  Protected Overrides Sub OnDpiChangedAfterParent(e As EventArgs)
    MyBase.OnDpiChangedAfterParent(e)
    If Me.IsHandleCreated Then
      Me.BeginInvoke(New MethodInvoker(AddressOf UebernehmeMasse))
    End If
  End Sub
#End Region

  Public ReadOnly Property Unlock_Child_Items() As eUnlockChildItems
    Get
      Return _Unlock_Child_Items
    End Get
  End Property

  ''' <summary>
  ''' Returns the unlock list stored for the entity, or a new empty list. For Beobachtungen with
  ''' _Unlock_Child_Items = Unlock, it adds every locked observation (ID_LockType &gt; 0) in
  ''' tblDaten or tblTrash whose place is on the unlocked place list. The stored list object is
  ''' returned and extended directly, so added GUIDs stay in the hashtable.
  ''' </summary>
  Default Public ReadOnly Property GUIDs_Disable_LockStatus(ID_Entity As clsEnums.eLockEntity) As List(Of String)
    Get
      Dim GUIDsReturn As List(Of String)
      Dim GUIDsEntity As List(Of String)
      Dim ds As DataSet
      Dim sSelect As String
      Dim StrTrenner As StringBuilder = New StringBuilder
      Dim GUID As String
      Dim i As Integer

      If _Hashtable_Unlocked_Items.ContainsKey(ID_Entity) Then
        GUIDsReturn = _Hashtable_Unlocked_Items.Item(ID_Entity)
      Else
        GUIDsReturn = New List(Of String)
      End If

      If _Unlock_Child_Items = eUnlockChildItems.Unlock And ID_Entity = eLockEntity.Beobachtungen Then
        If _Hashtable_Unlocked_Items.ContainsKey(eLockEntity.OrteUndGebiete) Then
          GUIDsEntity = _Hashtable_Unlocked_Items.Item(eLockEntity.OrteUndGebiete)
        Else
          GUIDsEntity = New List(Of String)
        End If
        StrTrenner.Clear()
        ' Collects place GUIDs into a comma-separated batch and queries when the text exceeds
        ' MaxQueryLength or at the last index. With three places and a large limit there is a
        ' single pair of queries at i = 2.
        For i = 0 To GUIDsEntity.Count - 1
          If GUIDsEntity.Item(i).Trim = "" Then
            ' Blank entries are skipped, except at the last index when a batch is still pending;
            ' that case falls through so the final batch is still queried.
            If i < GUIDsEntity.Count - 1 OrElse StrTrenner.Length = 0 Then Continue For
          ElseIf StrTrenner.ToString.Trim = "" Then
            StrTrenner.Append(clsGlobalFunctions.FormatGUID(GUIDsEntity.Item(i), Application.Database.OLEDBConnection, ",", True))
          Else
            StrTrenner.Append("," & clsGlobalFunctions.FormatGUID(GUIDsEntity.Item(i), Application.Database.OLEDBConnection, ",", True))
          End If
          If StrTrenner.Length > Application.Database.MaxQueryLength Or i = GUIDsEntity.Count - 1 Then
            ' Finds locked items that are observation records at the batched places. FormatGUID
            ' supplies the literal form needed for the IN list.
            sSelect = "SELECT GUID_Item AS GUID_Item FROM tblLockStatus WHERE tblLockStatus.GUID_Item IN (SELECT GUID_Daten FROM tblDaten WHERE GUID_Ort IN (" & StrTrenner.ToString & ")) AND tblLockStatus.ID_LockType > 0"
            ds = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, sSelect, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
            If ds.Tables(0).Rows.Count > 0 Then
              For Each dr As DataRow In ds.Tables(0).Rows
                GUID = clsGlobalFunctions.NZ(dr.Item("GUID_Item"), "").ToString

                If GUID.Trim = "" Then
                Else
                  ' Standardizing the GUID makes Contains match the form used by Menu_Clicked and
                  ' the cell formatter.
                  GUID = clsGlobalFunctions.FormatGUID_Std(GUID)
                  If Not GUIDsReturn.Contains(GUID) Then
                    GUIDsReturn.Add(GUID)
                  End If
                End If

              Next
            End If
            ds.Dispose()

            ' Repeats the lookup for records in tblTrash, which the combo shows together with
            ' observations as "Beobachtungen/Papierkorb".
            sSelect = "SELECT GUID_Item AS GUID_Item FROM tblLockStatus WHERE tblLockStatus.GUID_Item IN (SELECT GUID_Daten FROM tblTrash WHERE GUID_Ort IN (" & StrTrenner.ToString & ")) AND tblLockStatus.ID_LockType > 0"
            ds = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, sSelect, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
            If ds.Tables(0).Rows.Count > 0 Then
              For Each dr As DataRow In ds.Tables(0).Rows
                GUID = clsGlobalFunctions.NZ(dr.Item("GUID_Item"), "").ToString

                If GUID.Trim = "" Then
                Else
                  GUID = clsGlobalFunctions.FormatGUID_Std(GUID)
                  If Not GUIDsReturn.Contains(GUID) Then
                    GUIDsReturn.Add(GUID)
                  End If
                End If

              Next
            End If
            ds.Dispose()

            ' Starts an empty batch after both queries have run.
            StrTrenner.Clear()
          End If
        Next
      End If
      Return GUIDsReturn
    End Get
  End Property


  ''' <summary>
  ''' Joins the unlock list with Seperator, which defaults to "|". An empty list gives an empty
  ''' string.
  ''' </summary>
  Public ReadOnly Property GUIDs_Disable_LockStatus_String(ID_Entity As clsEnums.eLockEntity, Optional Seperator As String = "|") As String
    Get
      Dim StrTrenner As StringBuilder = New StringBuilder
      Dim GUIDs As List(Of String) = Me.GUIDs_Disable_LockStatus(ID_Entity)

      For Each GUID As String In GUIDs
        If StrTrenner.ToString.Trim = "" Then
          StrTrenner.Append(GUID)
        Else
          StrTrenner.Append(Seperator & GUID)
        End If
      Next

      Return StrTrenner.ToString
    End Get
  End Property

  ''' <summary>
  ''' These GUID helpers pass straight through to LockItems and return its Boolean result unchanged.
  ''' </summary>
  Public Function GUIDs_Add(ID_Entity As clsEnums.eLockEntity, GUIDs As List(Of String)) As Boolean
    Return Application.NetObjects.LockItems.Add_GUIDs_Item(ID_Entity, GUIDs)
  End Function

  Public Function GUIDs_Add(ID_Entity As clsEnums.eLockEntity, GUIDs As clsGUIDCollection) As Boolean
    Return Application.NetObjects.LockItems.Add_GUIDs_Item(ID_Entity, GUIDs)
  End Function

  Public Function GUID_Add(ID_Entity As clsEnums.eLockEntity, GUID As String) As Boolean
    Return Application.NetObjects.LockItems.Add_GUID_Item(ID_Entity, GUID)
  End Function

  Public Function GUID_Remove(ID_Entity As clsEnums.eLockEntity, GUID As String) As Boolean
    Return Application.NetObjects.LockItems.Remove_GUID_Item(ID_Entity, GUID)
  End Function

  Public Function GUIDs_Clear(ID_Entity As clsEnums.eLockEntity) As Boolean
    Return Application.NetObjects.LockItems.Clear_GUID_Items(ID_Entity)
  End Function

  ''' <summary>
  ''' The setter reloads only when the value actually changes. It does not update cboEntity, so the
  ''' combo can show a different entity than the grid.
  ''' </summary>
  Public Property ID_Entity() As clsEnums.eLockEntity
    Get
      Return _ID_Entity
    End Get
    Set(value As clsEnums.eLockEntity)
      If _ID_Entity <> value Then
        _ID_Entity = value
        RefreshList()
      End If
    End Set
  End Property

  ''' <summary>
  ''' Fills the combo with each entity's integer value on every Shown event. RefreshList is called
  ''' explicitly because setting Value to the already current Beobachtungen doesn't trigger a reload
  ''' in cboEntity_ValueChanged.
  ''' </summary>
  Private Sub frmLockedItems_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
    With Me.cboEntity
      .Clear()
      .AddItem(CInt(clsEnums.eLockEntity.Beobachter), "Beobachter")
      .AddItem(CInt(clsEnums.eLockEntity.Beobachtungen), "Beobachtungen/Papierkorb")
      .AddItem(CInt(clsEnums.eLockEntity.Herkunft), "Herkunft")
      .AddItem(CInt(clsEnums.eLockEntity.OrteUndGebiete), "Orte und Gebiete")
      .Value = CInt(clsEnums.eLockEntity.Beobachtungen)
    End With

    RefreshList()
  End Sub

  ''' <summary>
  ''' Calls Items_Remove_GUIDs_UnLocked on LockItems for each of the four entities.
  ''' </summary>
  Public Sub Remove_Unlocked_Items()
    Application.NetObjects.LockItems.Items_Remove_GUIDs_UnLocked(eLockEntity.Beobachtungen)
    Application.NetObjects.LockItems.Items_Remove_GUIDs_UnLocked(eLockEntity.OrteUndGebiete)
    Application.NetObjects.LockItems.Items_Remove_GUIDs_UnLocked(eLockEntity.Beobachter)
    Application.NetObjects.LockItems.Items_Remove_GUIDs_UnLocked(eLockEntity.Herkunft)
  End Sub

  ''' <summary>
  ''' Without a database connection it returns and leaves the grid untouched. SetVisibleColumns runs
  ''' before binding, while the column settings are applied afterwards because the grid has its
  ''' columns only once it is bound.
  ''' </summary>
  Public Sub RefreshList()
    If Application.Database.OLEDBConnection Is Nothing Then Return

    _LoadingInProgress = True

    With Me.GridGroupingControl
      .BeginUpdate()

      Me.UseWaitCursor = True
      Me.Cursor = Cursors.WaitCursor

      SetVisibleColumns()

      _DataTable = Application.NetObjects.LockItems.DataTable(_ID_Entity)
      With Me.GridGroupingControl
        .IsReadOnly = True
        ' Clearing DataSource first forces a rebind even when LockItems returns the same table
        ' object.
        .DataSource = Nothing
        .DataSource = _DataTable
        .BildlaufWaagerecht = GridEx.eBildlauf.BeiBedarf
        .BildlaufSenkrecht = GridEx.eBildlauf.BeiBedarf
        .MultiSelect = True
        .SelectionBackColor = Application.System.SelectionColor
        .SelectionTextColor = Color.Black
        .SpalteBildliste("Sperrdatum") = Bildliste
      End With
      ' Selects the first row.
      Me.GridGroupingControl.ZeileAuswaehlen(0, True)

      ApplyVisibleColumnsToGrid()
      ApplyColumnsPositionToGrid()
      ApplyColumnsWidthToGrid()
      ApplySortedColumnsToGrid()
      CreateContextMenu()
      With Me.SimpleFilterBar
        ' The filter bar gets the new table. Filter text that is not empty is reapplied, so the
        ' filter carries over when the entity changes.
        .SetDataTable(_DataTable, False)
        .SetFocusToFilterText()
      End With
      If Me.SimpleFilterBar.FilterText.Trim <> "" Then
        Me.SimpleFilterBar.ApplyFilterText()
      End If
      Me.GridGroupingControl.EndUpdate(True)

      ' Widths are fitted automatically only when nothing is stored yet for this entity.
      If Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "ColumnsWidth_" & CInt(ID_Entity).ToString, "").Trim = "" Then
        .SpaltenbreitenAutomatischAnpassen(400)
      End If

      Me.Cursor = Cursors.Default
      Me.UseWaitCursor = False

      _LoadingInProgress = False
    End With
  End Sub

  ''' <summary>
  ''' The filter bar supplies a filtered BindingSource, and the grid is rebound to it in place of
  ''' the raw table.
  ''' </summary>
  Private Sub SimpleFilterBar_BindingSourceChanged(ByVal BindingSource As BindingSource) Handles SimpleFilterBar.BindingSourceChanged
    Me.Cursor = Cursors.WaitCursor

    Me.GridGroupingControl.DataSource = BindingSource

    Me.Cursor = Cursors.Default
  End Sub

  Public Sub ClearFilter()
    Me.SimpleFilterBar.FilterText = ""
  End Sub


#Region "Spaltenauswahl"

  ''' <summary>
  ''' Prepares the column dialog for all four entities, whatever entity is current. A column is
  ''' checked when its trimmed name matches an entry in the stored Columns_ list, ignoring case;
  ''' StdFields serves as the default. The dialog opens on the current entity and is modal. Apply is
  ''' handled through ApplyButtonClick.
  ''' </summary>
  Public Sub ShowColumnSelector()
    If _ColSelection Is Nothing Then
      _ColSelection = New frmColumnSelection()
    End If

    _ColSelection.Application = Application

    Me.Cursor = Cursors.WaitCursor
    Me.Refresh()

    _ColSelection.ClearTypes()

    Dim VisibleFields As String
    Dim VisibleFieldsArray As String()

    Dim strTrenner As StringBuilder = New StringBuilder
    ' Builds the default "|"-joined list that is used when the registry holds nothing for this
    ' entity.
    For Each Spalte As String In Application.NetObjects.LockItems.StdFields(clsEnums.eLockEntity.Beobachtungen)
      If strTrenner.ToString = "" Then
        strTrenner.Append(Spalte.ToString.Trim)
      Else
        strTrenner.Append("|" & Spalte.ToString.Trim)
      End If
    Next
    VisibleFields = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns_" & CInt(clsEnums.eLockEntity.Beobachtungen).ToString, strTrenner.ToString)
    VisibleFieldsArray = VisibleFields.Split("|"c)

    With _ColSelection
      .AddType("Beobachtungen", clsEnums.eLockEntity.Beobachtungen)
      Dim Checked As Boolean

      For Each Spalte As String In Application.NetObjects.LockItems.AllFields(clsEnums.eLockEntity.Beobachtungen)
        If Spalte.Trim = "" Then Continue For
        Checked = False
        For Each tSpalte As String In VisibleFieldsArray
          If tSpalte.ToLower.Trim = Spalte.ToLower.Trim Then
            Checked = True
            Exit For
          End If
        Next
        .AddTypeColumn("Beobachtungen", Spalte.ToString.Trim, Spalte.ToString.Trim, Checked)
      Next

      strTrenner = New StringBuilder
      For Each Spalte As String In Application.NetObjects.LockItems.StdFields(clsEnums.eLockEntity.OrteUndGebiete)
        If strTrenner.ToString = "" Then
          strTrenner.Append(Spalte.ToString.Trim)
        Else
          strTrenner.Append("|" & Spalte.ToString.Trim)
        End If
      Next
      VisibleFields = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns_" & CInt(clsEnums.eLockEntity.OrteUndGebiete).ToString, strTrenner.ToString)
      VisibleFieldsArray = VisibleFields.Split("|"c)

      .AddType("Orte und Gebiete", clsEnums.eLockEntity.OrteUndGebiete)

      For Each Spalte As String In Application.NetObjects.LockItems.AllFields(clsEnums.eLockEntity.OrteUndGebiete)
        If Spalte.Trim = "" Then Continue For
        Checked = False
        For Each tSpalte As String In VisibleFieldsArray
          If tSpalte.ToLower.Trim = Spalte.ToLower.Trim Then
            Checked = True
            Exit For
          End If
        Next
        .AddTypeColumn("Orte und Gebiete", Spalte.ToString.Trim, Spalte.ToString.Trim, Checked)
      Next

      strTrenner = New StringBuilder
      For Each Spalte As String In Application.NetObjects.LockItems.StdFields(clsEnums.eLockEntity.Beobachter)
        If strTrenner.ToString = "" Then
          strTrenner.Append(Spalte.ToString.Trim)
        Else
          strTrenner.Append("|" & Spalte.ToString.Trim)
        End If
      Next
      VisibleFields = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns_" & CInt(clsEnums.eLockEntity.Beobachter).ToString, strTrenner.ToString)
      VisibleFieldsArray = VisibleFields.Split("|"c)

      .AddType("Beobachter", clsEnums.eLockEntity.Beobachter)

      For Each Spalte As String In Application.NetObjects.LockItems.AllFields(clsEnums.eLockEntity.Beobachter)
        If Spalte.Trim = "" Then Continue For
        Checked = False
        For Each tSpalte As String In VisibleFieldsArray
          If tSpalte.ToLower.Trim = Spalte.ToLower.Trim Then
            Checked = True
            Exit For
          End If
        Next
        .AddTypeColumn("Beobachter", Spalte.ToString.Trim, Spalte.ToString.Trim, Checked)
      Next

      strTrenner = New StringBuilder
      For Each Spalte As String In Application.NetObjects.LockItems.StdFields(clsEnums.eLockEntity.Herkunft)
        If strTrenner.ToString = "" Then
          strTrenner.Append(Spalte.ToString.Trim)
        Else
          strTrenner.Append("|" & Spalte.ToString.Trim)
        End If
      Next
      VisibleFields = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns_" & CInt(clsEnums.eLockEntity.Herkunft).ToString, strTrenner.ToString)
      VisibleFieldsArray = VisibleFields.Split("|"c)

      .AddType("Herkunft", clsEnums.eLockEntity.Herkunft)

      For Each Spalte As String In Application.NetObjects.LockItems.AllFields(clsEnums.eLockEntity.Herkunft)
        If Spalte.Trim = "" Then Continue For
        Checked = False
        For Each tSpalte As String In VisibleFieldsArray
          If tSpalte.ToLower.Trim = Spalte.ToLower.Trim Then
            Checked = True
            Exit For
          End If
        Next
        .AddTypeColumn("Herkunft", Spalte.ToString.Trim, Spalte.ToString.Trim, Checked)
      Next

      .FillTypes()
      .SelectedType = _ID_Entity
    End With

    Me.Cursor = Cursors.Default

    _ColSelection.ShowDialog(Me)
    Me.Cursor = Cursors.Default
  End Sub

  ''' <summary>
  ''' Rewrites the stored column order after the user moves a column to index Position. With nothing
  ''' stored yet, it saves the full current order. Otherwise it drops the moved column and reinserts
  ''' it after its new left neighbour. Example: stored "A|B|C|", C moved to index 1 with A before
  ''' it, gives "A|C|B|".
  ''' </summary>
  Private Sub GridGroupingControl_SpalteVerschoben(ByVal Position As Integer) Handles GridGroupingControl.SpalteVerschoben
    Dim VisibleColumns As String
    Dim VisibleColumnsArray As String()
    Dim NewString As StringBuilder = New StringBuilder
    Dim PreColumn As String
    Dim CurrentColumn As String
    Dim mySpaltenNamen As List(Of String)

    If _LoadingInProgress Then Exit Sub

    With Me.GridGroupingControl
      mySpaltenNamen = .SpaltenNamen
      If Position < 0 Then Exit Sub
      If Position >= mySpaltenNamen.Count Then Exit Sub
    End With

    VisibleColumns = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "ColumnsPosition_" & CInt(ID_Entity).ToString, "")

    If VisibleColumns.Trim <> "" Then
      If Position > 0 Then
        PreColumn = mySpaltenNamen.Item(Position - 1)
      Else
        PreColumn = ""
        ' At index 0 there is no neighbour, so the moved column is written first.
        NewString.Append(mySpaltenNamen.Item(Position) & "|")
      End If
      VisibleColumnsArray = VisibleColumns.Split("|"c)

      For i As Integer = 0 To VisibleColumnsArray.Length - 1
        CurrentColumn = VisibleColumnsArray(i)
        If CurrentColumn <> mySpaltenNamen.Item(Position) Then
          If CurrentColumn.Trim <> "" Then
            NewString.Append(CurrentColumn & "|")
            If CurrentColumn = PreColumn Then
              NewString.Append(mySpaltenNamen.Item(Position) & "|")
            End If
          End If
        End If
      Next
    Else
      For Each Column As String In mySpaltenNamen
        NewString.Append(Column & "|")
      Next

    End If

    Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "ColumnsPosition_" & CInt(ID_Entity).ToString, NewString.ToString)
  End Sub

  ''' <summary>
  ''' Reads the name at a grid column index.
  ''' </summary>
  Public ReadOnly Property ColumnName(ColIndex As Integer) As String
    Get
      Return Me.GridGroupingControl.SpaltenNamen.Item(ColIndex)
    End Get
  End Property

  Private Sub _ColSelection_ApplyButtonClick() Handles _ColSelection.ApplyButtonClick
    ApplyColSelection()
  End Sub

#End Region

#Region "Kontextmenü"
  ''' <summary>
  ''' Rebuilt on every RefreshList call. Every entry routes to Menu_Clicked.
  ''' </summary>
  Private Sub CreateContextMenu()
    _ContextMenu = _MenuHelfer.MenueAnlegen(Me.GridGroupingControl)
    _MenuHelfer.EintragAnlegen(
      _ContextMenu, cCMenu_CopyValue,
      "Kopieren",
      Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Kopieren),
      "Kopieren",
      AddressOf Menu_Clicked)
    _MenuHelfer.TrennerSetzen(0)
    _MenuHelfer.EintragAnlegen(
      _ContextMenu, cCMenu_EnableLock,
      "Änderungsschutz aktivieren",
      Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Sperren),
      "Änderungsschutz aktivieren",
      AddressOf Menu_Clicked)
    _MenuHelfer.EintragAnlegen(
      _ContextMenu, cCMenu_DisableLock,
      "Änderungsschutz deaktivieren",
      Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Entsperren),
      "Änderungsschutz deaktivieren",
      AddressOf Menu_Clicked)
    _MenuHelfer.TrennerSetzen(0)
    _MenuHelfer.EintragAnlegen(
      _ContextMenu, cCMenu_ShowColumnSelector,
      "Spaltenkonfiguration",
        Nothing,
      "Spaltenauswahl anpassen",
      AddressOf Menu_Clicked)

    Me.GridGroupingControl.ContextMenuDev = _ContextMenu
  End Sub

  ''' <summary>
  ''' Returns whether a place may be unlocked. The answer is True when no locked observation in
  ''' tblDaten or tblTrash references the place. Otherwise the user is asked once, and only the
  ''' answer Unlock returns True. That same answer makes GUIDs_Disable_LockStatus include those
  ''' observations.
  ''' </summary>
  Private Function Check_Disable_Lock_Geometrie(GUID_Ort As String) As Boolean
    Dim ds As DataSet

    ds = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT COUNT(*) AS Anzahl FROM tblLockStatus WHERE tblLockStatus.GUID_Item IN (SELECT GUID_Daten FROM tblDaten WHERE GUID_Ort=" & clsGlobalFunctions.FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True) & " UNION SELECT GUID_Daten FROM tblTrash WHERE GUID_Ort=" & clsGlobalFunctions.FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True).ToUpper & ") AND tblLockStatus.ID_LockType > 0", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)

    If ds.Tables(0).Rows.Count = 0 Then
      'Nachfrage in Anhängigkeit des selektierten Locktype überflüssig
      Check_Disable_Lock_Geometrie = True
    ElseIf CInt(clsGlobalFunctions.NZ(ds.Tables(0).Rows.Item(0).Item("Anzahl"), 0)) = 0 Then
      'Nachfrage in Anhängigkeit des selektierten Locktype überflüssig
      Check_Disable_Lock_Geometrie = True
    Else
      If _Unlock_Child_Items = eUnlockChildItems.Unknown Then

        If clsTaskDialog.ZeigeMeldung(Nothing, "Orte mit geschützten Beobachtungen", "Einer oder mehrere der von Ihnen ausgewählten Orte besitzen geschützte Beobachtungen." & vbNewLine & vbNewLine & "Falls Sie für diese Orte den Änderungsschutz deaktivieren möchten, muss der Änderungsschutz auch für die abhängigen Beobachtungen deaktiviert werden." & vbNewLine & vbNewLine & "Möchten Sie den Änderungsschutz für diese Orte wirklich deaktivieren?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
          _Unlock_Child_Items = eUnlockChildItems.Unlock
        Else
          _Unlock_Child_Items = eUnlockChildItems.Lock
        End If
      End If
      Select Case _Unlock_Child_Items
        Case eUnlockChildItems.Unlock
          Check_Disable_Lock_Geometrie = True
        Case Else
          Check_Disable_Lock_Geometrie = False
      End Select
    End If
  End Function

  Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As EventArgs)
    Dim ID As Object = Nothing
    Dim MenuItem As DXMenuItem = TryCast(sender, DXMenuItem)

    If MenuItem IsNot Nothing Then
      ID = MenuItem.Tag
    End If

    ' Entries whose Tag is not numeric are ignored.
    If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(ID) Then Exit Sub

    Dim GUIDs As List(Of String)
    Dim GUID As String

    Select Case CType(ID, Integer)
      Case cCMenu_CopyValue
        If Me.GridGroupingControl.LastContextMenuValue.Length = 0 Then Exit Sub
        Clipboard.SetText(Me.GridGroupingControl.LastContextMenuValue)

      ' Takes the entity's list out of the hashtable, adds the standardized GUID_Item of each
      ' selected row and stores the list again. It is removed first because Hashtable.Add throws
      ' on an existing key. Places are only added after Check_Disable_Lock_Geometrie agrees.
      ' Refresh redraws the Sperrdatum icons.
      Case cCMenu_DisableLock
        If _Hashtable_Unlocked_Items.ContainsKey(ID_Entity) Then
          GUIDs = _Hashtable_Unlocked_Items.Item(ID_Entity)
          _Hashtable_Unlocked_Items.Remove(ID_Entity)
        Else
          GUIDs = New List(Of String)
        End If
        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True

        For i As Integer = 0 To Me.GridGroupingControl.AnzahlAusgewaehlt - 1
          GUID = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(Me.GridGroupingControl.AusgewaehlterWert(i, "GUID_Item"), "").ToString)
          If Not GUIDs.Contains(GUID) Then
            Select Case ID_Entity
              Case eLockEntity.Beobachtungen
                GUIDs.Add(GUID)

              Case eLockEntity.OrteUndGebiete
                If Check_Disable_Lock_Geometrie(GUID) = True Then
                  GUIDs.Add(GUID)
                End If

              Case eLockEntity.Beobachter, eLockEntity.Herkunft
                GUIDs.Add(GUID)
            End Select
          End If
        Next

        _Hashtable_Unlocked_Items.Add(ID_Entity, GUIDs)

        Me.GridGroupingControl.Refresh()
        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False

      ' Removes the selected rows' GUIDs from the unlock list, so their lock icon returns on
      ' refresh.
      Case cCMenu_EnableLock
        If _Hashtable_Unlocked_Items.ContainsKey(ID_Entity) Then
          GUIDs = _Hashtable_Unlocked_Items.Item(ID_Entity)
          _Hashtable_Unlocked_Items.Remove(ID_Entity)
        Else
          GUIDs = New List(Of String)
        End If
        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True
        For i As Integer = 0 To Me.GridGroupingControl.AnzahlAusgewaehlt - 1
          GUID = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(Me.GridGroupingControl.AusgewaehlterWert(i, "GUID_Item"), "").ToString)
          If GUIDs.Contains(GUID) Then
            GUIDs.Remove(GUID)
          End If
        Next
        _Hashtable_Unlocked_Items.Add(ID_Entity, GUIDs)
        Me.GridGroupingControl.Refresh()
        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False

      Case cCMenu_ShowColumnSelector
        Me.ShowColumnSelector()
    End Select
  End Sub

#End Region

  ''' <summary>
  ''' Saves the checked columns for the dialog's selected type. The grid is updated only when that
  ''' type is the entity on display. If any chosen column is missing from the grid, RefreshList
  ''' reloads everything; otherwise the column visibility and order are reapplied.
  ''' </summary>
  Sub ApplyColSelection()
    Dim ColSelectionTypeKey As Integer
    Dim neueSpalten As List(Of String)
    Dim VisibleColumns As StringBuilder = New StringBuilder

    If _ColSelection Is Nothing Then _ColSelection = New frmColumnSelection()

    _LoadingInProgress = True
    ' The type chosen in the dialog may differ from _ID_Entity, because the dialog lists all
    ' entities.
    ColSelectionTypeKey = CInt(_ColSelection.SelectedType)
    neueSpalten = _ColSelection.CheckedItems(False)

    For Each spalte As String In neueSpalten
      If VisibleColumns.ToString = "" Then
        VisibleColumns.Append(spalte.ToString.Trim)
      Else
        VisibleColumns.Append("|" & spalte.ToString.Trim)
      End If
    Next

    Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns_" & ColSelectionTypeKey.ToString, VisibleColumns.ToString)

    If CInt(_ID_Entity) = ColSelectionTypeKey Then
      SetVisibleColumns()

      If Not ApplyVisibleColumnsToGrid() Then
        RefreshList()
      Else
        ApplyColumnsPositionToGrid()
        With Me.GridGroupingControl
          .ResumeLayout()
        End With
      End If
    End If

    _LoadingInProgress = False
  End Sub

  ''' <summary>
  ''' Splits the entity's fields into visible and excluded columns. Example: AllFields A,B,C,D with
  ''' a stored value of "A|C" gives _VisibleFields A,C and _ExcludeColumns B,D.
  ''' </summary>
  Private Sub SetVisibleColumns()
    Dim VisibleFields As String
    Dim VisibleFieldsArray As String()

    Dim Trenner As StringBuilder = New StringBuilder
    For Each Spalte As String In Application.NetObjects.LockItems.StdFields(_ID_Entity)
      If Trenner.ToString = "" Then
        Trenner.Append(Spalte.ToString.Trim)
      Else
        Trenner.Append("|" & Spalte.ToString.Trim)
      End If
    Next
    VisibleFields = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns_" & CInt(ID_Entity).ToString, Trenner.ToString)
    VisibleFieldsArray = VisibleFields.Split("|"c)

    '_VisibleFields soll immer die in statu geladenen Spalten aus der Registry Enthalten
    'Die tatsächlich Sichtbaren können auch invisible sein
    _VisibleFields.Clear()
    _ExcludeColumns = Application.NetObjects.LockItems.AllFields(_ID_Entity)
    For Each Spalte As String In VisibleFieldsArray
      If _ExcludeColumns.Contains(Spalte) Then
        _ExcludeColumns.Remove(Spalte)
      End If
      _VisibleFields.Add(Spalte, Spalte, Nothing, Nothing)
    Next
  End Sub

  ''' <summary>
  ''' Saves only the sorted column names to ColumnsSorted_. The directions are kept only in
  ''' _SortedColumns, which is rebuilt here.
  ''' </summary>
  Private Sub GridGroupingControl_SortierungGeaendert() Handles GridGroupingControl.SortierungGeaendert
    If _LoadingInProgress Then Exit Sub

    Dim NewString As StringBuilder = New StringBuilder

    _SortedColumns.Clear()
    For Each SpaltenName As String In Me.GridGroupingControl.SortierteSpalten
      NewString.Append(SpaltenName & "|")
      If Me.GridGroupingControl.SpalteSortiertAbsteigend(SpaltenName) Then
        _SortedColumns.Add(SpaltenName & "|" & ListSortDirection.Descending.ToString)
      Else
        _SortedColumns.Add(SpaltenName & "|" & ListSortDirection.Ascending.ToString)
      End If
    Next
    Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "ColumnsSorted_" & CInt(ID_Entity).ToString, NewString.ToString)
  End Sub

  ''' <summary>
  ''' Shows every column in _VisibleFields and hides the excluded ones. ID_Locktype is always
  ''' hidden. Returns False when a visible field has no matching grid column, which makes
  ''' ApplyColSelection reload.
  ''' </summary>
  Public Function ApplyVisibleColumnsToGrid() As Boolean
    Dim Ergebnis As Boolean = True

    With Me.GridGroupingControl
      .SuspendLayout()

      For Each Spalte As String In _VisibleFields
        If Not .Column_Contains(Spalte) Then
          Ergebnis = False
        Else
          .SpalteSichtbar(Spalte) = True
        End If
      Next

      For Each Spalte As String In _ExcludeColumns
        If .Column_Contains(Spalte) Then
          .SpalteSichtbar(Spalte) = False
        End If
      Next

      .SpalteSichtbar("ID_Locktype") = False
      .ResumeLayout()
    End With
    Return Ergebnis
  End Function

  ''' <summary>
  ''' Reapplies the sort entries in their stored order. An entry that doesn't split into exactly two
  ''' parts is skipped.
  ''' </summary>
  Private Sub ApplySortedColumnsToGrid()
    With Me.GridGroupingControl
      Dim SortValues As String()

      For Each Sort As String In _SortedColumns
        SortValues = Sort.Split("|"c)
        If SortValues.Length <> 2 Then
          Continue For
        End If
        .SortierenNach(SortValues(0), SortValues(1).Trim.ToUpper = ListSortDirection.Descending.ToString.ToUpper, True)
      Next
    End With
  End Sub


  ''' <summary>
  ''' Stored widths are converted with StringToHashTable, and only columns the grid contains get a
  ''' width.
  ''' </summary>
  Public Sub ApplyColumnsWidthToGrid()
    Dim values As String = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "ColumnsWidth_" & CInt(ID_Entity).ToString, "")
    Dim Breiten As Hashtable = clsGlobalFunctions.StringToHashTable(values)
    With Me.GridGroupingControl
      For Each key As String In Breiten.Keys
        If .Column_Contains(key) Then
          .SpalteBreite(key) = CInt(Breiten.Item(key))
        End If
      Next
    End With
  End Sub

  ''' <summary>
  ''' Places the stored columns from the end. The counter starts at the column count minus the
  ''' unlisted columns, and each visible stored name gets the next lower position. Unlisted data
  ''' columns are appended to the stored list. Example: grid A,B,C,D with a stored value of "C|A|"
  ''' puts A at 1 and C at 0, then saves "C|A|B|D|".
  ''' </summary>
  Public Sub ApplyColumnsPositionToGrid()
    Dim ColumnsPositions As String
    Dim ColumnsPositionsArray As String()
    Dim AdditionalColumns As Integer = 0
    Dim ColumnName As String
    Dim AddString As StringBuilder = New StringBuilder

    ColumnsPositions = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "ColumnsPosition_" & CInt(ID_Entity).ToString, "")

    For i As Integer = 0 To Me.GridGroupingControl.SpaltenNamen.Count - 1
      ColumnName = Me.GridGroupingControl.SpaltenNamen.Item(i)
      ' Counts only grid columns that exist in _DataTable as new, so columns the grid has beyond
      ' the table are never saved.
      If Not ColumnsPositions.Contains(ColumnName & "|") And _DataTable.Columns.Contains(ColumnName) Then
        AdditionalColumns = AdditionalColumns + 1
        AddString.Append(ColumnName & "|")
      End If
    Next

    If ColumnsPositions.Trim <> "" Then
      ColumnsPositionsArray = ColumnsPositions.Split("|"c)

      Dim counter As Integer = Me.GridGroupingControl.SpaltenNamen.Count - AdditionalColumns

      For i As Integer = ColumnsPositionsArray.Length - 1 To 0 Step -1
        ColumnName = ColumnsPositionsArray(i)
        If ColumnName <> "" Then
          If Me.GridGroupingControl.SpalteSichtbar(ColumnName) = True Then
            counter = counter - 1
            Me.GridGroupingControl.SpaltePosition(ColumnName) = counter
          End If
        End If
      Next
    End If

    If Not AddString.ToString = "" Then
      ColumnsPositions = ColumnsPositions & AddString.ToString
      Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "ColumnsPosition_" & CInt(ID_Entity).ToString, ColumnsPositions)
    End If

  End Sub


  ''' <summary>
  ''' Selects every row behind a wait cursor. Ctrl+A in the grid calls this as well.
  ''' </summary>
  Public Sub SelectAll()
    Me.Cursor = Cursors.WaitCursor
    Me.UseWaitCursor = True
    Me.GridGroupingControl.AllesAuswaehlen()
    Me.Cursor = Cursors.Default
    Me.UseWaitCursor = False
  End Sub

  Private Sub GridGroupingControl_TasteGedrueckt(ByVal e As KeyEventArgs) Handles GridGroupingControl.TasteGedrueckt
    If e.KeyCode = Keys.A AndAlso e.Control Then
      SelectAll()
    End If
  End Sub

  ''' <summary>
  ''' Handles only DateTime columns. Sperrdatum shows the lock image unless the row's GUID is on the
  ''' current entity's unlock list, in which case it shows the blank image. Datum only gets the date
  ''' format.
  ''' </summary>
  Private Sub GridGroupingControl_ZelleFormatieren(e As ZellFormatEventArgs) Handles GridGroupingControl.ZelleFormatieren
    Dim GUIDs As List(Of String) = Nothing

    If Not e.Spaltentyp Is System.Type.GetType("System.DateTime") Then Exit Sub
    Select Case e.Spaltenname
      Case "Sperrdatum"
        e.Format = "dd/MM/yyyy"
        e.Bildnummer = cBild_Gesperrt

        If _Hashtable_Unlocked_Items.ContainsKey(ID_Entity) Then
          GUIDs = _Hashtable_Unlocked_Items.Item(ID_Entity)
        End If
        If Not GUIDs Is Nothing Then
          If GUIDs.Contains(clsGlobalFunctions.FormatGUID_Std(e.Wert("GUID_Item").ToString)) Then
            e.Bildnummer = cBild_Frei
          End If
        End If
      Case "Datum"
        e.Format = "dd/MM/yyyy"
    End Select
  End Sub

  ''' <summary>
  ''' Merges the single changed width into the stored width table, replacing any earlier value for
  ''' that column.
  ''' </summary>
  Private Sub GridGroupingControl_SpaltenbreiteGeaendert(Spaltenname As String, Breite As Integer) Handles GridGroupingControl.SpaltenbreiteGeaendert
    If _LoadingInProgress Then Exit Sub

    Dim value As String = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "ColumnsWidth_" & CInt(ID_Entity).ToString, "")
    Dim Breiten As Hashtable = clsGlobalFunctions.StringToHashTable(value)

    If Breiten.ContainsKey(Spaltenname) Then
      Breiten.Remove(Spaltenname)
    End If
    Breiten.Add(Spaltenname, Breite)

    Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "ColumnsWidth_" & CInt(ID_Entity).ToString, clsGlobalFunctions.HashtableToString(Breiten))
  End Sub

  ''' <summary>
  ''' Values that are not numeric are ignored. The setter is bypassed, but the effect is the same:
  ''' reload only when the entity changes.
  ''' </summary>
  Private Sub cboEntity_ValueChanged(Sender As Object) Handles cboEntity.ValueChanged
    If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.cboEntity.Value) Then Exit Sub
    If CInt(Me.cboEntity.Value) <> _ID_Entity Then
      _ID_Entity = CType(CInt(Me.cboEntity.Value), clsEnums.eLockEntity)
      RefreshList()
    End If
  End Sub

  ''' <summary>
  ''' The caller reads DialogResult after Close to tell Cancel from OK.
  ''' </summary>
  Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
    Me.DialogResult = Windows.Forms.DialogResult.Cancel
    Me.Close()
  End Sub

  Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
    Me.DialogResult = Windows.Forms.DialogResult.OK
    Me.Close()
  End Sub

  ''' <summary>
  ''' The cached column dialog is not in components, so it is disposed here together with the form.
  ''' </summary>
  Private Sub ZwischengespeicherteDialogeFreigeben(sender As Object, e As EventArgs) Handles Me.Disposed
    _ColSelection?.Dispose()
  End Sub

End Class
End Namespace
