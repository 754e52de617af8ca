' Exposes the state of an add-in data control: the selected record, edit and add permissions, and
' per-add-in-type settings stored in the registry. All data access goes through a lazily built
' clsAddInDataList, which is re-synced to the current AddInType, Aufnahme and Ort on every read.
' Setting Application clears the location, the recording and the list, then initialises the
' control. The AddInType, DetailModus and IsShowFilterBar setters use _App without a null check,
' so Application has to be set before them. Changing AddInType reloads the detail mode for that
' type, rebuilds the menus and navigates once the control is initialised.
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Components.clsGlobalFunctions.TableNames
Imports NORNERIO.Standard.Controls.DevEx.frmColumnSelection
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx.frmColumnSelection.enumColumnPosition
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Menu

Namespace DevEx
    Partial Public Class Zusatzmodule
        Inherits Standard.Controls.DevEx.ctlBase

#Region "Events"

        ''' <summary>
        ''' Shadows hides any SelectionChanged declared in ctlBase, so handlers attached through a
        ''' ctlBase reference are not wired to this event.
        ''' </summary>
        Public Shadows Event SelectionChanged As SelectionChangedEventHandler

#End Region ' Events

#Region "Properties"

        Public ReadOnly Property GUID_Daten_Selected As String
            Get
                ' With no row selected this returns an empty string rather than failing on index
                ' 0.
                If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Return ""

                ' Only the first selected row counts when several are selected; its GUID_Daten
                ' goes through FormatGUID_Std.
                Return FormatGUID_Std(GridGroupingControl.AusgewaehlterWert(0, FN_DatenTable.GUID_Daten))
            End Get
        End Property

        Private ReadOnly Property FirstVisibleField As String
            Get
                Return GridGroupingControl.SpaltenNamen(0)
            End Get
        End Property

        Public ReadOnly Property IsUseAufnahme As Boolean
            Get
                Return AddInDataList.IsUseAufnahme
            End Get
        End Property

        ''' <summary>
        ''' Default property, so instance(type) works as an indexer; the AddInDataList getter
        ''' re-syncs type, recording and location before the lookup.
        ''' </summary>
        Default Public ReadOnly Property ID_Arten(ByVal AddInType As clsEnums.eAddInType) As List(Of Integer)
            Get
                Return AddInDataList.ID_Arten(AddInType)
            End Get
        End Property

        Public ReadOnly Property ID_Gruppe As Integer
            Get
                Return AddInDataList.ID_Gruppe
            End Get
        End Property

        ''' <summary>
        ''' Eine Liste der als Spalten verfügbaren Standardfelder.
        ''' </summary>
        Public ReadOnly Property VisibleColumns As List(Of String)
            Get
                ' The same "|"-joined default feeds both registry reads, so a type with no saved
                ' settings shows every standard field in list order.
                Const RegValueName As String = "Columns"
                'Alle als Spalte verfügbaren Felder im Gitter aufnehmen
                Dim res As New List(Of String)
                Dim TempString As New System.Text.StringBuilder

                For Each Col As String In AddInDataList.StdFields
                    ' Builds the default as uppercase, trimmed names joined by "|", for example
                    ' standard fields "Art " and "datum" give "ART|DATUM".
                    If TempString.ToString = "" Then
                        TempString.Append(Col.ToString.Trim.ToUpper)
                    Else
                        TempString.Append("|" & Col.ToString.Trim.ToUpper)
                    End If
                Next

                'Liste der gewünschten und verfügbaren Spalten
                Dim tempRegString As String = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, RegistryName, RegValueName, TempString.ToString).ToUpper
                ' Both registry values are uppercased, so the Contains test below is effectively
                ' case-insensitive.
                Dim RegStringArray() As String = tempRegString.Split("|"c) 'Nach eigener Liste sortieren

                'Sortierte Spalten der Listensicht holen
                tempRegString = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, RegistryName, "ColumnsPosition", TempString.ToString).ToUpper
                Dim PosArray() As String = tempRegString.Split("|"c) 'Nach eigener Liste sortieren

                ' The result follows the ColumnsPosition order and keeps only names also found in
                ' Columns, for example Columns "A|B|C" and ColumnsPosition "C|A|D" give C, A.
                For Each spalte In PosArray
                    If RegStringArray.Contains(spalte) Then res.Add(spalte)
                Next

                Return res
            End Get
        End Property

        Public Property IsWriteProtected() As Boolean
            Get
                Return _IsWriteProtected
            End Get
            Set(ByVal value As Boolean)
                ' The field is stored first because each child control is assigned through the
                ' IsWriteProtected getter, which must already return the new value. RefreshEnabled
                ' runs last so buttons reflect the new state.
                Me._IsWriteProtected = value
                Me.Zusatzmodule_Details_Biber.IsWriteProtected = Me.IsWriteProtected
                Me.Zusatzmodule_Details_Fledermaeuse.IsWriteProtected = Me.IsWriteProtected
                Me.Zusatzmodule_Details_Grossvoegel.IsWriteProtected = Me.IsWriteProtected
                Me.Zusatzmodule_Dokumentation.IsWriteProtected = Me.IsWriteProtected
                Me.Zusatzmodule_Journal.IsWriteProtected = Me.IsWriteProtected
                Me.Zusatzmodule_Biberrevieritems.IsWriteProtected = Me.IsWriteProtected
                Me.RefreshEnabled()
            End Set
        End Property

        ''' <summary>
        '''  Gibt den Schreibschutz bei der Bearbeitung von Daten an
        ''' </summary>
        ''' <remarks>
        ''' Aufgrund der Versionsprüfung möglicher schreibender Zugriff noch nicht sicher.
        ''' </remarks>
        Public ReadOnly Property CanEdit() As Boolean
            Get
                ' _App is tested first because the later checks, and the AddInDataList getter,
                ' dereference it.
                If _App Is Nothing Then Return False
                If IsWriteProtected Then Return False
                If Not _App.CanEditFileDataBase Then Return False 'Kein Bearbeitungsrecht auf die Access Tabellen
                If Not AddInDataList.CanEditData Then Return False

                Return True
            End Get
        End Property

        ''' <summary>
        '''  gibt den Schreibschutz beim Anfügen von Datensätzen an
        ''' </summary>
        ''' <remarks>
        ''' Aufgrund der Versionsprüfung möglicher schreibender Zugriff noch nicht sicher.
        ''' </remarks>
        Public ReadOnly Property CanAddBeobachtung() As Boolean
            Get
                If _App Is Nothing Then Return False
                ' Reaching the version limit blocks adding records only; CanEdit does not check
                ' it.
                If _App.Version.IsLimitReached Then Return False
                If IsWriteProtected Then Return False
                If Not _App.CanEditFileDataBase Then Return False 'Kein Bearbeitungsrecht auf die Access Tabellen

                ' A new record needs a parent: the current recording when the add-in type uses
                ' recordings, otherwise the current location.
                If AddInDataList.IsUseAufnahme Then
                    If _Aufnahme Is Nothing Then Return False
                Else
                    If _Ort Is Nothing Then Return False
                End If

                If Not AddInDataList.CanAddData Then Return False

                Return True
            End Get
        End Property

        ''' <summary>
        '''  Gibt an, ob in AK_Datenbank eine Aufnahme angefügt werden kann.
        ''' </summary>
        ''' <remarks>
        ''' Aufgrund der Versionsprüfung möglicher schreibender Zugriff noch nicht sicher.
        ''' </remarks>
        Public ReadOnly Property CanAddAufnahme() As Boolean
            Get
                If _App Is Nothing Then Return False
                If IsWriteProtected Then Return False
                If Not _App.CanEditFileDataBase Then Return False 'Kein Bearbeitungsrecht auf die Access Tabellen
                ' Recordings can only be added for add-in types that work with them.
                If Not AddInDataList.IsUseAufnahme Then Return False
                If Not AddInDataList.CanAddData Then Return False

                Return True
            End Get
        End Property

        Public ReadOnly Property NavigationInProgress() As Boolean
            Get
                Return _NavigationInProgress
            End Get
        End Property

        Public ReadOnly Property LoadInProgress() As Boolean
            Get
                Return _LoadInProgress
            End Get
        End Property
        ''' <summary>
        ''' The list is created on first use, bound to _App, and reused afterwards. Each read pushes
        ''' the current AddInType and GUIDs into it only when they differ, so unchanged state is not
        ''' reassigned.
        ''' </summary>
        Private ReadOnly Property AddInDataList() As clsAddInDataList
            Get
                If _AddInDataList Is Nothing Then
                    _AddInDataList = New clsAddInDataList
                    _AddInDataList.Application = _App
                End If

                If _AddInDataList.AddInType <> Me.AddInType Then
                    _AddInDataList.AddInType = Me.AddInType
                End If

                'Aufnahme
                If Not _Aufnahme Is Nothing Then
                    ' A null _Aufnahme leaves the list's GUID_Aufnahme as it was; only a non-null
                    ' recording with a different GUID replaces it.
                    If GUID_Equal(_AddInDataList.GUID_Aufnahme, _Aufnahme.GUID_Aufnahme) = False Then
                        _AddInDataList.GUID_Aufnahme = _Aufnahme.GUID_Aufnahme
                    End If
                End If

                'Ort
                If Not _Ort Is Nothing Then
                    If GUID_Equal(_AddInDataList.GUID_Ort, _Ort.GUID_Ort) = False Then
                        _AddInDataList.GUID_Ort = _Ort.GUID_Ort
                    End If
                ElseIf _AddInDataList.IsUseAufnahme = False AndAlso _AddInDataList.GUID_Ort <> "" Then
                    _AddInDataList.GUID_Ort = ""
                End If

                Return _AddInDataList
            End Get
        End Property

