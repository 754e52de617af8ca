' Holds the state and setup of an analysis user control that shows its results either in a grouped
' grid or in a Sankey diagram. Assigning Application stores the application object and then builds
' the grid's context menu and runs InitControl, so it must be set before icons, options or the
' database are used. The public properties carry the filter criteria (year, species, groups,
' regions, ratings, places). DoTool_Doppelte_Bewertungen builds a database-specific query for
' rating criteria recorded more than once per species, place and year, labels each row's criterion
' group, styles the grid and binds the result. Analysis_Start and Analysis_Stop bracket that run,
' and every return after the start calls the stop.
Imports System.Data.OleDb
Imports System.ComponentModel
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports Syncfusion.Windows.Forms.Grid
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.RessourcenFiles
Imports System.Text
Imports System.Security.Permissions
Imports Microsoft.SqlServer.Management.Smo
Imports System.Drawing.Drawing2D
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.BaseClasses

Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Sankey
Imports DevExpress.XtraCharts.Designer
Imports System.Runtime.Versioning
Imports NORNERIO.MultiBaseCS.UserControls.FFH_Analysis_5
Imports NORNERIO.Standard.GIS

Partial Public Class ctlFFHAnalysis
	Inherits System.Windows.Forms.UserControl

#Region "Eigenschaften"

	Private _IsExpandingLastColumn As Boolean = False
	''' <summary>
	''' Stays True until the first DoTool_Doppelte_Bewertungen run has done its one-time master-data
	''' binding.
	''' </summary>
	Private _IsFirstLoad As Boolean = True
	''' <summary>
	''' While True, DoTool_Doppelte_Bewertungen returns without doing anything.
	''' </summary>
	Private _DoWork As Boolean = False
	''' <summary>
	''' While True, InitControl returns at once and leaves icons and visibility untouched.
	''' </summary>
	Private _IsInit As Boolean = False
	Private _GUID_Ort As String = ""

    Public Property GUID_Ort As String
        Get
            ' The getter passes the stored value through FormatGUID_Std on every read, while the
            ' setter stores whatever it is given, so callers always read the standard format.
            Return FormatGUID_Std(_GUID_Ort)
        End Get
        Set(value As String)
            _GUID_Ort = value
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets the objects Mode [eFFHMode]. 
    ''' </summary>
    Public Property Mode As clsEnums.eFFHMode = clsEnums.eFFHMode.FFHMonitoring
    Public Property CancelRequested As Boolean = False
    Public Property IsUseAnzahl As Boolean = False
    Public Property IsUseTGInfos As Boolean = False
    Public Property IsUseUGBewertungen As Boolean = False
    Public Property IsUsePartPlaces As Boolean = False
    Public Property IsUseRatings_Year As Boolean = False
    Public Property IsUseCRatings As Boolean = False
    Public Property TableModus As eTableModus = eTableModus.Beobachtungen
    Public Property EndJahr As Integer = 0
    Public Property StartJahr As Integer = 0
    ''' <summary>
    ''' Defaults to EPSG code 4326, the WGS 84 geographic coordinate system.
    ''' </summary>
    Public Property EPSG As Integer = 4326

    ''' <summary>
    ''' Gets the data period of the Jahr-Criteria. 
    ''' </summary>
    Public ReadOnly Property Period As Integer
        Get
            ' Computed on each read from the current Jahr, so changing Jahr changes Period with no
            ' further call.
            Return _App.NetObjects.Functions.GetFFHDataPeriodNumber(Jahr)
        End Get
    End Property

    Public Property Jahr As Integer = 0
	Public Property ID_Art As Integer = 0
	Public Property ID_Artengruppe As Integer = 0
	Public Property ID_SpezielleGruppe As Integer = 0
	Public Property Bundesland As Enums.eBundeslaender = Enums.eBundeslaender.Nordrhein_Westfalen
	Public Property SanKeyMode As clsEnums.eFFHSanKeyMode = clsEnums.eFFHSanKeyMode.Gesamtbewertung
	''' <summary>
	''' The lists start empty rather than Nothing, so callers can add to them straight away.
	''' </summary>
	Public Property BioGeoReg As List(Of String) = New List(Of String)()
	Public Property Ratings As List(Of String) = New List(Of String)()
	Public Property Orte As List(Of String) = New List(Of String)()

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' A Nothing value keeps the current application and skips the menu rebuild and
            ' initialisation, because both read icons through _App.
            If value Is Nothing Then Return
            _App = value

            ' Runs on every non-Nothing assignment; CreateContextMenu clears the items first, so
            ' reassigning does not duplicate menu entries.
            CreateContextMenu()
            InitControl()
        End Set
    End Property

    Public ReadOnly Property hWnd As Integer
		Get
			' Reading Handle creates the window handle if the control does not have one yet.
			Return Me.Handle
		End Get
	End Property

