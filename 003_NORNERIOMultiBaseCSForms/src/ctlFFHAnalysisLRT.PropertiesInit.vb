' Holds the settings of an FFH habitat-type analysis and prepares the control once an application
' object is assigned. The settings are year, period range, habitat-type ID, federal state, rating,
' region and place lists, EPSG code and mode flags, each a plain field behind a property.
' Assigning Application is the entry point: it stores _App, builds the grid's export context menu
' and runs InitControl, which sets the export icons and hides every view.
' DoTool_Doppelte_Bewertungen relies on that state. It builds a DBMS-specific query for criteria
' rated more than once, fills the derived group and period columns in memory, then styles and
' binds the grid.
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.RessourcenFiles
Imports Syncfusion.Drawing
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms.Grid.Grouping

Partial Public Class ctlFFHAnalysisLRT : Inherits UserControl

#Region "Eigene Felder"
    Private _IsExpandingLastColumn As Boolean = False
    ''' <summary>
    ''' Read and cleared only in DoTool_Doppelte_Bewertungen, so the master-data binding there
    ''' happens on the first run and is skipped on every later run.
    ''' </summary>
    Private _IsFirstLoad As Boolean = True
    ''' <summary>
    ''' While True, DoTool_Doppelte_Bewertungen returns at once without querying or touching the
    ''' grid.
    ''' </summary>
    Private _DoWork As Boolean = False
    ''' <summary>
    ''' InitControl returns immediately when this is True.
    ''' </summary>
    Private _IsInit As Boolean = False
    Private _GUID_Ort As String = ""
    ''' <summary>
    ''' Declared WithEvents and attached to the grid; CreateContextMenu clears and refills its items
    ''' each time Application is assigned.
    ''' </summary>
    Private WithEvents _ContextMenu As New ContextMenuStrip
    Private _IsUseUGBewertungen As Boolean = False
    Private _IsUsePartPlaces As Boolean = False
    Private _SanKeyMode As clsEnums.eFFHLRTSanKeyMode = clsEnums.eFFHLRTSanKeyMode.Gesamtbewertung
    Private _IsUseRatings_Year As Boolean = False
    Private _EndJahr As Integer = 0
    Private _StartJahr As Integer = 0
    ''' <summary>
    ''' Default spatial reference code, kept until a caller assigns EPSG.
    ''' </summary>
    Private _EPSG As Integer = 4326
    Private _Jahr As Integer = 0
    Private _ID_LRT As Integer = 0
    Private _Bundesland As Enums.eBundeslaender
    ''' <summary>
    ''' The three list fields start as empty lists. Their getters hand out the same instance, so
    ''' callers can change the contents in place, while the setters replace the reference.
    ''' </summary>
    Private _Ratings As New List(Of String)
    Private _BioGeoReg As New List(Of String)
    Private _Orte As New List(Of String)
#End Region

#Region "IKontrollelement"

