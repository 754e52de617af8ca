' Shows places from tblGeometrie in a grouping grid, filtered to those below a parent place and
' optionally by place type, and lets the user ask the host to edit a place or show it on a map.
' Assigning Application runs a one-time setup that builds the context menu and hooks column
' sizing. ReloadData must be called after GUIDParent, ShowAllChilds and SQLIN_IDOrtstyp are set,
' because it reads them through SelectSQL to build the query. Grid style and width callbacks shape
' each row as it is drawn, and menu clicks turn the single selected row into an EditOrt or
' ShowInMap event.
Option Explicit On
Option Strict On

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Controls
Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms.Grid.Grouping

''' <summary>
''' Liste aller Orte
''' </summary>
Public Class List_Orte

#Region "Programmvariablen"
  Private _App As clsApplication = Nothing
  ''' <summary>
  ''' Created on first use through Functions and cleared whenever Application is reassigned, so the
  ''' next use builds a new instance.
  ''' </summary>
  Private _Func As BaseClasses.clsFunctions = Nothing
  Private _GUIDParent As String = ""
  Private _SQLIN_IDOrtstyp As String = ""
  ''' <summary>
  ''' Set by InitControl so the menu and the width handler are set up only once, even if Application
  ''' is assigned several times.
  ''' </summary>
  Private _IsInit As Boolean = False
#End Region

#Region "Contextmenu"
  Private WithEvents _ContextMenu_List As New ContextMenuStrip
#End Region

#Region "Events"
  Public Event ShowInMap(GUID_Ort As String)
  Public Event EditOrt(GUID_Ort As String)
#End Region

#Region "Konstanten"
  ''' <summary>
  ''' Each value serves as both the menu item name and its Tag, which Menu_Clicked reads back to
  ''' pick the action.
  ''' </summary>
  Private Const cCMenu_List_EditOrt As Integer = 200001
  Private Const cCMenu_List_ShowOrt As Integer = 200002
#End Region

#Region "Eigenschaften"

  Private ReadOnly Property Functions As BaseClasses.clsFunctions
    Get
      If _Func Is Nothing Then
        _Func = New BaseClasses.clsFunctions
      End If
      Return _Func
    End Get
  End Property

  <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never),
   ComponentModel.Browsable(False)>
  Public Property Application As clsApplication
    Get
      Return _App
    End Get
    Set(value As clsApplication)
      _App = value
      _Func = Nothing
      ' InitControl builds menu icons through _App, so the assigned application must already
      ' expose NetObjects.
      InitControl()
    End Set
  End Property

  Public Property GUIDParent As String
    Get
      Return _GUIDParent
    End Get
    Set(value As String)
      _GUIDParent = value.Trim
    End Set
  End Property

  ''' <summary>
  ''' Ist mit GUIDParent ein Ort vorgegeben, so kann noch definiert werden, ob nur direkte Kinder geladen werden oder alle Nachfahren.
  ''' </summary>
  Public Property ShowAllChilds As Boolean = True

  ''' <summary>
  ''' Abschluss des Select-Statements
  ''' </summary>
  Private ReadOnly Property SelectSQL As String
    Get
      Dim MySQL As New Text.StringBuilder
      MySQL.Append("SELECT GUID_Ort,Ortsbezeichnung,Nummer,Flag_Group,Geometrietyp,ID_Verwendung FROM tblGeometrie WHERE Flag_Deleted=0 AND ID_Verwendung > -1 ")
      ' Every appended clause ends with a space, so the next AND joins cleanly. With a parent set,
      ' all descendants are matched through the IN list from GetAllChildOrte, or only direct
      ' children through GUID_Parent when ShowAllChilds is False. With no parent, neither branch
      ' adds a clause.
      If ShowAllChilds = True Then
        If _GUIDParent <> "" Then
          Dim mySQL_Kinder As String = Functions.GetAllChildOrte(_GUIDParent, _App, False, False).Trim
          MySQL.Append("AND GUID_Ort IN (" & mySQL_Kinder & ") ")

        End If
      Else
        If _GUIDParent <> "" Then
          MySQL.Append("AND GUID_Parent=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUIDParent, _App.Database.OLEDBConnection, ",", True) & " ")
        End If
      End If
      ' The place-type list is inserted verbatim into IN(...). For example, "1,4" yields "...
      ' WHERE ID_Ortstyp IN (1,4)) ". This filter combines with the parent filter through AND.
      If _SQLIN_IDOrtstyp <> "" Then
        MySQL.Append("AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (" & _SQLIN_IDOrtstyp & ")) ")
      End If

      Return MySQL.ToString
    End Get
  End Property

  Public Property SQLIN_IDOrtstyp As String
    Get
      Return _SQLIN_IDOrtstyp
    End Get
    Set(value As String)
      ' Stored trimmed, so a value of only spaces counts as empty and adds no place-type filter.
      _SQLIN_IDOrtstyp = value.Trim
    End Set
  End Property

#End Region

  Private Sub InitControl()
    If _IsInit = True Then Exit Sub
    ContextMenu_Init()
    ' Each QueryColWidth call is answered by TableModel_QueryColWidth, which sizes every column
    ' from the current client width.
    AddHandler GridGroupingControl.TableModel.QueryColWidth, AddressOf TableModel_QueryColWidth
    _IsInit = True
  End Sub


  Private Sub ContextMenu_Init()
    Dim MyCMIO As New Standard.Components.clsControls()
    With _ContextMenu_List
      ' Clearing the items first keeps the menu from holding duplicate entries if this method runs
      ' again.
      .Items.Clear()
      .DropShadowEnabled = True
      .LayoutStyle = ToolStripLayoutStyle.Table
      .ShowImageMargin = True
      .ShowItemToolTips = True
    End With

    With MyCMIO
      .AddToolStripMenuItem(Me._ContextMenu_List, cCMenu_List_EditOrt.ToString, "Ort bearbeiten", cCMenu_List_EditOrt,
                        _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.PropertySheet),
                        "Öffnet den Dialog zum Bearbeiten des Ortes.", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked,
                        Keys.None)
      .AddToolStripMenuItem(Me._ContextMenu_List, cCMenu_List_ShowOrt.ToString, "In Karte anzeigen", cCMenu_List_ShowOrt,
                        _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Earth_Location),
                        "In Karte anzeigen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked,
                        Keys.None)
    End With


    GridGroupingControl.ContextMenuStrip = _ContextMenu_List
  End Sub

  Private Sub Menu_Clicked(sender As Object, e As EventArgs)
    Dim myTag As Integer = 0
    Dim myTMI = TryCast(sender, ToolStripMenuItem)
    If myTMI IsNot Nothing Then
      ' A missing or non-numeric Tag leaves myTag at 0, and the sub exits without raising
      ' anything.
      If Standard.BaseClasses.clsGlobalFunctions.IsNumber(myTMI.Tag) = True Then
        myTag = CInt((myTMI.Tag))
      End If
    End If
    If myTag = 0 Then Exit Sub

    Select Case myTag
      Case cCMenu_List_EditOrt
        ' An event is raised only when exactly one record is selected; with none or several, the
        ' click does nothing.
        If GridGroupingControl.Table.SelectedRecords.Count = 1 Then
          Dim GUID_Ort As String
          GUID_Ort = Standard.Components.clsGlobalFunctions.FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record(GridGroupingControl.Column_DataBaseFieldName("GUID_Ort")).ToString)

          ' The normalized GUID is compared as text, and for the six listed values no event is
          ' raised. Every other GUID reaches Case Else.
          Select Case GUID_Ort
            Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"
            Case "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}"
            Case "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}"
            Case "{83F70756-78E4-478B-BCB7-15B37E126527}"
            Case "{279CA18A-72CD-42F2-9169-01E9916811BB}"
            Case "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"
            Case Else
              RaiseEvent EditOrt(GUID_Ort)
          End Select

        End If

      Case cCMenu_List_ShowOrt
        If GridGroupingControl.Table.SelectedRecords.Count = 1 Then
          Dim GUID_Ort As String
          GUID_Ort = Standard.Components.clsGlobalFunctions.FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record(GridGroupingControl.Column_DataBaseFieldName("GUID_Ort")).ToString)

          Select Case GUID_Ort
            Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"
            Case "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}"
            Case "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}"
            Case "{83F70756-78E4-478B-BCB7-15B37E126527}"
            Case "{279CA18A-72CD-42F2-9169-01E9916811BB}"
            Case "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"
            Case Else
              RaiseEvent ShowInMap(GUID_Ort)
          End Select
        End If
    End Select


  End Sub

  ''' <summary>
  ''' Einstellungen übernehmen
  ''' </summary>
  Private Sub SetGridOptions()
    With GridGroupingControl
      ' Both flags come from the application options, and ReloadData calls this method on every
      ' reload, so option changes take effect at the next reload.
      .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
      .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
      .TableControl.VScrollBehavior = GridScrollbarMode.Enabled
      .TableControl.VScrollBar.Enabled = True
      ' Horizontal scrolling is turned off because TableModel_QueryColWidth sizes the columns to
      ' fit the client width.
      .TableControl.HScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Disabled
      .TableControl.HScrollBar.Enabled = False
      ' A header row height of 0 hides the column headers.
      .TableOptions.ColumnHeaderRowHeight = 0
      .TopLevelGroupOptions.ShowAddNewRecordBeforeDetails = False
      .TopLevelGroupOptions.ShowCaption = False
      .Appearance.AnyCell.WrapText = False
      .InternContextmenuOnHeaders_Enabled = False
      .InternContextmenuOnHeaders_ShowColumnSelector = False
      .InternContextmenuOnHeaders_ShowRemoveColumn = False
      .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
      .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
      .ShowRowHeaders = False
    End With
  End Sub

  ''' <summary>
  ''' Liste neu laden
  ''' </summary>
  Public Function ReloadData() As Boolean

    ' False is returned only when there is no connection; every other path ends in True.
    If _App.Database.OLEDBConnection Is Nothing Then Return False

    Me.UseWaitCursor = True
    Me.Cursor = Cursors.WaitCursor

    Dim myDT As DataTable

    ' With no parent set, no query runs and the grid is bound to Nothing, so the list shows no
    ' rows.
    If _GUIDParent.Trim = "" Then
      myDT = Nothing
    Else
      ' The query is run inside the current OLEDB transaction, and only the first table of the
      ' returned set is used.
      myDT = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SelectSQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0).Tables(0)
    End If


    SetGridOptions()

    With GridGroupingControl
      .BeginUpdate()

      .SetDataSource(myDT, False, True)
      ' The ID and flag columns stay in the data source for lookups in Menu_Clicked and
      ' QueryCellStyleInfo, but are removed from view.
      .TableDescriptor.VisibleColumns.Remove("GUID_Ort")
      .TableDescriptor.VisibleColumns.Remove("Flag_Group")
      .TableDescriptor.VisibleColumns.Remove("Geometrietyp")
      .TableDescriptor.VisibleColumns.Remove("ID_Verwendung")
      .TableModel.ColWidths("Ortsbezeichnung") = .Width - 20
    End With

    ' Closes the BeginUpdate batch so the grid redraws once with the new data source and column
    ' layout.
    GridGroupingControl.EndUpdate(True)
    GridGroupingControl.Refresh()
    Me.Cursor = Cursors.Default
    Me.UseWaitCursor = False

    Return True
  End Function

  Private Sub GridGroupingControl_QueryCellStyleInfo(sender As Object, e As GridTableCellStyleInfoEventArgs) Handles GridGroupingControl.QueryCellStyleInfo
    ' Cells that belong to no column, such as captions, are skipped before the column name is
    ' read.
    If e.TableCellIdentity.Column Is Nothing Then Exit Sub

    If e.TableCellIdentity.TableCellType = GridTableCellType.RecordFieldCell Or e.TableCellIdentity.TableCellType = GridTableCellType.AlternateRecordFieldCell Then
      Dim myRec As GridRecord = CType(e.TableCellIdentity.DisplayElement.ParentRecord, GridRecord)

      e.Style.ReadOnly = False
      If myRec IsNot Nothing Then
        ' The shape image list is attached to the Ortsbezeichnung column once, on the first record
        ' cell drawn.
        If GridGroupingControl.TableDescriptor.Columns("Ortsbezeichnung").Appearance.AnyRecordFieldCell.ImageList Is Nothing Then
          GridGroupingControl.TableDescriptor.Columns("Ortsbezeichnung").Appearance.AnyRecordFieldCell.ImageList = ImageListShapeIcons
        End If
        Select Case e.TableCellIdentity.Column.Name
          Case "Ortsbezeichnung"

            ' Group rows always get image 5. Other rows map Geometrietyp 0→4, 1→3, 3→1 and 5→2;
            ' any other code leaves ImageIndex unset.
            If CBool(myRec.Item("Flag_Group")) = True Then
              e.Style.ImageIndex = 5
            Else
              Select Case myRec.Item("Geometrietyp").ToString
                Case "0"
                  e.Style.ImageIndex = 4
                Case "1"
                  e.Style.ImageIndex = 3
                Case "3"
                  e.Style.ImageIndex = 1
                Case "5"
                  e.Style.ImageIndex = 2
              End Select
            End If
            e.Style.WrapText = False
          Case "Nummer"
            e.Style.WrapText = False
        End Select
      End If
    End If

  End Sub

  Private Sub TableModel_QueryColWidth(sender As Object, e As GridRowColSizeEventArgs)

    ' Columns 1 and 2 share the client width minus 20 in a 70/30 split, and every other column is
    ' collapsed to 0. For example, a client width of 520 gives 500 × 0.7 = 350 and 500 × 0.3 =
    ' 150.
    Select Case e.Index
      Case 1
        e.Size = CInt((GridGroupingControl.ClientSize.Width - 20) * 0.7)
        e.Handled = True
      Case 2
        e.Size = CInt((GridGroupingControl.ClientSize.Width - 20) * 0.3)
        e.Handled = True
      Case Else
        e.Size = 0
        e.Handled = True
    End Select

  End Sub


End Class