#End Region

#Region "Funktionen / Subs"

	Public Sub New()
		InitializeComponent()

		' Both display controls fill the whole client area; the analysis decides which one is
		' visible.
		Me.GridControl.Dock = DockStyle.Fill
		Me.SankeyDiagramControl.Dock = DockStyle.Fill

		Me.GridControl.Visible = False

		Me.UseWaitCursor = False
		Me.Cursor = Cursors.Default

		' Processes pending window messages so the hidden grid and default cursor take effect
		' before the caller continues.
		System.Windows.Forms.Application.DoEvents()
	End Sub

	Public Sub InitControl()
		If _IsInit = True Then Return

		' Needs _App, which is why it is only reached through the Application setter after _App is
		' stored.
		Me.cmdExportPDF.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.PDF_Icon)
		Me.cmdExportXLS.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.XLSX_Icon)
        Me.cmdExportImage.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.jpeg)

		' Export buttons and both display controls stay hidden until an analysis shows its output.
		Me.cmdExportPDF.Visible = False
		Me.cmdExportXLS.Visible = False
		Me.cmdExportImage.Visible = False

        Me.GridControl.Visible = False
        Me.SankeyDiagramControl.Visible = False
	End Sub

	Private WithEvents _ContextMenu As New ContextMenuStrip()
	Private Sub CreateContextMenu()
		Dim oControls As New clsControls()

		With _ContextMenu
			' Clearing first makes repeated calls rebuild the menu instead of appending a second
			' set of entries.
			.Items.Clear()
			.DropShadowEnabled = True
			.LayoutStyle = ToolStripLayoutStyle.Table
			.ShowImageMargin = True
			.ShowItemToolTips = True
		End With

		' Menu_Clicked dispatches on the item's Tag and compares it with these same constants, so
		' the constant passed here and the Case values there must match.
		oControls.AddToolStripMenuItem(_ContextMenu, cMenu_Export_PDF.ToString(), "Als PDF-Datei exportieren...", cMenu_Export_PDF, _
									   _App.NetObjects.RessourcenFiles.GetImage(eIcons16.PDF_Icon), "Als PDF-Datei exportieren...", _
									   ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Windows.Forms.Keys.None)

		oControls.AddToolStripMenuItem(_ContextMenu, cMenu_Export_XLS.ToString(), "Als XLS-Datei exportieren...", cMenu_Export_XLS, _
									   _App.NetObjects.RessourcenFiles.GetImage(eIcons16.XLSX_Icon), "Als XLS-Datei exportieren...", _
									   ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Windows.Forms.Keys.None)

		' The menu is attached only to the grid; the Sankey diagram gets no context menu here.
		Me.GridControl.ContextMenuStrip = _ContextMenu
	End Sub

	Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As EventArgs)
		Dim oTag As Object = Nothing
		Dim oMenuItem As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
		If oMenuItem IsNot Nothing Then
			oTag = oMenuItem.Tag
		End If

		' A click whose sender is not a ToolStripMenuItem, or whose Tag is missing or not numeric,
		' is ignored.
		If IsNumber(oTag) = False Then Return

		Select Case CInt(oTag)
			Case cMenu_Export_XLS
                    ExportToXLSX("")

            Case cMenu_Export_PDF
                    ExportToPDF("")
		End Select
	End Sub

	Private Sub SetGridStyle()
		With Me.GridControl
			' Resetting rebuilds the column descriptors from the bound fields, so the type-based
			' widths below apply to whatever schema the grid has now.
			.TableDescriptor.Columns.Reset()
			.TableDescriptor.VisibleColumns.Reset()

			Dim oEnum As GridColumnDescriptorCollectionEnumerator = Me.GridControl.TableDescriptor.Columns.GetEnumerator()
			While oEnum.MoveNext()
				Dim oColumnDesc As GridColumnDescriptor = oEnum.Current

				If (oColumnDesc.FieldDescriptor Is Nothing = False) Then
					Select Case oColumnDesc.FieldDescriptor.FieldPropertyType
						' Boolean columns get a fixed width of 70 and a centred header; DateTime
						' columns get their cell type cleared and a width of 100.
						Case System.Type.GetType("System.Boolean")
							oColumnDesc.Width = 70
							oColumnDesc.Appearance.ColumnHeaderCell.HorizontalAlignment = GridHorizontalAlignment.Center

						Case System.Type.GetType("System.DateTime"), System.Type.GetType("System.Date")
							oColumnDesc.Appearance.AnyRecordFieldCell.CellType = ""
							oColumnDesc.Width = 100

					End Select
				End If
			End While

			.TableControl.CellToolTip.UseAnimation = True
			.TableControl.EnableIntelliMouse = True

			.TableControl.HScrollBehavior = GridScrollbarMode.Automatic
			.TableControl.VScrollBehavior = GridScrollbarMode.Enabled

            .TableOptions.GridLineBorder = New GridBorder(GridBorderStyle.Solid, Color.FromArgb(208, 215, 229), GridBorderWeight.Thin)

			.TableOptions.AllowMultiColumnSort = False
			.TableOptions.AllowSortColumns = False
			.TableOptions.ShowRowHeader = False

			.TableOptions.ListBoxSelectionMode = System.Windows.Forms.SelectionMode.One
			' Selection is disabled and every cell is read-only, so the grid acts purely as a
			' display.
			.TableOptions.AllowSelection = GridSelectionFlags.None
			.TableOptions.ListBoxSelectionCurrentCellOptions = GridListBoxSelectionCurrentCellOptions.None

			.TableOptions.SelectionBackColor = Me._App.System.SelectionColor
			.TableOptions.SelectionTextColor = Color.Black

			.TopLevelGroupOptions.ShowAddNewRecordBeforeDetails = False
			.TopLevelGroupOptions.ShowCaption = False

			.TableControl.EnableForwardCurrentCellControlKeyMessages(True)

			.Appearance.RowHeaderCell.WrapText = False
			.Appearance.ColumnHeaderCell.Interior = New Syncfusion.Drawing.BrushInfo(Color.FromArgb(240, 240, 240))
			.Appearance.ColumnHeaderCell.WrapText = False
			.Appearance.ColumnHeaderCell.Trimming = StringTrimming.EllipsisCharacter
			.Appearance.ColumnHeaderCell.HorizontalAlignment = GridHorizontalAlignment.Left
			.Appearance.AnyCell.WrapText = False
			.Appearance.AnyCell.Trimming = StringTrimming.EllipsisCharacter
			.Appearance.AnyCell.ReadOnly = True

			.TableModel.TableStyle.Font.Facename = "Arial"
			.TableModel.TableStyle.TextColor = Color.Black
			.TableModel.Options.ShowCurrentCellBorderBehavior = GridShowCurrentCellBorder.GrayWhenLostFocus
			.TableModel.ReadOnly = True
			.TableModel.Options.SelectCellsMouseButtonsMask = MouseButtons.Left
			.TableModel.Options.ActivateCurrentCellBehavior = GridCellActivateAction.None


			Me.ExpandLastColumn()

			' Item size, font, alternating row colour and grid lines come from the user's view and
			' application options.
			.ListItemSize = _App.Optionen.ViewSettings.ListItemSize
			.ListItemFont = _App.Optionen.ViewSettings.ListItemFont
			.IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
			.IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
            ' Column widths are fitted to their content, limited by the configured maximum width.
            .SetColumnWidthsResizeToFit(Application.Optionen.ViewSettings.MaxColumnWidthResizeToFit, False)
			.IsShowFilterBar = False

		End With
	End Sub

	Public Sub DoTool_Doppelte_Bewertungen()
		Dim SQL As New Text.StringBuilder

		' Checked before Analysis_Start, so an early return here or on a missing connection needs
		' no Analysis_Stop.
		If _DoWork = True Then Return

        If _App.Database.OLEDBConnection Is Nothing Then Return

        Analysis_Start()

        ' The three dialects share one query shape; only SQL Server casts GUID_Ort to VARCHAR(36),
        ' both in the MIN aggregate and in the join to tblGeometrie, so both sides compare as
        ' text.
        Select Case Application.Database.DBMS
            Case Enums.eDBMS.eAccess

                ' The inner query groups ratings of project 1 with Flag_Zeitraum = 0 by criterion,
                ' species, place and year over the years of Jahr's data period and counts them;
                ' the MIN calls only return the grouped keys. The outer query keeps groups with
                ' Anzahl > 1. Example: two rows for the same species, place and criterion in one
                ' year give Anzahl 2 and one output row. Gruppe starts empty and is filled in
                ' code.
                SQL.Append("SELECT tblArten.Art_Wissenschaftlich AS Art_Wissenschaftlich, tblArten.Art_Deutsch AS Art_Deutsch, A.ID_KBS AS ID_KBS, A.Jahr AS Jahr, tblGeometrie.Ortsbezeichnung, '' AS Gruppe, A.GUID_Ort AS GUID_Ort, A.ID_Art AS ID_Art, tblFFHKBS.Kriterium AS Kriterium, tblFFHKBS.ID_KBSGruppe AS ID_KBSGruppe FROM (")
                SQL.Append("SELECT MIN(tblFFHBewertung.ID_Art) AS ID_Art, MIN(tblFFHBewertung.ID_KBS) AS ID_KBS, MIN(tblFFHBewertung.Jahr) AS Jahr, MIN(tblFFHBewertung.GUID_Ort) AS GUID_Ort, COUNT(tblFFHBewertung.ID_KBS) AS Anzahl FROM tblFFHBewertung ")
                SQL.Append("INNER JOIN tblFFHKBS ON tblFFHBewertung.ID_KBS = tblFFHKBS.ID_KBS ")
                ' The year list from GetFFHDataPeriodJahrInSQL is inserted as text into the IN
                ' clause, so it must already be valid SQL list syntax.
                SQL.Append("WHERE tblFFHBewertung.Jahr IN (" & _App.NetObjects.Functions.GetFFHDataPeriodJahrInSQL(Me.Jahr) & ") AND tblFFHKBS.ID_Projekt=1 AND tblFFHBewertung.Flag_Zeitraum=0 ")
                SQL.Append("GROUP BY tblFFHBewertung.ID_KBS, tblFFHBewertung.ID_Art, tblFFHBewertung.GUID_Ort, tblFFHBewertung.Jahr) A ")
                SQL.Append("INNER JOIN tblFFHKBS ON A.ID_KBS = tblFFHKBS.ID_KBS ")
                SQL.Append("INNER JOIN tblGeometrie ON A.GUID_Ort = tblGeometrie.GUID_Ort ")
                SQL.Append("INNER JOIN tblArten ON A.ID_Art = tblArten.ID_Art ")
                SQL.Append("WHERE A.Anzahl > 1 ")
                SQL.Append("ORDER BY Art_Wissenschaftlich, Jahr, Ortsbezeichnung, ID_KBSGruppe")

            Case Enums.eDBMS.eSQLServer
                SQL.Append("SELECT tblArten.Art_Wissenschaftlich AS Art_Wissenschaftlich, tblArten.Art_Deutsch AS Art_Deutsch, A.ID_KBS AS ID_KBS, A.Jahr AS Jahr, tblGeometrie.Ortsbezeichnung, '' AS Gruppe, A.GUID_Ort AS GUID_Ort, A.ID_Art AS ID_Art, tblFFHKBS.Kriterium AS Kriterium, tblFFHKBS.ID_KBSGruppe AS ID_KBSGruppe FROM (")
                SQL.Append("SELECT MIN(tblFFHBewertung.ID_Art) AS ID_Art, MIN(tblFFHBewertung.ID_KBS) AS ID_KBS, MIN(tblFFHBewertung.Jahr) AS Jahr, MIN(CAST(tblFFHBewertung.GUID_Ort AS VARCHAR(36))) AS GUID_Ort, COUNT(tblFFHBewertung.ID_KBS) AS Anzahl FROM tblFFHBewertung ")
                SQL.Append("INNER JOIN tblFFHKBS ON tblFFHBewertung.ID_KBS = tblFFHKBS.ID_KBS ")
                SQL.Append("WHERE tblFFHBewertung.Jahr IN (" & _App.NetObjects.Functions.GetFFHDataPeriodJahrInSQL(Me.Jahr) & ") AND tblFFHKBS.ID_Projekt=1 AND tblFFHBewertung.Flag_Zeitraum=0 ")
                SQL.Append("GROUP BY tblFFHBewertung.ID_KBS, tblFFHBewertung.ID_Art, tblFFHBewertung.GUID_Ort, tblFFHBewertung.Jahr) A ")
                SQL.Append("INNER JOIN tblFFHKBS ON A.ID_KBS = tblFFHKBS.ID_KBS ")
                SQL.Append("INNER JOIN tblGeometrie ON A.GUID_Ort = CAST(tblGeometrie.GUID_Ort AS VARCHAR(36)) ")
                SQL.Append("INNER JOIN tblArten ON A.ID_Art = tblArten.ID_Art ")
                SQL.Append("WHERE A.Anzahl > 1 ")
                SQL.Append("ORDER BY Art_Wissenschaftlich, Jahr, Ortsbezeichnung, ID_KBSGruppe")

            Case Enums.eDBMS.ePostGreSQL
                SQL.Append("SELECT tblArten.Art_Wissenschaftlich AS Art_Wissenschaftlich, tblArten.Art_Deutsch AS Art_Deutsch, A.ID_KBS AS ID_KBS, A.Jahr AS Jahr, tblGeometrie.Ortsbezeichnung, '' AS Gruppe, A.GUID_Ort AS GUID_Ort, A.ID_Art AS ID_Art, tblFFHKBS.Kriterium AS Kriterium, tblFFHKBS.ID_KBSGruppe AS ID_KBSGruppe FROM (")
                SQL.Append("SELECT MIN(tblFFHBewertung.ID_Art) AS ID_Art, MIN(tblFFHBewertung.ID_KBS) AS ID_KBS, MIN(tblFFHBewertung.Jahr) AS Jahr, MIN(tblFFHBewertung.GUID_Ort) AS GUID_Ort, COUNT(tblFFHBewertung.ID_KBS) AS Anzahl FROM tblFFHBewertung ")
                SQL.Append("INNER JOIN tblFFHKBS ON tblFFHBewertung.ID_KBS = tblFFHKBS.ID_KBS ")
                SQL.Append("WHERE tblFFHBewertung.Jahr IN (" & _App.NetObjects.Functions.GetFFHDataPeriodJahrInSQL(Me.Jahr) & ") AND tblFFHKBS.ID_Projekt=1 AND tblFFHBewertung.Flag_Zeitraum=0 ")
                SQL.Append("GROUP BY tblFFHBewertung.ID_KBS, tblFFHBewertung.ID_Art, tblFFHBewertung.GUID_Ort, tblFFHBewertung.Jahr) A ")
                SQL.Append("INNER JOIN tblFFHKBS ON A.ID_KBS = tblFFHKBS.ID_KBS ")
                SQL.Append("INNER JOIN tblGeometrie ON A.GUID_Ort = tblGeometrie.GUID_Ort ")
                SQL.Append("INNER JOIN tblArten ON A.ID_Art = tblArten.ID_Art ")
                SQL.Append("WHERE A.Anzahl > 1 ")
                SQL.Append("ORDER BY Art_Wissenschaftlich, Jahr, Ortsbezeichnung, ID_KBSGruppe")

            ' Any other database system ends the analysis without showing anything.
            Case Else
                Analysis_Stop()
                Return
        End Select

		' Switches the view to the grid before loading so the result replaces any Sankey diagram.
		Me.SankeyDiagramControl.Visible = False
		Me.GridControl.Visible = True
		Me.Refresh()

		Me.GridControl.BeginUpdate()

		' Only on the first run, the FFHKBS master-data table is bound to the grid and then
		' unbound again.
		If Me._IsFirstLoad = True Then
			With New clsMasterData(Me._App, clsEnums.eMasterData.FFHKBS)
				Me.GridControl.DataSource = .Dataset.Tables(0)
				Me.GridControl.DataSource = Nothing
			End With
			_IsFirstLoad = False
		End If

		Dim buffer As DataSet = _App.Database.GetDataset(SQL.ToString())

        ' Without a dataset, EndUpdate still runs to balance the earlier BeginUpdate before the
        ' analysis stops.
        If buffer Is Nothing Then
            Me.GridControl.EndUpdate(True)
            Analysis_Stop()
            Return
        End If

        For Each row As DataRow In buffer.Tables(0).Rows
            ' A null group id becomes 0 through NZ and is labelled Zusatzinformationen; ids
            ' outside 0 to 3 leave Gruppe empty.
            Select Case CInt(NZ(row("ID_KBSGruppe"), 0))
                Case 0
                    row("Gruppe") = "Zusatzinformationen"
                Case 1
                    row("Gruppe") = "Zustand der Population"
                Case 2
                    row("Gruppe") = "Habitatqualität"
                Case 3
                    row("Gruppe") = "Beeinträchtigungen"
            End Select
        Next

        ' Styling runs before binding, so the binding call decides the final column set.
        SetGridStyle()

        Me.GridControl.SetDataSource(buffer.Tables(0), False, True)

        ' The key columns stay in the data table but are hidden from view.
        Me.GridControl.TableDescriptor.VisibleColumns.Remove("ID_KBSGruppe")
        Me.GridControl.TableDescriptor.VisibleColumns.Remove("ID_KBS")
        Me.GridControl.TableDescriptor.VisibleColumns.Remove("GUID_Ort")
        Me.GridControl.TableDescriptor.VisibleColumns.Remove("ID_Art")

        Me.GridControl.EndUpdate(True)
        Me.GridControl.Refresh()

        Analysis_Stop()
    End Sub

#End Region

End Class