#Region "Eigene Eigenschaften"
    Public Property IsUseUGBewertungen As Boolean
        Get
            Return _IsUseUGBewertungen
        End Get
        Set(value As Boolean)
            _IsUseUGBewertungen = value
        End Set
    End Property

    Public Property IsUsePartPlaces As Boolean
        Get
            Return _IsUsePartPlaces
        End Get
        Set(value As Boolean)
            _IsUsePartPlaces = value
        End Set
    End Property

    Public Property SanKeyMode As clsEnums.eFFHLRTSanKeyMode
        Get
            Return _SanKeyMode
        End Get
        Set(value As clsEnums.eFFHLRTSanKeyMode)
            _SanKeyMode = value
        End Set
    End Property

    Public Property IsUseRatings_Year As Boolean
        Get
            Return _IsUseRatings_Year
        End Get
        Set(value As Boolean)
            _IsUseRatings_Year = value
        End Set
    End Property

    Public Property EndJahr As Integer
        Get
            Return _EndJahr
        End Get
        Set(value As Integer)
            _EndJahr = value
        End Set
    End Property

    Public Property StartJahr As Integer
        Get
            Return _StartJahr
        End Get
        Set(value As Integer)
            _StartJahr = value
        End Set
    End Property

    Public Property EPSG As Integer
        Get
            Return _EPSG
        End Get
        Set(value As Integer)
            _EPSG = value
        End Set
    End Property

    ' nicht User editierbar
    Public ReadOnly Property Period As Integer
        Get
            ' Computed from Jahr on every read rather than stored, so it follows Jahr changes. It
            ' needs _App to be set first, or the member access on Nothing throws.
            Return _App.NetObjects.Functions.GetFFHDataPeriodNumber(Jahr)
        End Get
    End Property

    Public Property Jahr As Integer
        Get
            Return _Jahr
        End Get
        Set(value As Integer)
            _Jahr = value
        End Set
    End Property

    Public Property ID_LRT As Integer
        Get
            Return _ID_LRT
        End Get
        Set(value As Integer)
            _ID_LRT = value
        End Set
    End Property

    Public Property Bundesland As Enums.eBundeslaender
        Get
            Return _Bundesland
        End Get
        Set(value As Enums.eBundeslaender)
            _Bundesland = value
        End Set
    End Property

    Public Property Ratings As List(Of String)
        Get
            Return _Ratings
        End Get
        Set(value As List(Of String))
            _Ratings = value
        End Set
    End Property

    Public Property BioGeoReg As List(Of String)
        Get
            Return _BioGeoReg
        End Get
        Set(value As List(Of String))
            _BioGeoReg = value
        End Set
    End Property

    Public Property Orte As List(Of String)
        Get
            Return _Orte
        End Get
        Set(value As List(Of String))
            _Orte = value
        End Set
    End Property
#End Region

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            ' A Nothing assignment is ignored, so the previous _App and its menu stay in place.
            If value Is Nothing Then
                Exit Property
            End If
            _App = DirectCast(value, clsApplication)
            ' Both calls read _App, so they must follow the assignment above; the menu is built
            ' before InitControl runs.
            CreateContextMenu()
            Call InitControl()
        End Set
    End Property

    Public ReadOnly Property hWnd() As Integer
        Get
            ' Reading Handle creates the window handle if the control has none yet.
            Return CInt(Handle)
        End Get
    End Property

