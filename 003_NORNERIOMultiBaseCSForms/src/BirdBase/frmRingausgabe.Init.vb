' Partial setup for the ring-issue form, which shows a central ring stock grid on the left and a
' ringer's stock grid on the right. Nothing is configured in the constructor; assigning the
' Application property runs InitForm. InitForm restores the window state, sets up both grids and
' their filter bars, sets the button images, builds one context menu per grid whose clicks all go
' to Menu_Clicked, then adds the ribbon buttons, today's date and the toggle-button states.
' GUIDRingeSelectedBeringer turns the right grid's selection into ring GUIDs, expanding ring
' ranges through a database query when the grid shows ranges instead of single rings.
#Region "Imports"

Imports System.Runtime.InteropServices
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.KryptonEx
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.UserControls

#End Region

Namespace BirdBase
Partial Public Class frmRingausgabe
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "Felder"

    ''' <summary>
    ''' Start-up values kept exactly as assigned; they are normalised only when read back through
    ''' Init_GUID_Beobachter and Init_GUID_Ringserie.
    ''' </summary>
    Private _Init_GUID_Beobachter As String = ""
    Private _Init_GUID_Ringserie As String = ""
    Private _IsLoading As Boolean = False
    Private _GUIDs_Beobachter_Ausgabe As New List(Of String)
    Private _IsShowRingbereicheZentrale As Boolean = False
    Private _IsShowRingbereicheBeringer As Boolean = False
    Private _Ribbon As New clsRibbon

    ''' <summary>
    ''' Every menu item id must be unique, because both context menus send their clicks to the same
    ''' Menu_Clicked handler. Write-off and restore have separate ids for each side, so one handler
    ''' can tell the central stock (10006/10007) from the ringer stock (10003/10004).
    ''' </summary>
    ' set aside: declared again in frmRingausgabe.vb: Private Const cCMenu_RingeAusgabe As Int32 = 10001
    ' set aside: declared again in frmRingausgabe.vb: Private Const cCMenu_RingeRueckgabe As Int32 = 10002
    ' set aside: declared again in frmRingausgabe.vb: Private Const cCMenu_RingeVerloren_Beringer As Int32 = 10003
    ' set aside: declared again in frmRingausgabe.vb: Private Const cCMenu_RingeGefunden_Beringer As Int32 = 10004
    ' set aside: declared again in frmRingausgabe.vb: Private Const cCMenu_RingeWeitergabe As Int32 = 10005

    ' set aside: declared again in frmRingausgabe.vb: Private Const cCMenu_RingeVerloren_Zentrale As Int32 = 10006
    ' set aside: declared again in frmRingausgabe.vb: Private Const cCMenu_RingeGefunden_Zentrale As Int32 = 10007

    ' set aside: declared again in frmRingausgabe.vb: Private Const cCMenu_CopyRingBereich_Zentrale As Int32 = 10008
    ' set aside: declared again in frmRingausgabe.vb: Private Const cCMenu_CopyRingbereich_Beringer As Int32 = 10009

    ' set aside: declared again in frmRingausgabe.vb: Private Const cCMenu_CopyRingBereich_Zentrale_Separator As Int32 = 10010
    ' set aside: declared again in frmRingausgabe.vb: Private Const cCMenu_CopyRingbereich_Beringer_Separator As Int32 = 10011

#End Region

#Region "Konstruktor"

    ''' <summary>
    ''' Only the designer controls are built here, because _App is not available yet. All
    ''' configuration that needs the application object waits until the Application property is
    ''' assigned.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' Returns the GUIDs of the rings selected in the ringer grid, whether that grid lists single
    ''' rings or ring ranges. If nothing is selected, or every selected range is skipped, the result
    ''' is an empty list.
    ''' </summary>
    Public ReadOnly Property GUIDRingeSelectedBeringer As List(Of String)
        Get
            Dim result As New List(Of String)
            ' A GUID_Ring column means the grid lists single rings, so the selected GUIDs can be
            ' read straight from the grid without querying the database.
            If Me.GridGroupingBeringer.TableDescriptor.Columns.Contains("GUID_Ring") Then
                Return Me.GridGroupingBeringer.SelectedValuesList("GUID_Ring")
            Else
                ' Range view: each selected row is a range of ring numbers, and the range is
                ' expanded into the rings of the current series whose RingnummerZahl falls inside
                ' it.
                Dim lngStart As Int32
                Dim lngEnde As Int32
                For Each item As Syncfusion.Grouping.SelectedRecord In Me.GridGroupingBeringer.Table.SelectedRecords
                    ' NZ maps a null start or end to 0. The checks below then drop such rows, so a
                    ' range with a missing bound adds nothing.
                    lngStart = clsGlobalFunctions.NZ(item.Record.GetData()("RingnummerStart"), 0)
                    lngEnde = clsGlobalFunctions.NZ(item.Record.GetData()("RingnummerEnde"), 0)
                    If lngStart = 0 Then Continue For
                    If lngEnde = 0 Then Continue For
                    ' A reversed range is skipped instead of swapped. Start 105 with end 101
                    ' yields no rings, while start 101 with end 105 queries RingnummerZahl 101
                    ' through 105 and can add up to five GUIDs.
                    If lngStart > lngEnde Then Continue For
                    ' The series comes from the text box via GUID_Ringserie, so ranges are always
                    ' resolved within the series shown now, not the series stored on the row.
                    Dim dsRinge As DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Ring AS GUID_Ring " &
                                                                                                           "FROM tblRinge " &
                                                                                                           "WHERE GUID_Ringserie=" & clsGlobalFunctions.FormatGUID(GUID_Ringserie, _App.Database.OLEDBConnection, ",") &
                                                                                                           " AND RingnummerZahl >= " & lngStart &
                                                                                                           " AND RingnummerZahl <= " & lngEnde, _App.Database.CommandTimeOut)
                    ' A missing result set or an empty table only skips this range; the other
                    ' selected ranges are still processed.
                    If dsRinge Is Nothing Then Continue For
                    If dsRinge.Tables(0).Rows.Count = 0 Then Continue For
                    For Each row As DataRow In dsRinge.Tables(0).Rows
                        ' GUIDs are normalised with FormatGUID_Std, the same form the single-ring
                        ' branch and the GUID properties use. No duplicate check is made, so
                        ' overlapping selected ranges add the same ring more than once.
                        result.Add(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(row("GUID_Ring"), "").ToString))
                    Next
                Next
                Return result
            End If
        End Get
    End Property

    ''' <summary>
    ''' Übernimmt und liefert die Wrapper-Klasse für die Ringe (Beringer)
    ''' </summary>
    Private ReadOnly Property RingeBeringer() As clsRinge
    Get
        ' The wrapper is created on first access and then reused.
        If _RingeBeringer Is Nothing Then
            _RingeBeringer = New clsRinge(_App)
        End If
        ' These settings are written again on every read, so the wrapper always follows the series
        ' and ringer currently entered in the text boxes.
        With _RingeBeringer
            .ID_AddIn = clsEnums.eAddInType.BirdBase
            .Modus = clsRinge.eModus.BeringerRingserie
            .GUID_Ringserie = GUID_Ringserie
            .GUID_Beobachter = GUID_Beobachter
            '
            .MaxRows = 0
            '
        End With
        Return _RingeBeringer
    End Get
    End Property

    Private ReadOnly Property GUID_Beobachter() As String
    Get
        ' An empty text box gives the string form of Guid.Empty instead of an empty string, so
        ' callers always get a value in GUID format.
        If txtBeringer.Value = "" Then
            Return Guid.Empty.ToString
        Else
            Return clsGlobalFunctions.FormatGUID_Std(txtBeringer.Value)
        End If
    End Get
    End Property

    ''' <summary>
    ''' Same rule as GUID_Beobachter, applied to the series text box.
    ''' </summary>
    Private ReadOnly Property GUID_Ringserie() As String
    Get
        If txtRingserie.Value = "" Then
            Return Guid.Empty.ToString
        Else
            Return clsGlobalFunctions.FormatGUID_Std(txtRingserie.Value)
        End If
    End Get
    End Property


