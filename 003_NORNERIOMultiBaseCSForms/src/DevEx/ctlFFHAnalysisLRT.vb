' Shows the result of an FFH LRT analysis inside one group box, either as a grid list or as a
' Sankey flow diagram, with a progress bar and a cancel button docked below. Nothing app-specific
' happens until Application is assigned: that setter stores the application object, builds the
' grid's PDF/XLS export context menu and calls InitControl, which hides the export header buttons
' and both result views. Menu clicks are routed by the item's numeric tag to the export methods.
' The option properties hold the analysis settings, and Period derives its value from Jahr through
' the application object.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.DevEx
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors

Namespace DevEx
''' <summary>
'''	FFHAnalyse: LRTAnalyse
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class ctlFFHAnalysisLRT
	Inherits NORNERIO.Standard.Controls.DevEx.ctlBase


	''' <summary>
	''' Stays Nothing until the Application setter runs, and Period and CreateContextMenu
	''' dereference it, so both fail before then.
	''' </summary>
	Private _App As clsApplication = Nothing

	Private _IsFirstLoad As Boolean = True
	Private _DoWork As Boolean = False


	Public ReadOnly Property DoWork As Boolean
		Get
			Return _DoWork
		End Get
	End Property

	''' <summary>
	''' InitControl returns at once while this is True.
	''' </summary>
	Private _IsInit As Boolean = False


	Private _GUID_Ort As String = ""
	''' <summary>
	''' The getter passes the stored value through FormatGUID_Std on every read, so the value read
	''' back can differ from the value assigned.
	''' </summary>
	Public Property GUID_Ort As String
		Get
			Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Ort)
		End Get
		Set(value As String)
			_GUID_Ort = value
		End Set
	End Property

#Region "ContextMenu"

	Private ReadOnly _MenuHelfer As New clsContextMenu
	Private _ContextMenu As DXPopupMenu = Nothing

#End Region


	Public Event LoadFFHData As LoadFFHDataEventHandler

	''' <summary>
	''' Menu item ids, compared against the clicked item's Tag in Menu_Clicked, so the two constants
	''' must stay distinct.
	''' </summary>
	Private Const cMenu_Export_XLS As Integer = 100001
	Private Const cMenu_Export_PDF As Integer = 100002


#Region "Optionen"

	Public Property Mode As clsEnums.eFFHMode = clsEnums.eFFHMode.eVorkommen
	Public Property CancelRequested As Boolean = False

	''' <summary>Aus dem TG-Datenbestand anzeigen</summary>
	Public Property IsUseTGInfos As Boolean = False

	Public Property IsUseUGBewertungen As Boolean = False

	Public Property IsUsePartPlaces As Boolean = False

	Public Property SanKeyMode As clsEnums.eFFHLRTSanKeyMode = clsEnums.eFFHLRTSanKeyMode.eBewertungen_Rest

	Public Property IsUseRatings_Year As Boolean = False


	Public Property EndJahr As Integer = 0

	Public Property StartJahr As Integer = 0

	''' <summary>
	''' Koordinatensystem des Kartenausschnittes
	''' </summary>
	Public Property EPSG As Integer = 4326

	''' <summary>
	''' Computed on each read by mapping Jahr through GetFFHDataPeriodNumber, so it changes whenever
	''' Jahr changes and needs Application set first.
	''' </summary>
	Public ReadOnly Property Period As Integer
		Get
			Return _App.NetObjects.Functions.GetFFHDataPeriodNumber(Jahr)
		End Get
	End Property

	Public Property Jahr As Integer = 0

	Public Property ID_LRT As Integer = 0

	Public Property Bundesland As eBundeslaender = eBundeslaender.eUnbekannt

	Public Property Ratings As New List(Of String)

	Public Property BioGeoReg As New List(Of String)

	Public Property Orte As New List(Of String)

	'''	HashSet mit den (G)UID_Orte, die in der Datenquelle als '01'-"erloschen" (Status) gekennzeichnet sind
	Private _ErloscheneOrte As HashSet(Of String) = Nothing

