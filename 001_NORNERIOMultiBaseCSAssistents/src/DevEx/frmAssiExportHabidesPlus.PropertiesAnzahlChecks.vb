' Collects the form's input values (counts, yes/no checks, free texts) and eight lists of numeric
' IDs, species among them. The constructor fills the three yes/no fields, then Init reads the last
' file name from the registry and builds the context menu once. Choosing a category in that menu
' runs Menu_Clicked, which opens the shared species search dialog through AddSpecies and passes
' the chosen IDs to AddListItem. AddListItem and RemoveListItem change the ID lists and redraw the
' matching list unless the caller defers it. The properties convert form fields to typed values,
' treating empty or non-numeric count fields as 0.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.UserControls.DevEx
Imports DevExpress.XtraEditors
Imports DevExpress.Utils.Menu
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions

Namespace DevEx
Partial Public Class frmAssiExportHabidesPlus
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    Private _AusgabedateiBestaetigt As String = ""

    ''' <summary>
    ''' Set only at the end of a completed Init, so the setup runs once. While _App is Nothing it
    ''' stays False, and a later Init call can still do the work.
    ''' </summary>
    Private _IsInit As Boolean = False
    Private ReadOnly _Individuals_Real As New Dictionary(Of Integer, Integer)

    ''' <summary>
    ''' Each list holds the IDs chosen for one eListType. AddListItem adds an ID only when it is
    ''' absent, and RemoveListItem takes it out again.
    ''' </summary>
    Private _IDs_Art As New List(Of Integer)
    Private _IDs_Regionen As New List(Of Integer)
    Private _IDs_Grund As New List(Of Integer)
    Private _IDs_Begruendung As New List(Of Integer)
    Private _IDs_Taetigkeit As New List(Of Integer)
    Private _IDs_WeitereTaetigkeit As New List(Of Integer)
    Private _IDs_Methoden As New List(Of Integer)
    Private _IDs_Befoerderungsmittel As New List(Of Integer)


    Public Sub New(Application As clsApplication)
        ' Dieser Aufruf ist erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        _App = Application

        ' The yes/no fields get their items before Init, so the Checks properties can read and
        ' write them from the start. Each field starts at key 2, which is Nein.
        JaNeinBelegen(txtBernerAbkommen)
        JaNeinBelegen(txtVSRL)
        JaNeinBelegen(txtKeineAlternative)

        ' Init depends on _App, which is assigned just above.
        Init()
        RefreshDesign()
    End Sub
    ''' <summary>
    ''' Fills an input field with the fixed choices 1 = Ja and 2 = Nein, hides its button and
    ''' selects Nein. The Checks properties rely on exactly these two keys.
    ''' </summary>
    Private Shared Sub JaNeinBelegen(Feld As Eingabe)
        With Feld
            .Clear()
            .AddItem(1, "Ja")
            .AddItem(2, "Nein")
            .IsButtonVisible = False
            .Value = 2
        End With
    End Sub
    Public Sub Init()
        ' A repeated call returns at once, so the context menu is not built a second time.
        If _IsInit Then Return
        If _App Is Nothing Then Return

        ' Restores the file name last stored under this application title and cRegistryName, or an
        ' empty value when nothing is stored.
        txtFileName.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "FileName", "")

        ' Built before the context menu; Init marks itself done only after both steps.
        KopfschaltflaechenBelegen()

        CreateContextMenu()

        _IsInit = True
    End Sub

    Private Sub CreateContextMenu()
        With _App.NetObjects
            ' Each entry carries a numeric constant as its tag, and Menu_Clicked maps that tag
            ' back to a category. A new entry therefore needs a matching Case there.
            _Menue = New clsContextMenu
            _ContextMenu = _Menue.MenueAnlegen(Me)

            ' Menüeinträge erzeugen
            _Menue.EintragAnlegen(_ContextMenu, cMenu_AddNew_Amphibien, "Amphibien/Reptilien", .RessourcenFiles.GetImage(eIcons16.Icon_Amphibien), "Amphibien/Reptilien", AddressOf Menu_Clicked)
            _Menue.EintragAnlegen(_ContextMenu, cMenu_AddNew_Fische, "Fische", .RessourcenFiles.GetImage(eIcons16.Icon_Fische), "Fische", AddressOf Menu_Clicked)
            _Menue.EintragAnlegen(_ContextMenu, cMenu_AddNew_Saeugetiere, "Säugetiere", .RessourcenFiles.GetImage(eIcons16.Icon_Saeugetiere), "Säugetiere", AddressOf Menu_Clicked)
            _Menue.EintragAnlegen(_ContextMenu, cMenu_AddNew_Voegel, "Vögel", .RessourcenFiles.GetImage(eIcons16.Icon_Voegel), "Vögel", AddressOf Menu_Clicked)
            _Menue.EintragAnlegen(_ContextMenu, cMenu_AddNew_Wirbellose, "Wirbellose", .RessourcenFiles.GetImage(eIcons16.Icon_Wirbellose), "Wirbellose", AddressOf Menu_Clicked)
            _Menue.EintragAnlegen(_ContextMenu, cMenu_AddNew_Pflanzen, "Pflanzen", .RessourcenFiles.GetImage(eIcons16.Icon_Pflanzen), "Pflanzen", AddressOf Menu_Clicked)
            _Menue.EintragAnlegen(_ContextMenu, cMenu_AddNew_Pilze, "Pilze", .RessourcenFiles.GetImage(eIcons16.Icon_Pilze), "Pilze", AddressOf Menu_Clicked)
        End With
    End Sub
    ''' <summary>
    ''' Serves both real menu clicks and direct calls. A blank sTag means the tag is read from the
    ''' clicked item; otherwise sTag itself is used. For example, sTag = "abc" fails IsNumber and
    ''' the method does nothing.
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As EventArgs, Optional sTag As String = "")
        Dim aTag As Object = Nothing

        If sTag.Trim = "" Then
            aTag = clsContextMenu.KennungVon(sender)
            ' Without a numeric tag there is no category to choose, so the click is ignored.
            If Not IsNumber(aTag) Then Exit Sub
        Else
            If Not IsNumber(sTag) Then Exit Sub
            aTag = sTag
        End If

        ' Lets pending window messages be processed before the species search dialog is prepared
        ' and shown.
        System.Windows.Forms.Application.DoEvents()
        ' A numeric tag that matches none of the seven constants falls through and nothing
        ' happens.
        Select Case CInt(aTag)
            Case cMenu_AddNew_Amphibien : AddSpecies(eKategorie.Amphibien_Reptilien)
            Case cMenu_AddNew_Fische : AddSpecies(eKategorie.Fische)
            Case cMenu_AddNew_Saeugetiere : AddSpecies(eKategorie.Saeugetiere)
            Case cMenu_AddNew_Voegel : AddSpecies(eKategorie.Voegel)
            Case cMenu_AddNew_Wirbellose : AddSpecies(eKategorie.Wirbellose)
            Case cMenu_AddNew_Pflanzen : AddSpecies(eKategorie.Pflanzen)
            Case cMenu_AddNew_Pilze : AddSpecies(eKategorie.Pilze)
        End Select
    End Sub
    ''' <summary>
    ''' Opens the species search restricted to one category with multiple selection. It then adds
    ''' every chosen species ID to the species list and redraws that list once at the end.
    ''' </summary>
    Private Sub AddSpecies(ID_Kategorie As eKategorie)
        Dim frmSearch As frmSearchArt

        Dim WasAdded As Boolean = False
        UseWaitCursor = True
        Cursor = Cursors.WaitCursor

        ' The search dialog is created only once and kept in the application's object store, so
        ' later calls reuse the same instance.
        If Not _App.Objects.Exists(clsApplication_Objects.eObjects.SearchArt) Then
            frmSearch = New frmSearchArt(_App)

            _App.Objects.AddObject(clsApplication_Objects.eObjects.SearchArt, frmSearch)
        End If
        frmSearch = CType(_App.Objects.GetObject(clsApplication_Objects.eObjects.SearchArt), frmSearchArt)

        ' The instance is shared, so every filter setting is assigned anew here and nothing
        ' carries over from its previous use. The category is fixed to the chosen one, the root
        ' filters are cleared and multiple selection is enabled.
        With frmSearch
            .UseFilterArtentyp = True
            .CanSearchChilds = False
            .Kategorie_Init = ID_Kategorie
            .Kategorie_Locked = True
            .Root_Gruppe = 0
            .Root_SystemCode = ""

            .MultiSelect = True
            .RefreshForm()
        End With

        ' The wait cursor is reset before the modal dialog opens, because the user works in that
        ' dialog.
        UseWaitCursor = False
        Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()

        ' Only an OK result adds anything; cancelling leaves the lists unchanged.
        If frmSearch.ShowDialog(_App.System.MainWindow) = DialogResult.OK Then
            For Each ID_Art As Integer In frmSearch.Selected_ID_Arts
                ' DoRefreshList False defers redrawing. WasAdded is set for every selected ID,
                ' even one already in the list, so the single RefreshList below covers the whole
                ' batch.
                AddListItem(eListType.Species, CStr(ID_Art), False)
                WasAdded = True
            Next
        End If
        ' This only drops the local reference; the dialog stays in the object store for the next
        ' call.
        frmSearch = Nothing

        If WasAdded Then
            RefreshList(eListType.Species)
        End If

        ' The cursor reset is repeated after the dialog, so the form always ends with the default
        ' cursor.
        UseWaitCursor = False
        Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()
    End Sub

