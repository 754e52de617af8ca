' Holds the constructor, state properties and combo refresh logic of a Krypton editing form. The
' constructor sets up the date mask, a tooltip and the context menu for the ringing date box.
' Three record selectors (GUID_Daten, GUID_Daten_Duplicate, Init_Ringnummer) are mutually
' exclusive, so setting one clears the other two. Assigning Application drops the cached helper
' and runs InitForm, while the helper objects are created lazily from _App. RefreshCombos reloads
' the shared combo datasets, clears each filter box's table and passes every box with its current
' value to CheckCombo.
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports ComponentFactory.Krypton.Toolkit
Imports System.Windows.Forms
Imports NORNERIO.Standard.RessourcenFiles

Namespace BatBase
Partial Public Class frmEditWiederfund
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    ''' <summary>
    ''' InitializeComponent must run first because every following line touches designer-created
    ''' controls; the mask "00/00/0000" takes eight digits with the slashes fixed, for example
    ''' 01/05/2020.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        txtBeringungsdatum.Mask = "00/00/0000"

        Dim t As New ToolTip
        t.SetToolTip(cmdBeringungsdatum, "Beringungsdatum auswählen")

        ' The strip already exists from its field initializer, and CreateContextMenu is called
        ' before it is attached to the date box on the next step.
        CreateContextMenu()

        txtBeringungsdatum.ContextMenuStrip = _ContextMenu_Beringungsdatum

        ' suppress WaitCursor
        Me.PanelLeft.UseWaitCursor = False
        ' Both the panel and the form are switched off so neither shows a wait cursor after
        ' construction.
        Me.UseWaitCursor = False
    End Sub

    ''' <summary>
    ''' Declared WithEvents so handlers in the class can bind to the strip with Handles clauses.
    ''' </summary>
    Private WithEvents _ContextMenu_Beringungsdatum As New ContextMenuStrip
    Private _Init_ID_Art As Integer = 0
    Private _Init_ID_Geschlecht As Integer = 0

    Public Property Init_ID_Art As Integer
        Get
            Return _Init_ID_Art
        End Get
        Set(value As Integer)
            _Init_ID_Art = value
        End Set
    End Property

    Public Property Init_ID_Geschlecht As Integer
        Get
            Return _Init_ID_Geschlecht
        End Get
        Set(value As Integer)
            _Init_ID_Geschlecht = value
        End Set
    End Property

    ''' <summary>
    ''' Built on first access with whatever _App holds at that moment and reused on every later
    ''' access.
    ''' </summary>
    Private ReadOnly Property CheckBeobachtung As clsCheckBatBaseBeobachtung
        Get
            If _CheckBeobachtung Is Nothing Then
                _CheckBeobachtung = New clsCheckBatBaseBeobachtung(_App)
            End If

            Return _CheckBeobachtung
        End Get
    End Property

    ''' <summary>
    ''' The checks run in order: missing file database edit rights deny at once, and an empty or
    ''' blank GUID means a new record that is editable without a lock lookup. Only an existing
    ''' record is checked against the lock list, where a locked GUID returns False.
    ''' </summary>
    Public ReadOnly Property CanEdit As Boolean
        Get
            If Not _App.CanEditFileDataBase Then Return False

            ' Daten sind neu
            If _GUID_Daten.Trim = "" Then Return True

            If Application.NetObjects.LockItems.Item_Locked(_GUID_Daten) Then Return False

            Return True
        End Get
    End Property

    Private ReadOnly Property BatBaseFunctions As clsBatBaseFunctions
        Get
            If _BatBaseFunctions Is Nothing Then
                _BatBaseFunctions = New clsBatBaseFunctions(_App)
            End If

            Return _BatBaseFunctions
        End Get
    End Property

    ''' <summary>
    ''' Clearing the cached helper makes the next BatBaseFunctions access rebuild it with the new
    ''' application before InitForm loads the icons.
    ''' </summary>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
            _BatBaseFunctions = Nothing
            InitForm()
        End Set
    End Property

    ''' <summary>
    ''' Setting a GUID such as "abc" trims it and empties the duplicate GUID and the ring number, so
    ''' exactly one selector stays filled.
    ''' </summary>
    Public Property GUID_Daten As String
        Get
            Return _GUID_Daten
        End Get
        Set(value As String)
            _GUID_Daten = value.Trim
            _GUID_Daten_Duplicate = ""
            _Init_Ringnummer = ""
        End Set
    End Property

    ''' <summary>
    ''' Same exclusion rule: the record GUID and the ring number are cleared.
    ''' </summary>
    Public Property GUID_Daten_Duplicate As String
        Get
            Return _GUID_Daten_Duplicate
        End Get
        Set(value As String)
            _GUID_Daten_Duplicate = value.Trim
            _GUID_Daten = ""
            _Init_Ringnummer = ""
        End Set
    End Property

    ''' <summary>
    ''' Same exclusion rule: both GUIDs are cleared.
    ''' </summary>
    Public Property Init_Ringnummer As String
        Get
            Return _Init_Ringnummer
        End Get
        Set(value As String)
            _Init_Ringnummer = value.Trim
            _GUID_Daten = ""
            _GUID_Daten_Duplicate = ""
        End Set
    End Property

    Public Property ArtDisplayModus As clsEnums.eArtDisplayModus
        Get
            Return _ArtDisplayModus
        End Get
        Set(value As clsEnums.eArtDisplayModus)
            ' Assigning the mode it already holds leaves the field untouched.
            If _ArtDisplayModus = value Then Exit Property

            _ArtDisplayModus = value
        End Set
    End Property

    ''' <summary>
    ''' Only FilterTextBox controls placed directly in PanelLeft are visited, and controls inside
    ''' nested containers are skipped.
    ''' </summary>
    Public Overloads Sub Dispose()
        For Each Cnt In PanelLeft.Controls
            If TypeOf (Cnt) Is NORNERIO.Standard.Controls.FilterTextBox Then
                With CType(Cnt, NORNERIO.Standard.Controls.FilterTextBox)
                    .ClosePopup(False)
                    .ClearDataTable()
                End With
            End If
        Next
    End Sub

    ''' <summary>
    ''' Does nothing until an application is assigned. KeyPreview lets the form see key presses
    ''' before the focused control does.
    ''' </summary>
    Private Sub InitForm()
        If _App Is Nothing Then Exit Sub

        cmdRefresh.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.eRefresh)
        cmdBeringungsdatum.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Calendar)
        Me.KeyPreview = True
    End Sub

    Public Sub RefreshCombos(Optional ReloadCombos As Boolean = True)
        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True

        ' The shared datasets are refreshed first so the boxes work from fresh data when their
        ' tables are rebuilt below.
        With Me._App.NetObjects.ComboBoxDatasets
            .Refresh(clsComboBoxDatasets.eComboDatasetTyp.BatBase_Beringer)
            .Refresh(clsComboBoxDatasets.eComboDatasetTyp.BatBase_Beringungsorte)
            .Refresh(clsComboBoxDatasets.eComboDatasetTyp.Quartiertyp)
            .Refresh(clsComboBoxDatasets.eComboDatasetTyp.Habitat)
            .Refresh(clsComboBoxDatasets.eComboDatasetTyp.BatBase_Biotope)
            .Refresh(clsComboBoxDatasets.eComboDatasetTyp.Verletzung)
            .Refresh(clsComboBoxDatasets.eComboDatasetTyp.AktuellerZustand)
            .Refresh(clsComboBoxDatasets.eComboDatasetTyp.Koerperseite)
            .Refresh(clsComboBoxDatasets.eComboDatasetTyp.AktuellerZustand)
            .Refresh(clsComboBoxDatasets.eComboDatasetTyp.Fledermaeuse)
            .Refresh(clsComboBoxDatasets.eComboDatasetTyp.Reproduktion)
            .Refresh(clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp)
        End With

        ' Dropping each cached table forces the box to take its data anew rather than keep the
        ' pre-refresh rows.
        txtBeringer.DataTable = Nothing
        txtOrt.DataTable = Nothing
        txtArt.DataTable = Nothing
        txtReproduktion.DataTable = Nothing
        txtQuartier.DataTable = Nothing
        txtHabitat.DataTable = Nothing
        txtBiotop.DataTable = Nothing
        txtVerletzung.DataTable = Nothing
        txtAktuellerZustand.DataTable = Nothing
        txtKoerperseite.DataTable = Nothing
        txtZustand.DataTable = Nothing
        txtNachweistyp.DataTable = Nothing

        ' Each box is passed with its own current value, so the user's entries carry over into the
        ' reloaded data.
        CheckCombo(txtBeringer, txtBeringer.Value)
        CheckCombo(txtOrt, txtOrt.Value)
        CheckCombo(txtArt, txtArt.Value)
        CheckCombo(txtReproduktion, txtReproduktion.Value)
        CheckCombo(txtQuartier, txtQuartier.Value)
        CheckCombo(txtHabitat, txtHabitat.Value)
        CheckCombo(txtBiotop, txtBiotop.Value)
        CheckCombo(txtVerletzung, txtVerletzung.Value)
        CheckCombo(txtAktuellerZustand, txtAktuellerZustand.Value)
        CheckCombo(txtKoerperseite, txtKoerperseite.Value)
        CheckCombo(txtZustand, txtZustand.Value)
        CheckCombo(txtNachweistyp, txtNachweistyp.Value)

        ' The cursor is restored only when every refresh and check above has completed.
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
    End Sub

End Class
End Namespace
