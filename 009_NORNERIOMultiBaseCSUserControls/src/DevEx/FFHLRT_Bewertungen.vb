' Designer half of a user control that shows data about a location above ratings for that
' location. InitializeComponent creates every child control, suspends layout on each container and
' nests them: SplitterMain holds SplitterOrt (property grid beside map) over the rating group,
' whose SplitterGrid stacks the feature grid over the overall-rating grid. Layout is then resumed
' from the innermost container outward, so sizes are worked out once. The class also declares
' public events and constants for column widths, weights, a minimum height, a retry count and
' context-menu ids.
Option Explicit On
Option Strict On
Option Infer Off

Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.Standard.Components.Forms.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses

Namespace DevEx
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FFHLRT_Bewertungen
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes sure the base class is disposed even when disposing the components throws.
        Try
            ' Components are released only on an explicit Dispose, not from the finalizer, and the
            ' Nothing check covers a control whose InitializeComponent never ran.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The same disposing flag is passed on, so the base class can tell an explicit Dispose
            ' from finalization.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.SplitterMain = New NORNERIO.Standard.Controls.DevEx.SplitterEx()
        Me.SplitterOrt = New NORNERIO.Standard.Controls.DevEx.SplitterEx()
        Me.grpOrtsInfos = New DevExpress.XtraEditors.GroupControl()
        Me.PropertyGridEx = New NORNERIO.Standard.Controls.DevEx.PropertyGrid()
        Me.grpKarte = New DevExpress.XtraEditors.GroupControl()
        Me.MapViewer = New NORNERIO.MultiBaseCS.BaseClasses.MapViewer()
        Me.grpBewertungen = New DevExpress.XtraEditors.GroupControl()
        Me.SplitterGrid = New NORNERIO.Standard.Controls.DevEx.SplitterEx()
        Me.DataGrid_Bewertungen = New NORNERIO.Standard.Controls.DevEx.GridEx()
        Me.grpGesamtbewertung = New DevExpress.XtraEditors.GroupControl()
        Me.DataGrid_Gesamtbewertung = New NORNERIO.Standard.Controls.DevEx.GridEx()
        Me.InfoBar = New NORNERIO.Standard.Controls.DevEx.InfoBar()
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.SuspendLayout()
        CType(Me.SplitterOrt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterOrt.SuspendLayout()
        CType(Me.grpOrtsInfos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOrtsInfos.SuspendLayout()
        CType(Me.grpKarte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpKarte.SuspendLayout()
        CType(Me.grpBewertungen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBewertungen.SuspendLayout()
        CType(Me.SplitterGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterGrid.SuspendLayout()
        CType(Me.grpGesamtbewertung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpGesamtbewertung.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitterMain
        '
        Me.SplitterMain.AccessibleDescription = "Trennt die Angaben zum Ort von den Bewertungen."
        Me.SplitterMain.AccessibleName = "Ort und Bewertungen"
        Me.SplitterMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterMain.FixedPanel = DevExpress.XtraEditors.SplitFixedPanel.Panel1
        Me.SplitterMain.Horizontal = False
        Me.SplitterMain.Location = New System.Drawing.Point(0, 0)
        Me.SplitterMain.Name = "SplitterMain"
        '
        'SplitterMain.Panel1
        '
        Me.SplitterMain.Panel1.Controls.Add(Me.SplitterOrt)
        Me.SplitterMain.Panel1.Text = "Ortsdaten"
        '
        'SplitterMain.Panel2
        '
        Me.SplitterMain.Panel2.Controls.Add(Me.grpBewertungen)
        Me.SplitterMain.Panel2.Text = "Bewertungen"
        Me.SplitterMain.Size = New System.Drawing.Size(759, 458)
        Me.SplitterMain.SplitterPosition = 212
        Me.SplitterMain.TabIndex = 0
        '
        'SplitterOrt
        '
        Me.SplitterOrt.AccessibleDescription = "Trennt die Ortsinformationen von der Übersichtskarte."
        Me.SplitterOrt.AccessibleName = "Ortsinformationen und Karte"
        Me.SplitterOrt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterOrt.FixedPanel = DevExpress.XtraEditors.SplitFixedPanel.None
        Me.SplitterOrt.Horizontal = True
        Me.SplitterOrt.Location = New System.Drawing.Point(0, 0)
        Me.SplitterOrt.Name = "SplitterOrt"
        '
        'SplitterOrt.Panel1
        '
        Me.SplitterOrt.Panel1.Controls.Add(Me.grpOrtsInfos)
        Me.SplitterOrt.Panel1.Text = "Ortsinformationen"
        '
        'SplitterOrt.Panel2
        '
        Me.SplitterOrt.Panel2.Controls.Add(Me.grpKarte)
        Me.SplitterOrt.Panel2.Text = "Karte"
        Me.SplitterOrt.Size = New System.Drawing.Size(759, 212)
        Me.SplitterOrt.SplitterPosition = 374
        Me.SplitterOrt.TabIndex = 0
        '
        'grpOrtsInfos
        '
        Me.grpOrtsInfos.AccessibleDescription = "Angaben zum ausgewählten Untersuchungs- oder Teilgebiet."
        Me.grpOrtsInfos.AccessibleName = "Ortsinformationen"
        Me.grpOrtsInfos.Controls.Add(Me.PropertyGridEx)
        Me.grpOrtsInfos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpOrtsInfos.CustomHeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpOrtsInfos.Location = New System.Drawing.Point(0, 0)
        Me.grpOrtsInfos.Name = "grpOrtsInfos"
        Me.grpOrtsInfos.ShowCaption = False
        Me.grpOrtsInfos.Size = New System.Drawing.Size(387, 212)
        Me.grpOrtsInfos.TabIndex = 0
        Me.grpOrtsInfos.Text = "Ortsinformationen"
        '
        'PropertyGridEx
        '
        Me.PropertyGridEx.AccessibleDescription = "Liste der Angaben zum Ort."
        Me.PropertyGridEx.AccessibleName = "Ortsangaben"
        Me.PropertyGridEx.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PropertyGridEx.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PropertyGridEx.Location = New System.Drawing.Point(2, 23)
        Me.PropertyGridEx.Name = "PropertyGridEx"
        Me.PropertyGridEx.Size = New System.Drawing.Size(383, 187)
        Me.PropertyGridEx.TabIndex = 0
        '
        'grpKarte
        '
        Me.grpKarte.AccessibleDescription = "Übersichtskarte zum ausgewählten Ort."
        Me.grpKarte.AccessibleName = "Übersichtskarte"
        Me.grpKarte.Controls.Add(Me.MapViewer)
        Me.grpKarte.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpKarte.CustomHeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpKarte.Location = New System.Drawing.Point(0, 0)
        Me.grpKarte.Name = "grpKarte"
        Me.grpKarte.ShowCaption = False
        Me.grpKarte.Size = New System.Drawing.Size(362, 212)
        Me.grpKarte.TabIndex = 0
        Me.grpKarte.Text = "Übersichtskarte"
        '
        'MapViewer
        '
        Me.MapViewer.AccessibleDescription = "Karte mit der Lage des Ortes."
        Me.MapViewer.AccessibleName = "Karte"
        Me.MapViewer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MapViewer.Location = New System.Drawing.Point(2, 23)
        Me.MapViewer.Name = "MapViewer"
        Me.MapViewer.Size = New System.Drawing.Size(358, 187)
        Me.MapViewer.StatusBarVisible = False
        Me.MapViewer.TabIndex = 0
        '
        'grpBewertungen
        '
        Me.grpBewertungen.AccessibleDescription = "Bewertungen des ausgewählten Lebensraumtyps im Untersuchungsgebiet."
        Me.grpBewertungen.AccessibleName = "Bewertungen"
        Me.grpBewertungen.Controls.Add(Me.SplitterGrid)
        Me.grpBewertungen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpBewertungen.CustomHeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpBewertungen.Location = New System.Drawing.Point(0, 0)
        Me.grpBewertungen.Name = "grpBewertungen"
        Me.grpBewertungen.Size = New System.Drawing.Size(759, 241)
        Me.grpBewertungen.TabIndex = 0
        Me.grpBewertungen.Text = "Lebensraumtyp"
        '
        'SplitterGrid
        '
        Me.SplitterGrid.AccessibleDescription = "Trennt die Merkmale von den aggregierten Gesamtbewertungen."
        Me.SplitterGrid.AccessibleName = "Merkmale und Gesamtbewertungen"
        Me.SplitterGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterGrid.FixedPanel = DevExpress.XtraEditors.SplitFixedPanel.Panel2
        Me.SplitterGrid.ShowSplitGlyph = DevExpress.Utils.DefaultBoolean.[False]
        Me.SplitterGrid.IsSplitterFixed = True
        Me.SplitterGrid.Horizontal = False
        Me.SplitterGrid.Location = New System.Drawing.Point(2, 23)
        Me.SplitterGrid.Name = "SplitterGrid"
        '
        'SplitterGrid.Panel1
        '
        Me.SplitterGrid.Panel1.Controls.Add(Me.DataGrid_Bewertungen)
        Me.SplitterGrid.Panel1.Text = "Merkmale"
        '
        'SplitterGrid.Panel2
        '
        Me.SplitterGrid.Panel2.Controls.Add(Me.grpGesamtbewertung)
        Me.SplitterGrid.Panel2.Text = "Gesamtbewertungen"
        Me.SplitterGrid.Size = New System.Drawing.Size(755, 216)
        Me.SplitterGrid.SplitterPosition = 33
        Me.SplitterGrid.TabIndex = 0
        '
        'DataGrid_Bewertungen
        '
        Me.DataGrid_Bewertungen.AccessibleDescription = "Merkmale und ihre Bewertungen. Mit den Pfeiltasten ist jede Spalte erreichbar."
        Me.DataGrid_Bewertungen.AccessibleName = "Bewertungen"
        Me.DataGrid_Bewertungen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGrid_Bewertungen.Location = New System.Drawing.Point(0, 0)
        Me.DataGrid_Bewertungen.Name = "DataGrid_Bewertungen"
        Me.DataGrid_Bewertungen.Size = New System.Drawing.Size(755, 179)
        Me.DataGrid_Bewertungen.TabIndex = 0
        '
        'grpGesamtbewertung
        '
        Me.grpGesamtbewertung.AccessibleDescription = "Aggregierte Gesamtbewertungen der BfN-Merkmale."
        Me.grpGesamtbewertung.AccessibleName = "Aggregierte Gesamtbewertungen"
        Me.grpGesamtbewertung.Controls.Add(Me.DataGrid_Gesamtbewertung)
        Me.grpGesamtbewertung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpGesamtbewertung.CustomHeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpGesamtbewertung.Location = New System.Drawing.Point(0, 0)
        Me.grpGesamtbewertung.Name = "grpGesamtbewertung"
        Me.grpGesamtbewertung.Size = New System.Drawing.Size(755, 33)
        Me.grpGesamtbewertung.TabIndex = 0
        Me.grpGesamtbewertung.Text = "Aggregierte Gesamtbewertungen (nur BfN Merkmale)"
        '
        'DataGrid_Gesamtbewertung
        '
        Me.DataGrid_Gesamtbewertung.AccessibleDescription = "Aggregierte Gesamtbewertungen. Mit den Pfeiltasten ist jede Spalte erreichbar."
        Me.DataGrid_Gesamtbewertung.AccessibleName = "Gesamtbewertungen"
        Me.DataGrid_Gesamtbewertung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGrid_Gesamtbewertung.Location = New System.Drawing.Point(2, 23)
        Me.DataGrid_Gesamtbewertung.Name = "DataGrid_Gesamtbewertung"
        Me.DataGrid_Gesamtbewertung.Size = New System.Drawing.Size(751, 8)
        Me.DataGrid_Gesamtbewertung.TabIndex = 0
        '
        'InfoBar
        '
        Me.InfoBar.AccessibleDescription = "Erläuterung zum Merkmal, in dem der Eingabefokus steht."
        Me.InfoBar.AccessibleName = "Merkmalsinformation"
        Me.InfoBar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.InfoBar.Location = New System.Drawing.Point(0, 458)
        Me.InfoBar.MinimumSize = New System.Drawing.Size(0, 110)
        Me.InfoBar.Name = "InfoBar"
        Me.InfoBar.Size = New System.Drawing.Size(759, 110)
        Me.InfoBar.TabIndex = 1
        '
        'FFHLRT_Bewertungen
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.SplitterMain)
        Me.Controls.Add(Me.InfoBar)
        Me.Name = "FFHLRT_Bewertungen"
        Me.Size = New System.Drawing.Size(759, 568)
        CType(Me.grpGesamtbewertung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpGesamtbewertung.ResumeLayout(False)
        CType(Me.SplitterGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterGrid.ResumeLayout(False)
        CType(Me.grpBewertungen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBewertungen.ResumeLayout(False)
        CType(Me.grpKarte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpKarte.ResumeLayout(False)
        CType(Me.grpOrtsInfos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOrtsInfos.ResumeLayout(False)
        CType(Me.SplitterOrt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterOrt.ResumeLayout(False)
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls, and assigning another instance to a
    ''' field moves those handlers to it.
    ''' </summary>
    Friend WithEvents SplitterMain As NORNERIO.Standard.Controls.DevEx.SplitterEx
    ''' <summary>
    ''' SplitterOrt has no fixed panel, so when the width changes both the property grid and the map
    ''' resize, starting from a split at 374.
    ''' </summary>
    Friend WithEvents SplitterOrt As NORNERIO.Standard.Controls.DevEx.SplitterEx
    ''' <summary>
    ''' Panel2 is fixed and IsSplitterFixed is set, so the overall-rating group stays 33 pixels high
    ''' out of 216 and the user cannot drag the divider. Any resizing goes to the feature grid.
    ''' </summary>
    Friend WithEvents SplitterGrid As NORNERIO.Standard.Controls.DevEx.SplitterEx
    Friend WithEvents grpOrtsInfos As DevExpress.XtraEditors.GroupControl
    Friend WithEvents grpKarte As DevExpress.XtraEditors.GroupControl
    Friend WithEvents grpBewertungen As DevExpress.XtraEditors.GroupControl
    Friend WithEvents grpGesamtbewertung As DevExpress.XtraEditors.GroupControl
    Friend WithEvents PropertyGridEx As NORNERIO.Standard.Controls.DevEx.PropertyGrid
    Friend WithEvents MapViewer As NORNERIO.MultiBaseCS.BaseClasses.MapViewer
    Friend WithEvents DataGrid_Bewertungen As NORNERIO.Standard.Controls.DevEx.GridEx
    Friend WithEvents DataGrid_Gesamtbewertung As NORNERIO.Standard.Controls.DevEx.GridEx
    ''' <summary>
    ''' The InfoBar is docked to the bottom with a height of 110, and its MinimumSize keeps it at
    ''' least that tall. Of the control's 568 pixels, 110 go to it and SplitterMain fills the other
    ''' 458.
    ''' </summary>
    Friend WithEvents InfoBar As NORNERIO.Standard.Controls.DevEx.InfoBar


#Region "Member"

    Private Const cRegistryName As String = "UserControls.FFHLRT_Bewertungen"

    Private Const cBreiteArtenspalte As Integer = 56
    Private Const cBreiteBewertungsspalte As Integer = 90

    Private Const cGewicht_Kriterium As Integer = 50
    ''' <summary>
    ''' The two weights are equal and add up to 100.
    ''' </summary>
    Private Const cGewicht_Wert As Integer = 50

    Private Const cMindesthoeheBewertungen As Integer = 120

    Private Const cVersucheHoehe As Integer = 5

    ' Context-Menüs in den Listen

    ' Context-Menüs im Grid der Gesamtbewertung

#End Region ' Member


#Region "Events"

    ''' <summary>
    ''' Shadows hides any base member of the same name, so code that holds this control as ctlBase
    ''' does not see these events.
    ''' </summary>
    Public Shadows Event ShowInMap As ShowInMapEventHandler
    Public Shadows Event EditOrt As EditOrtEventHandler
    Public Shadows Event BewertungenLoaded As BewertungenLoadedEventHandler
    Public Shadows Event OrtsdatenGeladen As OrtsdatenGeladenEventHandler
    Public Shadows Event ShowGroup As ShowGroupEventHandler

#End Region ' Events


#Region "Menu-Id"

    ' Untersuchungsgebiet (Ort_UG)
    Private Const cCMenu_Map_UG As Integer = 100001
    ''' <summary>
    ''' The ids for the Untersuchungsgebiet and the Teilgebiet differ only in the last digit, 1 for
    ''' UG and 2 for TG. The edit ids follow the same pattern.
    ''' </summary>
    Private Const cCMenu_Map_TG As Integer = 100002

    ''' <summary>
    ''' Ids are grouped by menu, with 1000xx for the map menu, 2000xx for the edit menu and 4000xx
    ''' for the lists. A new id should keep that grouping and not reuse a value.
    ''' </summary>
    Private Const cCMenu_Edit_UG As Integer = 200001
    Private Const cCMenu_Edit_TG As Integer = 200002

    Private Const cCMenu_List_Edit_Bemerkung As Integer = 400001
    Private Const cCMenu_List_Show_ParameterInfos As Integer = 400002
    Private Const cCMenu_List_Delete_Bewertung As Integer = 400003
    Private Const cCMenu_List_Edit_Arten As Integer = 400004
    Private Const cCMenu_List_Edit_Gutachterlich_Begruendung As Integer = 400005
    Private Const cCMenu_List_Gesamtbewertung_Edit_Gutachterlich_Begruendung As Integer = 400006
    Private Const cCMenu_List_Edit_Group As Integer = 400007
    Private Const cCMenu_List_Show_Logs As Integer = 400008
    ''' <summary>
    ''' The list ids run without gaps from 400001 to 400009, so the next list entry takes 400010.
    ''' </summary>
    Private Const cCMenu_List_Show_ParameterBewertungsInfo As Integer = 400009


#End Region ' Menu-Id

End Class

End Namespace
