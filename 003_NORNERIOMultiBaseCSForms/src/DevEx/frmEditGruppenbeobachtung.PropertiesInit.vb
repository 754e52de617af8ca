' Editing form for a group observation: the properties here hold the caller's context and report
' whether the loaded observation is new and editable, and InitControl prepares the form once.
' Assigning Application stores the application object and immediately runs InitControl.
' InitControl builds the status bar, sets button icons, fills the Allochthonie combo, restores the
' saved window state, builds the context menu, reloads combos, refreshes the design and, if the
' option is on, adds list styles. Fields such as _Beobachtung, _IsWriteProtected, _IsLocked and
' _CanEditBeobachtung are read here but not assigned, and _IsInit keeps the setup from running
' twice.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Tables
Imports DevExpress.Utils.Menu

Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.DevEx

Namespace DevEx
Partial Public Class frmEditGruppenbeobachtung
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    ' Application mit OptionsKlasse
    Private ReadOnly Property Optionen() As clsOptionen
        Get
            ' No Nothing check on _App, so Optionen can only be read after Application has been
            ' assigned.
            Return _App.Optionen
        End Get
    End Property
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            ' The field is stored before InitControl runs because InitControl reads _App for
            ' icons, options and the version title. Every assignment calls InitControl again, but
            ' after the first successful run only BuildBars executes, and it returns at once
            ' because _Bars already exists.
            _App = value
            InitControl()
        End Set
    End Property

    ' BeobachtungGroup vom Main
    Private _BeobachtungGroupBasis As clsBeobachtung
    ''' <summary>
    ''' Plain storage with no side effects; nothing in this code reads it.
    ''' </summary>
    Public Property BeobachtungGroupBasis As clsBeobachtung
        Get
            Return _BeobachtungGroupBasis
        End Get
        Set(value As clsBeobachtung)
            _BeobachtungGroupBasis = value
        End Set
    End Property
    ''' <summary>
    ''' Read-only view of _Beobachtung; this code offers no way to set it.
    ''' </summary>
    Public ReadOnly Property Beobachtung As clsBeobachtung
        Get
            Return _Beobachtung
        End Get
    End Property

    Dim _GUID_Daten As String
    ''' <summary>
    ''' A Nothing, empty or whitespace-only value here is what Beobachtung_IsNew treats as "not yet
    ''' saved".
    ''' </summary>
    Public Property GUID_Daten() As String
        Get
            Return _GUID_Daten
        End Get
        Set(ByVal Value As String)
            _GUID_Daten = value
        End Set
    End Property
    ''' <summary>
    ''' This and the following New_ID_ properties are plain Integer storage with no validation;
    ''' until assigned they hold 0.
    ''' </summary>
    Dim _New_ID_Gruppe As Integer
    Public Property New_ID_Gruppe() As Integer
        Get
            Return _New_ID_Gruppe
        End Get
        Set(ByVal Value As Integer)
            _New_ID_Gruppe = Value
        End Set
    End Property
    Dim _New_ID_SpezielleGruppe As Integer
    Public Property New_ID_SpezielleGruppe() As Integer
        Get
            Return _New_ID_SpezielleGruppe
        End Get
        Set(ByVal Value As Integer)
            _New_ID_SpezielleGruppe = Value
        End Set
    End Property
    Dim _New_ID_Kategorie As Integer
    Public Property New_ID_Kategorie() As Integer
        Get
            Return _New_ID_Kategorie
        End Get
        Set(ByVal Value As Integer)
            _New_ID_Kategorie = Value
        End Set
    End Property
    Dim _New_ID_Art As Integer
    Public Property New_ID_Art() As Integer
        Get
            Return _New_ID_Art
        End Get
        Set(ByVal Value As Integer)
            _New_ID_Art = Value
        End Set
    End Property

    ''' <summary>
    ''' A record counts as new only if an observation is loaded, its ID_Kategorie is not 0 and
    ''' GUID_Daten is blank. Example: ID_Kategorie 3 with GUID_Daten "  " trims to "" and gives
    ''' True; ID_Kategorie 0 gives False whatever GUID_Daten holds.
    ''' </summary>
    Public ReadOnly Property Beobachtung_IsNew() As Boolean
        Get
            If _Beobachtung Is Nothing Then Return False
            If _Beobachtung.ID_Kategorie = 0 Then Return False

            '' bei NEW weder Guid, noch ID vorhanden
            If GUID_Daten Is Nothing OrElse GUID_Daten.Trim = "" Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public Property IsWriteProtected() As Boolean
        Get
            Return _IsWriteProtected
        End Get
        Set(ByVal value As Boolean)
            _IsWriteProtected = value

            ' RefreshEnabled runs on every assignment, even when the value does not change, so the
            ' controls match the new protection state at once.
            RefreshEnabled()
        End Set
    End Property
    Public ReadOnly Property IsLocked() As Boolean
        Get
            Return _IsLocked
        End Get
    End Property
    ''' <summary>
    ''' The guards are checked in order, and any one of them forces False before the stored flag is
    ''' consulted. Example: ID_Kategorie 4 and ID_AddIn 7 give False even when _CanEditBeobachtung
    ''' is True, and so does any positive ID_AddIn. _CanEditBeobachtung decides only after every
    ''' guard has passed.
    ''' </summary>
    Public ReadOnly Property CanEditBeobachtung As Boolean
        Get
            If _Beobachtung Is Nothing Then Return False
            If _Beobachtung.ID_Kategorie = 0 Then Return False
            If _Beobachtung.ID_AddIn > 0 Then Return False
            If Me.IsWriteProtected() Then Return False
            If Me.IsLocked Then Return False

            Return _CanEditBeobachtung
        End Get
    End Property
#Region "Bars"

    'Für StatusHinweise
    Private Sub BuildBars()
        ' Guard against a second clsBars being built on later InitControl calls.
        If _Bars Is Nothing = False Then Exit Sub

        'alle Leisten anlegen
        _Bars = New clsBars(Me, components)

        ' Leiste S (StatusBar)
        Dim mS = _Bars.CreateStatusBar()
        ' Creates status slot 1. InitControl clears this same index through _Bars.Caption(1), so
        ' both places must use the same number.
        _Bars.AddStatus(mS, 1, 0, True, Nothing, "Hinweis zum aktuellen Eingabefeld")
    End Sub

#End Region

    Sub InitControl()
        ' BuildBars is called before the _IsInit check, so it runs on every call. Its own guard
        ' makes every call after the first do nothing.
        BuildBars()

        ' Everything below runs only until the first complete pass has set _IsInit.
        If _IsInit Then Exit Sub


        ' Kopfschaltflächen
        Kopfschaltflaechen_Init()


        '  Ikonen
        Dim bmp1 As Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Fernglas)
        Me._cmdArtSearch.ImageOptions.Image = bmp1
        Me._cmdArtSearch.Visible = True

        Dim bmpGlb As Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Optionen)
        Me._cmdAllgemeinMenu.ImageOptions.Image = bmpGlb
        Me._cmdAllgemeinMenu.Visible = True

        Dim bmpAddin As Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.AddinSprung)
        Me._cmdGotoAddIn.ImageOptions.Image = bmpAddin

        Dim bmpLock As Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Lock)
        Me._cmdLock.ImageOptions.Image = bmpLock


        '  Status: Leisten und Labels
        _Bars.Caption(1) = ""


        ' Konstante:Item_Data  für alle Combos
        With Me.txtAllochthonie
            ' Clearing first keeps the Ja/Nein items from being added twice. The combo starts at
            ' Nein with its button hidden.
            .Clear()
            .AddItem(eJaNein.Ja, "Ja")
            .AddItem(eJaNein.Nein, "Nein")
            .IsButtonVisible = False
            .Value = eJaNein.Nein      ' Vorbelegen, Preset
        End With

        ' The saved window state is looked up under the application title and cRegistryName.
        _App.NetObjects.Controls.RestoreFormStatus(Me, _App.Version.AppTitle,
                Me.cRegistryName, 700, 620)


        ' CreateContextMenu replaces _Menue with a new object on each call, so it belongs inside
        ' the once-only block.
        CreateContextMenu()

        Me.ReLoadCombos()
        Me.RefreshDesign()

        '' Texte in Feldern coloriert
        If _App.Optionen.Options.IsUseListItemStyles Then
            With txtArt
                .ClearStyles()
                .AddStyle("ID_TaxaStatus", eTaxaStatus.TaxaGueltig.ToString, Nothing, FontStyle.Bold)
                .AddStyle("ID_TaxaStatus", eTaxaStatus.TaxaUngueltig.ToString, Nothing, FontStyle.Strikeout)
            End With

            With txtArtExtended
                .ClearStyles()
                .AddStyle("ID_TaxaStatus", eTaxaStatus.TaxaGueltig.ToString, Nothing, FontStyle.Bold)
                .AddStyle("ID_TaxaStatus", eTaxaStatus.TaxaUngueltig.ToString, Nothing, FontStyle.Strikeout)
            End With
        End If
        ' The flag is set only at the very end. If an earlier step throws, the next assignment of
        ' Application runs the whole setup again.
        _IsInit = True
    End Sub
    ''' <summary>
    ''' Closes the open dropdown of each lookup editor listed below. Editors not listed, such as
    ''' txtAllochthonie, are left as they are.
    ''' </summary>
    Public Sub CloseCombos()

        txtArt.ClosePopup()
        txtArtExtended.ClosePopup()
        txtBestimmer.ClosePopup()

        txtEinheit.ClosePopup()


        txtNachweistyp.ClosePopup()
        txtQualitaet.ClosePopup()
        txtQuartier.ClosePopup()
        txtReproduktion.ClosePopup()
        txtVerhalten.ClosePopup()
        txtSammlung.ClosePopup()

        txtNachweissicherheit.ClosePopup()
        txtAnzahlGenauigkeit.ClosePopup()
        txtAlter.ClosePopup()

        txtSubstrat.ClosePopup()
        txtSubstratzustand.ClosePopup()

        txtTraegerbaum.ClosePopup()

        txtDeckungsgrad.ClosePopup()
    End Sub
#Region "ContextMenue"



    Private Sub CreateContextMenu()

        ' Each call builds a fresh menu helper and root menu bound to LayoutMain, dropping the
        ' previous one.
        _Menue = New clsContextMenu

        ' Menue
        _ContextMenu_Allgemein = _Menue.MenueAnlegen(LayoutMain)

        ' Schlüsselwerte kopieren
        Dim mSubCopy As DXSubMenuItem = _Menue.UntermenuAnlegen(_ContextMenu_Allgemein, cMenu_Allgemein_Copy, "Schlüsselwerte kopieren", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Copy_Instance))
        ' Every entry routes to the shared Menu_Clicked handler, with its constant as the item
        ' key. Adding an entry means adding a constant here and a matching case in that handler.
        _Menue.EintragAnlegen(mSubCopy, cMenu_Allgemein_CopyGUIDDaten, "GUID-Daten kopieren", Nothing, "GUID-Daten kopieren", Sub(a, b) Menu_Clicked(a, b))
        _Menue.EintragAnlegen(mSubCopy, cMenu_Allgemein_CopyIDDaten, "ID-Daten kopieren", Nothing, "ID-Daten kopieren", Sub(a, b) Menu_Clicked(a, b))
        _Menue.EintragAnlegen(mSubCopy, cMenu_Allgemein_CopyGUIDBestimmer, "GUID-Bestimmer kopieren", Nothing, "GUID-Bestimmer kopieren", Sub(a, b) Menu_Clicked(a, b))
        _Menue.EintragAnlegen(mSubCopy, cMenu_Allgemein_CopyGUIDSammlung, "GUID-Sammlung kopieren", Nothing, "GUID-Sammlung kopieren", Sub(a, b) Menu_Clicked(a, b))
        _Menue.TrennerSetzen()

        _Menue.EintragAnlegen(mSubCopy, cMenu_Allgemein_CopyIDArt, "ID-Art kopieren", Nothing, "ID-Art kopieren", Sub(a, b) Menu_Clicked(a, b))
        _Menue.EintragAnlegen(mSubCopy, cMenu_Allgemein_CopyIDNachweistyp, "ID-Nachweistyp kopieren", Nothing, "ID-Nachweistyp kopieren", Sub(a, b) Menu_Clicked(a, b))
        _Menue.EintragAnlegen(mSubCopy, cMenu_Allgemein_CopyIDVerhalten, "ID-Verhalten kopieren", Nothing, "ID-Verhalten kopieren", Sub(a, b) Menu_Clicked(a, b))
        _Menue.EintragAnlegen(mSubCopy, cMenu_Allgemein_CopyIDQualitaet, "ID-Qualität kopieren", Nothing, "ID-Qualität kopieren", Sub(a, b) Menu_Clicked(a, b))
        _Menue.EintragAnlegen(mSubCopy, cMenu_Allgemein_CopyIDReproduktion, "ID-Reproduktion kopieren", Nothing, "ID-Reproduktion kopieren", Sub(a, b) Menu_Clicked(a, b))
        _Menue.EintragAnlegen(mSubCopy, cMenu_Allgemein_CopyIDQuartier, "ID-Quartier kopieren", Nothing, "ID-Quartier kopieren", Sub(a, b) Menu_Clicked(a, b))
        _Menue.EintragAnlegen(mSubCopy, cMenu_Allgemein_CopyIDEinheit, "ID-Einheit kopieren", Nothing, "ID-Einheit kopieren", Sub(a, b) Menu_Clicked(a, b))
        _Menue.TrennerSetzen(cMenu_Allgemein_CopySeperator)

        ' Felder
        Dim mSubFields As DXSubMenuItem = _Menue.UntermenuAnlegen(_ContextMenu_Allgemein, cMenu_Allgemein_Fields, "Sichtbarkeit von Eingabefeldern", Nothing)
        ' These check entries sit under the "Sichtbarkeit von Eingabefeldern" submenu. Like the
        ' copy entries, they hand their constant to Menu_Clicked.
        _Menue.HakenAnlegen(mSubFields, cMenu_Allgemein_Fields_Bestimmer, "Bestimmer", Nothing, "Bestimmer", Sub(a, b) Menu_Clicked(a, b))
        _Menue.HakenAnlegen(mSubFields, cMenu_Allgemein_Fields_Sammlung, "Sammlung", Nothing, "Sammlung", Sub(a, b) Menu_Clicked(a, b))

        _Menue.HakenAnlegen(mSubFields, cMenu_Art_Fields_Nachweistyp, "Nachweistyp", Nothing, "Nachweistyp", Sub(a, b) Menu_Clicked(a, b))
        _Menue.HakenAnlegen(mSubFields, cMenu_Art_Fields_Alter, "Alter", Nothing, "Alter", Sub(a, b) Menu_Clicked(a, b))
        _Menue.HakenAnlegen(mSubFields, cMenu_Art_Fields_Verhalten, "Verhalten", Nothing, "Verhalten", Sub(a, b) Menu_Clicked(a, b))
        _Menue.HakenAnlegen(mSubFields, cMenu_Art_Fields_Qualitaet, "Qualität", Nothing, "Qualität", Sub(a, b) Menu_Clicked(a, b))
        _Menue.HakenAnlegen(mSubFields, cMenu_Art_Fields_Reproduktion, "Reproduktion", Nothing, "Reproduktion", Sub(a, b) Menu_Clicked(a, b))
        _Menue.HakenAnlegen(mSubFields, cMenu_Art_Fields_Allochthonie, "Allochthonie/Quartier", Nothing, "Allochthonie/Quartier", Sub(a, b) Menu_Clicked(a, b))

        _Menue.HakenAnlegen(mSubFields, cMenu_Art_Fields_Anzahl, "Anzahl", Nothing, "Anzahl", Sub(a, b) Menu_Clicked(a, b))
        _Menue.HakenAnlegen(mSubFields, cMenu_Art_Fields_Einheit, "Einheit", Nothing, "Einheit", Sub(a, b) Menu_Clicked(a, b))
        _Menue.HakenAnlegen(mSubFields, cMenu_Art_Fields_Nachweissicherheit, "Nachweissicherheit", Nothing, "Nachweissicherheit", Sub(a, b) Menu_Clicked(a, b))
        _Menue.HakenAnlegen(mSubFields, cMenu_Art_Fields_Substrat, "Substrat", Nothing, "Substrat", Sub(a, b) Menu_Clicked(a, b))
        _Menue.HakenAnlegen(mSubFields, cMenu_Art_Fields_Substratzustand, "Substratzustand", Nothing, "Substratzustand", Sub(a, b) Menu_Clicked(a, b))
        _Menue.HakenAnlegen(mSubFields, cMenu_Art_Fields_Traegerbaum, "Trägerbaum", Nothing, "Trägerbaum", Sub(a, b) Menu_Clicked(a, b))
        _Menue.HakenAnlegen(mSubFields, cMenu_Art_Fields_Deckung, "Deckungsgrad", Nothing, "Deckung", Sub(a, b) Menu_Clicked(a, b))


        _Menue.HakenAnlegen(mSubFields, cMenu_Art_Fields_AnzahlMW, "Anzahl männlich/weiblich", Nothing, "Anzahl männlich/weiblich", Sub(a, b) Menu_Clicked(a, b))
        _Menue.HakenAnlegen(mSubFields, cMenu_Art_Fields_AnzahlBNB, "Anzahl blühend/nicht blühend", Nothing, "Anzahl blühend/nicht blühend", Sub(a, b) Menu_Clicked(a, b))
        _Menue.HakenAnlegen(mSubFields, cMenu_Art_Fields_Details, "Details zur Anzahl", Nothing, "Details zur Anzahl", Sub(a, b) Menu_Clicked(a, b))


        ' Änderungsschutz
        _Menue.TrennerSetzen(cMenu_Allgemein_Lock_Splitter)
        ' Both lock entries are added directly to the root menu rather than to a submenu. Which of
        ' the two is offered to the user is not decided in this method.
        _Menue.EintragAnlegen(_ContextMenu_Allgemein, cMenu_Allgemein_Lock_Enable, "Änderungsschutz einschalten", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Lock), "Änderungsschutz einschalten", Sub(a, b) Menu_Clicked(a, b))
        _Menue.EintragAnlegen(_ContextMenu_Allgemein, cMenu_Allgemein_Lock_Disable, "Änderungsschutz ausschalten", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Unlock), "Änderungsschutz ausschalten", Sub(a, b) Menu_Clicked(a, b))
    End Sub

#End Region

End Class
End Namespace
