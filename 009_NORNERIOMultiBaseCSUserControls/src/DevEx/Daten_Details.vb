' A user control that shows one observation (clsBeobachtung) in a DevExpress accordion with nine
' sections: species info, observation info, weather, extra input fields, a property grid of detail
' and count fields, geographic items, correction list, files and map. Setting Application passes
' the app object to every child control and runs InitControl once, which builds the accordion, its
' header buttons and the section-height manager. Each section's visibility is a boolean stored
' under RegistryName and cached after its first read. Turning a section on refreshes that section
' and re-lays out the accordion. LoadBeobachtung switches the record and RefreshGrid reloads the
' chosen sections. Each grid row carries a four-part pipe-separated Tag that later sends editing
' to EditDetail or EditAnzahl.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components.Forms.DevEx
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.XtraBars.Navigation
Imports DevExpress.XtraVerticalGrid.Rows
Imports System.Text
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports clsGlobalFunctions = NORNERIO.Standard.Components.clsGlobalFunctions

Namespace DevEx
    Partial Public Class Daten_Details
        Inherits ctlBase

#Region "Eigene Ereignisse"

        ''' <summary>
        ''' AdditionalFields_Stored and VisibleFieldsChanged relay events from
        ''' Daten_AdditionalFields. SplitterMoved fires when the height manager reports a change or
        ''' when the user expands or collapses a section. IsShowPropertiesChanged is raised at the
        ''' end of every section-visibility setter except IsShowFilledDetails.
        ''' </summary>
        Public Event AdditionalFields_Stored()
        Public Event SplitterMoved()
        Public Event IsShowPropertiesChanged()
        Public Event VisibleFieldsChanged()
        ''' <summary>
        ''' DatenAnzahlFields_Stored is raised only on the built-in count path of EditAnzahl, after
        ''' Beobachtung.Store. MapRefreshed is raised only when RefreshMap got past its visibility
        ''' check and an observation is loaded, even if there were no coordinates to draw.
        ''' </summary>
        Public Event DatenAnzahlFields_Stored()
        Public Event MapRefreshed()

#End Region

#Region "Eigene Eigenschaften"

        ''' <summary>
        ''' RegistryType becomes the suffix of RegistryName. It therefore keeps every persisted
        ''' setting of one instance apart from another: visibility flags, expand states, collapsed
        ''' categories, map settings and section heights.
        ''' </summary>
        Public Property RegistryType As String = ""

        ''' <summary>
        ''' Example: RegistryType "  Liste " gives "UserControls.Daten_Details_Liste", and an empty
        ''' or blank value gives "UserControls.Daten_Details". Values that are already cached in the
        ''' IsShow* fields are not re-read when RegistryType changes. MapViewer receives
        ''' RegistryName only inside the Application setter, so RegistryType has to be set before
        ''' Application for the map to use the same name.
        ''' </summary>
        Private ReadOnly Property RegistryName As String
            Get
                If RegistryType.Trim() = "" Then
                    Return ("UserControls.Daten_Details")
                Else
                    Return ("UserControls.Daten_Details_" & RegistryType.Trim())
                End If
            End Get
        End Property

        ''' <summary>
        ''' When False, RefreshDesign hides the extra-fields group whatever IsShowAdditionalFields
        ''' says, and AdditionalFields_Store returns True without storing anything.
        ''' </summary>
        Public Property CanShowAdditionalFields As Boolean
            Get
                Return (_CanShowAdditionalFields)
            End Get
            Set(value As Boolean)
                _CanShowAdditionalFields = value
                RefreshDesign()
            End Set
        End Property

        ''' <summary>
        ''' IsWriteProtected is one of the gates in both CanEdit and CanEditKorrekturItems. Setting
        ''' it re-evaluates button enablement at once.
        ''' </summary>
        Public Property IsWriteProtected As Boolean
            Get
                Return (_IsWriteProtected)
            End Get
            Set(value As Boolean)
                _IsWriteProtected = value
                RefreshButtons()
            End Set
        End Property

        ''' <summary>
        ''' The setter passes the observation on to the two children that edit it. It also discards
        ''' any species choice or find point set through SetArtAuswahl or SetFundpunkt, so the info
        ''' sections, geo items and map fall back to the observation's own values. No section is
        ''' reloaded here; callers follow up with RefreshGrid.
        ''' </summary>
        Public Property Beobachtung As clsBeobachtung
            Get
                Return (_Beobachtung)
            End Get
            Set(value As clsBeobachtung)
                _Beobachtung = value
                Daten_AdditionalFields.Beobachtung = value
                KorrekturElemente.Beobachtung = value
                _IstArtAuswahlGesetzt = False
                _IstFundpunktGesetzt = False
                RefreshButtons()
            End Set
        End Property

        ''' <summary>
        ''' The early return on an unchanged value keeps repeated assignments from re-laying out the
        ''' accordion.
        ''' </summary>
        Public Property FileDisplayMode As NORNERIO.MultiBaseCS.UserControls.DevEx.FileViewer.eDisplayMode
            Get
                Return (FileViewer.DisplayMode)
            End Get
            Set(value As NORNERIO.MultiBaseCS.UserControls.DevEx.FileViewer.eDisplayMode)
                If FileViewer.DisplayMode = value Then Return
                FileViewer.DisplayMode = value
                RefreshDesign()
            End Set
        End Property

        ''' <summary>
        ''' Details and Anzahlen return Nothing while no observation is loaded. AddDetailsToGrid and
        ''' AddNumberFieldsToGrid use them without checking, so they are only reached after
        ''' RefreshProperties has passed its GUID_Daten test.
        ''' </summary>
        Private ReadOnly Property Details As clsDetails
            Get
                If Beobachtung Is Nothing Then Return (Nothing)
                Return (Beobachtung.Details)
            End Get
        End Property

        Private ReadOnly Property Anzahlen As clsDatenAnzahlen
            Get
                If Beobachtung Is Nothing Then Return (Nothing)
                Return (Beobachtung.Anzahlen)
            End Get
        End Property

        ''' <summary>
        ''' Nothing is ignored, so once set the application cannot be cleared through this property.
        ''' Every child receives the same object. InitControl is guarded by _IsInit, so the
        ''' accordion is built only on the first successful assignment; later assignments only
        ''' re-distribute the object.
        ''' </summary>
        Public Property Application As clsApplication
            Get
                Return (_App)
            End Get
            Set(value As clsApplication)
                If value Is Nothing Then Return
                _App = value
                FileViewer.Application = _App
                Daten_AdditionalFields.Application = _App
                GeographicItems.Application = _App
                InfoArt.Application = _App
                InfoBeobachtung.Application = _App
                InfoWetter.Application = _App
                KorrekturElemente.Application = _App
                MapViewer.SetApplication(_App, RegistryName)
                InitControl()
            End Set
        End Property

        ''' <summary>
        ''' Returns an empty string without an observation. The checks of the form GUID_Daten.Trim()
        ''' &lt;&gt; "" in RefreshButtons are therefore False while no record is loaded.
        ''' </summary>
        Public ReadOnly Property GUID_Daten As String
            Get
                If Beobachtung Is Nothing Then Return ("")
                Return (Beobachtung.GUID_Daten)
            End Get
        End Property

        ''' <summary>
        ''' This is a plain pass-through to the correction-list child. Unlike the IsShow* flags it
        ''' is not persisted here.
        ''' </summary>
        Public Property IsShowClosedKorrekturElemente As Boolean
            Get
                Return (KorrekturElemente.IsShowClosedItems)
            End Get
            Set(value As Boolean)
                KorrekturElemente.IsShowClosedItems = value
            End Set
        End Property

        ''' <summary>
        ''' All IsShow* properties follow the same pattern. The getter returns False while there is
        ''' no application. Otherwise it reads the stored "1"/"0" once, with a per-property default,
        ''' and from then on returns the cached value. The setter writes the value, updates the
        ''' cache, refreshes the section only when it is switched on, re-lays out, and raises
        ''' IsShowPropertiesChanged. The map defaults to hidden ("0").
        ''' </summary>
        Public Property IsShowMap As Boolean
            Get
                If _App Is Nothing Then Return (False)
                If _IsShowMapLoaded = False Then
                    ' CBool turns the stored "1" or "0" text into True or False. The Loaded flag
                    ' stops later reads from going back to the settings store.
                    _IsShowMapCache = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowMap", "0"))
                    _IsShowMapLoaded = True
                End If
                Return (_IsShowMapCache)
            End Get
            Set(value As Boolean)
                If _App Is Nothing Then Return
                ' IIf yields "1" for True and "0" for False, which is the same text form the
                ' getter parses.
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowMap", IIf(value, "1", "0"))
                ' The cache is updated before RefreshMap runs, because RefreshMap's own IsShowMap
                ' check reads this getter and would otherwise still see the old value.
                _IsShowMapCache = value
                _IsShowMapLoaded = True
                If value = True Then RefreshMap()
                RefreshDesign()
                RaiseEvent IsShowPropertiesChanged()
            End Set
        End Property

        Public Property IsShowAdditionalFields As Boolean
            Get
                If _App Is Nothing Then Return (False)
                If _IsShowAdditionalFieldsLoaded = False Then
                    ' Extra input fields default to shown ("1"). Turning them on reloads the child
                    ' before the group becomes visible.
                    _IsShowAdditionalFieldsCache = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowAdditionalFields", "1"))
                    _IsShowAdditionalFieldsLoaded = True
                End If
                Return (_IsShowAdditionalFieldsCache)
            End Get
            Set(value As Boolean)
                If _App Is Nothing Then Return
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowAdditionalFields", IIf(value, "1", "0"))
                _IsShowAdditionalFieldsCache = value
                _IsShowAdditionalFieldsLoaded = True
                If value = True Then Daten_AdditionalFields.RefreshData(False)
                RefreshDesign()
                RaiseEvent IsShowPropertiesChanged()
            End Set
        End Property

        Public Property IsShowGeographischeElemente As Boolean
            Get
                If _App Is Nothing Then Return (False)
                If _IsShowGeographischeElementeLoaded = False Then
                    ' Geographic items default to shown. Turning them on reloads them for the
                    ' current find point or the observation's coordinates.
                    _IsShowGeographischeElementeCache = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowGeographischeElemente", "1"))
                    _IsShowGeographischeElementeLoaded = True
                End If
                Return (_IsShowGeographischeElementeCache)
            End Get
            Set(value As Boolean)
                If _App Is Nothing Then Return
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowGeographischeElemente", IIf(value, "1", "0"))
                _IsShowGeographischeElementeCache = value
                _IsShowGeographischeElementeLoaded = True
                If value = True Then RefreshGeoItems()
                RefreshDesign()
                RaiseEvent IsShowPropertiesChanged()
            End Set
        End Property

        Public Property IsShowInfoArt As Boolean
            Get
                If _App Is Nothing Then Return (False)
                If _IsShowInfoArtLoaded = False Then
                    ' Species info defaults to hidden. RefreshInfoArt returns at once while its
                    ' flag is False, so the cache must be set before the call that follows.
                    _IsShowInfoArtCache = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowInfoArt", "0"))
                    _IsShowInfoArtLoaded = True
                End If
                Return (_IsShowInfoArtCache)
            End Get
            Set(value As Boolean)
                If _App Is Nothing Then Return
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowInfoArt", IIf(value, "1", "0"))
                _IsShowInfoArtCache = value
                _IsShowInfoArtLoaded = True
                If value = True Then RefreshInfoArt()
                RefreshDesign()
                RaiseEvent IsShowPropertiesChanged()
            End Set
        End Property

        Public Property IsShowInfoBeobachtung As Boolean
            Get
                If _App Is Nothing Then Return (False)
                If _IsShowInfoBeobachtungLoaded = False Then
                    ' Observation info defaults to hidden and is reloaded from the current
                    ' Beobachtung when switched on.
                    _IsShowInfoBeobachtungCache = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowInfoBeobachtung", "0"))
                    _IsShowInfoBeobachtungLoaded = True
                End If
                Return (_IsShowInfoBeobachtungCache)
            End Get
            Set(value As Boolean)
                If _App Is Nothing Then Return
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowInfoBeobachtung", IIf(value, "1", "0"))
                _IsShowInfoBeobachtungCache = value
                _IsShowInfoBeobachtungLoaded = True
                If value = True Then RefreshInfoBeobachtung()
                RefreshDesign()
                RaiseEvent IsShowPropertiesChanged()
            End Set
        End Property

        Public Property IsShowInfoWetter As Boolean
            Get
                If _App Is Nothing Then Return (False)
                ' Weather is shown only in the MultiBaseCS app type, whatever the saved setting.
                ' set aside: eAppType has only MultiBaseCS editions, no ConstantsAppType: If _App.Version.AppType <> clsEnums.ConstantsAppType.MultiBaseCS Then Return (False)
                If _IsShowInfoWetterLoaded = False Then
                    ' Weather data defaults to hidden. When switched on it is loaded by
                    ' GUID_Daten.
                    _IsShowInfoWetterCache = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowInfoWetter", "0"))
                    _IsShowInfoWetterLoaded = True
                End If
                Return (_IsShowInfoWetterCache)
            End Get
            Set(value As Boolean)
                If _App Is Nothing Then Return
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowInfoWetter", IIf(value, "1", "0"))
                _IsShowInfoWetterCache = value
                _IsShowInfoWetterLoaded = True
                If value = True Then RefreshInfoWetter()
                RefreshDesign()
                RaiseEvent IsShowPropertiesChanged()
            End Set
        End Property

        Public Property IsShowDetails As Boolean
            Get
                If _App Is Nothing Then Return (False)
                If _IsShowDetailsLoaded = False Then
                    ' The setting is stored under the key "IsShowData", not "IsShowDetails"; the
                    ' key must stay unchanged for saved settings to be found.
                    _IsShowDetailsCache = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowData", "1"))
                    _IsShowDetailsLoaded = True
                End If
                Return (_IsShowDetailsCache)
            End Get
            Set(value As Boolean)
                If _App Is Nothing Then Return
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowData", IIf(value, "1", "0"))
                _IsShowDetailsCache = value
                _IsShowDetailsLoaded = True
                ' Switching the grid on rebuilds it with a reload of details and counts and
                ' restores the saved collapsed categories. This works only because the cache was
                ' set above, since RefreshProperties returns immediately while IsShowDetails is
                ' False.
                If value = True Then
                    RefreshProperties(True)
                    ApplyCollapseStatus()
                    PropertyGridEx.Refresh()
                End If
                RefreshDesign()
                RaiseEvent IsShowPropertiesChanged()
            End Set
        End Property

        Public Property IsShowFiles As Boolean
            Get
                If _App Is Nothing Then Return (False)
                ' The admin exclusion is checked before the cache, so the getter reports False and
                ' RefreshDesign hides the files group regardless of the stored value. The setter
                ' still writes what it is given.
                If _App.Optionen.AdminSettings.ExcludeModul_BilderUndDokumente Then Return (False)
                If _IsShowFilesLoaded = False Then
                    _IsShowFilesCache = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowFiles", "1"))
                    _IsShowFilesLoaded = True
                End If
                Return (_IsShowFilesCache)
            End Get
            Set(value As Boolean)
                If _App Is Nothing Then Return
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowFiles", IIf(value, "1", "0"))
                _IsShowFilesCache = value
                _IsShowFilesLoaded = True
                If value = True Then RefreshFiles()
                RefreshDesign()
                RaiseEvent IsShowPropertiesChanged()
            End Set
        End Property

        Public Property IsShowKorrekturElemente As Boolean
            Get
                If _App Is Nothing Then Return (False)
                ' The correction list is never shown in MultiBaseRP or when excluded by an admin
                ' setting.
                ' set aside: eAppType has only MultiBaseCS editions, no ConstantsAppType: If _App.Version.AppType = clsEnums.ConstantsAppType.MultiBaseRP Then Return (False)
                If _App.Optionen.AdminSettings.ExcludeModul_Korrekturliste Then Return (False)
                If _IsShowKorrekturElementeLoaded = False Then
                    _IsShowKorrekturElementeCache = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowKorrekturElemente", "1"))
                    _IsShowKorrekturElementeLoaded = True
                End If
                Return (_IsShowKorrekturElementeCache)
            End Get
            Set(value As Boolean)
                If _App Is Nothing Then Return
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowKorrekturElemente", IIf(value, "1", "0"))
                _IsShowKorrekturElementeCache = value
                _IsShowKorrekturElementeLoaded = True
                If value = True Then KorrekturElemente.RefreshGrid()
                RefreshDesign()
                RaiseEvent IsShowPropertiesChanged()
            End Set
        End Property

        ''' <summary>
        ''' The setter only persists the flag; it neither rebuilds nor re-lays out anything, and
        ''' raises no event. cmdShowFilledDetails_Click does the rebuild. When True, the grid also
        ''' lists fields that are not selected but hold a value.
        ''' </summary>
        Public Property IsShowFilledDetails As Boolean
            Get
                If _App Is Nothing Then Return (False)
                If _IsShowFilledDetailsLoaded = False Then
                    _IsShowFilledDetailsCache = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowFilledDetails", "0"))
                    _IsShowFilledDetailsLoaded = True
                End If
                Return (_IsShowFilledDetailsCache)
            End Get
            Set(value As Boolean)
                If _App Is Nothing Then Return
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowFilledDetails", IIf(value, "1", "0"))
                _IsShowFilledDetailsCache = value
                _IsShowFilledDetailsLoaded = True
            End Set
        End Property

        ''' <summary>
        ''' Shadows the inherited Handle with an Integer taken from it through CInt.
        ''' </summary>
        Public Shadows ReadOnly Property hWnd As Integer
            Get
                Dim retval As Integer = CInt(MyBase.Handle)
                Return (retval)
            End Get
        End Property

#End Region

#Region "Eigene Methoden"

        ''' <summary>
        ''' Does nothing until CreateAkkordeon has created the accordion. Visibility is set first
        ''' and section heights second, inside one BeginUpdate/EndUpdate pair, so heights are
        ''' computed for the final set of visible groups. The Finally block ensures EndUpdate always
        ''' runs. Content heights are fitted after EndUpdate.
        ''' </summary>
        Public Sub RefreshDesign()
            If _Akkordeon Is Nothing Then Return
            _Akkordeon.BeginUpdate()
            Try
                SetGruppeSichtbar(_grpInfoArt, IsShowInfoArt)
                SetGruppeSichtbar(_grpInfoBeobachtung, IsShowInfoBeobachtung)
                SetGruppeSichtbar(_grpInfoWetter, IsShowInfoWetter)
                ' The extra-fields group needs both the user's choice and the host's permission.
                SetGruppeSichtbar(_grpAdditionalFields, IsShowAdditionalFields AndAlso CanShowAdditionalFields)
                SetGruppeSichtbar(_grpDetails, IsShowDetails)
                SetGruppeSichtbar(_grpGeoItems, IsShowGeographischeElemente)
                SetGruppeSichtbar(_grpKorrekturElemente, IsShowKorrekturElemente)
                SetGruppeSichtbar(_grpFiles, IsShowFiles)
                SetGruppeSichtbar(_grpMap, IsShowMap)
                BereichshoehenAnwenden()
            Finally
                _Akkordeon.EndUpdate()
            End Try
            ApplyInhaltshoehen()
        End Sub

        ''' <summary>
        ''' Tolerates Nothing because the group fields stay Nothing until CreateAkkordeon runs.
        ''' </summary>
        Private Shared Sub SetGruppeSichtbar(oGruppe As AccordionControlElement, bSichtbar As Boolean)
            If oGruppe Is Nothing Then Return
            oGruppe.Visible = bSichtbar
        End Sub

        ''' <summary>
        ''' _IsExpandIntern makes Akkordeon_ExpandStateChanged ignore the changes made here, so
        ''' restoring does not immediately write all states back or raise SplitterMoved. Finally
        ''' clears the flag even if a read throws. Each group is stored under cExpandPrefix plus its
        ''' Bereiche key, for example "Expanded_Map", and defaults to expanded ("1").
        ''' </summary>
        Private Sub ApplyExpandStatus()
            If _Akkordeon Is Nothing Then Return
            _IsExpandIntern = True
            Try
                For Each kvpBereich As KeyValuePair(Of String, AccordionControlElement) In Bereiche()
                    If kvpBereich.Value Is Nothing Then Continue For
                    kvpBereich.Value.Expanded = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, RegistryName,
                                                                                              cExpandPrefix & kvpBereich.Key, "1"))
                Next
            Finally
                _IsExpandIntern = False
            End Try
        End Sub

        ''' <summary>
        ''' Writes the state of every group, not only the one that changed, on each user expand or
        ''' collapse.
        ''' </summary>
        Private Sub SaveExpandStatus()
            If _App Is Nothing Then Return
            For Each kvpBereich As KeyValuePair(Of String, AccordionControlElement) In Bereiche()
                If kvpBereich.Value Is Nothing Then Continue For
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName,
                                                            cExpandPrefix & kvpBereich.Key,
                                                            IIf(kvpBereich.Value.Expanded, "1", "0"))
            Next
        End Sub

        ''' <summary>
        ''' A new dictionary is built on every call, so it always holds the current group
        ''' references. Its keys are the persistence suffixes and match those registered in
        ''' CreateBereichshoehen. Before CreateAkkordeon all values are Nothing, and callers skip
        ''' those entries.
        ''' </summary>
        Private Function Bereiche() As Dictionary(Of String, AccordionControlElement)
            Return (New Dictionary(Of String, AccordionControlElement) From {
                {"InfoArt", _grpInfoArt},
                {"InfoBeobachtung", _grpInfoBeobachtung},
                {"InfoWetter", _grpInfoWetter},
                {"AdditionalFields", _grpAdditionalFields},
                {"Details", _grpDetails},
                {"GeoItems", _grpGeoItems},
                {"KorrekturElemente", _grpKorrekturElemente},
                {"Files", _grpFiles},
                {"Map", _grpMap}
            })
        End Function

        ''' <summary>
        ''' Rebuilds the grid from scratch. _IsBuildingGrid stops SaveCollapseStatus, which is
        ''' triggered by FocusedRowChanged while rows are cleared and added, from storing the
        ''' half-built state. The Finally block resets the flag on every exit, including the early
        ''' Return.
        ''' </summary>
        Private Sub RefreshProperties(Optional ReloadDetails As Boolean = False)
            Dim WriteNoData As Boolean = False
            If IsShowDetails = False Then Return
            _IsBuildingGrid = True
            Try
                PropertyGridEx.ClearRows()
                PropertyGridEx.Font = _App.Optionen.ViewSettings.ListFont
                ' Three conditions leave the grid empty: no GUID, no application, or no open OLEDB
                ' connection. The grid is still redrawn and the design and buttons are updated, so
                ' rows of the previous record do not remain on screen.
                If clsGlobalFunctions.GUID_Empty(GUID_Daten) Then WriteNoData = True
                If WriteNoData = False Then
                    If _App Is Nothing Then WriteNoData = True
                End If
                If WriteNoData = False Then
                    If _App.Database.OLEDBConnection Is Nothing Then WriteNoData = True
                End If

                If WriteNoData = True Then
                    PropertyGridEx.Refresh()
                    RefreshDesign()
                    RefreshButtons()

                    Return
                End If
                ' Reset is called on both cached collections before rows are built, when
                ' requested. Every RefreshGrid call in this control and the IsShowDetails setter
                ' pass True.
                If ReloadDetails Then
                    Beobachtung.Details.Reset()
                    Beobachtung.Anzahlen.Reset()
                End If

                ' Detail rows are added before count rows, so the "Zusatzfelder" category appears
                ' above "weitere Anzahlfelder".
                AddDetailsToGrid()
                AddNumberFieldsToGrid()
                PropertyGridEx.Refresh()
                RefreshDesign()
                RefreshButtons()
            Finally
                _IsBuildingGrid = False
            End Try
        End Sub

        ''' <summary>
        ''' The viewer is re-parented only when it shows another record. It is given the current
        ''' edit right silently, and its content is reloaded in every case. The minimum height is
        ''' then recomputed because the content may have changed.
        ''' </summary>
        Private Sub RefreshFiles()
            If IsShowFiles = False Then Return
            If clsGlobalFunctions.GUID_Equal(FileViewer.GUID_Parent, GUID_Daten) = False Then FileViewer.SetGUIDParent(GUID_Daten, CanEdit(False))
            FileViewer.RefreshData()
            DateienMindesthoeheSetzen()
        End Sub

        ''' <summary>
        ''' The minimum height is the larger of seven text lines and the viewer's own minimum plus
        ''' the container's border. Example: Font.Height 15 gives 105; Mindesthoehe 80 with Height
        ''' 84 and ClientSize.Height 80 gives 84; so 105 is used. Section heights are re-applied
        ''' only when this value actually changes.
        ''' </summary>
        Private Sub DateienMindesthoeheSetzen()
            If _grpFiles Is Nothing OrElse _grpFiles.ContentContainer Is Nothing Then Return
            Dim oContainer = _grpFiles.ContentContainer
            Dim iOverhead As Integer = Math.Max(0, oContainer.Height - oContainer.ClientSize.Height)
            Dim iMin As Integer = Math.Max(Font.Height * 7, FileViewer.Mindesthoehe + iOverhead)
            If oContainer.MinimumSize.Height = iMin Then Return
            oContainer.MinimumSize = New System.Drawing.Size(0, iMin)
            BereichshoehenAnwenden()
        End Sub

        ''' <summary>
        ''' Sets a find point that overrides the observation's coordinates for geo items and the
        ''' map. Once a point is set, passing the same coordinates again is a no-op. The first call
        ''' always applies, even for (0, 0). RefreshMap is called regardless and checks the map's
        ''' visibility itself.
        ''' </summary>
        Public Sub SetFundpunkt(xWGS84 As Double, yWGS84 As Double)
            If _IstFundpunktGesetzt = True Then
                If _xFundpunkt = xWGS84 AndAlso _yFundpunkt = yWGS84 Then Return
            End If
            _xFundpunkt = xWGS84
            _yFundpunkt = yWGS84
            _IstFundpunktGesetzt = True
            If IsShowGeographischeElemente Then RefreshGeoItems()
            RefreshMap()
        End Sub

        ''' <summary>
        ''' A point from SetFundpunkt takes precedence over the observation's coordinates, and on
        ''' that path (0, 0) clears the list. On the observation path, the coordinates are passed on
        ''' as they are, and only a missing observation clears the list.
        ''' </summary>
        Private Sub RefreshGeoItems()
            If _IstFundpunktGesetzt = True Then
                If _xFundpunkt = 0.0 AndAlso _yFundpunkt = 0.0 Then
                    GeographicItems.Clear()
                Else
                    GeographicItems.RefreshData(_xFundpunkt, _yFundpunkt)
                End If
            Else
                If Beobachtung Is Nothing Then
                    GeographicItems.Clear()
                Else
                    GeographicItems.RefreshData(Beobachtung.xWGS84, Beobachtung.yWGS84)
                End If
            End If
            ' Content heights are re-fitted after loading so the section follows the new
            ' GewuenschteHoehe.
            ApplyInhaltshoehen()
        End Sub

        ''' <summary>
        ''' Each of the three calls returns at once when its section is hidden, so calling this
        ''' while the sections are hidden costs nothing.
        ''' </summary>
        Public Sub RefreshInfos()
            RefreshInfoArt()
            RefreshInfoBeobachtung()
            RefreshInfoWetter()
        End Sub

        ''' <summary>
        ''' Keeps a species selection apart from the observation. It stays in effect for
        ''' RefreshInfoArt until the next Beobachtung assignment or LoadBeobachtung clears
        ''' _IstArtAuswahlGesetzt.
        ''' </summary>
        Public Sub SetArtAuswahl(ID_Art As Integer, ID_Art_Negativnachweis As Integer, ID_Art_NichtKartiert As Integer, DummyArt As String)
            _ID_Art = ID_Art
            _ID_Art_Negativnachweis = ID_Art_Negativnachweis
            _ID_Art_NichtKartiert = ID_Art_NichtKartiert
            _DummyArt = DummyArt
            _IstArtAuswahlGesetzt = True
            RefreshInfoArt()
        End Sub

        Private Sub RefreshInfoArt()
            If IsShowInfoArt = False Then Return
            ' A species choice from SetArtAuswahl takes precedence over the observation's own
            ' species fields. Without either, the info is cleared.
            If _IstArtAuswahlGesetzt = True Then
                InfoArt.RefreshData(_ID_Art, _ID_Art_Negativnachweis, _ID_Art_NichtKartiert, _DummyArt)
            Else
                If Beobachtung Is Nothing Then
                    InfoArt.Clear()
                Else
                    InfoArt.RefreshData(Beobachtung.ID_Art, Beobachtung.ID_Art_Negativnachweis, Beobachtung.ID_Art_NichtKartiert, Beobachtung.Detail_DummyArt)
                End If
            End If
            ApplyInhaltshoehen()
        End Sub

        Private Sub RefreshInfoBeobachtung()
            If IsShowInfoBeobachtung = False Then Return
            ' Beobachtung is passed even when it is Nothing; the child decides how to show an
            ' empty record.
            InfoBeobachtung.RefreshData(Beobachtung)
            ApplyInhaltshoehen()
        End Sub

        Private Sub RefreshInfoWetter()
            If IsShowInfoWetter = False Then Return
            ' Weather is looked up by GUID_Daten, which is an empty string while no observation is
            ' loaded.
            InfoWetter.RefreshData(GUID_Daten)
            ApplyInhaltshoehen()
        End Sub

        ''' <summary>
        ''' Heights are applied once during load and again after pending messages through
        ''' BeginInvoke. Because ApplyInhaltshoehen posts a deferred pass itself, load ends up with
        ''' two immediate and two deferred passes.
        ''' </summary>
        Protected Overrides Sub OnLoad(e As System.EventArgs)
            MyBase.OnLoad(e)
            ApplyInhaltshoehen()
            If IsHandleCreated Then BeginInvoke(New System.Windows.Forms.MethodInvoker(AddressOf ApplyInhaltshoehen))
        End Sub

        Protected Overrides Sub OnResize(e As System.EventArgs)
            MyBase.OnResize(e)
            ' Resizes before InitControl are ignored, because there are no groups to fit yet.
            If _IsInit = False Then Return
            ApplyInhaltshoehen()
        End Sub

        ''' <summary>
        ''' Runs headings and heights now, then posts the same work with BeginInvoke so it repeats
        ''' after pending layout messages. The deferred pass is skipped without a window handle,
        ''' because Control.BeginInvoke throws when no handle exists.
        ''' </summary>
        Private Sub ApplyInhaltshoehen()
            RefreshUeberschriften()
            SetzeInhaltshoehen()
            If Not IsHandleCreated Then Return
            BeginInvoke(New System.Windows.Forms.MethodInvoker(Sub()
                                                                   RefreshUeberschriften()
                                                                   SetzeInhaltshoehen()
                                                               End Sub))
        End Sub

        ''' <summary>
        ''' Titles carry a count: filled extra fields, grid rows, correction entries, and images
        ''' plus files. The detail count is PropertyGridEx.RowCount, taken after the grid was last
        ''' built.
        ''' </summary>
        Private Sub RefreshUeberschriften()
            SetzeUeberschrift(_grpAdditionalFields, "Weitere Eingabefelder", Daten_AdditionalFields.AnzahlGefuellt)
            SetzeUeberschrift(_grpDetails, "Zusatzfelder", PropertyGridEx.RowCount)
            SetzeUeberschrift(_grpKorrekturElemente, "Korrekturliste", KorrekturElemente.Anzahl)
            SetzeUeberschrift(_grpFiles, "Bilder und Dokumente", FileViewer.NumImages + FileViewer.NumFiles)
        End Sub

        ''' <summary>
        ''' Example: "Korrekturliste" with 3 becomes "Korrekturliste (3)"; 0 or less keeps the plain
        ''' title. Text is assigned only when it differs, which avoids needless repaints.
        ''' </summary>
        Private Shared Sub SetzeUeberschrift(oGruppe As AccordionControlElement, sTitel As String, iAnzahl As Integer)
            If oGruppe Is Nothing Then Return
            Dim sText As String = sTitel
            If iAnzahl > 0 Then sText = sTitel & " (" & iAnzahl.ToString() & ")"
            If oGruppe.Text <> sText Then oGruppe.Text = sText
        End Sub

        ''' <summary>
        ''' Only the five info-style sections are fitted to their content here. The details,
        ''' correction, files and map sections are sized by _Bereichshoehen instead.
        ''' </summary>
        Private Sub SetzeInhaltshoehen()
            If _Akkordeon Is Nothing Then Return
            _Akkordeon.BeginUpdate()
            Try
                SetzeInhaltshoehe(_grpInfoArt, InfoArt.GewuenschteHoehe)
                SetzeInhaltshoehe(_grpInfoBeobachtung, InfoBeobachtung.GewuenschteHoehe)
                SetzeInhaltshoehe(_grpInfoWetter, InfoWetter.GewuenschteHoehe)
                SetzeInhaltshoehe(_grpAdditionalFields, Daten_AdditionalFields.GewuenschteHoehe)
                SetzeInhaltshoehe(_grpGeoItems, GeographicItems.GewuenschteHoehe)
            Finally
                _Akkordeon.EndUpdate()
            End Try
        End Sub

        ''' <summary>
        ''' Hidden groups and groups without a container are skipped. AutoScroll and the resize
        ''' proxy are switched off even when no height is given, so the container does not scroll or
        ''' size itself. Example: desired 150, Height 124 and ClientSize.Height 120 give overhead 4
        ''' and a new Height of 154. Desired 120 with the same sizes yields 124, which is unchanged,
        ''' so nothing is set. A negative overhead is treated as 0.
        ''' </summary>
        Private Sub SetzeInhaltshoehe(oGruppe As AccordionControlElement, iHoehe As Integer)
            If oGruppe Is Nothing Then Return
            If oGruppe.Visible = False Then Return
            If oGruppe.ContentContainer Is Nothing Then Return
            oGruppe.ContentContainer.AutoScroll = False
            oGruppe.ContentContainer.EnableIXtraResizeableControlInterfaceProxy = False
            If iHoehe < 1 Then Return
            Dim iOverhead As Integer = oGruppe.ContentContainer.Height - oGruppe.ContentContainer.ClientSize.Height
            If iOverhead < 0 Then iOverhead = 0
            If iHoehe + iOverhead = oGruppe.ContentContainer.Height Then Return
            oGruppe.ContentContainer.Height = iHoehe + iOverhead
        End Sub

        ''' <summary>
        ''' Returns at once while the map is hidden. Otherwise overlays and the find-point marker
        ''' are cleared before anything else, so the previous record's marker disappears even when
        ''' the new one has no coordinates. SuspendLayout and ResumeLayout are paired through
        ''' Finally, and the early Return on a missing observation still resumes layout.
        ''' </summary>
        Private Sub RefreshMap()
            If IsShowMap = False Then Return
            MapViewer.SuspendLayout()
            Try
                With MapViewer
                    .ClearOverlays()
                    .ClearFundpunkt()
                End With

                If Beobachtung Is Nothing Then Return
                Dim x As Double = Beobachtung.xWGS84
                Dim y As Double = Beobachtung.yWGS84
                Dim GUID_Ort As String = Beobachtung.GUID_Ort
                ' The observation's own location link is kept only when the point set through
                ' SetFundpunkt matches its coordinates. Example: observation at (8.5, 50.1) with a
                ' set point (8.6, 50.1) draws at 8.6 with an empty GUID_Ort. A set point equal to
                ' (8.5, 50.1) keeps the observation's GUID_Ort.
                If _IstFundpunktGesetzt = True Then
                    If _xFundpunkt <> x OrElse _yFundpunkt <> y Then
                        x = _xFundpunkt
                        y = _yFundpunkt
                        GUID_Ort = ""
                    End If
                End If
                ' (0, 0) counts as no coordinate, so nothing is drawn or zoomed and the map stays
                ' cleared.
                If Not (x = 0.0 AndAlso y = 0.0) Then
                    With MapViewer
                        .ClearOverlays()
                        If clsGlobalFunctions.GUID_Empty(GUID_Ort) = False Then
                            .AddBeobachtung(x, y, GUID_Ort, Nothing)
                        Else
                            .AddBeobachtung(x, y, "", Nothing)
                        End If

                        ' The map zooms to the added geometry before it is redrawn.
                        .ZoomToGeometries()
                        .RefreshMap(False, False)
                    End With
                End If
            Finally
                MapViewer.ResumeLayout()
            End Try
            RaiseEvent MapRefreshed()
        End Sub

        ''' <summary>
        ''' Pending extra-field input is stored first when IsStoreData is set, so edits are written
        ''' before the record changes. An empty GUID clears the observation through the setter; a
        ''' first load creates one through the setter; otherwise the existing instance is
        ''' re-pointed. The store result is not used and True is returned in every case. No section
        ''' is refreshed; callers follow with RefreshGrid.
        ''' </summary>
        Public Function LoadBeobachtung(GUID_Daten As String, IsStoreData As Boolean) As Boolean
            If IsStoreData Then AdditionalFields_Store()
            If clsGlobalFunctions.GUID_Empty(GUID_Daten) Then
                Beobachtung = Nothing
            ElseIf Beobachtung Is Nothing Then
                Beobachtung = New clsBeobachtung(_App, GUID_Daten)
            Else
                ' Reusing the instance bypasses the Beobachtung setter. The fields are handed on
                ' again by hand, and _IstArtAuswahlGesetzt and _IstFundpunktGesetzt are reset as
                ' in the setter.
                Beobachtung.GUID_Daten = GUID_Daten
                _IstArtAuswahlGesetzt = False
                _IstFundpunktGesetzt = False
                Daten_AdditionalFields.Beobachtung = Beobachtung
                KorrekturElemente.Beobachtung = Beobachtung
                RefreshButtons()
            End If
            Return (True)
        End Function

        ''' <summary>
        ''' Each flag selects a section. Extra fields, correction list and geo items also need their
        ''' section visible; files, infos, map and details check visibility inside their own
        ''' refresh. ReloadDetails only matters together with IsRefreshDetails. DoEvents lets the
        ''' wait cursor appear before the work starts. The map is drawn last, followed by layout and
        ''' buttons, so layout sees the final content.
        ''' </summary>
        Public Sub RefreshGrid(IsRefreshDetails As Boolean, IsRefreshFiles As Boolean, IsRefreshAdditionalFields As Boolean, IsRefreshKorrekturElemente As Boolean, IsRefreshMap As Boolean, IsRefreshGeoItems As Boolean, ReloadDetails As Boolean, Optional IsRefreshInfos As Boolean = True)
            UseWaitCursor = True
            Cursor = Cursors.WaitCursor
            System.Windows.Forms.Application.DoEvents()
            If IsRefreshDetails Then
                RefreshProperties(ReloadDetails)
                ApplyCollapseStatus()
                PropertyGridEx.Refresh()
            End If
            If IsRefreshFiles Then RefreshFiles()
            ' And evaluates both sides, so the IsShow getter runs, and may read its stored setting
            ' for the first time, even when the refresh flag is False.
            If IsRefreshAdditionalFields And IsShowAdditionalFields Then Daten_AdditionalFields.RefreshData(False)
            If IsRefreshKorrekturElemente And IsShowKorrekturElemente Then KorrekturElemente.RefreshGrid()
            If IsRefreshGeoItems And IsShowGeographischeElemente Then RefreshGeoItems()
            If IsRefreshInfos Then RefreshInfos()
            If IsRefreshMap Then RefreshMap()
            RefreshDesign()
            RefreshButtons()
            UseWaitCursor = False
            Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
        End Sub

        ''' <summary>
        ''' True means "nothing to store" when extra fields are not allowed or are hidden. Otherwise
        ''' the child's result is returned, and the child fills ErrorMessage through ByRef.
        ''' </summary>
        Public Function AdditionalFields_Store(Optional RaiseStoreEvent As Boolean = True, Optional ByRef ErrorMessage As String = "") As Boolean
            If CanShowAdditionalFields = False Then Return (True)
            If IsShowAdditionalFields = False Then Return (True)
            Return (Daten_AdditionalFields.StoreData(RaiseStoreEvent, ErrorMessage))
        End Function

        ''' <summary>
        ''' This method and the two below are pass-throughs to Daten_AdditionalFields, so hosts
        ''' don't need to reach the child control directly.
        ''' </summary>
        Public Function AdditionalFields_WriteDataToBeobachtung(IsCopyBeobachtung As Boolean) As Boolean
            Return (Daten_AdditionalFields.WriteDataToBeobachtung(IsCopyBeobachtung))
        End Function

        Public Sub AdditionalFields_RefreshDesign()
            Daten_AdditionalFields.RefreshDesign()
        End Sub

        Public Sub AdditionalFields_ChangeFieldsVisible(nField As clsEnums.eMenuConstants)
            Daten_AdditionalFields.ChangeFieldsVisible(nField)
        End Sub

        ''' <summary>
        ''' Builds two kinds of detail rows. Global fields are identified by ID_UF, labelled with "
        ''' (VD)" and limited to the observation's category. User fields are identified by name.
        ''' Tags follow "ID_UF|UserItem|ID_AnzahlTyp|AnzahlFeld": ID 12 gives "12||0|", a user field
        ''' "Farbe" gives "0|Farbe|0|". With IsShowFilledDetails, fields that have a value are
        ''' merged into the two lists first.
        ''' </summary>
        Private Sub AddDetailsToGrid()
            Dim Wert As String = ""
            Dim UserItem As String = ""
            Dim ID_Kategorie As Integer = 0
            Dim ds As DataSet
            Dim ID_UF As Integer
            Dim Row As EditorRow
            Dim Tag As String = ""
            Dim IsLink As Boolean
            Dim GlobalFields As List(Of Integer) = Details.VisibleFieldsGlobal
            Dim UserFields As List(Of String) = Details.VisibleFieldsUser
            If IsShowFilledDetails Then
                Details.AddDatasetFieldsToLists(UserFields, GlobalFields)
            End If
            ' The record's category is read from tblDaten. A category below 1 ends the method, so
            ' neither global nor user-field rows are added.
            ID_Kategorie = CInt(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Kategorie", "tblDaten",
                                                              "GUID_Daten=" & clsGlobalFunctions.FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True),
                                                              _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True))
            If ID_Kategorie < 1 Then Return

            ' The category picks the flag column of tblUserFields. Example: category 3 queries
            ' WHERE Flag_3 = the formatted True value. A row appears only if the field is flagged
            ' for the category and is also in VisibleFieldsGlobal. The query result's order sets
            ' the row order.
            ds = _App.Database.GetDataset("SELECT ID_UF AS ID_UF FROM tblUserFields WHERE Flag_" & ID_Kategorie.ToString() & "=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection))
            For Each ro As DataRow In ds.Tables(0).Rows
                If GlobalFields.Contains(CInt(clsGlobalFunctions.NZ(ro("ID_UF"), 0))) = True Then
                    ID_UF = CInt(clsGlobalFunctions.NZ(ro("ID_UF"), 0))
                    Tag = ID_UF.ToString() & "||0|"
                    ' Fields 4, 5 and 43 never get a row, even when selected.
                    Select Case ID_UF
                        Case 4, 5, 43
                            Continue For
                    End Select
                    UserItem = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserFields, ID_UF.ToString())
                    Wert = Details.GetDatasetWertText(ID_UF)
                    IsLink = Wert.StartsWith("http://") Or Wert.StartsWith("https://") Or Wert.StartsWith("www.")

                    ' The label is the field name from MemoryData plus " (VD)", the same suffix
                    ' ShowColumnSelector uses. The category name "Zusatzfelder" matches the type
                    ' added in ShowColumnSelector.
                    Row = PropertyGridEx.AddRow(UserItem & " (VD)", Wert, If(IsLink, ePropertyGridEditor.HyperLink, ePropertyGridEditor.Text), True, "Zusatzfelder", "", True)
                    Row.Tag = Tag
                End If
            Next
            ' User fields are not filtered by category. Every listed name gets a row, even when
            ' its value is empty.
            For Each UF As String In UserFields
                Tag = "0|" & UF & "|0|"
                Wert = Details.GetDatasetWertText(UF)
                IsLink = Wert.StartsWith("http://") Or Wert.StartsWith("https://") Or Wert.StartsWith("www.")
                Row = PropertyGridEx.AddRow(UF, Wert, If(IsLink, ePropertyGridEditor.HyperLink, ePropertyGridEditor.Text), True, "Zusatzfelder", "", True)
                Row.Tag = Tag
            Next
        End Sub

        ''' <summary>
        ''' Adds the nine built-in count columns of the observation, then the configurable count
        ''' types. VB's And binds tighter than Or, so each test reads "selected, or (show filled and
        ''' has a value)". Example: AnzahlAdult = 4, not selected, and IsShowFilledDetails on gives
        ''' a row with "4". The key strings must match those in ShowColumnSelector, and the Tag
        ''' names must match the names in EditAnzahl.
        ''' </summary>
        Private Sub AddNumberFieldsToGrid()
            Dim Row As EditorRow
            Dim Wert As String
            Dim Tag As String = ""
            Dim NumFields As List(Of String) = Details.VisibleFieldsAnzahl
            If IsShowFilledDetails Then
                Anzahlen.AddDatasetFieldsToLists(NumFields)
            End If
            If NumFields.Contains("Anzahl Juvenil") Or IsShowFilledDetails And Beobachtung.AnzahlJuvenil.HasValue Then
                Wert = ""
                Tag = "0||0|AnzahlJuvenil"
                ' A decimal point in the value is shown as a comma, for example "2.5" becomes
                ' "2,5". An empty value means the column has no value.
                If Beobachtung.AnzahlJuvenil.HasValue Then Wert = clsGlobalFunctions.NZ(Beobachtung.AnzahlJuvenil.Value, "").ToString().Replace(".", ",")
                Row = PropertyGridEx.AddRow("Anzahl juvenil", Wert, True, "weitere Anzahlfelder", "", True)
                Row.Tag = Tag
            End If
            If NumFields.Contains("Anzahl Adult") Or IsShowFilledDetails And Beobachtung.AnzahlAdult.HasValue Then
                Wert = ""
                Tag = "0||0|AnzahlAdult"
                If Beobachtung.AnzahlAdult.HasValue Then Wert = clsGlobalFunctions.NZ(Beobachtung.AnzahlAdult.Value, "").ToString().Replace(".", ",")
                Row = PropertyGridEx.AddRow("Anzahl adult", Wert, True, "weitere Anzahlfelder", "", True)
                Row.Tag = Tag
            End If
            If NumFields.Contains("Anzahl Adult (geschätzt)") Or IsShowFilledDetails And Beobachtung.AnzahlGeschAdult.HasValue Then
                Wert = ""
                Tag = "0||0|AnzahlGeschAdult"
                If Beobachtung.AnzahlGeschAdult.HasValue Then Wert = clsGlobalFunctions.NZ(Beobachtung.AnzahlGeschAdult.Value, "").ToString().Replace(".", ",")
                Row = PropertyGridEx.AddRow("Anzahl adult (geschätzt)", Wert, True, "weitere Anzahlfelder", "", True)
                Row.Tag = Tag
            End If
            If NumFields.Contains("Anzahl Gesamt (geschätzt)") Or IsShowFilledDetails And Beobachtung.AnzahlGeschGesamt.HasValue Then
                Wert = ""
                Tag = "0||0|AnzahlGeschGesamt"
                If Beobachtung.AnzahlGeschGesamt.HasValue Then Wert = clsGlobalFunctions.NZ(Beobachtung.AnzahlGeschGesamt.Value, "").ToString().Replace(".", ",")
                Row = PropertyGridEx.AddRow("Anzahl gesamt (geschätzt)", Wert, True, "weitere Anzahlfelder", "", True)
                Row.Tag = Tag
            End If
            If NumFields.Contains("Anzahl Juvenil (geschätzt)") Or IsShowFilledDetails And Beobachtung.AnzahlGeschJuvenil.HasValue Then
                Wert = ""
                Tag = "0||0|AnzahlGeschJuvenil"
                If Beobachtung.AnzahlGeschJuvenil.HasValue Then Wert = clsGlobalFunctions.NZ(Beobachtung.AnzahlGeschJuvenil.Value, "").ToString().Replace(".", ",")
                Row = PropertyGridEx.AddRow("Anzahl juvenil (geschätzt)", Wert, True, "weitere Anzahlfelder", "", True)
                Row.Tag = Tag
            End If
            If NumFields.Contains("Anzahl Adult (Totfund)") Or IsShowFilledDetails And Beobachtung.AnzahlTFAdult.HasValue Then
                Wert = ""
                Tag = "0||0|AnzahlTFAdult"
                If Beobachtung.AnzahlTFAdult.HasValue Then Wert = clsGlobalFunctions.NZ(Beobachtung.AnzahlTFAdult.Value, "").ToString().Replace(".", ",")
                Row = PropertyGridEx.AddRow("Anzahl adult (Totfund)", Wert, True, "weitere Anzahlfelder", "", True)
                Row.Tag = Tag
            End If
            If NumFields.Contains("Anzahl Juvenil (Totfund)") Or IsShowFilledDetails And Beobachtung.AnzahlTFJuvenil.HasValue Then
                Wert = ""
                Tag = "0||0|AnzahlTFJuvenil"
                If Beobachtung.AnzahlTFJuvenil.HasValue Then Wert = clsGlobalFunctions.NZ(Beobachtung.AnzahlTFJuvenil.Value, "").ToString().Replace(".", ",")
                Row = PropertyGridEx.AddRow("Anzahl juvenil (Totfund)", Wert, True, "weitere Anzahlfelder", "", True)
                Row.Tag = Tag
            End If
            If NumFields.Contains("Anzahl Männlich (Wiederfund)") Or IsShowFilledDetails And Beobachtung.AnzahlWFMaennl.HasValue Then
                Wert = ""
                Tag = "0||0|AnzahlWFMaennl"
                If Beobachtung.AnzahlWFMaennl.HasValue Then Wert = clsGlobalFunctions.NZ(Beobachtung.AnzahlWFMaennl.Value, "").ToString().Replace(".", ",")
                Row = PropertyGridEx.AddRow("Anzahl männlich (Wiederfunde)", Wert, True, "weitere Anzahlfelder", "", True)
                Row.Tag = Tag
            End If
            If NumFields.Contains("Anzahl Weiblich (Wiederfund)") Or IsShowFilledDetails And Beobachtung.AnzahlWFWeibl.HasValue Then
                Wert = ""
                Tag = "0||0|AnzahlWFWeibl"
                If Beobachtung.AnzahlWFWeibl.HasValue Then Wert = clsGlobalFunctions.NZ(Beobachtung.AnzahlWFWeibl.Value, "").ToString().Replace(".", ",")
                Row = PropertyGridEx.AddRow("Anzahl weiblich (Wiederfunde)", Wert, True, "weitere Anzahlfelder", "", True)
                Row.Tag = Tag
            End If
            ' Configurable count types come from the combo dataset. Blank names are skipped, and a
            ' row is added only if its ID_URef, as text, is in the selection. Example: ID_URef 7
            ' selected gives Tag "0||7|", which leads to EditAnzahl(7, ""). Filled but unselected
            ' types appear only if Anzahlen.AddDatasetFieldsToLists added their ID above.
            Dim including As DataTable = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.DatenAnzahlFields, False, 0, clsEnums.eAddInType.Unbekannt, "", "")
            If including Is Nothing Then Return
            For Each ro As DataRow In including.Rows
                If clsGlobalFunctions.NZ(ro("ItemValue"), "").ToString().Trim() = "" Then Continue For
                If NumFields.Contains(clsGlobalFunctions.NZ(ro("ID_URef"), 0).ToString()) = False Then Continue For

                Tag = "0||" & clsGlobalFunctions.NZ(ro("ID_URef"), 0).ToString() & "|"
                Wert = ""
                Dim oAnzahl As Integer? = Anzahlen.GetDatasetAnzahl(CInt(clsGlobalFunctions.NZ(ro("ID_URef"), "")))
                ' The count stays empty when GetDatasetAnzahl has no value for this type.
                If oAnzahl.HasValue Then Wert = oAnzahl.Value.ToString()
                Row = PropertyGridEx.AddRow(clsGlobalFunctions.NZ(ro("ItemValue"), "").ToString().Trim(), Wert, True, "weitere Anzahlfelder", "", True)
                Row.Tag = Tag
            Next
            including?.Dispose()
            including = Nothing
        End Sub

        ''' <summary>
        ''' Lets the For Each loops in ShowColumnSelector run zero times when a lookup returns
        ''' Nothing.
        ''' </summary>
        Private Shared Function LeereTabelleStattNothing(oDataTable As DataTable) As DataTable
            If oDataTable Is Nothing Then Return (New DataTable())
            Return (oDataTable)
        End Function

        ''' <summary>
        ''' Stores the names of collapsed categories joined by "|", for example
        ''' "Zusatzfelder|weitere Anzahlfelder" when both are collapsed, or "" when all are
        ''' expanded. It is skipped during a rebuild and on an empty grid, so a cleared grid never
        ''' overwrites the stored state. Its only trigger is a change of the focused row.
        ''' </summary>
        Private Sub SaveCollapseStatus()
            Dim OutputString As New StringBuilder()
            If _IsBuildingGrid = True Then Return
            If PropertyGridEx.RowCount = 0 Then Return
            For Each Kategorie As String In PropertyGridEx.CategoryNames
                If PropertyGridEx.IsCategoryExpanded(Kategorie) = False Then
                    If OutputString.ToString() = "" Then
                        OutputString.Append(Kategorie)
                    Else
                        OutputString.Append("|" & Kategorie)
                    End If
                End If
            Next
            _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, RegistryName, "CollapsedCategories", OutputString.ToString())
        End Sub

        ''' <summary>
        ''' Expands everything first, so categories missing from the stored list are open. It then
        ''' collapses each stored name. Nothing happens before an application is set.
        ''' </summary>
        Private Sub ApplyCollapseStatus()
            If Application Is Nothing Then Return
            PropertyGridEx.ExpandAll()
            Dim CollapsedString As String = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, RegistryName, "CollapsedCategories", "")
            If CollapsedString <> "" Then
                Dim teile As String() = CollapsedString.Split("|"c)
                For Each Kategorie As String In teile
                    PropertyGridEx.SetCategoryExpanded(Kategorie, False)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Runs once. _IsInit is set as soon as the accordion exists, which lets OnResize and
        ''' Akkordeon_ExpandStateChanged start reacting. Visibility is fixed before expand states
        ''' are restored, and content heights are fitted last.
        ''' </summary>
        Private Sub InitControl()
            If _IsInit Then Return

            PropertyGridEx.Visible = True
            CreateAkkordeon()
            _IsInit = True
            RefreshDesign()
            ApplyExpandStatus()
            ApplyInhaltshoehen()
        End Sub

        ''' <summary>
        ''' The accordion is created before its groups. iFontSize is seven text-line heights in
        ''' pixels, and the four larger sections (details, corrections, files, map) get True and
        ''' this height. The five info-style sections get False and 0. The expand handler is
        ''' attached last, after groups, buttons and the height manager exist.
        ''' </summary>
        Private Sub CreateAkkordeon()
            _Akkordeon = _AkkordeonHelfer.ErzeugeAkkordeon(Me)
            _Akkordeon.AccessibleName = "Angaben zur Beobachtung"
            _Akkordeon.AccessibleDescription = "Bereiche mit weiteren Angaben zur gewählten Beobachtung"
            Dim iFontSize As Integer = Font.Height * 7
            _grpInfoArt = _AkkordeonHelfer.AddGruppe("Informationen zur Art", InfoArt, eIcons16.Information, False, 0)
            _grpInfoBeobachtung = _AkkordeonHelfer.AddGruppe("Informationen zur Beobachtung", InfoBeobachtung, eIcons16.Glasses, False, 0)
            _grpInfoWetter = _AkkordeonHelfer.AddGruppe("Wetterdaten", InfoWetter, eIcons16.Sonne, False, 0)
            _grpGeoItems = _AkkordeonHelfer.AddGruppe("Geographische Elemente", GeographicItems, eIcons16.GeographischeElemente, False, 0)
            _grpAdditionalFields = _AkkordeonHelfer.AddGruppe("Weitere Eingabefelder", Daten_AdditionalFields, eIcons16.Eingabefeld, False, 0)
            _grpDetails = _AkkordeonHelfer.AddGruppe("Zusatzfelder", PropertyGridEx, eIcons16.Listen_Liste, True, iFontSize)
            _grpKorrekturElemente = _AkkordeonHelfer.AddGruppe("Korrekturliste", KorrekturElemente, eIcons16.Report_Vorgang, True, iFontSize)
            _grpFiles = _AkkordeonHelfer.AddGruppe("Bilder und Dokumente", FileViewer, eIcons16.Ordner_Dokumente, True, iFontSize)
            _grpMap = _AkkordeonHelfer.AddGruppe("Karte", MapViewer, eIcons16.Karten_Karte, True, iFontSize)
            CreateHeaderButtons()
            CreateBereichshoehen()
            AddHandler _Akkordeon.ExpandStateChanged, AddressOf Akkordeon_ExpandStateChanged
        End Sub

        ''' <summary>
        ''' Each group is registered under the same key that Bereiche() uses. The details,
        ''' correction and files sections get True with a splitter name, the map gets True with an
        ''' empty name, and the info sections get False. Height changes reported by the manager come
        ''' back through Bereichshoehe_Geaendert.
        ''' </summary>
        Private Sub CreateBereichshoehen()
            _Bereichshoehen = New clsAccordion.clsBereichshoehen(_AkkordeonHelfer, AddressOf Bereichshoehe_Geaendert)
            _Bereichshoehen.Anmelden("InfoArt", _grpInfoArt, False, "")
            _Bereichshoehen.Anmelden("InfoBeobachtung", _grpInfoBeobachtung, False, "")
            _Bereichshoehen.Anmelden("InfoWetter", _grpInfoWetter, False, "")
            _Bereichshoehen.Anmelden("GeoItems", _grpGeoItems, False, "")
            _Bereichshoehen.Anmelden("AdditionalFields", _grpAdditionalFields, False, "")
            _Bereichshoehen.Anmelden("Details", _grpDetails, True, "Splitter2")
            _Bereichshoehen.Anmelden("KorrekturElemente", _grpKorrekturElemente, True, "Splitter4")
            _Bereichshoehen.Anmelden("Files", _grpFiles, True, "Splitter5")
            _Bereichshoehen.Anmelden("Map", _grpMap, True, "")
        End Sub

        ''' <summary>
        ''' AppTitle and RegistryName are pushed before every apply, so a changed RegistryType takes
        ''' effect at the next layout. Nothing happens before CreateBereichshoehen or without an
        ''' application.
        ''' </summary>
        Private Sub BereichshoehenAnwenden()
            If _Bereichshoehen Is Nothing OrElse _App Is Nothing Then Return
            _Bereichshoehen.AppTitle = _App.Version.AppTitle
            _Bereichshoehen.RegistryName = RegistryName
            _Bereichshoehen.Anwenden(Font, 0)
        End Sub

        Private Sub Bereichshoehe_Geaendert()
            RaiseEvent SplitterMoved()
        End Sub

        ''' <summary>
        ''' Creates twelve header buttons: one on extra fields, four on details, one on weather,
        ''' three on corrections and three on files. Each gets a new Guid and its click handler.
        ''' Their enabled and checked states are set later in RefreshButtons.
        ''' </summary>
        Private Sub CreateHeaderButtons()
            cmdAdditionalFields_Menu = _AkkordeonHelfer.AddSmallButton(_grpAdditionalFields, "Sichtbarkeit von Eingabefeldern", System.Guid.NewGuid(), 0, eIcons16.Bearbeiten, eIcons32.Keine, "Legt fest, welche Eingabefelder angezeigt werden", "Sichtbarkeit von Eingabefeldern", System.Windows.Forms.Keys.None, "", ContextItemVisibility.Hidden, True, AddressOf cmdAdditionalFields_Menu_Click)

            cmdEditDetails = _AkkordeonHelfer.AddSmallButton(_grpDetails, "Zusatzfeld hinzufügen oder bearbeiten", System.Guid.NewGuid(), 0, eIcons16.Eingabefeld_hinzufuegen, eIcons32.Keine, "Bearbeitet das gewählte Zusatzfeld", "Zusatzfeld bearbeiten", System.Windows.Forms.Keys.None, "", ContextItemVisibility.Hidden, True, AddressOf cmdEditDetails_Click)
            cmdEditFields = _AkkordeonHelfer.AddSmallButton(_grpDetails, "Felderkonfiguration öffnen", System.Guid.NewGuid(), 0, eIcons16.Eingabefeld, eIcons32.Keine, "Wählt aus, welche Zusatzfelder angezeigt werden", "Felderkonfiguration", System.Windows.Forms.Keys.None, "", ContextItemVisibility.Hidden, True, AddressOf cmdEditFields_Click)
            cmdShowFilledDetails = _AkkordeonHelfer.AddCheckButton(_grpDetails, "ausgefüllte Datenfelder immer anzeigen", System.Guid.NewGuid(), 0, eIcons16.Haekchen_Videoaufnahme, eIcons16.Haekchen_Videoaufnahme, eIcons32.Keine, "Zeigt auch Felder an, die nicht zur Auswahl gehören, aber einen Wert haben", "Ausgefüllte Felder immer anzeigen", System.Windows.Forms.Keys.None, ContextItemVisibility.Hidden, True, AddressOf cmdShowFilledDetails_Click)
            cmdRefresh = _AkkordeonHelfer.AddSmallButton(_grpDetails, "Liste aktualisieren", System.Guid.NewGuid(), 0, eIcons16.Aktualisieren, eIcons32.Keine, "Lädt die Zusatzfelder neu", "Liste aktualisieren", System.Windows.Forms.Keys.None, "", ContextItemVisibility.Hidden, True, AddressOf cmdRefresh_Click)

            cmdWetter_Abrufen = _AkkordeonHelfer.AddSmallButton(_grpInfoWetter, "Wetterdaten abrufen", System.Guid.NewGuid(), 0, eIcons16.Aktualisieren, eIcons32.Keine, "Ruft die Wetterdaten zu Fundort und Datum der Beobachtung ab und speichert sie", "Wetterdaten abrufen", System.Windows.Forms.Keys.None, "", ContextItemVisibility.Hidden, True, AddressOf cmdWetter_Abrufen_Click)

            cmdKorrekturElemente_Add = _AkkordeonHelfer.AddSmallButton(_grpKorrekturElemente, "Korrektureintrag hinzufügen", System.Guid.NewGuid(), 0, eIcons16.ReportVorgang_Hinzufeugen, eIcons32.Keine, "Legt einen neuen Korrektureintrag an", "Korrektureintrag hinzufügen", System.Windows.Forms.Keys.None, "", ContextItemVisibility.Hidden, True, AddressOf cmdKorrekturElemente_Add_Click)
            cmdKorrekturElemente_Edit = _AkkordeonHelfer.AddSmallButton(_grpKorrekturElemente, "Ausgewählten Korrektureintrag bearbeiten", System.Guid.NewGuid(), 0, eIcons16.Eingabefeld_hinzufuegen, eIcons32.Keine, "Bearbeitet den gewählten Korrektureintrag", "Korrektureintrag bearbeiten", System.Windows.Forms.Keys.None, "", ContextItemVisibility.Hidden, True, AddressOf cmdKorrekturElemente_Edit_Click)
            cmdKorrekturElemente_ShowAbgeschlossen = _AkkordeonHelfer.AddCheckButton(_grpKorrekturElemente, "Abgeschlossene Korrektureinträge anzeigen", System.Guid.NewGuid(), 0, eIcons16.Report_Vorgang, eIcons16.Report_Vorgang, eIcons32.Keine, "Zeigt auch bereits erledigte Einträge an", "Abgeschlossene Einträge anzeigen", System.Windows.Forms.Keys.None, ContextItemVisibility.Hidden, True, AddressOf cmdKorrekturElemente_ShowAbgeschlossen_Click)

            cmdFiles_Add = _AkkordeonHelfer.AddSmallButton(_grpFiles, "Neue Datei hinzufügen", System.Guid.NewGuid(), 0, eIcons16.Ordner_Dokumente, eIcons32.Keine, "Fügt der Beobachtung eine Datei hinzu", "Datei hinzufügen", System.Windows.Forms.Keys.None, "", ContextItemVisibility.Hidden, True, AddressOf cmdFiles_Add_Click)
            cmdFiles_Select = _AkkordeonHelfer.AddSmallButton(_grpFiles, "Vorhandene Datei zuordnen", System.Guid.NewGuid(), 0, eIcons16.Listen_Liste, eIcons32.Keine, "Ordnet der Beobachtung eine bereits vorhandene Datei zu", "Datei zuordnen", System.Windows.Forms.Keys.None, "", ContextItemVisibility.Hidden, True, AddressOf cmdFiles_Select_Click)
            cmdFiles_SaveZip = _AkkordeonHelfer.AddSmallButton(_grpFiles, "Dateien exportieren", System.Guid.NewGuid(), 0, eIcons16.Archivieren_Zip, eIcons32.Keine, "Speichert alle Dateien der Beobachtung als Archiv", "Dateien exportieren", System.Windows.Forms.Keys.None, "", ContextItemVisibility.Hidden, True, AddressOf cmdFiles_SaveZip_Click)
        End Sub

        ''' <summary>
        ''' Ignored before init and while ApplyExpandStatus restores states. For user actions it
        ''' persists all states, re-fits content heights and raises SplitterMoved.
        ''' </summary>
        Private Sub Akkordeon_ExpandStateChanged(sender As Object, e As System.EventArgs)
            If _IsInit = False Then Return
            If _IsExpandIntern = True Then Return
            SaveExpandStatus()
            ApplyInhaltshoehen()
            RaiseEvent SplitterMoved()
        End Sub

        ''' <summary>
        ''' Fills the reusable field dialog with two tabs. Tab 1, "Zusatzfelder", lists user fields
        ''' keyed by name and global fields keyed by ID_UF. Tab 2, "weitere Anzahlfelder", lists
        ''' built-in counts keyed by name and configurable ones keyed by ID_URef. The local
        ''' IsShowDetails hides the property; here it turns True once a named user field exists and
        ''' decides which tab opens first. The dialog is created once and kept in _ColSelection.
        ''' </summary>
        Public Sub ShowColumnSelector()
            Dim ColDataTable As DataTable
            Dim GlobalFields As List(Of String)
            Dim UserFields As List(Of Integer)
            Dim IsChecked As Boolean = False
            Dim AnzahlFelder As Dictionary(Of String, String)
            Dim IsShowDetails As Boolean = False

            If Details Is Nothing Then Return

            If _ColSelection Is Nothing Then
                _ColSelection = New frmColumnSelection()
                _ColSelection.Application = _App
                _ColSelection.Text = "Felderkonfiguration"
            End If

            UseWaitCursor = True
            Cursor = Cursors.WaitCursor
            System.Windows.Forms.Application.DoEvents()

            ' Types are cleared each time because the form is reused. The combo datasets are
            ' refreshed so new or changed fields are listed.
            _ColSelection.ClearTypes()
            _ColSelection.AddType("Zusatzfelder", 1)
            _ColSelection.AddType("weitere Anzahlfelder", 2)
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.DatenDetailFieldsUser)
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.DatenAnzahlFields)
            ' The local named GlobalFields holds Details.VisibleFieldsUser, a list of names. The
            ' local named UserFields holds VisibleFieldsGlobal, a list of IDs.
            GlobalFields = Details.VisibleFieldsUser
            ColDataTable = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.DatenDetailFieldsUser, False, 0, clsEnums.eAddInType.Unbekannt, "", "")

            With _ColSelection
                For Each ro As DataRow In LeereTabelleStattNothing(ColDataTable).Rows
                    If clsGlobalFunctions.NZ(ro("UserItem"), "").ToString().Trim() = "" Then Continue For
                    If IsShowDetails = False Then IsShowDetails = True
                    IsChecked = GlobalFields.Contains(clsGlobalFunctions.NZ(ro("UserItem"), "").ToString())
                    .AddTypeColumn("Zusatzfelder", clsGlobalFunctions.NZ(ro("UserItem"), "").ToString(), clsGlobalFunctions.NZ(ro("UserItem"), "").ToString(), IsChecked)
                Next
            End With
            UserFields = Details.VisibleFieldsGlobal
            ' The filter limits global fields to those flagged for at least one of categories 1 to
            ' 7 and with Flag_Deleted = 0.
            ColDataTable = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.DatenDetailFieldsGlobal, False, 0, clsEnums.eAddInType.Unbekannt,
                                                                         "((Flag_1=True OR Flag_2=True OR Flag_3=True OR Flag_4=True OR Flag_5=True OR Flag_6=True OR Flag_7=True) AND Flag_Deleted = 0)", "")
            With _ColSelection
                For Each ro As DataRow In LeereTabelleStattNothing(ColDataTable).Rows
                    ' Rows with ID_UF 0 are skipped. The label gets " (VD)" while the key is the
                    ' bare ID, which StoreColSelection later recognises as a number.
                    If CInt(clsGlobalFunctions.NZ(ro("ID_UF"), 0)) = 0 Then Continue For
                    IsChecked = UserFields.Contains(CInt(clsGlobalFunctions.NZ(ro("ID_UF"), 0)))
                    .AddTypeColumn("Zusatzfelder", clsGlobalFunctions.NZ(ro("UserField"), "").ToString() & " (VD)", clsGlobalFunctions.NZ(ro("ID_UF"), "").ToString(), IsChecked)
                Next
            End With
            GlobalFields = Details.VisibleFieldsAnzahl
            ' Maps each stored key to its label. The keys must match those in
            ' AddNumberFieldsToGrid, and the labels match the row captions there.
            AnzahlFelder = New Dictionary(Of String, String)
            AnzahlFelder.Add("Anzahl Juvenil", "Anzahl juvenil")
            AnzahlFelder.Add("Anzahl Adult", "Anzahl adult")
            AnzahlFelder.Add("Anzahl Adult (geschätzt)", "Anzahl adult (geschätzt)")
            AnzahlFelder.Add("Anzahl Gesamt (geschätzt)", "Anzahl gesamt (geschätzt)")
            AnzahlFelder.Add("Anzahl Juvenil (geschätzt)", "Anzahl juvenil (geschätzt)")
            AnzahlFelder.Add("Anzahl Adult (Totfund)", "Anzahl adult (Totfund)")
            AnzahlFelder.Add("Anzahl Juvenil (Totfund)", "Anzahl juvenil (Totfund)")
            AnzahlFelder.Add("Anzahl Männlich (Wiederfund)", "Anzahl männlich (Wiederfunde)")
            AnzahlFelder.Add("Anzahl Weiblich (Wiederfund)", "Anzahl weiblich (Wiederfunde)")

            With _ColSelection
                For Each s As String In AnzahlFelder.Keys
                    IsChecked = GlobalFields.Contains(s)
                    .AddTypeColumn("weitere Anzahlfelder", AnzahlFelder(s), s, IsChecked)
                Next
            End With
            ColDataTable = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.DatenAnzahlFields, False, 0, clsEnums.eAddInType.Unbekannt, "", "")
            With _ColSelection
                For Each ro As DataRow In LeereTabelleStattNothing(ColDataTable).Rows
                    If clsGlobalFunctions.NZ(ro("ItemValue"), "").ToString().Trim() = "" Then Continue For
                    IsChecked = GlobalFields.Contains(clsGlobalFunctions.NZ(ro("ID_URef"), 0).ToString())
                    .AddTypeColumn("weitere Anzahlfelder", clsGlobalFunctions.NZ(ro("ItemValue"), "").ToString(), clsGlobalFunctions.NZ(ro("ID_URef"), 0).ToString(), IsChecked)
                Next
            End With
            With _ColSelection
                ' FillTypes runs after all columns are added. The starting tab is Zusatzfelder if
                ' any named user field exists, otherwise the count tab.
                .FillTypes()
                If IsShowDetails Then
                    .SelectedType = 1
                Else
                    .SelectedType = 2
                End If
            End With
            UseWaitCursor = False
            Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
            ' The dialog is modal over the main window. Selections are stored through its events
            ' while it is open, so the grid is rebuilt afterwards whatever result it returns.
            _ColSelection.ShowDialog(Application.System.MainWindow)
            RefreshGrid(True, False, False, False, False, False, True)
            RefreshButtons()
            ColDataTable?.Dispose()
            ColDataTable = Nothing
        End Sub

        ''' <summary>
        ''' Stores only the checked items of the tab that is currently selected. On tab 1, numeric
        ''' values become global field IDs and all others become user-field names. Example: {"12",
        ''' "Farbe"} gives VisibleFieldsGlobal [12] and VisibleFieldsUser ["Farbe"]. Tab 2 stores
        ''' all values as count keys.
        ''' </summary>
        Private Sub StoreColSelection()
            Dim OutputString As New StringBuilder()
            Dim Values As List(Of String) = _ColSelection.CheckedItems(True)
            Select Case CInt(_ColSelection.SelectedType)
                Case 1
                    Dim UserFields As New List(Of Integer)
                    Dim UserItems As New List(Of String)
                    For Each s As String In Values
                        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(s) Then
                            UserFields.Add(CInt(s))
                        Else
                            UserItems.Add(s.ToString())
                        End If
                    Next

                    Details.VisibleFieldsGlobal = UserFields
                    Details.VisibleFieldsUser = UserItems

                Case 2
                    Dim NumFields As New List(Of String)
                    For Each s As String In Values
                        NumFields.Add(s.ToString())
                    Next
                    Details.VisibleFieldsAnzahl = NumFields
            End Select
        End Sub

        ''' <summary>
        ''' The same store runs when Apply is pressed and when the selected tab changes.
        ''' </summary>
        Private Sub _ColSelection_ApplyButtonClick() Handles _ColSelection.ApplyButtonClick
            StoreColSelection()
        End Sub

        Private Sub _ColSelection_StoreData() Handles _ColSelection.SelectedTypeChanged
            StoreColSelection()
        End Sub

        ''' <summary>
        ''' Observations of add-in type Fischkataster cannot have their counts edited here; every
        ''' other type passes. The message appears only when ShowMessage is True.
        ''' </summary>
        Private Function CanEditAnzahlen(ShowMessage As Boolean) As Boolean
            Select Case Beobachtung.ID_AddIn
                Case clsEnums.eAddInType.Fischkataster
                    If ShowMessage = True Then
                        Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Bearbeitung nur im Fischkataster", "Die aktuelle Beobachtung gehört zur Erweiterung [Fischkataster]." & vbCrLf & "Sie können die Anzahlwerte nur in dieser Erweiterung bearbeiten.", _App.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning, System.Windows.Forms.MessageBoxDefaultButton.Button1)
                    End If

                    Return (False)
            End Select

            Return (True)
        End Function

        ''' <summary>
        ''' The checks run in this order, and the first one that fails ends the method: empty GUID
        ''' (silent), write protection, file database not editable, record locked, then edit rights
        ''' for the record's user and origin. RefreshButtons and RefreshFiles call it silently; the
        ''' edit actions call it with messages.
        ''' </summary>
        Private Function CanEdit(ShowMessage As Boolean) As Boolean
            Dim ErrorText As String = ""
            If clsGlobalFunctions.GUID_Empty(GUID_Daten) Then Return (False)
            If IsWriteProtected Then
                If ShowMessage = True Then Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Beobachtung schreibgeschützt", "Die aktuelle Beobachtung ist schreibgeschützt.", _App.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning, System.Windows.Forms.MessageBoxDefaultButton.Button1)
                Return (False)
            End If
            If _App.CanEditFileDataBase = False Then
                If ShowMessage = True Then Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Änderungen nicht möglich", "In der aktuellen dateibasierten MultiBaseCS-Datenbank können keine neuen Beobachtungen gespeichert oder importiert bzw. geändert werden." & vbCrLf & vbCrLf & "Bitte nutzen Sie für Dateneingaben oder Importe die MultiBaseCS-Datenbankkomponente (Microsoft SQL Server).", _App.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning, System.Windows.Forms.MessageBoxDefaultButton.Button1)
                Return (False)
            End If
            If _App.NetObjects.LockItems.Item_Locked(GUID_Daten) = True Then
                If ShowMessage = True Then Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Beobachtung mit Änderungsschutz", "Diese Beobachtung besitzt einen Änderungsschutz." & vbCrLf & "Sie können die gewählte Aktion daher nicht ausführen.", _App.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning, System.Windows.Forms.MessageBoxDefaultButton.Button1)
                Return (False)
            End If
            If _App.User.HasRights(clsEnums.eUserRights.eEdit, _App.User.GetGUID_User(GUID_Daten, clsUser.eTableType.Daten), ErrorText, Beobachtung.GUID_Herkunft) = False Then
                If ShowMessage = True Then Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", ErrorText, _App.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning, System.Windows.Forms.MessageBoxDefaultButton.Button1)
                Return (False)
            End If

            Return (True)
        End Function

        ''' <summary>
        ''' Unlike CanEdit, there is no file-database check and no message. A user without general
        ''' edit rights may still edit corrections if EditKorrekturItems allows it.
        ''' </summary>
        Private Function CanEditKorrekturItems() As Boolean
            If clsGlobalFunctions.GUID_Empty(GUID_Daten) Then Return (False)
            If IsWriteProtected Then Return (False)
            If _App.NetObjects.LockItems.Item_Locked(GUID_Daten) = True Then Return (False)
            If _App.User.HasRights(clsEnums.eUserRights.eEdit, _App.User.GetGUID_User(GUID_Daten, clsUser.eTableType.Daten), "", Beobachtung.GUID_Herkunft) Then
                Return (True)
            Else
                Return (_App.User.EditKorrekturItems)
            End If
        End Function

        ''' <summary>
        ''' Returns until an application, a connection and the header buttons exist. cmdEditDetails
        ''' stands for all twelve buttons, which are created together. The locals CanEdit and
        ''' CanEditKorrekturItems hide the methods of the same name, so Me. is needed to call them.
        ''' The edit rights are also passed on to the child controls.
        ''' </summary>
        Public Sub RefreshButtons()
            Dim CanEdit As Boolean
            Dim CanEditKorrekturItems As Boolean
            If _App Is Nothing Then Return
            If _App.Database.OLEDBConnection Is Nothing Then Return
            If cmdEditDetails Is Nothing Then Return
            CanEdit = Me.CanEdit(False)
            CanEditKorrekturItems = Me.CanEditKorrekturItems()
            If cmdWetter_Abrufen IsNot Nothing Then
                cmdWetter_Abrufen.Enabled = CanEdit AndAlso GUID_Daten.Trim() <> ""
            End If
            If CanEdit AndAlso GUID_Daten.Trim() <> "" Then
                cmdEditDetails.Enabled = True
                cmdFiles_Add.Enabled = True
                cmdFiles_Select.Enabled = True
                FileViewer.CanEdit = True
                Daten_AdditionalFields.CanEdit = True
            Else
                cmdEditDetails.Enabled = False
                cmdFiles_Add.Enabled = False
                cmdFiles_Select.Enabled = False
                FileViewer.CanEdit = False
                Daten_AdditionalFields.CanEdit = False
            End If
            If CanEditKorrekturItems AndAlso GUID_Daten.Trim() <> "" Then
                cmdKorrekturElemente_Add.Enabled = True
                KorrekturElemente.CanEdit = True
            Else
                cmdKorrekturElemente_Add.Enabled = False
                KorrekturElemente.CanEdit = False
            End If

            ' Editing a correction needs a loaded record and a selected entry, whatever the
            ' rights. ZIP export depends only on the files section being visible. The two check
            ' buttons mirror the current flags.
            cmdKorrekturElemente_Edit.Enabled = GUID_Daten.Trim() <> "" AndAlso KorrekturElemente.HatAuswahl
            cmdFiles_SaveZip.Enabled = IsShowFiles
            cmdShowFilledDetails.Checked = IsShowFilledDetails
            cmdKorrekturElemente_ShowAbgeschlossen.Checked = IsShowClosedKorrekturElemente
        End Sub

        ''' <summary>
        ''' A change of the focused row is the only trigger for saving collapsed categories, so
        ''' collapse changes are stored when the user moves to another row.
        ''' </summary>
        Private Sub PropertyGridEx_FocusedRowChanged(sender As Object, e As DevExpress.XtraVerticalGrid.Events.FocusedRowChangedEventArgs) Handles PropertyGridEx.FocusedRowChanged
            SaveCollapseStatus()
        End Sub

        ''' <summary>
        ''' Checked silently because the button is already disabled when editing isn't allowed; the
        ''' check also covers a call that comes after rights changed.
        ''' </summary>
        Private Sub cmdFiles_Add_Click(sender As Object, e As ContextItemClickEventArgs)
            If CanEdit(False) = False Then Return
            FileViewer.AddFiles(Nothing)
        End Sub

        Private Sub cmdFiles_Select_Click(sender As Object, e As ContextItemClickEventArgs)
            If CanEdit(False) = False Then Return
            FileViewer.SelectFile()
        End Sub

        ''' <summary>
        ''' Export has no edit check; its button follows only the files section's visibility.
        ''' </summary>
        Private Sub cmdFiles_SaveZip_Click(sender As Object, e As ContextItemClickEventArgs)
            FileViewer.SaveZip()
        End Sub

        Private Sub cmdAdditionalFields_Menu_Click(sender As Object, e As ContextItemClickEventArgs)
            Daten_AdditionalFields.ZeigeSichtbarkeitsmenue(_Akkordeon)
        End Sub

#End Region

#Region "Eigene Klassenvariable"

        Private Const cRegistryName As String = "UserControls.Daten_Details"
        ''' <summary>
        ''' Prefix of the expand-state keys, for example "Expanded_Details".
        ''' </summary>
        Private Const cExpandPrefix As String = "Expanded_"
        ''' <summary>
        ''' Set once the accordion exists; before that, resizes and expand events are ignored.
        ''' </summary>
        Private _IsInit As Boolean = False
        ''' <summary>
        ''' True only while ApplyExpandStatus restores states, so the expand handler ignores those
        ''' changes.
        ''' </summary>
        Private _IsExpandIntern As Boolean = False
        ''' <summary>
        ''' True while RefreshProperties rebuilds the grid, so SaveCollapseStatus does not store its
        ''' half-built state.
        ''' </summary>
        Private _IsBuildingGrid As Boolean = False
        Private _App As clsApplication = Nothing
        Private _Beobachtung As clsBeobachtung = Nothing
        Private _IsWriteProtected As Boolean = False
        Private _CanShowAdditionalFields As Boolean = True
        ''' <summary>
        ''' Created on first use in ShowColumnSelector, reused after that, and disposed with this
        ''' control.
        ''' </summary>
        Private WithEvents _ColSelection As frmColumnSelection = Nothing
        ''' <summary>
        ''' Each visibility flag has a value and a Loaded pair. Loaded stays False until the first
        ''' getter read or setter call, which lets the stored setting be read at most once per
        ''' control.
        ''' </summary>
        Private _IsShowMapCache As Boolean = False
        Private _IsShowMapLoaded As Boolean = False
        Private _IsShowAdditionalFieldsCache As Boolean = False
        Private _IsShowAdditionalFieldsLoaded As Boolean = False
        Private _IsShowGeographischeElementeCache As Boolean = False
        Private _IsShowGeographischeElementeLoaded As Boolean = False
        Private _IsShowDetailsCache As Boolean = False
        Private _IsShowDetailsLoaded As Boolean = False
        Private _IsShowFilesCache As Boolean = False
        Private _IsShowFilesLoaded As Boolean = False
        Private _IsShowKorrekturElementeCache As Boolean = False
        Private _IsShowKorrekturElementeLoaded As Boolean = False
        Private _IsShowFilledDetailsCache As Boolean = False
        Private _IsShowFilledDetailsLoaded As Boolean = False
        Private _IsShowInfoArtCache As Boolean = False
        Private _IsShowInfoArtLoaded As Boolean = False
        Private _IsShowInfoBeobachtungCache As Boolean = False
        Private _IsShowInfoBeobachtungLoaded As Boolean = False
        Private _IsShowInfoWetterCache As Boolean = False
        Private _IsShowInfoWetterLoaded As Boolean = False
        ''' <summary>
        ''' Species choice from SetArtAuswahl; it is used only while _IstArtAuswahlGesetzt is True.
        ''' </summary>
        Private _ID_Art As Integer = 0
        Private _ID_Art_Negativnachweis As Integer = 0
        Private _ID_Art_NichtKartiert As Integer = 0
        Private _DummyArt As String = ""
        Private _IstArtAuswahlGesetzt As Boolean = False
        ''' <summary>
        ''' Find point from SetFundpunkt. The separate flag is needed because (0, 0) after a set
        ''' means "no point" and clears the geo items, while without a set point the observation's
        ''' own coordinates are used.
        ''' </summary>
        Private _xFundpunkt As Double = 0.0
        Private _yFundpunkt As Double = 0.0
        Private _IstFundpunktGesetzt As Boolean = False

        ' UI-Helfer und Akkordeon-Struktur
        Private ReadOnly _AkkordeonHelfer As New clsAccordion()

        ''' <summary>
        ''' The accordion and its nine groups stay Nothing until CreateAkkordeon; every method that
        ''' uses them checks for that first.
        ''' </summary>
        Private _Akkordeon As AccordionControl = Nothing
        Private _grpInfoArt As AccordionControlElement = Nothing
        Private _grpInfoBeobachtung As AccordionControlElement = Nothing
        Private _grpInfoWetter As AccordionControlElement = Nothing
        Private _grpAdditionalFields As AccordionControlElement = Nothing
        Private _grpDetails As AccordionControlElement = Nothing
        Private _grpGeoItems As AccordionControlElement = Nothing
        Private _grpKorrekturElemente As AccordionControlElement = Nothing
        Private _grpFiles As AccordionControlElement = Nothing
        Private _grpMap As AccordionControlElement = Nothing
        Private _Bereichshoehen As clsAccordion.clsBereichshoehen = Nothing
        ''' <summary>
        ''' Header buttons created in CreateHeaderButtons; RefreshButtons returns until
        ''' cmdEditDetails is set.
        ''' </summary>
        Private cmdAdditionalFields_Menu As AccordionContextButton = Nothing
        Private cmdEditDetails As AccordionContextButton = Nothing
        Private cmdEditFields As AccordionContextButton = Nothing
        Private cmdRefresh As AccordionContextButton = Nothing
        Private cmdWetter_Abrufen As AccordionContextButton = Nothing
        Private cmdShowFilledDetails As AccordionCheckContextButton = Nothing
        Private cmdKorrekturElemente_Add As AccordionContextButton = Nothing
        Private cmdKorrekturElemente_Edit As AccordionContextButton = Nothing
        Private cmdKorrekturElemente_ShowAbgeschlossen As AccordionCheckContextButton = Nothing
        Private cmdFiles_Add As AccordionContextButton = Nothing
        Private cmdFiles_Select As AccordionContextButton = Nothing
        Private cmdFiles_SaveZip As AccordionContextButton = Nothing

#End Region

#Region "Initialisierung"

        ''' <summary>
        ''' Only the designer setup runs here. The accordion and child wiring wait for the
        ''' Application property.
        ''' </summary>
        Public Sub New()
            MyBase.New()

            InitializeComponent()
        End Sub

        ''' <summary>
        ''' Toggles the persisted flag, updates the check mark and rebuilds the grid with a reload,
        ''' because the setter itself does not refresh anything.
        ''' </summary>
        Private Sub cmdShowFilledDetails_Click(sender As Object, e As ContextItemClickEventArgs)
            IsShowFilledDetails = Not IsShowFilledDetails
            RefreshButtons()
            RefreshGrid(True, False, False, False, False, False, True)
        End Sub

        ''' <summary>
        ''' Refreshes both detail-field lookup lists and then rebuilds the grid, so labels and
        ''' selectable fields come from freshly loaded lists.
        ''' </summary>
        Private Sub cmdRefresh_Click(sender As Object, e As ContextItemClickEventArgs)
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.DatenDetailFieldsGlobal)
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.DatenDetailFieldsUser)
            RefreshGrid(True, False, False, False, False, False, True)
            RefreshButtons()
        End Sub

        ''' <summary>
        ''' Requires edit rights, with a message if they are missing. A new clsBeobachtung is loaded
        ''' by GUID, and its coordinates and date are checked. Both coordinates at 0 counts as no
        ''' find point, and a missing date also stops the call with a message.
        ''' </summary>
        Private Sub cmdWetter_Abrufen_Click(sender As Object, e As ContextItemClickEventArgs)
            If CanEdit(True) = False Then Return

            Dim oBeobachtung As New clsBeobachtung(_App, GUID_Daten)
            If oBeobachtung.xWGS84 = 0.0 AndAlso oBeobachtung.yWGS84 = 0.0 Then
                Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Kein Fundpunkt vorhanden",
                                   "Die Beobachtung hat keinen Fundpunkt. Wetterdaten lassen sich nur zu einem Fundpunkt abrufen.",
                                   "Wetterdaten abrufen",
                                   System.Windows.Forms.MessageBoxButtons.OK,
                                   System.Windows.Forms.MessageBoxIcon.Information,
                                   System.Windows.Forms.MessageBoxDefaultButton.Button1)
                Return
            End If

            If oBeobachtung.Datum.HasValue = False Then
                Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Kein Datum vorhanden",
                                   "Die Beobachtung hat kein Datum. Wetterdaten lassen sich nur zu einem Datum abrufen.",
                                   "Wetterdaten abrufen",
                                   System.Windows.Forms.MessageBoxButtons.OK,
                                   System.Windows.Forms.MessageBoxIcon.Information,
                                   System.Windows.Forms.MessageBoxDefaultButton.Button1)
                Return
            End If

            Dim oAPI As New clsMultiBaseCSAPI(_App)


            UseWaitCursor = True
            Cursor = Cursors.WaitCursor
            Dim oWetter As clsMultiBaseCSAPI.udtWetterData
            ' The wait cursor is reset in Finally even if the API call throws. The weather record
            ' is stored only when the call reports success.
            Try
                oWetter = oAPI.Weather_GetWeatherData(oBeobachtung.xWGS84, oBeobachtung.yWGS84, oBeobachtung.Datum.Value)
                If oWetter.Success Then
                    Dim oBeobachtungWetter As New clsBeobachtungWetter(_App, GUID_Daten)
                    oBeobachtungWetter.Uebernehmen(oWetter)
                    oBeobachtungWetter.Store(True)
                End If
            Finally
                UseWaitCursor = False
                Cursor = Cursors.Default
            End Try

            If oWetter.Success = False Then
                Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Keine Wetterdaten",
                                   "Für Fundort und Datum der Beobachtung konnten keine Wetterdaten abgerufen werden.",
                                   "Wetterdaten abrufen",
                                   System.Windows.Forms.MessageBoxButtons.OK,
                                   System.Windows.Forms.MessageBoxIcon.Information,
                                   System.Windows.Forms.MessageBoxDefaultButton.Button1)
                Return
            End If

            ' Only the weather section is reloaded, and only after a successful fetch and store.
            RefreshInfoWetter()
        End Sub

        Private Sub cmdEditFields_Click(sender As Object, e As ContextItemClickEventArgs)
            ShowColumnSelector()
        End Sub

        ''' <summary>
        ''' Two paths. A positive ID_AnzahlTyp edits a configurable count through clsDatenAnzahl:
        ''' empty input deletes it, a number stores it. Otherwise the built-in column named in the
        ''' Tag is edited on the observation. On both paths the input box accepts only digits. The
        ''' grid is rebuilt afterwards whatever the dialog returns. The rights checks run before the
        ''' wait cursor is set.
        ''' </summary>
        Private Sub EditAnzahl(ID_AnzahlTyp As Integer, FieldName As String)
            Dim oAnzahl As clsDatenAnzahl
            Dim Wert As String = ""
            Dim AnzahlTyp As String = ""
            If CanEdit(True) = False Then Return
            If CanEditAnzahlen(True) = False Then Return
            UseWaitCursor = True
            Cursor = Cursors.WaitCursor
            System.Windows.Forms.Application.DoEvents()
            ' Example: Tag "0||7|" arrives here with ID 7, while Tag "0||0|AnzahlAdult" arrives
            ' with ID 0 and the name "AnzahlAdult".
            If ID_AnzahlTyp > 0 Then
                oAnzahl = New clsDatenAnzahl(_App, GUID_Daten, ID_AnzahlTyp)
                If oAnzahl.Anzahl.HasValue Then Wert = oAnzahl.Anzahl.Value.ToString()
                Using InputBox As New frmInputExt(_App.Version.AppTitle, oAnzahl.AnzahlTyp, Wert)
                    With InputBox
                        .IsShowHeader = True
                        .HeaderText = "Anzahl bearbeiten"
                        .IsShowCaption = True
                        .IsMultiLine = False
                        .Height = 175
                        .Width = 350
                        .AllowedChars = "0123456789"
                    End With
                    If InputBox.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                        ' Empty input deletes the count record. Non-empty input is stored only if
                        ' IsNumber accepts it.
                        If InputBox.Value = "" Then
                            oAnzahl.Delete()
                        ElseIf Standard.BaseClasses.clsGlobalFunctions.IsNumber(InputBox.Value) Then
                            oAnzahl.Anzahl = CInt(InputBox.Value)
                            oAnzahl.Store(True)
                        End If
                    End If
                End Using
            Else
                ' Names are compared trimmed and upper-cased, so "anzahladult" and "AnzahlAdult"
                ' are treated alike. An unknown name leaves the caption and value empty.
                Select Case FieldName.Trim().ToUpper()
                    Case "AnzahlJuvenil".ToUpper()
                        AnzahlTyp = "Anzahl juvenil"
                        If Beobachtung.AnzahlJuvenil.HasValue Then Wert = Beobachtung.AnzahlJuvenil.Value.ToString()

                    Case "AnzahlAdult".ToUpper()
                        AnzahlTyp = "Anzahl adult"
                        If Beobachtung.AnzahlAdult.HasValue Then Wert = Beobachtung.AnzahlAdult.Value.ToString()

                    Case "AnzahlTFJuvenil".ToUpper()
                        AnzahlTyp = "Anzahl juvenil (Totfund)"
                        If Beobachtung.AnzahlTFJuvenil.HasValue Then Wert = Beobachtung.AnzahlTFJuvenil.Value.ToString()

                    Case "AnzahlTFAdult".ToUpper()
                        AnzahlTyp = "Anzahl adult (Totfund)"
                        If Beobachtung.AnzahlTFAdult.HasValue Then Wert = Beobachtung.AnzahlTFAdult.Value.ToString()

                    Case "AnzahlWFMaennl".ToUpper()
                        AnzahlTyp = "Anzahl männlich (Wiederfunde)"
                        If Beobachtung.AnzahlWFMaennl.HasValue Then Wert = Beobachtung.AnzahlWFMaennl.Value.ToString()

                    Case "AnzahlWFWeibl".ToUpper()
                        AnzahlTyp = "Anzahl weiblich (Wiederfunde)"
                        If Beobachtung.AnzahlWFWeibl.HasValue Then Wert = Beobachtung.AnzahlWFWeibl.Value.ToString()

                    Case "AnzahlGeschJuvenil".ToUpper()
                        AnzahlTyp = "Anzahl juvenil (geschätzt)"
                        If Beobachtung.AnzahlGeschJuvenil.HasValue Then Wert = Beobachtung.AnzahlGeschJuvenil.Value.ToString()

                    Case "AnzahlGeschAdult".ToUpper()
                        AnzahlTyp = "Anzahl adult (geschätzt)"
                        If Beobachtung.AnzahlGeschAdult.HasValue Then Wert = Beobachtung.AnzahlGeschAdult.Value.ToString()

                    Case "AnzahlGeschGesamt".ToUpper()
                        AnzahlTyp = "Anzahl gesamt (geschätzt)"
                        If Beobachtung.AnzahlGeschGesamt.HasValue Then Wert = Beobachtung.AnzahlGeschGesamt.Value.ToString()
                End Select

                Using InputBox As New frmInputExt(_App.Version.AppTitle, AnzahlTyp, Wert)
                    With InputBox
                        .IsShowHeader = True
                        .HeaderText = "Anzahl bearbeiten"
                        .IsShowCaption = True
                        .IsMultiLine = False
                        .Height = 175
                        .Width = 350
                        .AllowedChars = "0123456789"
                    End With
                    If InputBox.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                        ' Empty input clears the column by setting it to Nothing; numeric input
                        ' sets it.
                        If InputBox.Value = "" Then
                            Select Case FieldName.Trim().ToUpper()
                                Case "AnzahlJuvenil".ToUpper()
                                    Beobachtung.AnzahlJuvenil = Nothing

                                Case "AnzahlAdult".ToUpper()
                                    Beobachtung.AnzahlAdult = Nothing

                                Case "AnzahlTFJuvenil".ToUpper()
                                    Beobachtung.AnzahlTFJuvenil = Nothing

                                Case "AnzahlTFAdult".ToUpper()
                                    Beobachtung.AnzahlTFAdult = Nothing

                                Case "AnzahlWFMaennl".ToUpper()
                                    Beobachtung.AnzahlWFMaennl = Nothing

                                Case "AnzahlWFWeibl".ToUpper()
                                    Beobachtung.AnzahlWFWeibl = Nothing

                                Case "AnzahlGeschJuvenil".ToUpper()
                                    Beobachtung.AnzahlGeschJuvenil = Nothing

                                Case "AnzahlGeschAdult".ToUpper()
                                    Beobachtung.AnzahlGeschAdult = Nothing

                                Case "AnzahlGeschGesamt".ToUpper()
                                    Beobachtung.AnzahlGeschGesamt = Nothing
                            End Select
                        ElseIf Standard.BaseClasses.clsGlobalFunctions.IsNumber(InputBox.Value) Then
                            Select Case FieldName.Trim().ToUpper()
                                Case "AnzahlJuvenil".ToUpper()
                                    Beobachtung.AnzahlJuvenil = CInt(InputBox.Value)

                                Case "AnzahlAdult".ToUpper()
                                    Beobachtung.AnzahlAdult = CInt(InputBox.Value)

                                Case "AnzahlTFJuvenil".ToUpper()
                                    Beobachtung.AnzahlTFJuvenil = CInt(InputBox.Value)

                                Case "AnzahlTFAdult".ToUpper()
                                    Beobachtung.AnzahlTFAdult = CInt(InputBox.Value)

                                Case "AnzahlWFMaennl".ToUpper()
                                    Beobachtung.AnzahlWFMaennl = CInt(InputBox.Value)

                                Case "AnzahlWFWeibl".ToUpper()
                                    Beobachtung.AnzahlWFWeibl = CInt(InputBox.Value)

                                Case "AnzahlGeschJuvenil".ToUpper()
                                    Beobachtung.AnzahlGeschJuvenil = CInt(InputBox.Value)

                                Case "AnzahlGeschAdult".ToUpper()
                                    Beobachtung.AnzahlGeschAdult = CInt(InputBox.Value)

                                Case "AnzahlGeschGesamt".ToUpper()
                                    Beobachtung.AnzahlGeschGesamt = CInt(InputBox.Value)
                            End Select
                        End If

                        ' The observation is stored and the event raised on every OK, even when no
                        ' column name matched.
                        Beobachtung.Store(True)
                        RaiseEvent DatenAnzahlFields_Stored()
                    End If
                End Using
            End If

            RefreshGrid(True, False, False, False, False, False, True)
            UseWaitCursor = False
            Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
        End Sub

        Private Sub DeleteDetail(ID_UF As Integer, UserItem As String)
            If CanEdit(True) = False Then Return
        End Sub

        ''' <summary>
        ''' Opens the field editor for an ID_UF or a user-field name. (0, "") is passed when no row
        ''' identifies a field. Cancel restores the cursor and returns without a rebuild; OK
        ''' rebuilds the grid with a reload.
        ''' </summary>
        Private Sub EditDetail(ID_UF As Integer, UserItem As String)
            If CanEdit(True) = False Then Return

            Using InputForm As New frmEditDetail()
                UseWaitCursor = True
                Cursor = Cursors.WaitCursor
                System.Windows.Forms.Application.DoEvents()
                With InputForm
                    .Application = Application
                    .Add_GUID_Daten(GUID_Daten)
                    .EditFieldsLocked = False
                    .UserItem = UserItem
                    .ID_UF = ID_UF
                    .RefreshForm()
                    If .ShowDialog(ParentForm) <> System.Windows.Forms.DialogResult.OK Then
                        UseWaitCursor = False
                        Cursor = Cursors.Default
                        System.Windows.Forms.Application.DoEvents()
                        Return
                    End If
                End With
            End Using

            RefreshGrid(True, False, False, False, False, False, True)
            UseWaitCursor = False
            Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
        End Sub

        ''' <summary>
        ''' Decodes the focused row's Tag. Any missing, blank or malformed Tag falls back to
        ''' EditDetail(0, ""). Precedence is ID_UF, then ID_AnzahlTyp, then UserItem, then the count
        ''' name. "12||0|" splits into four parts and opens field 12. "0||0|AnzahlAdult" reaches
        ''' EditAnzahl(0, "AnzahlAdult").
        ''' </summary>
        Private Sub cmdEditDetails_Click(sender As Object, e As ContextItemClickEventArgs)
            Dim row As String
            Dim teile As String()
            Dim ID_UF As Integer = 0
            Dim UserItem As String = ""
            Dim AnzahlTyp As String = ""
            Dim ID_AnzahlTyp As Integer = 0
            Dim grdRow As EditorRow
            grdRow = TryCast(PropertyGridEx.FocusedRow, EditorRow)
            If grdRow Is Nothing Then
                EditDetail(0, "")
                Return
            End If

            If grdRow.Tag Is Nothing Then
                EditDetail(0, "")
                Return
            End If

            row = CStr(grdRow.Tag)
            If row.Trim() = "" Then
                EditDetail(0, "")
                Return
            End If

            teile = row.Split("|"c)
            ' A Tag needs exactly four parts; the split keeps empty parts, so "0|Farbe|0|" has
            ' length 4.
            If teile.Length <> 4 Then
                EditDetail(0, "")
                Return
            End If

            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(teile(0).Trim()) Then ID_UF = CInt(teile(0).Trim())
            UserItem = teile(1).Trim()
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(teile(2).Trim()) Then ID_AnzahlTyp = CInt(teile(2).Trim())
            AnzahlTyp = teile(3).Trim()
            If ID_UF > 0 Then
                EditDetail(ID_UF, "")
            ElseIf ID_AnzahlTyp > 0 Then
                EditAnzahl(ID_AnzahlTyp, "")
            ElseIf UserItem <> "" Then
                EditDetail(0, UserItem)
            ElseIf AnzahlTyp.Trim() <> "" Then
                EditAnzahl(0, AnzahlTyp.Trim())
            Else
                EditDetail(0, "")
            End If
        End Sub

        ''' <summary>
        ''' Handles only detail rows. Count rows and unusable Tags return without action, and there
        ''' is no fallback.
        ''' </summary>
        Private Sub DeleteSeletedItem()
            Dim row As String
            Dim teile As String()
            Dim ID_UF As Integer = 0
            Dim UserItem As String = ""
            Dim AnzahlTyp As String = ""
            Dim ID_AnzahlTyp As Integer = 0
            Dim grdRow As EditorRow
            grdRow = TryCast(PropertyGridEx.FocusedRow, EditorRow)
            If grdRow Is Nothing Then Return
            If grdRow.Tag Is Nothing Then Return
            row = CStr(grdRow.Tag)
            If row.Trim() = "" Then Return
            teile = row.Split("|"c)
            If teile.Length <> 4 Then Return
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(teile(0).Trim()) Then ID_UF = CInt(teile(0).Trim())
            UserItem = teile(1).Trim()
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(teile(2).Trim()) Then ID_AnzahlTyp = CInt(teile(2).Trim())
            AnzahlTyp = teile(3).Trim()
            If ID_UF > 0 Then
                DeleteDetail(ID_UF, "")
            ElseIf UserItem <> "" Then
                DeleteDetail(0, UserItem)
            End If
        End Sub

        ''' <summary>
        ''' The same decoding and precedence as cmdEditDetails_Click, used for double-click and the
        ''' Enter key; the two must be kept in step.
        ''' </summary>
        Private Sub EditSelectedItem()
            Dim row As String
            Dim teile As String()
            Dim ID_UF As Integer = 0
            Dim UserItem As String = ""
            Dim AnzahlTyp As String = ""
            Dim ID_AnzahlTyp As Integer = 0
            Dim grdRow As EditorRow
            grdRow = TryCast(PropertyGridEx.FocusedRow, EditorRow)
            If grdRow Is Nothing Then
                EditDetail(0, "")
                Return
            End If

            If grdRow.Tag Is Nothing Then
                EditDetail(0, "")
                Return
            End If

            row = CStr(grdRow.Tag)
            If row.Trim() = "" Then
                EditDetail(0, "")
                Return
            End If

            teile = row.Split("|"c)
            If teile.Length <> 4 Then
                EditDetail(0, "")
                Return
            End If

            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(teile(0).Trim()) Then ID_UF = CInt(teile(0).Trim())
            UserItem = teile(1).Trim()
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(teile(2).Trim()) Then ID_AnzahlTyp = CInt(teile(2).Trim())
            AnzahlTyp = teile(3).Trim()
            If ID_UF > 0 Then
                EditDetail(ID_UF, "")
            ElseIf ID_AnzahlTyp > 0 Then
                EditAnzahl(ID_AnzahlTyp, "")
            ElseIf UserItem <> "" Then
                EditDetail(0, UserItem)
            ElseIf AnzahlTyp.Trim() <> "" Then
                EditAnzahl(0, AnzahlTyp.Trim())
            Else
                EditDetail(0, "")
            End If
        End Sub

        Private Sub PropertyGridEx_ControlDoubleClick(Sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles PropertyGridEx.ControlDoubleClick
            EditSelectedItem()
        End Sub

        Private Sub PropertyGridEx_ItemClick(Row As EditorRow) Handles PropertyGridEx.ItemClick
            Dim Wert_String As String = CStr(clsGlobalFunctions.NZ(PropertyGridEx.GetRowValue(Row), ""))
            If Wert_String.Trim() = "" Then Return
            If Wert_String.StartsWith("http") = False Then Wert_String = "http://" & Wert_String
            Try
                Standard.BaseClasses.clsProzess.Oeffnen(Wert_String)
            Catch ex As Exception
                _App.ShowErrorMessage(ex, "Verweis: " & Wert_String, True)
            End Try
        End Sub

        Private Sub Daten_AdditionalFields_Stored() Handles Daten_AdditionalFields.Stored
            RaiseEvent AdditionalFields_Stored()
        End Sub

        Private Sub Daten_AdditionalFields_VisibleFieldsChanged() Handles Daten_AdditionalFields.VisibleFieldsChanged
            ' Content heights are re-fitted because the child's GewuenschteHoehe follows its
            ' visible fields.
            ApplyInhaltshoehen()
            RaiseEvent VisibleFieldsChanged()
        End Sub

        Private Sub cmdKorrekturElemente_Add_Click(sender As Object, e As ContextItemClickEventArgs)
            ' Opens the editor with an empty GUID_KorrekturElement and the current GUID_Daten. The
            ' list is reloaded only on OK. Whether this is allowed is controlled by the button's
            ' enablement in RefreshButtons.
            Using KE As New frmEditKorrekturElement()
                With KE
                    .Application = _App
                    .GUID_KorrekturElement = ""
                    .GUID_Daten = GUID_Daten
                    If .ShowDialog(ParentForm) = System.Windows.Forms.DialogResult.OK Then KorrekturElemente.RefreshGrid()
                End With
            End Using
        End Sub

        Private Sub cmdKorrekturElemente_Edit_Click(sender As Object, e As ContextItemClickEventArgs)
            KorrekturElemente.EditSelectedKorrekturElement()
        End Sub

        Private Sub KorrekturElemente_AuswahlGeaendert() Handles KorrekturElemente.AuswahlGeaendert
            ' Bearbeiten-Button je nach Auswahl aktivieren/deaktivieren
            If cmdKorrekturElemente_Edit Is Nothing Then Return
            ' Uses the same rule as RefreshButtons so both places agree.
            cmdKorrekturElemente_Edit.Enabled = GUID_Daten.Trim() <> "" AndAlso KorrekturElemente.HatAuswahl
        End Sub

        Private Sub FileViewer_InhaltGeaendert() Handles FileViewer.InhaltGeaendert
            ' Dateien-Überschrift sofort aktualisieren
            SetzeUeberschrift(_grpFiles, "Bilder und Dokumente", FileViewer.NumImages + FileViewer.NumFiles)
            ' Files can change the required minimum height, so it is recomputed whenever the
            ' content changes.
            DateienMindesthoeheSetzen()
        End Sub

        Private Sub cmdKorrekturElemente_ShowAbgeschlossen_Click(sender As Object, e As ContextItemClickEventArgs)
            ' Flips the child's flag and then only refreshes the button states, which updates the
            ' check mark.
            IsShowClosedKorrekturElemente = Not IsShowClosedKorrekturElemente
            RefreshButtons()
        End Sub

        Private Sub PropertyGridEx_ControlKeyDown(Sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles PropertyGridEx.ControlKeyDown
            ' Enter is the only key handled and opens the same editor as a double-click.
            Select Case e.KeyCode
                Case System.Windows.Forms.Keys.Enter
                    EditSelectedItem()
            End Select
        End Sub

        Private Sub ZwischengespeicherteDialogeFreigeben(sender As Object, e As System.EventArgs) Handles Me.Disposed
            ' The dialog is created lazily, so it may be Nothing; the null-conditional call covers
            ' that.
            _ColSelection?.Dispose()
        End Sub

#End Region
    End Class
End Namespace
