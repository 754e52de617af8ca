' Holds the state and header-button logic of a user control that shows a site (clsOrt), optionally
' reached through a survey record (clsAufnahme), together with its details and an observation
' grid. The selection is driven by three public properties, GUID_Aufnahme, Ort and GUID_Ort. In
' survey mode the site is read from and written into the survey object; otherwise it lives in
' _Ort. After a change the setters reload through RefreshData, and RefreshEnabled then recomputes
' which header buttons are visible and enabled from the current site, add-in type and write
' protection. The constructors only create the buttons; InitControl dereferences _App, so it can
' run only once the application object is available.
Imports DevExpress.XtraTreeList.Columns
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

Namespace DevEx
Partial Public Class Zusatzmodule
    Inherits ctlBase

    ''' <summary>
    ''' Makes InitControl run once: it returns at once when this is already True.
    ''' </summary>
    Private _IsInit As Boolean = False
    Private _TeilerSoll As Integer = 0
    Private _TeilerWirdGesetzt As Boolean = False
    ''' <summary>
    ''' Starts at the enum's zero value; InitControl replaces it with the add-in type stored in the
    ''' registry.
    ''' </summary>
    Private _AddInType As eAddInType = 0

    ''' <summary>
    ''' eingestellten Biberrevieritems-Tab
    ''' </summary>
    Private _DetailModus As eDetailModus = eDetailModus.MapViewer

    Private _NavigationInProgress As Boolean = False
    ''' <summary>
    ''' True only while InitControl is doing its one-time setup.
    ''' </summary>
    Private _LoadInProgress As Boolean = False
    Private _IsWriteProtected As Boolean = False
    Private _KategorieIconsField As String = ""
    ''' <summary>
    ''' True only while RefreshEnabled pushes the two toggle states into their buttons.
    ''' </summary>
    Private _IsZustandSetzen As Boolean = False

    ''' <summary>
    ''' Four separate context-menu helpers, created with the control, so each exists before any menu
    ''' is built on it.
    ''' </summary>
    Private _MenuHelferList As clsContextMenu = New clsContextMenu()
    Private _MenuHelferBeobachtungGroupBasisen As clsContextMenu = New clsContextMenu()
    Private _MenuHelferBeobachtungGroupBasisenNegativ As clsContextMenu = New clsContextMenu()
    Private _MenuHelferBeobachtungGroupBasisenNichtKartiert As clsContextMenu = New clsContextMenu()

    ''' <summary>
    ''' Stays Nothing until InitControl fills it, so category icons are not available before
    ''' initialisation.
    ''' </summary>
    Private WithEvents _ImageList_KategorieIcons As System.Windows.Forms.ImageList = Nothing

    Public Property GUID_Aufnahme As String
      Get
        ' The getter checks AddInDataList.IsUseAufnahme; outside survey mode it reports an empty
        ' GUID even when a survey object exists.
        If Not Me.AddInDataList.IsUseAufnahme Then
          Return ""
        ElseIf Me._Aufnahme Is Nothing Then
          Return ""
        Else
          Return Me._Aufnahme.GUID_Aufnahme
        End If
      End Get
      Set(value As String)
        ' Until an application object is set, any assignment is ignored silently.
        If Me._App Is Nothing Then Return

        ' Expects a non-Nothing string. A blank or whitespace-only value clears the survey,
        ' reloads and raises SelectionChanged, whatever the mode.
        If value.Trim = "" Then
          Me._Aufnahme = Nothing
          Me.RefreshData(True)
          RaiseEvent SelectionChanged()
        Else
          ' A non-blank GUID is only taken in survey mode; otherwise the call does nothing, not
          ' even a reload.
          If Not Me.IsUseAufnahme Then Return

          MyBase.UseWaitCursor = True
          Me.Cursor = Cursors.WaitCursor
          ' DoEvents lets the wait cursor show before the possibly slow load starts.
          System.Windows.Forms.Application.DoEvents()

          ' The first GUID creates the survey object; later GUIDs retarget the same object.
          ' Reloading happens only when the GUID differs by GUID_Equal, so assigning the current
          ' GUID again costs nothing.
          If Me._Aufnahme Is Nothing Then
            Me._Aufnahme = New clsAufnahme(Me._App, value)
            Me.RefreshData(True)
          Else
            If Not clsGlobalFunctions.GUID_Equal(Me._Aufnahme.GUID_Aufnahme, value) Then
              Me._Aufnahme.GUID_Aufnahme = value
              Me.RefreshData(True)
            End If
          End If

          Me.RefreshEnabled()

          MyBase.UseWaitCursor = False
          Me.Cursor = Cursors.Default
          System.Windows.Forms.Application.DoEvents()
        End If
      End Set
    End Property

    Public Property Ort As clsOrt
      Get
        If Me.IsUseAufnahme Then
          ' In survey mode the site always comes from the survey, so with no survey loaded the
          ' getter falls through to Nothing.
          If Not Me.Aufnahme Is Nothing Then Return Me.Aufnahme.Ort
        Else
          Return Me._Ort
        End If
        Return Nothing
      End Get
      Set(value As clsOrt)
        ' Nothing clears _Ort outside survey mode, reloads and raises SelectionChanged. It leaves
        ' the survey's site as it is.
        If value Is Nothing Then
          If Not Me.IsUseAufnahme Then Me._Ort = Nothing
          Me.RefreshData(True)
          RaiseEvent SelectionChanged()
        Else
          MyBase.UseWaitCursor = True
          Me.Cursor = Cursors.WaitCursor
          System.Windows.Forms.Application.DoEvents()

          ' In survey mode with no survey there is nowhere to store the site: the setter reloads,
          ' raises SelectionChanged and returns without RefreshEnabled.
          If Me.IsUseAufnahme Then
            If Me._Aufnahme Is Nothing Then
              Me.RefreshData(True)
              RaiseEvent SelectionChanged()
              MyBase.UseWaitCursor = False
              Me.Cursor = Cursors.Default
              Return
            End If

            ' Only the site's GUID is copied into the survey, not the clsOrt reference. It is
            ' compared first, so the same site twice causes no reload.
            If Not clsGlobalFunctions.GUID_Equal(Me._Aufnahme.GUID_Ort, value.GUID_Ort) Then
              Me._Aufnahme.GUID_Ort = value.GUID_Ort
              Me.RefreshData(True)
            End If
          Else
            ' Outside survey mode the reference itself is stored and always reloaded, even if it
            ' is the site already shown.
            Me._Ort = value
            Me.RefreshData(True)
          End If

          Me.RefreshEnabled()

          MyBase.UseWaitCursor = False
          Me.Cursor = Cursors.Default
          System.Windows.Forms.Application.DoEvents()
        End If
      End Set
    End Property

    Public Property GUID_Ort As String
      Get
        ' Mirrors the Ort getter: the survey's GUID in survey mode, otherwise _Ort's, with an
        ' empty string when neither exists.
        If Me.IsUseAufnahme Then
          If Not Me.Aufnahme Is Nothing Then Return Me.Aufnahme.GUID_Ort
        Else
          If Me._Ort Is Nothing Then Return ""
          Return Me._Ort.GUID_Ort
        End If
        Return ""
      End Get
      Set(value As String)
        If Me._App Is Nothing Then Return

        ' Like the Ort setter, blank clears only _Ort outside survey mode and leaves the survey's
        ' site untouched; value must not be Nothing.
        If value.Trim = "" Then
          If Not Me.IsUseAufnahme Then Me._Ort = Nothing
          Me.RefreshData(True)
          RaiseEvent SelectionChanged()
        Else
          If Me.IsUseAufnahme Then
            ' No survey to write into: reload and SelectionChanged only. The early return also
            ' skips resetting the cursor below.
            If Me._Aufnahme Is Nothing Then
              Me.RefreshData(True)
              RaiseEvent SelectionChanged()
              Return
            End If

            If Not clsGlobalFunctions.GUID_Equal(Me._Aufnahme.GUID_Ort, value) Then
              Me._Aufnahme.GUID_Ort = value
              Me.RefreshData(True)
            End If
          Else
            ' Outside survey mode the first GUID builds a new clsOrt; later GUIDs retarget the
            ' existing object, and only when the GUID actually changes.
            If Me._Ort Is Nothing Then
              Me._Ort = New clsOrt(Me._App, value, False)
              Me.RefreshData(True)
            Else
              If Not clsGlobalFunctions.GUID_Equal(Me._Ort.GUID_Ort, value) Then
                Me._Ort.GUID_Ort = value
                Me.RefreshData(True)
              End If
            End If
          End If

          Me.RefreshEnabled()

          MyBase.UseWaitCursor = False
          Me.Cursor = Cursors.Default
          System.Windows.Forms.Application.DoEvents()
        End If
      End Set
    End Property

    ''' <summary>
    ''' True only when the current site, chosen by mode as in Ort, exists and has a Geometry.
    ''' </summary>
    Private ReadOnly Property HasGeometry As Boolean
      Get
        If Me.Ort Is Nothing Then
          Return False
        ElseIf Me.Ort.Geometry Is Nothing Then
          Return False
        Else
          Return True
        End If
      End Get
    End Property

    Public Sub New()

      ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
      InitializeComponent()

      ' The header buttons attach to group boxes created by InitializeComponent, so this call must
      ' follow it. Images are not set here; InitControl adds them from the application's
      ' resources.
      KopfschaltflaechenAnlegen()
    End Sub

    Public Sub New(Application As clsApplication)

      ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
      InitializeComponent()

      KopfschaltflaechenAnlegen()
      ' Assigned after the buttons exist, so anything the Application setter triggers can already
      ' find them.
      Me.Application = Application

    End Sub

    ''' <summary>
    ''' Registers the header buttons on the site, details and observation groups, each under its key
    ''' constant. The two created with AnlegenUmschalter are toggles whose state RefreshEnabled
    ''' syncs. Later calls address buttons by group and key, so a key must match the group it was
    ''' created on.
    ''' </summary>
    Private Sub KopfschaltflaechenAnlegen()
      Kopfschaltflaechen.Anlegen(Me.grpOrt, Nothing, "Neue Aufnahme", cKnopf_AufnahmeAdd)
      Kopfschaltflaechen.Anlegen(Me.grpOrt, Nothing, "Aufnahme suchen", cKnopf_AufnahmeSearch)
      Kopfschaltflaechen.Anlegen(Me.grpOrt, Nothing, "Ort suchen", cKnopf_OrtSearch)
      Kopfschaltflaechen.Anlegen(Me.grpOrt, Nothing, "Ort bearbeiten", cKnopf_OrtEdit)
      Kopfschaltflaechen.Anlegen(Me.grpOrt, Nothing, "Ort in Karte anzeigen", cKnopf_OrtShowMap)
      Kopfschaltflaechen.Anlegen(Me.grpOrt, Nothing, "Daten speichern", cKnopf_SaveData)
      Kopfschaltflaechen.Anlegen(Me.grpOrt, Nothing, "Zu übergeordnetem Ort wechseln", cKnopf_GotoParent)
      Kopfschaltflaechen.Anlegen(Me.grpOrtsdetails, Nothing, "Neuen Eintrag hinzufügen", cKnopf_AddItem)
      Kopfschaltflaechen.AnlegenUmschalter(Me.grpOrtsdetails, Nothing, "Alle Biberrevierdetails anzeigen", cKnopf_ShowAllItems)
      Kopfschaltflaechen.Anlegen(Me.grpBeobachtungen, Nothing, "Neue Beobachtung erfassen", cKnopf_BeobachtungAdd)
      Kopfschaltflaechen.Anlegen(Me.grpBeobachtungen, Nothing, "Negativnachweis erfassen", cKnopf_BeobachtungAddNegativ)
      Kopfschaltflaechen.Anlegen(Me.grpBeobachtungen, Nothing, "Nicht kartierte Art erfassen", cKnopf_BeobachtungAddNichtKartiert)
      Kopfschaltflaechen.Anlegen(Me.grpBeobachtungen, Nothing, "Spaltenkonfiguration", cKnopf_ColumnSelector)
      Kopfschaltflaechen.AnlegenUmschalter(Me.grpBeobachtungen, Nothing, "Filterzeile anzeigen", cKnopf_ShowFilterBar)
      Kopfschaltflaechen.Anlegen(Me.grpBeobachtungen, Nothing, "Liste neu laden", cKnopf_RefreshList)

    End Sub

    ''' <summary>
    ''' Recomputes every header button from current state and has no side effects on the data, so it
    ''' can be called after any selection, mode or protection change.
    ''' </summary>
    Public Sub RefreshEnabled()
      'Grundsätzliches Enabled egal was

      If CanAddBeobachtung Then
        ' The three observation-entry buttons are always enabled or disabled together by
        ' CanAddBeobachtung.
        Kopfschaltflaechen.Freigeben(Me.grpBeobachtungen, cKnopf_BeobachtungAdd, True)
        Kopfschaltflaechen.Freigeben(Me.grpBeobachtungen, cKnopf_BeobachtungAddNegativ, True)
        Kopfschaltflaechen.Freigeben(Me.grpBeobachtungen, cKnopf_BeobachtungAddNichtKartiert, True)
      Else
        Kopfschaltflaechen.Freigeben(Me.grpBeobachtungen, cKnopf_BeobachtungAdd, False)
        Kopfschaltflaechen.Freigeben(Me.grpBeobachtungen, cKnopf_BeobachtungAddNegativ, False)
        Kopfschaltflaechen.Freigeben(Me.grpBeobachtungen, cKnopf_BeobachtungAddNichtKartiert, False)
      End If

      'wenn aktiv dann aufnahme anzeigen
      If Me.AddInDataList.IsUseAufnahme Then
        ' Exactly one of the two search buttons is visible: survey search in survey mode, site
        ' search otherwise.
        Kopfschaltflaechen.Zeigen(Me.grpOrt, cKnopf_OrtSearch, False)
        Kopfschaltflaechen.Zeigen(Me.grpOrt, cKnopf_AufnahmeSearch, True)
        Kopfschaltflaechen.Freigeben(Me.grpOrt, cKnopf_AufnahmeSearch, True)
      Else
        Kopfschaltflaechen.Zeigen(Me.grpOrt, cKnopf_OrtSearch, True)
        Kopfschaltflaechen.Zeigen(Me.grpOrt, cKnopf_AufnahmeSearch, False)
        Kopfschaltflaechen.Freigeben(Me.grpOrt, cKnopf_OrtSearch, True)
      End If

      ' The OrtEdit state chosen here is overridden below. In the end OrtEdit needs both a site
      ' and CanEditFileDataBase.
      If Me.Ort Is Nothing Then
        ' Showing the site on the map only needs a site; its enabled state is not touched again
        ' below.
        Kopfschaltflaechen.Freigeben(Me.grpOrt, cKnopf_OrtEdit, False)
        Kopfschaltflaechen.Freigeben(Me.grpOrt, cKnopf_OrtShowMap, False)
      Else
        Kopfschaltflaechen.Freigeben(Me.grpOrt, cKnopf_OrtEdit, True)
        Kopfschaltflaechen.Freigeben(Me.grpOrt, cKnopf_OrtShowMap, True)
      End If

      'alles deaktivieren, was schreibende Mutationen erlaubt
      Kopfschaltflaechen.Freigeben(Me.grpOrt, cKnopf_OrtEdit, False)

      ' With no application object, OrtEdit stays disabled.
      If Not Me._App Is Nothing Then
        If Me._App.CanEditFileDataBase AndAlso Not Me.Ort Is Nothing Then
          Kopfschaltflaechen.Freigeben(Me.grpOrt, cKnopf_OrtEdit, True)
        End If
      End If

      ' Saving is off by default and only switched on for the Gewoelle add-in type when its data
      ' control reports CanEdit.
      Kopfschaltflaechen.Freigeben(Me.grpOrt, cKnopf_SaveData, False)
      Select Case Me._AddInType
        Case eAddInType.Gewoelle
          ' Write protection is handed down to the data control before CanEdit is read, and only
          ' written when it differs.
          If Not Me.Zusatzmodule_Daten_Gewoelle.IsWriteProtected = Me.IsWriteProtected Then Me.Zusatzmodule_Daten_Gewoelle.IsWriteProtected = Me.IsWriteProtected

          If Me.Zusatzmodule_Daten_Gewoelle.CanEdit Then
            Kopfschaltflaechen.Freigeben(Me.grpOrt, cKnopf_SaveData, True)
          End If
      End Select

      ' The parent button is hidden by default. It appears only for Bibersuche when the site has a
      ' positive ID_Biberrevierdetail; an ID of 0 keeps it hidden.
      Kopfschaltflaechen.Zeigen(Me.grpOrt, cKnopf_GotoParent, False)
      Select Case Me._AddInType
        Case eAddInType.Bibersuche
          If Not Me.Ort Is Nothing Then
            If Me.Ort.ID_Biberrevierdetail > 0 Then
              Kopfschaltflaechen.Zeigen(Me.grpOrt, cKnopf_GotoParent, True)
            End If
          End If
      End Select

      Me._IsZustandSetzen = True

      ' Finally clears the flag even if setting a toggle state throws.
      Try
        Kopfschaltflaechen.ZustandSetzen(Me.grpBeobachtungen, cKnopf_ShowFilterBar, Me.IsShowFilterBar)
        Kopfschaltflaechen.ZustandSetzen(Me.grpOrtsdetails, cKnopf_ShowAllItems, Me.Zusatzmodule_Biberrevieritems.IsShowAllItems)
      Finally
        Me._IsZustandSetzen = False
      End Try

      ' The details caption changes only in Biberrevierdetails mode; in any other mode it keeps
      ' its current text.
      If Me.Zusatzmodule_Biberrevieritems.IsShowAllItems Then
        If Me.DetailModus = eDetailModus.Biberrevierdetails Then Me.grpOrtsdetails.Text = "Biberrevierdetails in diesem Biberrevier"
      Else
        If Me.DetailModus = eDetailModus.Biberrevierdetails Then Me.grpOrtsdetails.Text = "Biberrevierdetails in diesem Biberrevier (Ortsstatus [aktiv] oder [verdacht])"
      End If

      ' Adding a details entry follows write protection alone, independent of the site or add-in
      ' type.
      If Me.IsWriteProtected Then
        Kopfschaltflaechen.Freigeben(Me.grpOrtsdetails, cKnopf_AddItem, False)
      Else
        Kopfschaltflaechen.Freigeben(Me.grpOrtsdetails, cKnopf_AddItem, True)
      End If

    End Sub

    Public Sub InitControl()
      If Me._IsInit Then Return

      Me._LoadInProgress = True
      ' Buttons get their icons here rather than in the constructor because the images come from
      ' _App's resource files.
      Kopfschaltflaechen.Knopf(Me.grpOrt, cKnopf_OrtSearch).ImageOptions.Image = Me._App.NetObjects.RessourcenFiles.GetImage(eIcons16.Stift_Suchen)
      Kopfschaltflaechen.Knopf(Me.grpOrt, cKnopf_AufnahmeSearch).ImageOptions.Image = Me._App.NetObjects.RessourcenFiles.GetImage(eIcons16.Stift_Suchen)
      Kopfschaltflaechen.Knopf(Me.grpOrt, cKnopf_OrtShowMap).ImageOptions.Image = Me._App.NetObjects.RessourcenFiles.GetImage(eIcons16.Orte_Karte)
      Kopfschaltflaechen.Knopf(Me.grpOrt, cKnopf_OrtEdit).ImageOptions.Image = Me._App.NetObjects.RessourcenFiles.GetImage(eIcons16.Orte_Bearbeiten)
      Kopfschaltflaechen.Knopf(Me.grpOrt, cKnopf_SaveData).ImageOptions.Image = Me._App.NetObjects.RessourcenFiles.GetImage(eIcons16.Allgemein_Speichern)
      Kopfschaltflaechen.Knopf(Me.grpBeobachtungen, cKnopf_RefreshList).ImageOptions.Image = Me._App.NetObjects.RessourcenFiles.GetImage(eIcons16.Datenliste_Erneuern)
      Kopfschaltflaechen.Knopf(Me.grpBeobachtungen, cKnopf_ColumnSelector).ImageOptions.Image = Me._App.NetObjects.RessourcenFiles.GetImage(eIcons16.Stift_Attribut_tabellarisch_Filter)
      Kopfschaltflaechen.Knopf(Me.grpOrt, cKnopf_GotoParent).ImageOptions.Image = Me._App.NetObjects.RessourcenFiles.GetImage(eIcons16.Orte_Biberrevier_uebergeordnet)
      Kopfschaltflaechen.Knopf(Me.grpOrt, cKnopf_AufnahmeAdd).ImageOptions.Image = Me._App.NetObjects.RessourcenFiles.GetImage(eIcons16.Neu_hinzufuegen)
      Kopfschaltflaechen.Knopf(Me.grpBeobachtungen, cKnopf_ShowFilterBar).ImageOptions.Image = Me._App.NetObjects.RessourcenFiles.GetImage(eIcons16.Filter)
      Kopfschaltflaechen.Knopf(Me.grpBeobachtungen, cKnopf_BeobachtungAdd).ImageOptions.Image = Me._App.NetObjects.RessourcenFiles.GetImage(eIcons16.Neu_hinzufuegen)
      Kopfschaltflaechen.Knopf(Me.grpBeobachtungen, cKnopf_BeobachtungAddNegativ).ImageOptions.Image = Me._App.NetObjects.RessourcenFiles.GetImage(eIcons16.Beobachtung_sichtkontrolle_negativ_start)
      Kopfschaltflaechen.Knopf(Me.grpBeobachtungen, cKnopf_BeobachtungAddNichtKartiert).ImageOptions.Image = Me._App.NetObjects.RessourcenFiles.GetImage(eIcons16.Beobachtung_sichtkontrolle_nicht_kartiert_start)

      Kopfschaltflaechen.Knopf(Me.grpOrtsdetails, cKnopf_AddItem).ImageOptions.Image = Me._App.NetObjects.RessourcenFiles.GetImage(eIcons16.Neu_hinzufuegen)
      Kopfschaltflaechen.Knopf(Me.grpOrtsdetails, cKnopf_ShowAllItems).ImageOptions.Image = Me._App.NetObjects.RessourcenFiles.GetImage(eIcons16.Biberrevierdetails_anzeigen_alle)

      ' 19x16 pixels at 32-bit depth. Each image's index is its position in the Add sequence
      ' below, so inserting or reordering an entry shifts the index of every later image.
      Me._ImageList_KategorieIcons = New System.Windows.Forms.ImageList
      With Me._ImageList_KategorieIcons
        .ImageSize = New Drawing.Size(19, 16)
        .ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit

        .Images.Add(Me._App.NetObjects.RessourcenFiles.GetImage(eIcons19.Kategorie_Biberkonflikte_19))
        .Images.Add(Me._App.NetObjects.RessourcenFiles.GetImage(eIcons19.Kategorie_Biberrevierdetail_19))
        .Images.Add(Me._App.NetObjects.RessourcenFiles.GetImage(eIcons19.Kategorie_Biotopdetail_19))
        .Images.Add(Me._App.NetObjects.RessourcenFiles.GetImage(eIcons19.Kategorie_Biotopverbesserung_19))
        .Images.Add(Me._App.NetObjects.RessourcenFiles.GetImage(eIcons19.Kategorie_Bonitur_19))
        .Images.Add(Me._App.NetObjects.RessourcenFiles.GetImage(eIcons19.Kategorie_Brutverdacht_Brutnachweis_19))
        .Images.Add(Me._App.NetObjects.RessourcenFiles.GetImage(eIcons19.Kategorie_Burgendetail_19))
        .Images.Add(Me._App.NetObjects.RessourcenFiles.GetImage(eIcons19.Kategorie_Allgemein_Ort_19))

        .Images.Add(Me._App.NetObjects.RessourcenFiles.GetImage(eIcons19.Kategorie_Kartierlauf_19))
        .Images.Add(Me._App.NetObjects.RessourcenFiles.GetImage(eIcons19.Kategorie_Kartierlauf_mit_Aufnahme_19))
        .Images.Add(Me._App.NetObjects.RessourcenFiles.GetImage(eIcons19.Kategorie_Ort_19))
        .Images.Add(Me._App.NetObjects.RessourcenFiles.GetImage(eIcons19.Kategorie_Ort_aktueller_Biberbestand_plus_19))
        .Images.Add(Me._App.NetObjects.RessourcenFiles.GetImage(eIcons19.Kategorie_OrtsnamenAC_19))
        .Images.Add(Me._App.NetObjects.RessourcenFiles.GetImage(eIcons19.Kategorie_OrtsnamenWC_19))
        .Images.Add(Me._App.NetObjects.RessourcenFiles.GetImage(eIcons19.GewoelleBarbaraName_16_19))
        .Images.Add(Me._App.NetObjects.RessourcenFiles.GetImage(eIcons19.Kategorie_Zustaendigkeit_TierartKartierung_19))
        .Images.Add(Me._App.NetObjects.RessourcenFiles.GetImage(eIcons19.Aufnahme_Kopf_19))
        .Images.Add(Me._App.NetObjects.RessourcenFiles.GetImage(eIcons19.Aufnahme_Zusatzdaten_19))
        .Images.Add(Me._App.NetObjects.RessourcenFiles.GetImage(eIcons19.Kategorie_Kartierlauf_Aufnahme_19))
        .Images.Add(Me._App.NetObjects.RessourcenFiles.GetImage(eIcons19.Kategorie_Kartierlauf_Aufnahme_aktiv_19))

#Region "Biberlink"
        .Images.Add(Me._App.NetObjects.RessourcenFiles.GetImage(eIcons19.Kategorie_BiberlinkAufnahme_19))
        .Images.Add(Me._App.NetObjects.RessourcenFiles.GetImage(eIcons19.Kategorie_BiberlinkBegleitperson_19))
        .Images.Add(Me._App.NetObjects.RessourcenFiles.GetImage(eIcons19.Kategorie_BiberlinkBiosphaeraereferat_19))
        .Images.Add(Me._App.NetObjects.RessourcenFiles.GetImage(eIcons19.Kategorie_BiberlinkFoerster_19))
        .Images.Add(Me._App.NetObjects.RessourcenFiles.GetImage(eIcons19.Kategorie_BiberlinkKontaktperson_19))
        .Images.Add(Me._App.NetObjects.RessourcenFiles.GetImage(eIcons19.Kategorie_BiberlinkLandratsamt_19))
        .Images.Add(Me._App.NetObjects.RessourcenFiles.GetImage(eIcons19.Kategorie_BiberlinkNaturparkverwaltung_19))
        .Images.Add(Me._App.NetObjects.RessourcenFiles.GetImage(eIcons19.Kategorie_BiberlinkNaturschutzbehoerde_19))
        .Images.Add(Me._App.NetObjects.RessourcenFiles.GetImage(eIcons19.Kategorie_BiberlinkRevier_19))
        .Images.Add(Me._App.NetObjects.RessourcenFiles.GetImage(eIcons19.Kategorie_BiberlinkSighting_19))
        .Images.Add(Me._App.NetObjects.RessourcenFiles.GetImage(eIcons19.Kategorie_BiberlinkTeam_19))
        .Images.Add(Me._App.NetObjects.RessourcenFiles.GetImage(eIcons19.Kategorie_BiberlinkWasserwirtschaftsamt_19))
#End Region
      End With

      Me.CreateContextMenu()

      ' The observation grid is read-only. Datum, Jahr and MTB get fixed widths (100, 70 and 50),
      ' and the remaining columns size automatically.
      With Me.GridGroupingControl
        .AppTitle = Me._App.Version.AppTitle
        .RegistryName = Me.cRegistryName
        .IsReadOnly = True
        .FixedColumnWidths_Set("Datum", 100)
        .FixedColumnWidths_Set("Jahr", 70)
        .FixedColumnWidths_Set("MTB", 50)
        .IsUseAutoColumnWidths = True
        .InternContextmenuOnHeaders_Enabled = True
        .InternContextmenuOnHeaders_ShowColumnSelector = True
        .InternContextmenuOnHeaders_ShowRemoveColumn = True
        .SelectionBackColor = Me._App.System.SelectionColor
        .ListItemSize = Me._App.Optionen.ViewSettings.ListItemSize
        .ListItemFont = Me._App.Optionen.ViewSettings.ListItemFont

      End With

      'letzter AddIn Typ, der angewendet wurde
      Me.AddInType = CInt(Me._App.NetObjects.Registry.Get34uFormSetting(Me._App.Version.AppTitle,
                                                                   Me.cRegistryName,
                                                                   "LastAddInType",
                                                                   CStr(0)))

      ' Runs after the add-in type has been restored.
      Me.RefreshDesign()

      ' Set only at the end: if anything above throws, _IsInit stays False and a later call
      ' repeats the whole setup.
      Me._IsInit = True
      Me._LoadInProgress = False

    End Sub

    ''' <summary>
    ''' Removes a column from the saved column list by name, trimmed and case-insensitive, then
    ''' stores the list and reloads the grid.
    ''' </summary>
    Public Function RemoveColumn(ByVal ColumnName As String) As Boolean
      Dim IsRemoved As Boolean = False
      Dim sb As New System.Text.StringBuilder

      ' Builds the default list, the standard fields joined with "|". It is used only when the
      ' registry holds no "Columns" setting yet.
      For Each item As String In Me.AddInDataList.StdFields
        If sb.ToString = "" Then
          sb.Append(item.ToString.Trim)
        Else
          sb.Append("|" & item.ToString.Trim)
        End If
      Next

      Dim Columns As String = Me._App.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, Me.RegistryName, "Columns", sb.ToString)
      Dim arr() As String

      sb.Clear()
      ' Example: saved "Datum| Art ||MTB" and ColumnName "art" give "Datum|MTB": blanks are
      ' dropped, entries are trimmed, and every duplicate of the name is removed.
      arr = Columns.Split(CChar("|"))

      For Each item In arr
        If item.Trim = "" Then
        ElseIf item.Trim.ToLower = ColumnName.Trim.ToLower Then
          IsRemoved = True
        Else
          If sb.ToString = "" Then
            sb.Append(item.ToString.Trim)
          Else
            sb.Append("|" & item.ToString.Trim)
          End If
        End If
      Next

      ' Saving and reloading happen only when a match was found; otherwise the registry and grid
      ' are left unchanged.
      If IsRemoved Then
        Me._App.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, Me.RegistryName, "Columns", sb.ToString)
        Me.RefreshList(False)
      End If

      Return True
    End Function

  End Class

End Namespace
