' Holds the filter control's settings layer: per-field visibility kept in the application's form
' settings under cRegistryName, the search forms it shares through the application object
' registry, and the startup sequence. Init must run after Application is set. It fills the table
' layout with the filter inputs, then calls LoadData to restore each field's saved value from the
' same settings store, and also the saved tag for four fields. After that it refreshes the combos
' and the form. Visibility falls back to a built-in default set when nothing is stored, and
' changing it writes the setting and redraws the form. LoadData resets the restored filters when
' the stored database path differs from the current one.
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.BaseClasses

Partial Public Class ctlListeFilter
    Inherits System.Windows.Forms.UserControl

#Region "Events"

#End Region

#Region "Konstanten"

#End Region

#Region "Properties"

    ''' <summary>
    ''' Default property, so ctl(eFilterFields.Jahr) reads or writes a field's visibility. The
    ''' settings key is "IsVisible_" plus the numeric value of the field, so a member whose value is
    ''' 5 uses "IsVisible_5", and the stored text is "1" or "0".
    ''' </summary>
    Default Public Property IsVisible(ByVal Field As eFilterFields) As Boolean
        Get
            ' Despite its name this is the string default handed to the settings read: "1" for
            ' fields in the default-visible set, otherwise "0".
            Dim intValue As String = "0"
            ' Without Application there is no settings store to ask, so every field reports
            ' hidden.
            If Me.Application Is Nothing Then Return False

            If IsVisibleStd(Field) = True Then
                intValue = "1"
            End If

            ' CBool turns the stored text into the result, so "1" reads as True and "0" as False.
            Return CBool(Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, Me.cRegistryName, "IsVisible_" & CInt(Field), intValue))
        End Get

        Set(value As Boolean)

            ' Reading through the getter means a field with nothing stored is compared against its
            ' default, so assigning the default to an untouched field writes nothing.
            Dim atual As Boolean = Me.IsVisible(Field)
            ' The early return skips both the settings write and the full RefreshForm when the
            ' visibility does not change.
            If value = atual Then Return

            ' The saved text is "1" or "0", the same form the getter parses back.
            Me.Application.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, Me.cRegistryName, "IsVisible_" & CInt(Field), IIf(value = True, "1", "0"))

            ' Rebuilds the form so the new visibility shows at once.
            Me.RefreshForm()

        End Set
    End Property

    ''' <summary>
    ''' Default visibility for fields that have no stored setting: the twelve members listed return
    ''' True, and every other member returns False.
    ''' </summary>
    Private ReadOnly Property IsVisibleStd(Field As eFilterFields) As Boolean
        Get
            Select Case Field
                Case eFilterFields.Art,
                            eFilterFields.Gruppe,
                            eFilterFields.Datum,
                            eFilterFields.Jahr,
                            eFilterFields.Ortsbezeichnung,
                            eFilterFields.Ortszuordnung,
                            eFilterFields.RaeumlicheEinheit,
                            eFilterFields.Beobachter,
                            eFilterFields.Nachweistyp,
                            eFilterFields.Qualitaet,
                            eFilterFields.Herkunft,
                            eFilterFields.Einheit
                    Return True

            End Select

            Return False
        End Get
    End Property
#End Region

#Region "Private Properties"


    Public Property TrefferText() As String
        Get
            Return Me.lblTreffer.Text
        End Get
        Set(value As String)

            ' Surrounding whitespace is dropped, so the getter returns the trimmed text rather
            ' than exactly what was assigned.
            Me.lblTreffer.Text = value.Trim()

        End Set
    End Property

    ''' <summary>
    ''' Looks up the region search form in the application-wide object registry on every access and
    ''' creates and registers one only on first use, so every caller working with the same
    ''' Application gets the same instance. Unlike SearchOrte, no reference is kept in this control.
    ''' </summary>
    Private ReadOnly Property SearchRegionen() As MultiBaseCS.UserControls.frmSearchRegion
        Get
            If Not Me.Application.Objects.Exists(BaseClasses.clsApplication_Objects.eObjects.SearchRegion) Then
                Dim neu As New MultiBaseCS.UserControls.frmSearchRegion(Me.Application)

                Me.Application.Objects.AddObject(BaseClasses.clsApplication_Objects.eObjects.SearchRegion, neu)
            End If

            Return CType(Me.Application.Objects.GetObject(BaseClasses.clsApplication_Objects.eObjects.SearchRegion), MultiBaseCS.UserControls.frmSearchRegion)
        End Get
    End Property

    Private ReadOnly Property SearchOrte() As MultiBaseCS.UserControls.frmSearchOrte
        Get

            ' The registry lookup happens only once per control. After that the reference cached
            ' in _frmSearchOrte is reused, even if the registry entry changes later.
            If Me._frmSearchOrte Is Nothing Then
                If Not Me.Application.Objects.Exists(BaseClasses.clsApplication_Objects.eObjects.SearchOrt) Then
                    ' Created with two empty strings, and only when no instance is registered yet;
                    ' a form already registered by someone else is reused as it is.
                    Dim neu As New MultiBaseCS.UserControls.frmSearchOrte(Me.Application, "", "")

                    Me.Application.Objects.AddObject(BaseClasses.clsApplication_Objects.eObjects.SearchOrt, neu)
                End If

                Me._frmSearchOrte = CType(Me.Application.Objects.GetObject(BaseClasses.clsApplication_Objects.eObjects.SearchOrt), MultiBaseCS.UserControls.frmSearchOrte)
            End If


            ' These options are applied on every access, not only on creation, because the form is
            ' the shared instance from Application.Objects and other users may have changed it.
            ' Each use from here gets single selection with the place-type filter enabled, and
            ' outline, regions and place types excluded.
            With Me._frmSearchOrte
                .Include_Gliederung = False
                .Include_Regionen = False
                .Include_Ortstypen = False
                .Include_ID_Ortstypen_Set(0)
                .Filter_ID_Ortstypen_Set(0)
                .Filter_Ortstyp_Enabled = True
                .MultiSelect = False
                .IsShowVerknuepfungsmodus = False
                ' Points the search form at this control's registry name for its own saved
                ' settings.
                .ParentRegistryName = Me.cRegistryName

            End With

            Return Me._frmSearchOrte
        End Get
    End Property

    ''' <summary>
    ''' Must be set before Init. Init, LoadData, IsVisible and both search-form properties all read
    ''' from it.
    ''' </summary>
    Public Property Application() As BaseClasses.clsApplication
        Get
            Return Me._Application
        End Get
        Set(value As BaseClasses.clsApplication)
            Me._Application = value
        End Set
    End Property