#End Region

#Region "Init"

    ''' <summary>
    ''' Assigning this property is what initialises the form, so it has to be set before the form is
    ''' used. Each assignment runs InitForm again, which rebuilds the context menus and adds the
    ''' grid and filter settings a second time.
    ''' </summary>
    Public Property Application As clsApplication
    Get
        Return _App
    End Get
    Set(value As clsApplication)
        _App = value
        Call InitForm()
    End Set
    End Property

    ''' <summary>
    ''' The getter normalises the stored value with FormatGUID_Std; the setter stores whatever it is
    ''' given.
    ''' </summary>
    Public Property Init_GUID_Beobachter() As String
    Get
        Return clsGlobalFunctions.FormatGUID_Std(_Init_GUID_Beobachter)
    End Get
    Set(ByVal value As String)
        _Init_GUID_Beobachter = value
    End Set
    End Property

    Public Property Init_GUID_Ringserie() As String
    Get
        Return clsGlobalFunctions.FormatGUID_Std(_Init_GUID_Ringserie)
    End Get
    Set(ByVal value As String)
        _Init_GUID_Ringserie = value
    End Set
    End Property

#End Region

#Region "Methoden"

    ''' <summary>
    ''' Called from the Application setter. It reads _App throughout, so it must not run before _App
    ''' is assigned.
    ''' </summary>
    Private Sub InitForm()

        ' Gespeicherte Fenstereinstellungen einlesen. (Position, Größe bei Skalierbaren Fenstern, Status (Maximiert bei skalierbaren Fenstern, Minimiert, Normal))
        _App.NetObjects.Controls.RestoreFormStatus(Me, _App.Version.AppTitle, cRegistryName, 900, 600, -1, -1, FormStartPosition.CenterScreen, FormWindowState.Normal)

        ' Beschriftungen und Format usw.:
        With Me.GridGroupingZentrale
            ' The Zentrale and Beringer blocks below are identical apart from RegistryType. A
            ' change to one grid's setup usually needs the same change in the other.
            .AppTitle = _App.Version.AppTitle
            .RegistryName = cRegistryName
            ' Both grids share cRegistryName, so this value is the only registry setting that
            ' tells the two grids apart.
            .RegistryType = "Zentrale"
            '
            .IsUseInternColumnRemove = True
            .IsUseInternColumnSelection = True
            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowRemoveColumn = True
            .InternContextmenuOnHeaders_Enabled = True
            .InternContextmenuOnHeaders_ShowEnableFilterBar = True
            '
            .IsReadOnly = True
            '
            .FixedColumnWidths_Set("Ausgabedatum", 100)
            '
            .ExcludeColumns.Add("GUID_Ringserie")
            ' Key and range columns are hidden from view. GUIDRingeSelectedBeringer still reads
            ' GUID_Ring, RingnummerStart and RingnummerEnde from the record data.
            .ExcludeColumns.Add("GUID_Ring")
            .ExcludeColumns.Add("GUID_Beobachter")
            .ExcludeColumns.Add("GUID_Beobachter_Alt")
            .ExcludeColumns.Add("Ringserie")
            .ExcludeColumns.Add("RingnummerStart")
            .ExcludeColumns.Add("RingnummerEnde")
            .ExcludeColumns.Add("Bemerkung")
            .ColumnCaptions.Add("RingnummerZahl", "Ringnummer (Zahl)")
            .ColumnCaptions.Add("Beobachter_Alt", "Beobachter (Alt)")
            '
            .IsUseAutoColumnWidths = True
            .AllowUserResizeRows = False
            .AlternatingRowColor = _App.System.AlternatingRowColor
            .SelectionBackColor = _App.System.SelectionColor
            '
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

        End With
        '
        With Me.GridGroupingBeringer
            .AppTitle = _App.Version.AppTitle
            .RegistryName = cRegistryName
            ' Differs from the left grid's "Zentrale" so that each grid keeps its own stored
            ' settings.
            .RegistryType = "Beringer"
            '
            .IsUseInternColumnRemove = True
            .IsUseInternColumnSelection = True
            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowRemoveColumn = True
            .InternContextmenuOnHeaders_Enabled = True
            .InternContextmenuOnHeaders_ShowEnableFilterBar = True
            '
            .IsReadOnly = True
            '
            .FixedColumnWidths_Set("Ausgabedatum", 100)
            '
            .ExcludeColumns.Add("GUID_Ringserie")
            .ExcludeColumns.Add("GUID_Ring")
            .ExcludeColumns.Add("GUID_Beobachter")
            .ExcludeColumns.Add("GUID_Beobachter_Alt")
            .ExcludeColumns.Add("Ringserie")
            .ExcludeColumns.Add("RingnummerStart")
            .ExcludeColumns.Add("RingnummerEnde")
            .ExcludeColumns.Add("Bemerkung")
            .ColumnCaptions.Add("RingnummerZahl", "Ringnummer (Zahl)")
            .ColumnCaptions.Add("Beobachter_Alt", "Beobachter (Alt)")
            '
            .IsUseAutoColumnWidths = True
            .AllowUserResizeRows = False
            .AlternatingRowColor = _App.System.AlternatingRowColor
            .SelectionBackColor = _App.System.SelectionColor
            '
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

        End With
        '
        With Me.SimpleFilterBarZentrale
            ' The list is cleared first, so Ringnummer is the only field the filter bar treats as
            ' numeric.
            .NumericFields.Clear()
            .NumericFields.Add("Ringnummer")
            .ExcludeColumns.Add("GUID_Ring")
            .ExcludeColumns.Add("GUID_Beobachter")
            .ExcludeColumns.Add("GUID_Beobachter_Alt")
            .FieldCaptions.Add("RingnummerZahl", "Ringnummer (Zahl)")
            .FieldCaptions.Add("Beobachter_Alt", "Beobachter (Alt)")
        End With
        '
        With Me.SimpleFilterBarBeringer
            ' Same filter setup as the central side, so both filter bars behave the same way.
            .NumericFields.Clear()
            .NumericFields.Add("Ringnummer")
            .ExcludeColumns.Add("GUID_Ring")
            .ExcludeColumns.Add("GUID_Beobachter")
            .ExcludeColumns.Add("GUID_Beobachter_Alt")
            .FieldCaptions.Add("RingnummerZahl", "Ringnummer (Zahl)")
            .FieldCaptions.Add("Beobachter_Alt", "Beobachter (Alt)")
        End With
        '
        cmdBeringerAnsicht.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Summe)
        cmdZentraleAnsicht.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Summe)
        cmdBeringerVerloren.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Garbage_Error)
        cmdZentraleVerloren.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Garbage_Error)
        cmdBeringerClearFilter.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.FilterDelete)
        cmdZentraleClearFilter.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.FilterDelete)

        ' Kontextmenü initialisieren:
        Call ContextMenu_Init()
        '
        Call Create_ModulRibbonButtons()
        '
        txtDatum.Value = Now.ToString("dd.MM.yyyy")
        '
        Call RefreshDesign()

    End Sub

    ''' <summary>
    ''' Brings the four toggle buttons in line with the current view flags. Each tooltip names what
    ''' a click would switch to, which is the opposite of the current state. Call it again after any
    ''' of the flags changes, or the buttons show the old state.
    ''' </summary>
    Private Sub RefreshDesign()
        ' Checked means the ringer grid currently shows ring ranges, so the tooltip offers single
        ' rings.
        If IsShowRingbereicheBeringer Then
            cmdBeringerAnsicht.ToolTipTitle = "Ringe als Einzelringe anzeigen"
            cmdBeringerAnsicht.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Checked
        Else
            cmdBeringerAnsicht.ToolTipTitle = "Ringe als Ringbereiche anzeigen"
            cmdBeringerAnsicht.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Unchecked
        End If
        If IsShowRingbereicheZentrale Then
            cmdZentraleAnsicht.ToolTipTitle = "Ringe als Einzelringe anzeigen"
            cmdZentraleAnsicht.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Checked
        Else
            cmdZentraleAnsicht.ToolTipTitle = "Ringe als Ringbereiche anzeigen"
            cmdZentraleAnsicht.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Unchecked
        End If

        ' Checked means the grid shows written-off rings, so the tooltip offers the available
        ' rings.
        If IsShowVerlorenBeringer Then
            cmdBeringerVerloren.ToolTipTitle = "Verfügbare Ringe anzeigen"
            cmdBeringerVerloren.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Checked
        Else
            cmdBeringerVerloren.ToolTipTitle = "Verlorene Ringe anzeigen"
            cmdBeringerVerloren.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Unchecked
        End If
        If IsShowVerlorenZentrale Then
            cmdZentraleVerloren.ToolTipTitle = "Verfügbare Ringe anzeigen"
            cmdZentraleVerloren.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Checked
        Else
            cmdZentraleVerloren.ToolTipTitle = "Verlorene Ringe anzeigen"
            cmdZentraleVerloren.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Unchecked
        End If

    End Sub

    ''' <summary>
    ''' Kontextmenü initialisieren
    ''' </summary>
    Private Sub ContextMenu_Init()

        ' A new strip is created on every call, so the Clear below only ever acts on an empty
        ' strip.
        _ContextMenuLeft = New ContextMenuStrip
        With _ContextMenuLeft
            .Items.Clear()

            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
            '
        End With
        '
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenuLeft, cCMenu_CopyRingBereich_Zentrale.ToString, "Ringbereich kopieren", cCMenu_CopyRingBereich_Zentrale, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Copy), "Ringbereich kopieren", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        ' The separator splits the copy entry from the stock actions. It gets its own id so that
        ' no two items in the menu share a name.
        _App.NetObjects.Controls.AddToolStripSeparator(_ContextMenuLeft, cCMenu_CopyRingBereich_Zentrale_Separator.ToString, Nothing)
        '
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenuLeft, cCMenu_RingeAusgabe.ToString, "Ringe ausgeben", cCMenu_RingeAusgabe, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Arrow_Right_Blue), "Ringe ausgeben", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        ' The left menu carries the central-side write-off and restore ids. Menu_Clicked relies on
        ' these differing from the ringer-side ids to pick the right stock.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenuLeft, cCMenu_RingeVerloren_Zentrale.ToString, "Ringe abschreiben", cCMenu_RingeVerloren_Zentrale, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Garbage_Error), "Ringe abschreiben", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        ' Each menu entry passes its numeric id as the item name string and again as a value, and
        ' the handler tells the clicks apart by that id.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenuLeft, cCMenu_RingeGefunden_Zentrale.ToString, "Ringe wiederherstellen", cCMenu_RingeGefunden_Zentrale, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Garbage_OK), "Ringe wiederherstellen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        '
        GridGroupingZentrale.ContextMenuStrip = _ContextMenuLeft

        ' Built the same way as the left menu, with ringer-side actions, and attached to the right
        ' grid.
        _ContextMenuRight = New ContextMenuStrip
        With _ContextMenuRight
            .Items.Clear()

            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
            '
        End With
        '
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenuRight, cCMenu_CopyRingbereich_Beringer.ToString, "Ringbereich kopieren", cCMenu_CopyRingbereich_Beringer, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Copy), "Ringbereich kopieren", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripSeparator(_ContextMenuRight, cCMenu_CopyRingbereich_Beringer_Separator.ToString, Nothing)
        '
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenuRight, cCMenu_RingeRueckgabe.ToString, "Ringe zurückgeben", cCMenu_RingeRueckgabe, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Arrow_Left_Blue), "Ringe zurückgeben", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        ' Write-off and restore here use the ringer-side ids, although the captions match the left
        ' menu.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenuRight, cCMenu_RingeVerloren_Beringer.ToString, "Ringe abschreiben", cCMenu_RingeVerloren_Beringer, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Garbage_Error), "Ringe abschreiben", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenuRight, cCMenu_RingeGefunden_Beringer.ToString, "Ringe wiederherstellen", cCMenu_RingeGefunden_Beringer, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Garbage_OK), "Ringe wiederherstellen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        ' Passing rings on is offered only in the ringer grid's menu; the central menu has no
        ' matching entry.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenuRight, cCMenu_RingeWeitergabe.ToString, "Ringe weitergeben", cCMenu_RingeWeitergabe, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.User_Into), "Ringe weitergeben", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        '
        GridGroupingBeringer.ContextMenuStrip = _ContextMenuRight

    End Sub

#End Region

End Class
End Namespace