#Region " Properties "

        ''' <summary>
        ''' Free-text fields are trimmed both when read and when written, so leading or trailing
        ''' blanks never reach the caller.
        ''' </summary>
        Public Property AnzahlRealBegruendung() As String
            Get
                Return txtAnzahlRealBegruendung.Text.Trim
            End Get
            Set(value As String)
                txtAnzahlRealBegruendung.Text = value.Trim
            End Set
        End Property
        ''' <summary>
        ''' An empty or non-numeric entry reads as 0, and writing 0 empties the field, so 0 and
        ''' blank mean the same. For example, " 12 " reads as 12, writing 12 shows "12", and writing
        ''' 0 shows nothing. The other count properties follow the same rule.
        ''' </summary>
        Public Property AnzahlRealBrutstaetten() As Integer
            Get
                If IsNumber(txtAnzahlRealBrutstaetten.Value.Trim) Then Return CInt(txtAnzahlRealBrutstaetten.Value.Trim)
                Return 0
            End Get
            Set(value As Integer)
                If value = 0 Then
                    txtAnzahlRealBrutstaetten.Value = ""
                Else
                    txtAnzahlRealBrutstaetten.Value = CStr(value)
                End If
            End Set
        End Property
        Public Property AnzahlRealEier() As Integer
            Get
                If IsNumber(txtAnzahlRealEier.Value.Trim) Then Return CInt(txtAnzahlRealEier.Value.Trim)
                Return 0
            End Get
            Set(value As Integer)
                If value = 0 Then
                    txtAnzahlRealEier.Value = ""
                Else
                    txtAnzahlRealEier.Value = CStr(value)
                End If
            End Set
        End Property
        Public Property AnzahlRealIndividuen() As Integer
            Get
                If IsNumber(txtAnzahlRealIndividuen.Value.Trim) Then Return CInt(txtAnzahlRealIndividuen.Value.Trim)
                Return 0
            End Get
            Set(value As Integer)
                If value = 0 Then
                    txtAnzahlRealIndividuen.Value = ""
                Else
                    txtAnzahlRealIndividuen.Value = CStr(value)
                End If
            End Set
        End Property
        Public Property AnzahlRealNester() As Integer
            Get
                If IsNumber(txtAnzahlRealNester.Value.Trim) Then Return CInt(txtAnzahlRealNester.Value.Trim)
                Return 0
            End Get
            Set(value As Integer)
                If value = 0 Then
                    txtAnzahlRealNester.Value = ""
                Else
                    txtAnzahlRealNester.Value = CStr(value)
                End If
            End Set
        End Property
        Public Property AnzahlRealRastplaetze() As Integer
            Get
                If IsNumber(txtAnzahlRealRastplaetze.Value.Trim) Then Return CInt(txtAnzahlRealRastplaetze.Value.Trim)
                Return 0
            End Get
            Set(value As Integer)
                If value = 0 Then
                    txtAnzahlRealRastplaetze.Value = ""
                Else
                    txtAnzahlRealRastplaetze.Value = CStr(value)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Returned as trimmed free text without any numeric check, unlike the count properties
        ''' around it.
        ''' </summary>
        Public Property AnzahlMaxAndere() As String
            Get
                Return txtAnzahlMaxAndere.Value.Trim
            End Get
            Set(value As String)
                txtAnzahlMaxAndere.Value = value.Trim
            End Set
        End Property
        ''' <summary>
        ''' Plain pass-through of the check box state.
        ''' </summary>
        Public Property AnzahlMaxNoValues() As Boolean
            Get
                Return chkAnzahlMaxNoValues.Checked
            End Get
            Set(value As Boolean)
                chkAnzahlMaxNoValues.Checked = value
            End Set
        End Property
        Public Property AnzahlMaxBegruendung() As String
            Get
                Return txtAnzahlMaxBegruendung.Text.Trim
            End Get
            Set(value As String)
                txtAnzahlMaxBegruendung.Text = value.Trim
            End Set
        End Property
        ''' <summary>
        ''' Same rule as the Real counts: blank or non-numeric reads as 0, and 0 is written as an
        ''' empty field.
        ''' </summary>
        Public Property AnzahlMaxBrutstaetten() As Integer
            Get
                If IsNumber(txtAnzahlMaxBrutstaetten.Value.Trim) Then Return CInt(txtAnzahlMaxBrutstaetten.Value.Trim)
                Return 0
            End Get
            Set(value As Integer)
                If value = 0 Then
                    txtAnzahlMaxBrutstaetten.Value = ""
                Else
                    txtAnzahlMaxBrutstaetten.Value = CStr(value)
                End If
            End Set
        End Property
        Public Property AnzahlMaxEier() As Integer
            Get
                If IsNumber(txtAnzahlMaxEier.Value.Trim) Then Return CInt(txtAnzahlMaxEier.Value.Trim)
                Return 0
            End Get
            Set(value As Integer)
                If value = 0 Then
                    txtAnzahlMaxEier.Value = ""
                Else
                    txtAnzahlMaxEier.Value = CStr(value)
                End If
            End Set
        End Property
        Public Property AnzahlMaxIndividuen() As Integer
            Get
                If IsNumber(txtAnzahlMaxIndividuen.Value.Trim) Then Return CInt(txtAnzahlMaxIndividuen.Value.Trim)
                Return 0
            End Get
            Set(value As Integer)
                If value = 0 Then
                    txtAnzahlMaxIndividuen.Value = ""
                Else
                    txtAnzahlMaxIndividuen.Value = CStr(value)
                End If
            End Set
        End Property
        Public Property AnzahlMaxNester() As Integer
            Get
                If IsNumber(txtAnzahlMaxNester.Value.Trim) Then Return CInt(txtAnzahlMaxNester.Value.Trim)
                Return 0
            End Get
            Set(value As Integer)
                If value = 0 Then
                    txtAnzahlMaxNester.Value = ""
                Else
                    txtAnzahlMaxNester.Value = CStr(value)
                End If
            End Set
        End Property
        Public Property AnzahlMaxRastplaetze() As Integer
            Get
                If IsNumber(txtAnzahlMaxRastplaetze.Value.Trim) Then Return CInt(txtAnzahlMaxRastplaetze.Value.Trim)
                Return 0
            End Get
            Set(value As Integer)
                If value = 0 Then
                    txtAnzahlMaxRastplaetze.Value = ""
                Else
                    txtAnzahlMaxRastplaetze.Value = CStr(value)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Maps the yes/no field to a Boolean. Key 1 (Ja) is True; anything else, including the
        ''' default 2, is False. Writing True selects 1 and False selects 2, the two keys
        ''' JaNeinBelegen created.
        ''' </summary>
        Public Property ChecksBernerAbkommen() As Boolean
            Get
                Return txtBernerAbkommen.Value = CStr(1)
            End Get
            Set(value As Boolean)
                txtBernerAbkommen.Value = CStr(If(value, 1, 2))
            End Set
        End Property
        Public Property ChecksVSRL() As Boolean
            Get
                Return txtVSRL.Value = CStr(1)
            End Get
            Set(value As Boolean)
                txtVSRL.Value = CStr(If(value, 1, 2))
            End Set
        End Property
        Public Property ChecksKeineAlternative() As Boolean
            Get
                Return txtKeineAlternative.Value = CStr(1)
            End Get
            Set(value As Boolean)
                txtKeineAlternative.Value = CStr(If(value, 1, 2))
            End Set
        End Property
        ''' <summary>
        ''' The field value is passed through as trimmed text, with no conversion.
        ''' </summary>
        Public Property ChecksNichtSchaedlich() As String
            Get
                Return txtNichtSchaedlich.Value.Trim
            End Get
            Set(value As String)
                txtNichtSchaedlich.Value = value.Trim
            End Set
        End Property
        Public Property ChecksAlternativen() As String
            Get
                Return txtAlternativen.Value.Trim
            End Get
            Set(value As String)
                txtAlternativen.Value = value.Trim
            End Set
        End Property
        Public Property Bemerkungen() As String
            Get
                Return txtBemerkungen.Text.Trim
            End Get
            Set(value As String)
                txtBemerkungen.Text = value.Trim
            End Set
        End Property
        Public Property Kontrollen() As String
            Get
                Return txtKontrollen.Text.Trim
            End Get
            Set(value As String)
                txtKontrollen.Text = value.Trim
            End Set
        End Property

    #End Region


    ''' <summary>
    ''' Adds a numeric key to the ID list of the given type. It returns False only when Key is not
    ''' numeric. An ID that is already present, or a list type without a Case, still returns True
    ''' without any change. For example, Key "17" with Species adds 17 to _IDs_Art; a second
    ''' identical call changes nothing and skips the redraw.
    ''' </summary>
    Public Function AddListItem(ListType As eListType, Key As String, Optional DoRefreshList As Boolean = True) As Boolean
        Dim ID As Integer

        Select Case ListType
            Case eListType.Species
                If Not IsNumber(Key) Then Return False
                ID = CInt(Key)
                If Not _IDs_Art.Contains(ID) Then
                    _IDs_Art.Add(ID)
                    ' The redraw happens only when something was actually added and the caller did
                    ' not ask to batch. AddSpecies batches and then refreshes once.
                    If DoRefreshList Then RefreshList(eListType.Species)
                End If
            Case eListType.Region
                If Not IsNumber(Key) Then Return False
                ID = CInt(Key)
                If Not _IDs_Regionen.Contains(ID) Then
                    _IDs_Regionen.Add(ID)
                    If DoRefreshList Then RefreshList(eListType.Region)
                End If
            Case eListType.Grund
                If Not IsNumber(Key) Then Return False
                ID = CInt(Key)
                If Not _IDs_Grund.Contains(ID) Then
                    _IDs_Grund.Add(ID)
                    If DoRefreshList Then RefreshList(eListType.Grund)
                End If
            Case eListType.Begruendung
                If Not IsNumber(Key) Then Return False
                ID = CInt(Key)
                If Not _IDs_Begruendung.Contains(ID) Then
                    _IDs_Begruendung.Add(ID)
                    If DoRefreshList Then RefreshList(eListType.Begruendung)
                End If
            Case eListType.Taetigkeit
                If Not IsNumber(Key) Then Return False
                ID = CInt(Key)
                If Not _IDs_Taetigkeit.Contains(ID) Then
                    _IDs_Taetigkeit.Add(ID)
                    If DoRefreshList Then RefreshList(eListType.Taetigkeit)
                End If
            Case eListType.WeitereTaetigkeit
                If Not IsNumber(Key) Then Return False
                ID = CInt(Key)
                If Not _IDs_WeitereTaetigkeit.Contains(ID) Then
                    _IDs_WeitereTaetigkeit.Add(ID)
                    If DoRefreshList Then RefreshList(eListType.WeitereTaetigkeit)
                End If
            Case eListType.Befoerderungsmittel
                If Not IsNumber(Key) Then Return False
                ID = CInt(Key)
                If Not _IDs_Befoerderungsmittel.Contains(ID) Then
                    _IDs_Befoerderungsmittel.Add(ID)
                    If DoRefreshList Then RefreshList(eListType.Befoerderungsmittel)
                End If
            Case eListType.Methoden
                If Not IsNumber(Key) Then Return False
                ID = CInt(Key)
                If Not _IDs_Methoden.Contains(ID) Then
                    _IDs_Methoden.Add(ID)
                    If DoRefreshList Then RefreshList(eListType.Methoden)
                End If
        End Select

        Return True
    End Function

    ''' <summary>
    ''' Works like AddListItem in reverse: it removes the numeric ID if present and redraws that
    ''' list unless DoRefreshList is False. A non-numeric key returns False; an absent ID returns
    ''' True without a redraw.
    ''' </summary>
    Public Function RemoveListItem(ListType As eListType, Key As String, Optional DoRefreshList As Boolean = True) As Boolean
        Dim ID As Integer

        Select Case ListType
            Case eListType.Species
                If Not IsNumber(Key) Then Return False
                ID = CInt(Key)
                If _IDs_Art.Contains(ID) Then
                    ' List.Remove deletes only the first match. This is enough for IDs that came
                    ' in through AddListItem, which stores each ID once.
                    _IDs_Art.Remove(ID)
                    If DoRefreshList Then RefreshList(eListType.Species)
                End If
            Case eListType.Region
                If Not IsNumber(Key) Then Return False
                ID = CInt(Key)
                If _IDs_Regionen.Contains(ID) Then
                    _IDs_Regionen.Remove(ID)
                    If DoRefreshList Then RefreshList(eListType.Region)
                End If
            Case eListType.Grund
                If Not IsNumber(Key) Then Return False
                ID = CInt(Key)
                If _IDs_Grund.Contains(ID) Then
                    _IDs_Grund.Remove(ID)
                    If DoRefreshList Then RefreshList(eListType.Grund)
                End If
            Case eListType.Begruendung
                If Not IsNumber(Key) Then Return False
                ID = CInt(Key)
                If _IDs_Begruendung.Contains(ID) Then
                    _IDs_Begruendung.Remove(ID)
                    If DoRefreshList Then RefreshList(eListType.Begruendung)
                End If
            Case eListType.Taetigkeit
                If Not IsNumber(Key) Then Return False
                ID = CInt(Key)
                If _IDs_Taetigkeit.Contains(ID) Then
                    _IDs_Taetigkeit.Remove(ID)
                    If DoRefreshList Then RefreshList(eListType.Taetigkeit)
                End If
            Case eListType.WeitereTaetigkeit
                If Not IsNumber(Key) Then Return False
                ID = CInt(Key)
                If _IDs_WeitereTaetigkeit.Contains(ID) Then
                    _IDs_WeitereTaetigkeit.Remove(ID)
                    If DoRefreshList Then RefreshList(eListType.WeitereTaetigkeit)
                End If
            Case eListType.Befoerderungsmittel
                If Not IsNumber(Key) Then Return False
                ID = CInt(Key)
                If _IDs_Befoerderungsmittel.Contains(ID) Then
                    _IDs_Befoerderungsmittel.Remove(ID)
                    If DoRefreshList Then RefreshList(eListType.Befoerderungsmittel)
                End If
            Case eListType.Methoden
                If Not IsNumber(Key) Then Return False
                ID = CInt(Key)
                If _IDs_Methoden.Contains(ID) Then
                    _IDs_Methoden.Remove(ID)
                    If DoRefreshList Then RefreshList(eListType.Methoden)
                End If
        End Select

        Return True
    End Function
End Class
End Namespace
