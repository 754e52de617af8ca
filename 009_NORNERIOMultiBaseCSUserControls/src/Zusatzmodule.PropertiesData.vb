' Holds the selection state, per-add-in settings and button states of a user control that shows
' the records of one add-in type. AddInType decides which detail views are allowed, which registry
' key the settings use, which GUID sources exist and which buttons appear. The current record is
' either a survey (Aufnahme), with the place read from it, or a bare place (Ort), depending on
' IsUseAufnahme. Each selection setter shows a wait cursor, reloads through RefreshData(True),
' recomputes buttons through RefreshEnabled and restores the cursor. Detail mode and filter-bar
' visibility are saved per add-in type and read back from the registry.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.BaseClasses.clsAddInDataList
Imports NORNERIO.Standard
Imports ComponentFactory.Krypton.Toolkit
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Windows.Forms
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses.clsGridData
Imports NORNERIO.Standard.Files.Functions
Imports System.Data.SqlClient

Partial Public Class Zusatzmodule
    Inherits System.Windows.Forms.UserControl

    Private _IsInit As Boolean = False
    Private _AddInType As clsEnums.eAddInType = clsEnums.eAddInType.Unbekannt
    ''' <summary>
    ''' Starts at GMapViewer, which is also the fallback in the DetailModus setter; every non-empty
    ''' list from AllowedDetailModus contains it.
    ''' </summary>
    Private _DetailModus As eDetailModus = eDetailModus.GMapViewer

    Private _NavigationInProgress As Boolean = False
    Private _LoadInProgress As Boolean = False

    Private _IsWriteProtected As Boolean = False

    Private _KategorieIconsField As String = ""

    ''' <summary>
    ''' Declared WithEvents so Handles clauses elsewhere in the class can react to these menus; each
    ''' menu is created together with the control.
    ''' </summary>
    Private WithEvents _ContextMenu_List As System.Windows.Forms.ContextMenuStrip = New System.Windows.Forms.ContextMenuStrip
    Private WithEvents _ContextMenu_BeobachtungGroupBasisen As System.Windows.Forms.ContextMenuStrip = New System.Windows.Forms.ContextMenuStrip
    Private WithEvents _ContextMenu_BeobachtungGroupBasisenNegativ As System.Windows.Forms.ContextMenuStrip = New System.Windows.Forms.ContextMenuStrip
    Private WithEvents _ContextMenu_BeobachtungGroupBasisenNichtKartiert As System.Windows.Forms.ContextMenuStrip = New System.Windows.Forms.ContextMenuStrip

    ''' <summary>
    ''' Returns the add-in id or ids as text. Unbekannt (all add-ins) gives an empty string. The two large-bird
    ''' types both give the same pair of integers joined by a comma with no space, so either type
    ''' matches the rows of both.
    ''' </summary>
    Private ReadOnly Property ID_AddIn_In_SQL As String
        Get
            ' The text is passed as the add-in filter when GUID_Ort looks up a place's stored
            ' survey.
            Select Case AddInType
                Case eAddInType.Unbekannt
                    Return ""
                Case eAddInType.Grossvoegel_Rastplatz, eAddInType.Grossvoegel_Brutplatz
                    Return CStr(CInt(eAddInType.Grossvoegel_Rastplatz)) & "," & CStr(CInt(eAddInType.Grossvoegel_Brutplatz))
                Case Else
                    Return CStr(CInt(AddInType))
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Builds a new list on each call, so callers may change it freely. A type with no Case here,
    ''' such as Grossvoegel_Brutplatz, gets an empty list, and the DetailModus setter then turns any
    ''' requested mode into GMapViewer.
    ''' </summary>
    Public ReadOnly Property AllowedDetailModus As List(Of eDetailModus)
        Get
            Dim lst As New List(Of eDetailModus)
            Select Case AddInType
                Case eAddInType.Biber
                    lst.Add(eDetailModus.Biberrevierdetails)
                    lst.Add(eDetailModus.GMapViewer)
                    lst.Add(eDetailModus.Biberrevierkarte)
                    lst.Add(eDetailModus.Ortsdaten)
                    lst.Add(eDetailModus.Biber_Details)
                    lst.Add(eDetailModus.Journal_Gefaehrdungen)
                    lst.Add(eDetailModus.Journal_Konflikte)
                    lst.Add(eDetailModus.Journal_Massnahmen)
                ' set aside: eAddInType has no Amphibien (the branch below with it): Case eAddInType.Amphibien
                    ' lst.Add(eDetailModus.GMapViewer)
                    ' lst.Add(eDetailModus.Ortsdaten)
                Case eAddInType.Fledermaus
                    lst.Add(eDetailModus.GMapViewer)
                    lst.Add(eDetailModus.Ortsdaten)
                    lst.Add(eDetailModus.Fledermaeuse_Details)
                    lst.Add(eDetailModus.Dokumentation)
                Case eAddInType.Unbekannt
                    lst.Add(eDetailModus.GMapViewer)
                    lst.Add(eDetailModus.Ortsdaten)
                    lst.Add(eDetailModus.Journal_Gefaehrdungen)
                    lst.Add(eDetailModus.Journal_Konflikte)
                    lst.Add(eDetailModus.Journal_Massnahmen)
                ' set aside: eAddInType has no Reptilien (the branch below with it): Case eAddInType.Reptilien
                    ' lst.Add(eDetailModus.GMapViewer)
                    ' lst.Add(eDetailModus.Ortsdaten)
                Case eAddInType.Fische
                    lst.Add(eDetailModus.Fische_Details)
                    lst.Add(eDetailModus.GMapViewer)
                    lst.Add(eDetailModus.Ortsdaten)
                Case eAddInType.Grossvoegel_Rastplatz
                    lst.Add(eDetailModus.Großvoegel_Details)
                    lst.Add(eDetailModus.GMapViewer)
                    lst.Add(eDetailModus.Ortsdaten)
                Case eAddInType.Gewoelle
                    lst.Add(eDetailModus.Gewoelle_Details)
                    lst.Add(eDetailModus.GMapViewer)
                    lst.Add(eDetailModus.Ortsdaten)
            End Select
            Return lst
        End Get
    End Property

    ''' <summary>
    ''' The getter reads the saved "1"/"0" text with default "0" and returns False while no
    ''' application is set. The setter saves the value and applies it to the grid at once.
    ''' </summary>
    Public Property IsShowFilterBar As Boolean
        Get
            If _App Is Nothing Then
                Return False
            Else
                Return CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowFilterBar", "0"))
            End If
        End Get
        Set(value As Boolean)
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowFilterBar", CStr(IIf(value, "1", "0")))
            GridGroupingControl.IsShowFilterBar = value
        End Set
    End Property

    ''' <summary>
    ''' With Fische, a request for Biberrevierdetails is not allowed and becomes GMapViewer; if
    ''' GMapViewer is already active, the setter then exits without saving or redrawing.
    ''' </summary>
    Public Property DetailModus As eDetailModus
        Get
            Return _DetailModus
        End Get
        Set(value As eDetailModus)
            If Not AllowedDetailModus.Contains(value) Then value = eDetailModus.GMapViewer
            If value = _DetailModus Then Exit Property
            _DetailModus = value
            ' Saved as the integer text of the mode under this add-in's key, so each add-in type
            ' remembers its own view.
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, "DetailModus", CStr(CInt(_DetailModus)))
            RefreshDesign()
            RefreshMap()
        End Set
    End Property

    ''' <summary>
    ''' An add-in type whose integer value is n gives "UserControls.Zusatzmodule_n". Changing
    ''' AddInType therefore changes where IsShowFilterBar and DetailModus are read and written.
    ''' </summary>
    Private ReadOnly Property RegistryName As String
        Get
            Return "UserControls.Zusatzmodule_" & CStr(CInt(AddInType))
        End Get
    End Property

    Public Property Aufnahme As clsAufnahme
        Get
            Return _Aufnahme
        End Get
        Set(value As clsAufnahme)
            ' A Nothing value only reloads the data; the stored survey is not replaced here.
            If value Is Nothing Then
                RefreshData(True)
            Else
                ' Ignored unless the add-in works with surveys. _Ort is cleared because Ort is
                ' then read from the survey.
                If Not IsUseAufnahme Then Exit Property
                Me.UseWaitCursor = True
                Me.Cursor = Cursors.WaitCursor
                ' DoEvents lets the wait cursor appear before the possibly long reload.
                System.Windows.Forms.Application.DoEvents()
                _Ort = Nothing
                _Aufnahme = value
                RefreshData(True)
                RefreshEnabled()
                Me.UseWaitCursor = False
                Me.Cursor = Cursors.Default
                System.Windows.Forms.Application.DoEvents()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only Gewoelle has a source for this GUID. Every other type gives an empty string, and the
    ''' same holds for GUID_Sammlung and GUID_Bestimmer below.
    ''' </summary>
    Private ReadOnly Property GUID_Herkunft As String
        Get
            Select Case AddInType
                Case eAddInType.Gewoelle
                    Return Zusatzmodule_Daten_Gewoelle.GUID_Herkunft
            End Select
            Return ""
        End Get
    End Property

    Private ReadOnly Property GUID_Sammlung As String
        Get
            Select Case AddInType
                Case eAddInType.Gewoelle
                    Return Zusatzmodule_Daten_Gewoelle.GUID_Sammlung
            End Select
            Return ""
        End Get
    End Property

    Private ReadOnly Property GUID_Bestimmer As String
        Get
            Select Case AddInType
                Case eAddInType.Gewoelle
                    Return Zusatzmodule_Daten_Gewoelle.GUID_Bestimmer
            End Select
            Return ""
        End Get
    End Property

    Public Property GUID_Aufnahme As String
        Get
            ' Gives an empty string both when the add-in does not use surveys and when no survey
            ' is open.
            If Not AddInDataList.IsUseAufnahme Then
                Return ""
            ElseIf _Aufnahme Is Nothing Then
                Return ""
            Else
                Return _Aufnahme.GUID_Aufnahme
            End If
        End Get
        Set(value As String)
            If _App Is Nothing Then Exit Property
            ' A blank or whitespace-only GUID closes the survey, reloads and raises
            ' SelectionChanged. That is the only path in this setter that raises the event.
            If value.Trim = "" Then
                _Aufnahme = Nothing
                RefreshData(True)
                RaiseEvent SelectionChanged()
            Else
                If Not IsUseAufnahme Then Exit Property
                Me.UseWaitCursor = True
                Me.Cursor = Cursors.WaitCursor
                System.Windows.Forms.Application.DoEvents()
                ' The first GUID creates a survey object. Later GUIDs retarget the existing object
                ' and reload only when GUID_Equal says the id really changed, so setting the same
                ' id again causes no reload.
                If _Aufnahme Is Nothing Then
                    _Aufnahme = New clsAufnahme(_App, value)
                    RefreshData(True)
                Else
                    If Not BaseClasses.clsGlobalFunctions.GUID_Equal(_Aufnahme.GUID_Aufnahme, value) Then
                        _Aufnahme.GUID_Aufnahme = value
                        RefreshData(True)
                    End If
                End If
                RefreshEnabled()
                Me.UseWaitCursor = False
                Me.Cursor = Cursors.Default
                System.Windows.Forms.Application.DoEvents()
            End If
        End Set
    End Property

    Public Property Ort As clsOrt
        Get
            ' In survey mode the place comes only from the open survey, so with no survey the
            ' result is Nothing even if _Ort is still set.
            If IsUseAufnahme Then
                If Aufnahme IsNot Nothing Then Return Aufnahme.Ort
            Else
                Return _Ort
            End If
            Return Nothing
        End Get
        Set(value As clsOrt)
            ' Nothing only reloads and raises SelectionChanged; no stored survey or place is
            ' cleared here.
            If value Is Nothing Then
                RefreshData(True)
                RaiseEvent SelectionChanged()
            Else
                Me.UseWaitCursor = True
                Me.Cursor = Cursors.WaitCursor
                System.Windows.Forms.Application.DoEvents()
                If IsUseAufnahme Then
                    ' In survey mode a place cannot be chosen without a survey, so the setter only
                    ' reloads, raises SelectionChanged, resets the cursor and leaves early,
                    ' skipping RefreshEnabled.
                    If _Aufnahme Is Nothing Then
                        RefreshData(True)
                        RaiseEvent SelectionChanged()
                        Me.UseWaitCursor = False
                        Me.Cursor = Cursors.Default
                        Exit Property
                    End If
                    ' Moves the open survey to the new place, and reloads only when the place GUID
                    ' differs.
                    If Not BaseClasses.clsGlobalFunctions.GUID_Equal(_Aufnahme.GUID_Ort, value.GUID_Ort) Then
                        _Aufnahme.GUID_Ort = value.GUID_Ort
                        RefreshData(True)
                    End If
                Else
                    ' Without surveys the given place object is kept and the data always reloads,
                    ' even for the same place.
                    _Ort = value
                    RefreshData(True)
                End If
                RefreshEnabled()
                Me.UseWaitCursor = False
                Me.Cursor = Cursors.Default
                System.Windows.Forms.Application.DoEvents()
            End If
        End Set
    End Property

    Public Property GUID_Ort As String
        Get
            ' Follows the same source as Ort: the survey's place GUID in survey mode, otherwise
            ' _Ort, and an empty string when neither exists.
            If IsUseAufnahme Then
                If Aufnahme IsNot Nothing Then Return Aufnahme.GUID_Ort
            Else
                If _Ort Is Nothing Then Return ""
                Return _Ort.GUID_Ort
            End If
            Return ""
        End Get
        Set(value As String)
            If _App Is Nothing Then Exit Property
            If value.Trim = "" Then
                RefreshData(True)
                RaiseEvent SelectionChanged()
            Else
                If IsUseAufnahme Then
                    ' Without an open survey the place's stored survey of this add-in opens, or a new
                    ' one at the place when it has none.
                    If _Aufnahme Is Nothing Then
                        ' GetGUID_Aufnahme_Ort looks up the place's survey, filtered by
                        ' ID_AddIn_In_SQL, so both large-bird types find each other's surveys.
                        _Aufnahme = New clsAufnahme(_App, _App.NetObjects.Functions.GetGUID_Aufnahme_Ort(_App, value, ID_AddIn_In_SQL))
                        _Aufnahme.GUID_Ort = value
                        RefreshData(True)
                        RaiseEvent SelectionChanged()
                    End If
                    ' Right after the block above, GUID_Ort already equals value, so this check
                    ' does not reload a second time; it reloads only when an existing survey moves
                    ' to another place.
                    If Not BaseClasses.clsGlobalFunctions.GUID_Equal(_Aufnahme.GUID_Ort, value) Then
                        _Aufnahme.GUID_Ort = value
                        RefreshData(True)
                    End If
                Else
                    ' The first place GUID creates the place object; later ones retarget it and
                    ' reload only on a real change.
                    If _Ort Is Nothing Then
                        _Ort = New clsOrt(_App, value, False)
                        RefreshData(True)
                    Else
                        If Not BaseClasses.clsGlobalFunctions.GUID_Equal(_Ort.GUID_Ort, value) Then
                            _Ort.GUID_Ort = value
                            RefreshData(True)
                        End If
                    End If
                End If
                RefreshEnabled()
                Me.UseWaitCursor = False
                Me.Cursor = Cursors.Default
                System.Windows.Forms.Application.DoEvents()
            End If
        End Set
    End Property

    ''' <summary>
    ''' True only when a place is selected and that place has a geometry.
    ''' </summary>
    Private ReadOnly Property HasGeometry As Boolean
        Get
            If Ort Is Nothing Then
                Return False
            ElseIf Ort.Geometry Is Nothing Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    ''' <summary>
    ''' Parameterless constructor; no application is set, so the registry-backed properties fall
    ''' back to their no-application paths.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The application is assigned after InitializeComponent, once the child controls exist.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        InitializeComponent()
        Me.Application = Application
    End Sub

    ''' <summary>
    ''' Recomputes every toolbar button from the current selection, write protection and add-in
    ''' type. The selection setters call it after each reload.
    ''' </summary>
    Public Sub RefreshEnabled()

        'allgemein
        If CanAddBeobachtung = True Then

            cmdBeobachtungAdd.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
            cmdBeobachtungAddNegativ.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
            cmdBeobachtungAddNichtKartiert.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
        Else
            cmdBeobachtungAdd.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            cmdBeobachtungAddNegativ.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            cmdBeobachtungAddNichtKartiert.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False

        End If

        ' Exactly one search button is visible: survey search when the add-in uses surveys, place
        ' search otherwise.
        If AddInDataList.IsUseAufnahme Then
            cmdOrtSearch.Visible = False
            cmdAufnahmeSearch.Visible = True
            cmdAufnahmeSearch.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
        Else
            cmdOrtSearch.Visible = True
            cmdAufnahmeSearch.Visible = False
            cmdOrtSearch.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
        End If
        If Ort Is Nothing Then
            cmdOrtEdit.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            cmdOrtShowMap.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
        Else
            cmdOrtEdit.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
            cmdOrtShowMap.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
        End If
        'komplett inaktiv
        cmdOrtEdit.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
        ' The final state of cmdOrtEdit needs both a site and CanEditFileDataBase. It overrides
        ' the site-based state set just above.
        If Not _App Is Nothing Then
            If _App.CanEditFileDataBase AndAlso Ort IsNot Nothing Then cmdOrtEdit.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
        End If

        ' Disabled by default. Only the Gewoelle data part can turn it on below, so for every
        ' other type saving stays off.
        cmdSaveData.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False

        'allgemein
        Select Case _AddInType
            Case eAddInType.Gewoelle
                ' Write protection is copied to the data part before CanEdit is read, so CanEdit
                ' reflects the current protection. The assignment happens only when the value
                ' differs.
                If Not Zusatzmodule_Daten_Gewoelle.IsWriteProtected = IsWriteProtected Then Zusatzmodule_Daten_Gewoelle.IsWriteProtected = IsWriteProtected
                If Zusatzmodule_Daten_Gewoelle.CanEdit Then cmdSaveData.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True

        End Select

        ' Hidden by default and shown only for Biber when the selected place has an
        ' ID_Biberrevierdetail above 0.
        cmdGotoParent.Visible = False
        Select Case _AddInType
            Case eAddInType.Biber

                If Not Ort Is Nothing Then

                    If Ort.ID_Biberrevierdetail > 0 Then cmdGotoParent.Visible = True
                End If

        End Select

        ' Reads the saved setting on each call, so the button stays in sync with the registry and
        ' shows unchecked while no application is set.
        If IsShowFilterBar Then
            cmdShowFilterBar.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Checked
        Else
            cmdShowFilterBar.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Unchecked
        End If

        If Zusatzmodule_Biberrevieritems.IsShowAllItems Then
            cmdShowAllItems.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Checked
            ' The heading changes only in Biberrevierdetails mode and tells whether all items are
            ' listed or only those with place status aktiv or verdacht.
            If DetailModus = eDetailModus.Biberrevierdetails Then HeaderOrtsdetails.ValuesPrimary.Heading = "Biberrevierdetails in diesem Biberrevier"
        Else
            cmdShowAllItems.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Unchecked
            If DetailModus = eDetailModus.Biberrevierdetails Then HeaderOrtsdetails.ValuesPrimary.Heading = "Biberrevierdetails in diesem Biberrevier (Ortsstatus [aktiv] oder [verdacht])"
        End If

        ' Adding items depends only on write protection, not on whether a place or survey is
        ' selected.
        If IsWriteProtected = True Then
            cmdAddItem.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
        Else
            cmdAddItem.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
        End If

    End Sub
End Class