#End Region

    Public Sub New()
        ' Dieser Aufruf wird vom Designer benötigt.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        GridControl.Dock = DockStyle.Fill
        ' The grid stays hidden until an analysis has data to show.
        GridControl.Visible = False

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        ' Processes pending window messages so the cursor reset takes effect before construction
        ' returns.
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Puts the control in its idle state: export buttons get their icons but stay hidden, and
    ''' neither the grid nor the Sankey diagram is visible.
    ''' </summary>
    Sub InitControl()
        If _IsInit Then Exit Sub
        cmdExportPDF.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.PDF)
        cmdExportXLS.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Excel)
        cmdExportImage.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Bilddatei)
        cmdExportPDF.Visible = False
        cmdExportXLS.Visible = False
        cmdExportImage.Visible = False
        GridControl.Visible = False
        SankeyDiagramControl.Visible = False
    End Sub

    Private Sub CreateContextMenu()
        Dim objClsControls As New clsControls
        With _ContextMenu
            ' Clearing first keeps repeated Application assignments from adding the PDF and XLS
            ' entries twice.
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With

        ' Menu_Clicked dispatches on the clicked item's Tag, comparing it with cMenu_Export_PDF
        ' and cMenu_Export_XLS. Each entry therefore has to carry its constant as the Tag.
        objClsControls.AddToolStripMenuItem(_ContextMenu,
                                            cMenu_Export_PDF.ToString,
                                            "Als PDF-Datei exportieren...",
                                            cMenu_Export_PDF,
                                            _App.NetObjects.RessourcenFiles.GetImage(eIcons16.PDF),
                                            "Als PDF-Datei exportieren...",
                                            ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

        objClsControls.AddToolStripMenuItem(_ContextMenu,
                                            cMenu_Export_XLS.ToString,
                                            "Als XLS-Datei exportieren...",
                                            cMenu_Export_XLS,
                                            _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Excel),
                                            "Als XLS-Datei exportieren...",
                                            ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

        ' The menu is attached only to the grid, not to the Sankey diagram.
        GridControl.ContextMenuStrip = _ContextMenu

    End Sub

    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim MenuID As Object = Nothing
        Dim tsmi As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
        ' A sender that is not a ToolStripMenuItem leaves MenuID as Nothing.
        If tsmi IsNot Nothing Then MenuID = tsmi.Tag

        ' Only a Tag that passes IsNumber reaches the CInt conversion below; any other value ends
        ' the handler without action.
        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(MenuID) Then Exit Sub
        ' Tags matching neither export constant fall through the Select with no effect.
        Select Case CInt(MenuID)

            Case cMenu_Export_XLS
                Me.ExportToXLSX("")
                Exit Select

            Case cMenu_Export_PDF
                Me.ExportToPDF("")
                Exit Select
        End Select
    End Sub

    ''' <summary>
    ''' Applies the fixed look of the result grid: read-only cells, no sorting or selection, no row
    ''' header, plus user view options from _App.Optionen. DoTool_Doppelte_Bewertungen calls it just
    ''' before binding the query result.
    ''' </summary>
    Private Sub SetGridStyle()
        With GridControl
            ' Both column collections are reset before the per-type adjustments below loop over
            ' the columns.
            .TableDescriptor.Columns.Reset()
            .TableDescriptor.VisibleColumns.Reset()
            Dim objColumn As GridColumnDescriptor

            For Each objColumn In GridControl.TableDescriptor.Columns
                If Not objColumn.FieldDescriptor Is Nothing Then
                    Select Case objColumn.FieldDescriptor.FieldPropertyType
                        ' Boolean columns get a fixed narrow width and a centred header; DateTime
                        ' columns get width 100 and an empty cell type.
                        Case Type.GetType("System.Boolean")
                            objColumn.Width = 70
                            objColumn.Appearance.ColumnHeaderCell.HorizontalAlignment = GridHorizontalAlignment.Center
                        Case Type.GetType("System.DateTime"), Type.GetType("System.Date")
                            objColumn.Appearance.AnyRecordFieldCell.CellType = ""
                            objColumn.Width = 100
                    End Select
                End If
            Next
            .TableControl.CellToolTip.UseAnimation = True
            .TableControl.EnableIntelliMouse = True
            .TableControl.HScrollBehavior = GridScrollbarMode.Automatic
            .TableControl.VScrollBehavior = GridScrollbarMode.Enabled
            .TableOptions.GridLineBorder = New GridBorder(GridBorderStyle.Solid, Color.FromArgb(208, 215, 229), GridBorderWeight.Thin)
            .TableOptions.AllowMultiColumnSort = False
            .TableOptions.AllowSortColumns = False
            .TableOptions.ShowRowHeader = False
            .TableOptions.ListBoxSelectionMode = SelectionMode.One
            ' Together with ActivateCurrentCellBehavior None and ReadOnly below, the grid works as
            ' a display-only list.
            .TableOptions.AllowSelection = GridSelectionFlags.None
            .TableOptions.ListBoxSelectionCurrentCellOptions = GridListBoxSelectionCurrentCellOptions.None
            .TableOptions.SelectionBackColor = _App.System.SelectionColor
            .TableOptions.SelectionTextColor = Color.Black
            .TopLevelGroupOptions.ShowAddNewRecordBeforeDetails = False
            .TopLevelGroupOptions.ShowCaption = False
            .TableControl.EnableForwardCurrentCellControlKeyMessages(True)
            .Appearance.RowHeaderCell.WrapText = False
            .Appearance.ColumnHeaderCell.Interior = New BrushInfo(Color.FromArgb(240, 240, 240))
            .Appearance.ColumnHeaderCell.WrapText = False
            .Appearance.ColumnHeaderCell.Trimming = StringTrimming.EllipsisCharacter
            .Appearance.ColumnHeaderCell.HorizontalAlignment = GridHorizontalAlignment.Left

            .Appearance.AnyCell.WrapText = False
            .Appearance.AnyCell.Trimming = StringTrimming.EllipsisCharacter
            .Appearance.AnyCell.ReadOnly = True

            .TableModel.TableStyle.Font.Facename = "Arial"
            .TableModel.TableStyle.TextColor = Color.Black
            .TableModel.Options.ShowCurrentCellBorderBehavior = GridShowCurrentCellBorder.AlwaysVisible
            .TableModel.ReadOnly = True
            .TableModel.Options.SelectCellsMouseButtonsMask = MouseButtons.Left ' Linke Maustaste, auf der rechten Maustaste selektieren sonst die markierten Zeilen wissen wo sie sind
            .TableModel.Options.ActivateCurrentCellBehavior = GridCellActivateAction.None

            Call ExpandLastColumn()

            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
            ' Application returns _App, so this reads the same options object as the lines above.
            .SetColumnWidthsResizeToFit(Application.Optionen.ViewSettings.MaxColumnWidthResizeToFit, True)
            .IsShowFilterBar = False
        End With
    End Sub

    ''' <summary>
    ''' Lists rating criteria entered more than once for the same habitat type, place and year
    ''' within the data period of Jahr. The inner query groups ratings by criterion, habitat type,
    ''' place and year and counts each group. Only groups with a count above 1 are joined to their
    ''' names. Example: three rating rows sharing ID_KBSLRT, ID_LRT, GUID_Ort and Jahr form one
    ''' group with Anzahl 3, so they appear as a single grid row.
    ''' </summary>
    Public Sub DoTool_Doppelte_Bewertungen()
        Dim strSQL As New StringBuilder
        If _DoWork Then Exit Sub

        If _App.Database.OLEDBConnection Is Nothing Then
            Exit Sub
        End If

        ' Every exit after this point calls Analysis_Stop, so the start and stop calls stay
        ' paired.
        Call Me.Analysis_Start()

        ' Nach doppelte Bewertungen suchen und auflisten

        Select Case Application.Database.DBMS
            Case Enums.eDBMS.eSQLServer
                ' mehr als eine Bewertung LRT-Merkmal, Jahr, Ort (Kriterien)
                strSQL.Append("SELECT tblFFHLRT.Bezeichnung AS Bezeichnung, A.ID_KBSLRT AS ID_KBSLRT, A.Jahr AS Jahr, '' AS Zeitraum, tblGeometrie.Ortsbezeichnung, '' AS Gruppe, A.GUID_Ort AS GUID_Ort, A.ID_LRT AS ID_LRT, tblFFHKBSLRT.Kriterium AS Kriterium, tblFFHKBSLRT.ID_KBSLRTGruppe AS ID_KBSLRTGruppe FROM (")
                strSQL.Append("SELECT MIN(tblFFHLRTBewertung.ID_LRT) AS ID_LRT, MIN(tblFFHLRTBewertung.ID_KBSLRT) AS ID_KBSLRT, MIN(tblFFHLRTBewertung.Jahr) AS Jahr, MIN(tblFFHLRTBewertung.GUID_Ort) AS GUID_Ort, COUNT(tblFFHLRTBewertung.ID_KBSLRT) AS Anzahl FROM tblFFHLRTBewertung ")
                strSQL.Append("INNER JOIN tblFFHKBSLRT ON tblFFHLRTBewertung.ID_KBSLRT = tblFFHKBSLRT.ID_KBSLRT ")
                ' GetFFHDataPeriodJahrInSQL supplies the text placed inside the IN list, so only
                ' years of the period of Jahr are counted.
                strSQL.Append("WHERE tblFFHLRTBewertung.Jahr IN (" & _App.NetObjects.Functions.GetFFHDataPeriodJahrInSQL(Jahr) & ") ")
                strSQL.Append("GROUP BY tblFFHLRTBewertung.ID_KBSLRT, tblFFHLRTBewertung.ID_LRT, tblFFHLRTBewertung.GUID_Ort, tblFFHLRTBewertung.Jahr) A ")
                strSQL.Append("INNER JOIN tblFFHKBSLRT ON A.ID_KBSLRT = tblFFHKBSLRT.ID_KBSLRT ")
                strSQL.Append("INNER JOIN tblGeometrie ON A.GUID_Ort = tblGeometrie.GUID_Ort ")
                strSQL.Append("INNER JOIN tblFFHLRT ON A.ID_LRT = tblFFHLRT.ID_LRT ")
                ' Keeps only combinations rated more than once, which is what makes a row a
                ' duplicate.
                strSQL.Append("WHERE A.Anzahl > 1 ")
                strSQL.Append("ORDER BY tblFFHLRT.Bezeichnung, Jahr, Ortsbezeichnung, ID_KBSLRTGruppe")
            Case Enums.eDBMS.ePostGreSQL
                ' mehr als eine Bewertung LRT-Merkmal, Jahr, Ort (Kriterien)
                strSQL.Append("SELECT tblFFHLRT.Bezeichnung AS Bezeichnung, A.ID_KBSLRT AS ID_KBSLRT, A.Jahr AS Jahr, '' AS Zeitraum, tblGeometrie.Ortsbezeichnung, '' AS Gruppe, A.GUID_Ort AS GUID_Ort, A.ID_LRT AS ID_LRT, tblFFHKBSLRT.Kriterium AS Kriterium, tblFFHKBSLRT.ID_KBSLRTGruppe AS ID_KBSLRTGruppe FROM (")
                ' PostgreSQL reads GUID_Ort as text here, so MIN works on a string. The join on
                ' tblGeometrie below casts its GUID_Ort the same way so that both sides compare as
                ' text.
                strSQL.Append("SELECT MIN(tblFFHLRTBewertung.ID_LRT) AS ID_LRT, MIN(tblFFHLRTBewertung.ID_KBSLRT) AS ID_KBSLRT, MIN(tblFFHLRTBewertung.Jahr) AS Jahr, MIN(CAST(tblFFHLRTBewertung.GUID_Ort AS VARCHAR(36))) AS GUID_Ort, COUNT(tblFFHLRTBewertung.ID_KBSLRT) AS Anzahl FROM tblFFHLRTBewertung ")
                strSQL.Append("INNER JOIN tblFFHKBSLRT ON tblFFHLRTBewertung.ID_KBSLRT = tblFFHKBSLRT.ID_KBSLRT ")
                strSQL.Append("WHERE tblFFHLRTBewertung.Jahr IN (" & _App.NetObjects.Functions.GetFFHDataPeriodJahrInSQL(Jahr) & ") ")
                strSQL.Append("GROUP BY tblFFHLRTBewertung.ID_KBSLRT, tblFFHLRTBewertung.ID_LRT, tblFFHLRTBewertung.GUID_Ort, tblFFHLRTBewertung.Jahr) A ")
                strSQL.Append("INNER JOIN tblFFHKBSLRT ON A.ID_KBSLRT = tblFFHKBSLRT.ID_KBSLRT ")
                strSQL.Append("INNER JOIN tblGeometrie ON A.GUID_Ort = CAST(tblGeometrie.GUID_Ort AS VARCHAR(36)) ")
                strSQL.Append("INNER JOIN tblFFHLRT ON A.ID_LRT = tblFFHLRT.ID_LRT ")
                strSQL.Append("WHERE A.Anzahl > 1 ")
                strSQL.Append("ORDER BY tblFFHLRT.Bezeichnung, Jahr, Ortsbezeichnung, ID_KBSLRTGruppe")
            Case Enums.eDBMS.eSQLite
                ' mehr als eine Bewertung LRT-Merkmal, Jahr, Ort (Kriterien)
                strSQL.Append("SELECT tblFFHLRT.Bezeichnung AS Bezeichnung, A.ID_KBSLRT AS ID_KBSLRT, A.Jahr AS Jahr, '' AS Zeitraum, tblGeometrie.Ortsbezeichnung, '' AS Gruppe, A.GUID_Ort AS GUID_Ort, A.ID_LRT AS ID_LRT, tblFFHKBSLRT.Kriterium AS Kriterium, tblFFHKBSLRT.ID_KBSLRTGruppe AS ID_KBSLRTGruppe FROM (")
                strSQL.Append("SELECT MIN(tblFFHLRTBewertung.ID_LRT) AS ID_LRT, MIN(tblFFHLRTBewertung.ID_KBSLRT) AS ID_KBSLRT, MIN(tblFFHLRTBewertung.Jahr) AS Jahr, MIN(tblFFHLRTBewertung.GUID_Ort) AS GUID_Ort, COUNT(tblFFHLRTBewertung.ID_KBSLRT) AS Anzahl FROM tblFFHLRTBewertung ")
                strSQL.Append("INNER JOIN tblFFHKBSLRT ON tblFFHLRTBewertung.ID_KBSLRT = tblFFHKBSLRT.ID_KBSLRT ")
                strSQL.Append("WHERE tblFFHLRTBewertung.Jahr IN (" & _App.NetObjects.Functions.GetFFHDataPeriodJahrInSQL(Jahr) & ") ")
                strSQL.Append("GROUP BY tblFFHLRTBewertung.ID_KBSLRT, tblFFHLRTBewertung.ID_LRT, tblFFHLRTBewertung.GUID_Ort, tblFFHLRTBewertung.Jahr) A ")
                strSQL.Append("INNER JOIN tblFFHKBSLRT ON A.ID_KBSLRT = tblFFHKBSLRT.ID_KBSLRT ")
                strSQL.Append("INNER JOIN tblGeometrie ON A.GUID_Ort = tblGeometrie.GUID_Ort ")
                strSQL.Append("INNER JOIN tblFFHLRT ON A.ID_LRT = tblFFHLRT.ID_LRT ")
                strSQL.Append("WHERE A.Anzahl > 1 ")
                strSQL.Append("ORDER BY tblFFHLRT.Bezeichnung, Jahr, Ortsbezeichnung, ID_KBSLRTGruppe")
            ' For any other DBMS no query exists, so the analysis stops and the grid is left as it
            ' was.
            Case Else
                Me.Analysis_Stop()
                Exit Sub
        End Select

        ' The grid is made visible before the query runs, and the Sankey diagram is hidden because
        ' this tool shows a table only.
        GridControl.Visible = True
        SankeyDiagramControl.Visible = False
        Me.Refresh()

        GridControl.BeginUpdate()
        If _IsFirstLoad Then
            ' Runs only on the first call, as the existing comment explains; _IsFirstLoad is
            ' cleared afterwards.
            Dim objMasterData As New clsMasterData(_App, clsEnums.eMasterData.FFHKBSLRT)
            ' Hauptdatenfilterung nur initial, da sonst bei wechselnden Filtern (z.B. Jahre) Kriterien abgewählt werden
            GridControl.DataSource = objMasterData.Dataset.Tables(0)
            GridControl.DataSource = Nothing
            _IsFirstLoad = False
        End If

        Dim objDataset As DataSet = _App.Database.GetDataset(strSQL.ToString)
        If objDataset Is Nothing Then
            ' EndUpdate is still called here to balance the BeginUpdate above before leaving.
            GridControl.EndUpdate(True)
            Me.Analysis_Stop()
            Exit Sub
        End If

        Dim row As DataRow
        For Each row In objDataset.Tables(0).Rows
            ' A null group ID becomes 0 and so shows as Zusatzinformationen. IDs other than 0 to 3
            ' leave Gruppe as the empty string from the query.
            Select Case CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(row("ID_KBSLRTGruppe"), 0))
                Case 0 : row("Gruppe") = "Zusatzinformationen"
                Case 1 : row("Gruppe") = "Habitatstrukturen"
                Case 2 : row("Gruppe") = "Arteninventar"
                Case 3 : row("Gruppe") = "Beeinträchtigungen"
            End Select
            ' Both period bounds are shifted by one before being joined. If the start function
            ' returns 2012 and the end function 2018 for the row's year, Zeitraum becomes "2013 -
            ' 2019". The additions bind tighter than the string concatenation.
            row("Zeitraum") = Application.NetObjects.Functions.GetFFHDataPeriodStartJahr(CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(CInt(row("Jahr")), 0))) + 1 & " - " & Application.NetObjects.Functions.GetFFHDataPeriodEndJahr(CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(CInt(row("Jahr")), 0))) + 1
        Next

        ' Styling runs before SetDataSource, then the columns below are removed from the visible
        ' set of the newly bound table.
        SetGridStyle()
        Me.GridControl.SetDataSource(objDataset.Tables(0), False, True)
        With GridControl
            ' The key columns stay in the DataTable and stay available to code reading the
            ' records; they are only hidden from view.
            .TableDescriptor.VisibleColumns.Remove("ID_KBSLRTGruppe")
            .TableDescriptor.VisibleColumns.Remove("ID_KBSLRT")
            .TableDescriptor.VisibleColumns.Remove("Jahr")
            .TableDescriptor.VisibleColumns.Remove("GUID_Ort")
            .TableDescriptor.VisibleColumns.Remove("ID_LRT")
        End With
        ' EndUpdate(True) ends the batch started by BeginUpdate; Refresh then redraws the grid
        ' with the new rows.
        GridControl.EndUpdate(True)
        GridControl.Refresh()

        Me.Analysis_Stop()
    End Sub
End Class