#End Region

	' Dictionary der UGs je Ort
	Private ReadOnly _UGOrte As New Dictionary(Of String, clsOrt)(StringComparer.OrdinalIgnoreCase)

	Private _Verlauf As ctlFFHBewertungsverlauf = Nothing

#Region "Mappings"


	''' <summary>
	''' Suche nach Gruppenzugehörigkeit je Ökologischem Kennbuchstaben - inkl. veralteter
	''' </summary>
	Private ReadOnly _KBSSpalte As New Dictionary(Of Integer, Integer)

	Private ReadOnly _KBSKennung As New Dictionary(Of String, Integer)

	' Unterschlüssel je Merkmal/Rating
	Private _KBSVorgaengerMapping As Boolean = False
	Private ReadOnly _KBSVorgaenger As New Dictionary(Of String, Integer)


	''' <summary>
	''' "Historisierung" der Ökologischen Kennbuchstaben - angelegt (valutuiert)
	''' </summary>
	Private ReadOnly _KBSGueltigkeiten As New Dictionary(Of Integer, List(Of Integer()))

	'	nur für den Status Wird gesucht
	Private ReadOnly _KBSMehrdeutig As New HashSet(Of String)

	Private ReadOnly _KBSMitWert As New HashSet(Of Integer)
	Private ReadOnly _KBSMitBewertung As New HashSet(Of Integer)
	Private ReadOnly _KBSAngelegt As New HashSet(Of Integer)