#End Region

#Region "Private Methods"

    Public Sub Init()
        ' Without Application nothing is initialised: the buttons get no images, the context menu
        ' is not built and the table stays empty.
        If Me.Application Is Nothing Then Return

        ' Buttons
        Me.cmdClearFilter.Image = Me.Application.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Loeschen)
        Me.cmdRefreshCombos.Image = Me.Application.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Refresh)
        Me.cmdFilterFields.Image = Me.Application.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.FilterFields)

        ' ContextMenus
        Me.CreateContextMenu()

        ' create der eingabe felder
        With Me.tlpFilter
            .Dock = DockStyle.Fill
            ' One row per eFilterFields member plus one extra. A new enum member grows the row
            ' count automatically, but its input control still has to be added in the list below.
            .RowCount = CType([Enum].GetValues(GetType(eFilterFields)), Array).Length + 1


            ' Controls added without an explicit cell take the next free cell in order, so this
            ' sequence fixes their default positions in the table.
            .Controls.Add(Me.txtArt)
            .Controls.Add(Me.txtBeobachter)
            .Controls.Add(Me.txtDatum)
            .Controls.Add(Me.txtEinheit)
            .Controls.Add(Me.txtGruppe)
            .Controls.Add(Me.txtHerkunft)
            .Controls.Add(Me.txtJahr)
            .Controls.Add(Me.txtNachweisTyp)
            .Controls.Add(Me.txtOrtsbezeichnung)
            .Controls.Add(Me.txtOrtszuordnung)
            .Controls.Add(Me.txtQualitaet)
            .Controls.Add(Me.txtZusatzmodul)
            .Controls.Add(Me.txtAdministrativeEinheit)
            .Controls.Add(Me.txtBestimmer)
            .Controls.Add(Me.txtReproduktion)
            .Controls.Add(Me.txtVerhalten)
            .Controls.Add(Me.txtQuelle)
            .Controls.Add(Me.txtSammlung)
            .Controls.Add(Me.txtHerausgabe)
            .Controls.Add(Me.txtVerwendung)
            .Controls.Add(Me.txtWeitereBeobachter)
            .Controls.Add(Me.txtMTB)
            .Controls.Add(Me.txtToleranz)
            .Controls.Add(Me.txtBiotop)
            .Controls.Add(Me.txtQuartier)
            .Controls.Add(Me.txtRegion)
            .Controls.Add(Me.txtFundtyp)
            .Controls.Add(Me.txtGeschlecht)
            .Controls.Add(Me.txtBemerkung)
            .Controls.Add(Me.txtAnzahl_Min)
            .Controls.Add(Me.txtAnzahl_Max)
            .Controls.Add(Me.txtAnzahl_Maennlich)
            .Controls.Add(Me.txtAnzahl_Weiblich)
            .Controls.Add(Me.txtAnzahl_Bluehend)
            .Controls.Add(Me.txtAnzahl_NichtBluehend)
            .Controls.Add(Me.txtGeprueftAm)
            .Controls.Add(Me.txtGeprueftVon)
            .Controls.Add(Me.txtGeprueftInfo)
            .Controls.Add(Me.txtFlagFilter)
        End With

        ' Values are restored first so that RefreshCombos and RefreshForm work with the saved
        ' filter state.
        Me.LoadData()

        Me.RefreshCombos(False)

        Me.RefreshForm()

        Me.CloseCombos()
        ' ClearFilters runs last, after LoadData, so it also acts on whatever was just restored.
        Me.ClearFilters()
    End Sub

    ''' <summary>
    ''' Restores each input's Value from the key "Value_&lt;n&gt;", where n is the numeric value of
    ''' the field's eFilterFields member. The four lookup inputs (Art, Gruppe, Ortszuordnung and the
    ''' administrative unit) also restore Tag from "Tag_&lt;n&gt;". For example, a member whose
    ''' value is 7 is read from Value_7 and Tag_7.
    ''' </summary>
    Private Sub LoadData()
        ' Filter werte wiederher stellen
        With Me.txtArt
            .Value = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, Me.cRegistryName, "Value_" & eFilterFields.Art, "")
            .Tag = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, Me.cRegistryName, "Tag_" & eFilterFields.Art, "")
            ' A blank or whitespace-only tag becomes Nothing, so an input without a saved
            ' selection carries Nothing rather than empty text.
            If NZ(.Tag, "").ToString.Trim = "" Then
                .Tag = Nothing
            End If
        End With
        With Me.txtGruppe
            .Value = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, Me.cRegistryName, "Value_" & eFilterFields.Gruppe, "")
            .Tag = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, Me.cRegistryName, "Tag_" & eFilterFields.Gruppe, "")
            If NZ(.Tag, "").ToString.Trim = "" Then
                .Tag = Nothing
            End If
        End With
        Me.txtDatum.Value = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, Me.cRegistryName, "Value_" & eFilterFields.Datum, "")
        Me.txtJahr.Value = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, Me.cRegistryName, "Value_" & eFilterFields.Jahr, "")
        Me.txtOrtsbezeichnung.Value = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, Me.cRegistryName, "Value_" & eFilterFields.Ortsbezeichnung, "")
        With Me.txtOrtszuordnung
            .Value = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, Me.cRegistryName, "Value_" & eFilterFields.Ortszuordnung, "")
            .Tag = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, Me.cRegistryName, "Tag_" & eFilterFields.Ortszuordnung, "")
            If NZ(.Tag, "").ToString.Trim = "" Then
                .Tag = Nothing
            End If
        End With
        With Me.txtAdministrativeEinheit
            ' The administrative-unit input uses the RaeumlicheEinheit keys, so its saved value
            ' and tag are stored under that field's number.
            .Value = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, Me.cRegistryName, "Value_" & eFilterFields.RaeumlicheEinheit, "")
            .Tag = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, Me.cRegistryName, "Tag_" & eFilterFields.RaeumlicheEinheit, "")
            If NZ(.Tag, "").ToString.Trim = "" Then
                .Tag = Nothing
            End If
        End With
        ' The default here is a newly generated GUID string, different on every call. Herkunft,
        ' Bestimmer, Sammlung and GeprueftVon use the same pattern, while the other fields default
        ' to "", "0" or "-1".
        Me.txtBeobachter.Value = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, Me.cRegistryName, "Value_" & eFilterFields.Beobachter, System.Guid.NewGuid().ToString)
        Me.txtNachweisTyp.Value = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, Me.cRegistryName, "Value_" & eFilterFields.Nachweistyp, "0")
        Me.txtQualitaet.Value = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, Me.cRegistryName, "Value_" & eFilterFields.Qualitaet, "0")
        Me.txtHerkunft.Value = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, Me.cRegistryName, "Value_" & eFilterFields.Herkunft, System.Guid.NewGuid().ToString)
        Me.txtEinheit.Value = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, Me.cRegistryName, "Value_" & eFilterFields.Einheit, "0")
        Me.txtZusatzmodul.Value = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, Me.cRegistryName, "Value_" & eFilterFields.Zusatzmodul, "0")
        Me.txtBestimmer.Value = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, Me.cRegistryName, "Value_" & eFilterFields.Bestimmer, System.Guid.NewGuid().ToString)
        Me.txtReproduktion.Value = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, Me.cRegistryName, "Value_" & eFilterFields.Reproduktion, "0")
        Me.txtVerhalten.Value = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, Me.cRegistryName, "Value_" & eFilterFields.Verhalten, "0")
        Me.txtQuelle.Value = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, Me.cRegistryName, "Value_" & eFilterFields.Quelle, "")
        Me.txtSammlung.Value = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, Me.cRegistryName, "Value_" & eFilterFields.Sammlung, System.Guid.NewGuid().ToString)
        Me.txtHerausgabe.Value = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, Me.cRegistryName, "Value_" & eFilterFields.Herausgabe, "0")
        Me.txtVerwendung.Value = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, Me.cRegistryName, "Value_" & eFilterFields.Verwendung, "0")
        Me.txtWeitereBeobachter.Value = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, Me.cRegistryName, "Value_" & eFilterFields.WeitereBeobachter, "")
        Me.txtMTB.Value = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, Me.cRegistryName, "Value_" & eFilterFields.MTB, "")
        Me.txtToleranz.Value = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, Me.cRegistryName, "Value_" & eFilterFields.Toleranz, "0")
        Me.txtBiotop.Value = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, Me.cRegistryName, "Value_" & eFilterFields.Biotop, "")
        Me.txtQuartier.Value = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, Me.cRegistryName, "Value_" & eFilterFields.Quartier, "0")
        Me.txtRegion.Value = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, Me.cRegistryName, "Value_" & eFilterFields.Region, "")
        Me.txtGeschlecht.Value = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, Me.cRegistryName, "Value_" & eFilterFields.Geschlecht, "0")
        Me.txtFundtyp.Value = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, Me.cRegistryName, "Value_" & eFilterFields.Fundtyp, "0")
        Me.txtBemerkung.Value = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, Me.cRegistryName, "Value_" & eFilterFields.Bemerkung, "")
        Me.txtAnzahl_Min.Value = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, Me.cRegistryName, "Value_" & eFilterFields.Anzahl_Min, "")
        Me.txtAnzahl_Max.Value = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, Me.cRegistryName, "Value_" & eFilterFields.Anzahl_Max, "")
        Me.txtAnzahl_Maennlich.Value = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, Me.cRegistryName, "Value_" & eFilterFields.Anzahl_Maennlich, "")
        Me.txtAnzahl_Weiblich.Value = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, Me.cRegistryName, "Value_" & eFilterFields.Anzahl_Weiblich, "")
        Me.txtAnzahl_Bluehend.Value = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, Me.cRegistryName, "Value_" & eFilterFields.Anzahl_Bluehend, "")
        Me.txtAnzahl_NichtBluehend.Value = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, Me.cRegistryName, "Value_" & eFilterFields.Anzahl_NichtBluehend, "")
        Me.txtGeprueftAm.Value = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, Me.cRegistryName, "Value_" & eFilterFields.GeprueftAm, "")
        Me.txtGeprueftVon.Value = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, Me.cRegistryName, "Value_" & eFilterFields.GeprueftVon, System.Guid.NewGuid().ToString)
        Me.txtGeprueftInfo.Value = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, Me.cRegistryName, "Value_" & eFilterFields.GeprueftInfo, "")
        ' The only field whose default is "-1".
        Me.txtFlagFilter.Value = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, Me.cRegistryName, "Value_" & eFilterFields.Filtermarkierung, "-1")

        ' The paths are compared after trimming and lower-casing, so a stored " Data\Obs.DB" and a
        ' current "data\obs.db" count as equal. A missing stored path reads as "", which differs
        ' from any non-empty current path, so the restored filters are cleared.
        If Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, Me.cRegistryName, "DataBasePath", "").Trim.ToLower <> Me.Application.Database.DataBasePath.Trim.ToLower Then
            Me.ClearFilters()
        End If

    End Sub

#End Region

End Class