#Region "Properties with change events (3)"

        Public Property Application() As clsApplication
            Get
                Return _App
            End Get
            Set(ByVal value As clsApplication)
                ' Assigning Nothing is ignored and keeps the previous application and state.
                If value Is Nothing Then Exit Property

                _App = value
                _Ort = Nothing
                _Aufnahme = Nothing


                ' The list is dropped so the next access builds one bound to the new _App.
                _AddInDataList = Nothing 'wird beim nächsten Zugriff neu erzeugt.

                ' InitControl runs before SetApplication.
                Me.InitControl()
                Me.SetApplication()
            End Set
        End Property

        Public Property AddInType() As clsEnums.eAddInType
            Get
                Return _AddInType
            End Get
            Set(ByVal value As clsEnums.eAddInType)
                ' A type with a blank description, or one the list reports as unavailable, is
                ' replaced by Aufnahmen before the equality check.
                If value.GetEnumDescription.Trim = "" Then value = clsEnums.eAddInType.Aufnahmen 'Aufnahmen als Standard
                If Not AddInDataList.IsAddInAvailable(value) Then value = clsEnums.eAddInType.Aufnahmen 'Muss der Standardwert sein
                If _AddInType = value Then Exit Property

                'prüfen, ob die derzeitige Aufnahme bzw. Ort verändert worden sind.
                If _IsInit AndAlso Not _Aufnahme Is Nothing Then
                    Dim ult As String = ""
                    If Not Aufnahme_Store(True, ult, True) Then
                        RaiseEvent AddInTypeChanged()
                        Exit Property
                    End If
                End If

                ' The recording is cleared before the type changes because it belongs to the
                ' previous type.
                _Aufnahme = Nothing ' Aufnahme zurücksetzen. 
                _AddInType = value
                Me.Zusatzmodule_Daten.AddInType = Me.AddInType

                ' RegistryName already reflects the new type here, so each type restores its own
                ' mode; the default "104" is converted to eDetailModus, and the DetailModus setter
                ' falls back to MapViewer if the value isn't allowed.
                DetailModus = CType(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, Me.RegistryName, "DetailModus", "104"), eDetailModus)

                RefreshDesign() 'Menüleisten zusammenbauen 

                ' Navigation happens only after initialisation, so an early assignment just sets
                ' up the design.
                If _IsInit Then Navigate(clsEnums.eNavigation.Current)

                RaiseEvent AddInTypeChanged()

                ' Saved under cRegistryName instead of the per-type RegistryName, so one value is
                ' kept across all types.
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastAddInType", CStr(_AddInType)) 'bei der nächsten Sitzung wieder auswählen
            End Set
        End Property

        Private ReadOnly Property ID_AddIn_In_SQL() As String
            Get
                ' Aufnahmen yields an empty string; Großvögel and Gebietsbetreuer share one
                ' comma-separated list of both enum values; every other type yields its own
                ' integer value, converted to text.
                Select Case AddInType
                    Case eAddInType.Aufnahmen
                        Return "" '## Platzhalter für einen "Fehler".
                    Case eAddInType.Großvögel, eAddInType.Gebietsbetreuer
                        Return CInt(eAddInType.Großvögel) & "," & CInt(eAddInType.Gebietsbetreuer)

                    Case Else
                        Return CInt(AddInType)
                End Select
            End Get
        End Property

        Public ReadOnly Property AllowedDetailModus As List(Of eDetailModus)
            Get
                Dim res As New List(Of eDetailModus)
                ' Types not listed, such as Gebietsbetreuer, get an empty list, so any DetailModus
                ' assignment for them resolves to MapViewer.
                Select Case AddInType
                    Case eAddInType.Biber
                        res.Add(eDetailModus.Biberrevierdetails)
                        res.Add(eDetailModus.MapViewer)
                        res.Add(eDetailModus.Biberrevierkarte)
                        res.Add(eDetailModus.Ortsdaten)
                        res.Add(eDetailModus.Biber_Details) 'Andere als Details für Biberreviere erlaubt
                        res.Add(eDetailModus.Journal_Gefaehrdungen)
                        res.Add(eDetailModus.Journal_Konflikte)
                        res.Add(eDetailModus.Journal_Massnahmen)

                    Case eAddInType.Gewaesser
                        res.Add(eDetailModus.MapViewer)
                        res.Add(eDetailModus.Ortsdaten)

                    Case eAddInType.Fledermäuse
                        res.Add(eDetailModus.MapViewer)
                        res.Add(eDetailModus.Ortsdaten)
                        res.Add(eDetailModus.Fledermaeuse_Details)
                        res.Add(eDetailModus.Dokumentation)

                    Case eAddInType.Aufnahmen  'Standardwerte
                        res.Add(eDetailModus.MapViewer)
                        res.Add(eDetailModus.Ortsdaten)
                        res.Add(eDetailModus.Journal_Gefaehrdungen)
                        res.Add(eDetailModus.Journal_Konflikte)
                        res.Add(eDetailModus.Journal_Massnahmen)

                    Case eAddInType.Fläche
                        res.Add(eDetailModus.MapViewer)
                        res.Add(eDetailModus.Ortsdaten)

                    Case eAddInType.Fische
                        res.Add(eDetailModus.Fische_Details)
                        res.Add(eDetailModus.MapViewer)
                        res.Add(eDetailModus.Ortsdaten)

                    Case eAddInType.Großvögel
                        res.Add(eDetailModus.Großvoegel_Details)
                        res.Add(eDetailModus.MapViewer)
                        res.Add(eDetailModus.Ortsdaten)

                    Case eAddInType.Gewoelle
                        res.Add(eDetailModus.Gewoelle_Details)
                        res.Add(eDetailModus.MapViewer)
                        res.Add(eDetailModus.Ortsdaten)

                End Select
                Return res
            End Get
        End Property

        ''' <summary>
        ''' Spiegelt den aktuellen Zustand der Sortierleiste wieder.
        ''' </summary>
        Public Property IsShowFilterBar() As Boolean
            Get
                If _App Is Nothing Then Return False

                ' The stored "0"/"1" string is converted implicitly to Boolean, so "1" gives True
                ' and "0" gives False.
                Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, Me.RegistryName, "IsShowFilterBar", "0")
            End Get
            Set(ByVal value As Boolean)
                ' The setting is persisted first, then pushed to the grid.
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, Me.RegistryName, "IsShowFilterBar", IIf(value, "1", "0"))
                GridGroupingControl.IsShowFilterBar = value
            End Set
        End Property

        Public Property DetailModus() As eDetailModus
            Get
                Return _DetailModus
            End Get
            Set(ByVal value As eDetailModus)
                ' A mode not allowed for the current type becomes MapViewer; the comparison runs
                ' after this substitution, so a disallowed value can still cause a change.
                If AllowedDetailModus.Contains(value) = False Then value = eDetailModus.MapViewer 'Eine Standardeinstellung, damit immer etwas angezeigt wird.
                If value = _DetailModus Then Exit Property
                _DetailModus = value

                ' Saved per type through RegistryName, matching the read in the AddInType setter.
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, Me.RegistryName, "DetailModus", CStr(_DetailModus))

                Me.RefreshDesign() 'zugehörige Buttons wieder einblenden.
                Me.RefreshMap() 'Ebenen an Datentypen anpassen
            End Set
        End Property

        Private ReadOnly Property RegistryName() As String
            Get
                ' Each add-in type gets its own settings key, for example a type with value 5 uses
                ' "UserControls.Zusatzmodule_5".
                Return "UserControls.Zusatzmodule_" & CInt(Me.AddInType)
            End Get
        End Property

        Public Property Aufnahme() As clsAufnahme
            Get
                Return _Aufnahme
            End Get
            Set(ByVal value As clsAufnahme)
                ' Assigning Nothing only reloads the data; the stored recording is left as it is.
                If value Is Nothing Then
                    Me.RefreshData(True)
                Else
                    ' Types that don't use recordings ignore the assignment completely, including
                    ' the refresh.
                    If Not IsUseAufnahme Then Exit Property

                    Me.UseWaitCursor = True
                    Me.Cursor = Cursors.WaitCursor
                    ' DoEvents lets the wait cursor paint before the load blocks the UI thread.
                    System.Windows.Forms.Application.DoEvents()

                    ' The location is cleared so the recording alone decides what the data list
                    ' loads.
                    _Ort = Nothing
                    _Aufnahme = value
                    Me.RefreshData(True)
                    RefreshEnabled()
                    Me.UseWaitCursor = False
                    Me.Cursor = Cursors.Default
                    System.Windows.Forms.Application.DoEvents()

                End If
            End Set
        End Property

#End Region ' Properties with change events (3)

#Region "Properties without change events (3)"

        'Diese Werte unterstützen die Erstellung einer neuen Aufnahme aus den Daten.
        Private ReadOnly Property GUID_Herkunft As String
            Get
                ' Only Gewoelle supplies a source for a new recording built from the data; every
                ' other type returns an empty string.
                Select Case Me.AddInType
                    Case Is = eAddInType.Gewoelle
                        Return Me.Zusatzmodule_Daten_Gewoelle.GUID_Herkunft

                    Case Else
                        Return ""

                End Select
            End Get
        End Property

        Private ReadOnly Property GUID_Sammlung As String
            Get
                ' Same rule as GUID_Herkunft: only Gewoelle supplies a collection GUID.
                Select Case Me.AddInType
                    Case Is = eAddInType.Gewoelle
                        Return Me.Zusatzmodule_Daten_Gewoelle.GUID_Sammlung

                    Case Else
                        Return ""

                End Select
            End Get
        End Property

        Private ReadOnly Property GUID_Bestimmer As String
            Get
                ' Same rule as GUID_Herkunft: only Gewoelle supplies the GUID of the person who
                ' made the identification.
                Select Case Me.AddInType
                    Case Is = eAddInType.Gewoelle
                        Return Me.Zusatzmodule_Daten_Gewoelle.GUID_Bestimmer

                    Case Else
                        Return ""

                End Select
            End Get
        End Property

#End Region ' Properties without change events (3)


#End Region ' Properties


    End Class
End Namespace