#End Region


	Private cmdExportXLS As ButtonsPanelControl.GroupBoxButton = Nothing
	Private cmdExportPDF As ButtonsPanelControl.GroupBoxButton = Nothing
	Private cmdExportImage As ButtonsPanelControl.GroupBoxButton = Nothing


	''' <summary>
	''' Hidden from the designer's property grid. Assigning Nothing is ignored, so a set application
	''' cannot be cleared, and each non-null assignment rebuilds the context menu and calls
	''' InitControl again.
	''' </summary>
	<Browsable(False)>
	<EditorBrowsable(EditorBrowsableState.Never)>
	Public Property Application As clsApplication
		Get
			Return _App
		End Get
		Set(value As clsApplication)
			If value Is Nothing Then Return
			_App = value
			CreateContextMenu()
			InitControl()
		End Set
	End Property

	''' <summary>
	''' Reading Handle creates the window handle if it does not exist yet; the pointer is then
	''' converted to Integer.
	''' </summary>
	Public ReadOnly Property hWnd As Integer
		Get
			Return CInt(MyBase.Handle)
		End Get
	End Property


	''' <summary>
	''' InitializeComponent must run first because the following calls and the GridControl settings
	''' use the controls it creates.
	''' </summary>
	Public Sub New()
		MyBase.New()

		' wird vom Designer benötigt.
		InitializeComponent()

		' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
		FortschrittAnordnen()

		' Must come before any InitControl call, since InitControl sets Visible on the export
		' button fields, which are Nothing until this creates them.
		CreateHeaderButtons()

		GridControl.Dock = System.Windows.Forms.DockStyle.Fill
		GridControl.Visible = False

		UseWaitCursor = False
		Cursor = Cursors.Default
		' Processes pending window messages so the cursor reset takes effect immediately.
		System.Windows.Forms.Application.DoEvents()

	End Sub

	''' <summary>
	''' Hides both result views and the export buttons so that nothing empty is shown before an
	''' analysis fills them.
	''' </summary>
	Public Sub InitControl()

		If _IsInit Then Return

		SetzeKopfsymbole()

		cmdExportPDF.Visible = False
		cmdExportXLS.Visible = False
		cmdExportImage.Visible = False

		GridControl.Visible = False
		SankeyDiagramControl.Visible = False

	End Sub

	''' <summary>
	'''	Erzeuge das Kontextmenü für die Grid-Controls
	''' </summary>
	''' <remarks></remarks>
	Private Sub CreateContextMenu()
		Dim _Controls As New clsControls

		' Das ContextMenü je ParentForm einmalig erzeugen
		_ContextMenu = _MenuHelfer.MenueAnlegen(GridControl)

		_MenuHelfer.EintragAnlegen(_ContextMenu, cMenu_Export_PDF, "Als PDF-Datei exportieren...", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.eAdobeAcrobat), "Als PDF-Datei exportieren...", AddressOf Menu_Clicked)
		_MenuHelfer.EintragAnlegen(_ContextMenu, cMenu_Export_XLS, "Als XLS-Datei exportieren...", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.eExcel), "Als XLS-Datei exportieren...", AddressOf Menu_Clicked)


		' Attaches the freshly built menu to the grid, replacing any menu set by an earlier
		' Application assignment.
		GridControl.ContextMenuDev = _ContextMenu

	End Sub


	''' <summary>
	''' Does nothing if the sender is not a DXMenuItem or its Tag is not numeric; otherwise the tag
	''' picks the export, which is called with an empty path.
	''' </summary>
	Private Sub Menu_Clicked(sender As Object, e As EventArgs)
		Dim _TagValue As Object = Nothing

		Dim mItem As DXMenuItem = TryCast(sender, DXMenuItem)

		If mItem IsNot Nothing Then
			_TagValue = mItem.Tag
		End If

		If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(_TagValue) Then Return

		Select Case CType(_TagValue, Integer)
			Case cMenu_Export_XLS
				ExportToXLSX("")

			Case cMenu_Export_PDF
				ExportToPDF("")

		End Select

	End Sub

	'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
	<DebuggerNonUserCode()>
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		' The Finally block lets the base class dispose even if disposing the designer components
		' throws.
		Try
			If disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(disposing)
		End Try
	End Sub

	'Wird vom Windows Form-Designer benötigt.
	Private components As System.ComponentModel.IContainer

	'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
	'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
	'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
	<DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.grpAuswertung = New DevExpress.XtraEditors.GroupControl()
		Me.SankeyDiagramControl = New DevExpress.XtraCharts.Sankey.SankeyDiagramControl()
		Me.GridControl = New NORNERIO.Standard.Controls.DevEx.GridEx()
		Me.PanelProgress = New DevExpress.XtraEditors.PanelControl()
		Me.ProgressBar = New DevExpress.XtraEditors.ProgressBarControl()
		Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton()
		CType(Me.grpAuswertung, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.grpAuswertung.SuspendLayout()
		CType(Me.PanelProgress, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.PanelProgress.SuspendLayout()
		CType(Me.ProgressBar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'grpAuswertung
		'
		Me.grpAuswertung.AccessibleDescription = "Ergebnis der Auswertung als Liste oder als Flußdiagramm."
		Me.grpAuswertung.AccessibleName = "FFH-Auswertungen"
		Me.grpAuswertung.Controls.Add(Me.SankeyDiagramControl)
		Me.grpAuswertung.Controls.Add(Me.GridControl)
		Me.grpAuswertung.Controls.Add(Me.PanelProgress)
		Me.grpAuswertung.CustomHeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
		Me.grpAuswertung.Dock = System.Windows.Forms.DockStyle.Fill
		Me.grpAuswertung.Location = New System.Drawing.Point(0, 0)
		Me.grpAuswertung.Name = "grpAuswertung"
		Me.grpAuswertung.Size = New System.Drawing.Size(800, 500)
		Me.grpAuswertung.TabIndex = 0
		Me.grpAuswertung.Text = "FFH-Auswertungen"
		'
		'SankeyDiagramControl
		'
		Me.SankeyDiagramControl.AccessibleDescription = "Auswertung als Flußdiagramm."
		Me.SankeyDiagramControl.AccessibleName = "Flußdiagramm"
		Me.SankeyDiagramControl.Dock = System.Windows.Forms.DockStyle.Fill
		Me.SankeyDiagramControl.Location = New System.Drawing.Point(2, 23)
		Me.SankeyDiagramControl.Name = "SankeyDiagramControl"
		Me.SankeyDiagramControl.Size = New System.Drawing.Size(796, 435)
		Me.SankeyDiagramControl.TabIndex = 1
		'
		'GridControl
		'
		Me.GridControl.AccessibleDescription = "Auswertung als Liste. Mit den Pfeiltasten ist jede Spalte erreichbar."
		Me.GridControl.AccessibleName = "Auswertungsliste"
		Me.GridControl.Dock = System.Windows.Forms.DockStyle.Fill
		Me.GridControl.Location = New System.Drawing.Point(2, 23)
		Me.GridControl.Name = "GridControl"
		Me.GridControl.Size = New System.Drawing.Size(796, 435)
		Me.GridControl.TabIndex = 0
		'
		'PanelProgress
		'
		Me.PanelProgress.AccessibleDescription = "Fortschritt der laufenden Auswertung."
		Me.PanelProgress.AccessibleName = "Fortschritt"
		Me.PanelProgress.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
		Me.PanelProgress.Controls.Add(Me.cmdCancel)
		Me.PanelProgress.Controls.Add(Me.ProgressBar)
		Me.PanelProgress.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.PanelProgress.Location = New System.Drawing.Point(2, 458)
		Me.PanelProgress.Name = "PanelProgress"
		Me.PanelProgress.Size = New System.Drawing.Size(796, 40)
		Me.PanelProgress.TabIndex = 2
		Me.PanelProgress.Visible = False
		'
		'ProgressBar
		'
		Me.ProgressBar.AccessibleDescription = "Fortschritt der laufenden Auswertung."
		Me.ProgressBar.AccessibleName = "Fortschrittsbalken"
		Me.ProgressBar.Location = New System.Drawing.Point(0, 0)
		Me.ProgressBar.Name = "ProgressBar"
		Me.ProgressBar.Size = New System.Drawing.Size(686, 40)
		Me.ProgressBar.TabIndex = 0
		'
		'cmdCancel
		'
		Me.cmdCancel.AccessibleDescription = "Bricht die laufende Auswertung ab."
		Me.cmdCancel.AccessibleName = "Abbrechen"
		Me.cmdCancel.Location = New System.Drawing.Point(686, 0)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.Size = New System.Drawing.Size(110, 40)
		Me.cmdCancel.TabIndex = 1
		Me.cmdCancel.Text = "&Abbrechen"
		'
		'ctlFFHAnalysisLRT
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
		Me.Controls.Add(Me.grpAuswertung)
		Me.Name = "ctlFFHAnalysisLRT"
		Me.Size = New System.Drawing.Size(800, 500)
		CType(Me.ProgressBar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PanelProgress, System.ComponentModel.ISupportInitialize).EndInit()
		Me.PanelProgress.ResumeLayout(False)
		CType(Me.grpAuswertung, System.ComponentModel.ISupportInitialize).EndInit()
		Me.grpAuswertung.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

	''' <summary>
	''' These fields are created and laid out in InitializeComponent; WithEvents lets Handles
	''' clauses bind to their events.
	''' </summary>
	Friend WithEvents grpAuswertung As DevExpress.XtraEditors.GroupControl
	Friend WithEvents SankeyDiagramControl As DevExpress.XtraCharts.Sankey.SankeyDiagramControl
	Friend WithEvents GridControl As NORNERIO.Standard.Controls.DevEx.GridEx
	Friend WithEvents PanelProgress As DevExpress.XtraEditors.PanelControl
	Friend WithEvents ProgressBar As DevExpress.XtraEditors.ProgressBarControl
	Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
End Class
End Namespace
