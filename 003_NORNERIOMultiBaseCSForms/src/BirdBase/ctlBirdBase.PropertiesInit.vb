' Holds the ringing view's state flags, its lazily built helper objects and the properties that
' persist view settings in the registry. It also contains the setup path that configures the three
' grids and the splitters, plus the routines that fill the ringing fields and move a ringing to
' the trash. Setting Application resets the init flag and calls Init. Init returns early until an
' application with an open OLE DB connection is present, then runs once, ending in RefreshForm.
' RefreshForm marks a load in progress around ReloadData, so LoadInProgress can be checked while
' the list and buttons refresh.
Imports System.ComponentModel
Imports System.Text
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports Syncfusion.Drawing

Namespace BirdBase
    Partial Public Class ctlBirdBase
        Inherits System.Windows.Forms.UserControl

#Region "Declarations"

#Region "Events"

        ''' <summary>
        ''' Raised by the IsShowDetails setter only after the new value is saved and the layout and
        ''' details have been refreshed.
        ''' </summary>
        Public Event IsShowDetailsChanged As IsShowDetailsChangedEventHandler

        Public Event SelectionChanged As SelectionChangedEventHandler

#End Region

#Region "Subforms"

#End Region

#Region "Members"

        Private _DruckIconsField As String = ""







        ''' <summary>
        ''' True only while RefreshForm is running, and exposed read-only through LoadInProgress.
        ''' </summary>
        Private _LoadInProgress As Boolean = False

        ''' <summary>
        ''' Lets Init run its full setup once. The Application setter clears it so that a newly
        ''' assigned application runs the setup again.
        ''' </summary>
        Private _IsInit As Boolean = False

        Private _GUID_Daten_Selected As String = ""

        Private _NavigationInProgress As Boolean = False

#End Region

#End Region

#Region "Properties"

        Public ReadOnly Property NavigationInProgress() As Boolean
            Get
                Return _NavigationInProgress
            End Get
        End Property

        ''' <summary>
        ''' Created on first read with the _App current at that moment. The getter never rebuilds
        ''' it, even if Application changes later.
        ''' </summary>
        Private ReadOnly Property Mapping() As NORNERIO.MultiBaseCS.Interfaces.clsMapping_BirdBase
            Get
                If _Mapping Is Nothing Then _Mapping = New NORNERIO.MultiBaseCS.Interfaces.clsMapping_BirdBase(_App)
                Return _Mapping
            End Get
        End Property

        ''' <summary>
        ''' Reading this also creates Mapping if needed, because the converter is built on that
        ''' mapping object.
        ''' </summary>
        Private ReadOnly Property Converter() As NORNERIO.MultiBaseCS.Interfaces.clsConverter_BirdBase
            Get
                If _Converter Is Nothing Then _Converter = New NORNERIO.MultiBaseCS.Interfaces.clsConverter_BirdBase(_App, Mapping, Nothing, Nothing)
                Return _Converter
            End Get
        End Property

        Public ReadOnly Property Flag_KorrekturDataValid() As Boolean
            Get
                Return Beobachtungen.Flag_KorrekturDataValid
            End Get
        End Property

        Public ReadOnly Property CountErrors() As Integer
            Get
                Return Beobachtungen.CountErrors
            End Get
        End Property

        ''' <summary>
        ''' Name of the leftmost visible column of the main grid, taken from index 0 of
        ''' VisibleColumns.
        ''' </summary>
        Private ReadOnly Property FirstVisibleField() As String
            Get
                Return GridGroupingControl.TableDescriptor.VisibleColumns.Item(0).Name
            End Get
        End Property

        Public ReadOnly Property HasBeringung() As Boolean
            Get
                Return Beobachtungen.HasBeringung
            End Get
        End Property

        Public ReadOnly Property HasWiederfunde() As Boolean
            Get
                Return Beobachtungen.HasWiederfunde
            End Get
        End Property

        ''' <summary>
        ''' Returns Nothing while no application is set, so the helper is never built without one
        ''' and callers must allow for Nothing.
        ''' </summary>
        Private ReadOnly Property BriefEditor() As clsBriefEditor
            Get
                If _App Is Nothing Then Return Nothing
                If _BriefEditor Is Nothing Then _BriefEditor = New clsBriefEditor(_App)
                Return _BriefEditor
            End Get
        End Property

        ''' <summary>
        ''' Same pattern as BriefEditor: Nothing without an application, otherwise one instance
        ''' created on first use.
        ''' </summary>
        Private ReadOnly Property Functions() As clsBirdBaseFunctions
            Get
                If _App Is Nothing Then Return Nothing
                If _Functions Is Nothing Then _Functions = New clsBirdBaseFunctions(_App)
                Return _Functions
            End Get
        End Property

        Public ReadOnly Property LoadInProgress() As Boolean
            Get
                Return _LoadInProgress
            End Get
        End Property

        ''' <summary>
        ''' Unlike the other lazy getters, this one keeps the map in _App.Objects under the Map key
        ''' instead of a field. Later reads, and any other code that fetches that key, get the same
        ''' instance. It does not check _App for Nothing first.
        ''' </summary>
        Private ReadOnly Property Map() As clsMap
            Get
                If Not _App.Objects.Exists(clsApplication_Objects.eObjects.Map) Then
                    Dim tmpMap As New clsMap()
                    With tmpMap
                        .Application = Application
                        .Result_RasterValueLength = 5
                    End With
                    _App.Objects.AddObject(clsApplication_Objects.eObjects.Map, tmpMap)
                End If
                Return _App.Objects.GetObject(clsApplication_Objects.eObjects.Map)
            End Get
        End Property

        Public ReadOnly Property Beobachtungen() As clsBirdBaseBeobachtungen
            Get
                If _Beobachtungen Is Nothing Then _Beobachtungen = New clsBirdBaseBeobachtungen(_App)
                Return _Beobachtungen
            End Get
        End Property

        ''' <summary>
        ''' A Nothing value is ignored and the current application is kept. The details control gets
        ''' the application before Init runs, and clearing _IsInit makes Init redo the whole setup
        ''' for the new application.
        ''' </summary>
        <Browsable(False)>
        Public Property Application As clsApplication
            Get
                Return _App
            End Get
            Set(value As clsApplication)
                If value Is Nothing Then Exit Property
                _App = value
                _IsInit = False
                CtlBirdBaseDetails.Application = _App
                Init()
            End Set
        End Property

        ''' <summary>
        ''' Stored in the registry as "0" or "1" with a default of "0", so details start hidden. The
        ''' string is converted to Boolean on return.
        ''' </summary>
        Public Property IsShowDetails() As Boolean
            Get
                Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowDetails", "0")
            End Get
            Set(value As Boolean)
                ' Returning early when the value is unchanged skips the registry write, both
                ' refreshes and the event. The value must be saved before RefreshDesign runs,
                ' because RefreshDesign reads it back from the registry.
                If IsShowDetails = value Then Exit Property
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowDetails", IIf(value, "1", "0"))
                RefreshDesign()
                RefreshDetails()
                RaiseEvent IsShowDetailsChanged()
            End Set
        End Property

        ''' <summary>
        ''' Defaults to "1", so removal of duplicate references is on until the user turns it off. A
        ''' change refreshes the buttons and refills the reference grid.
        ''' </summary>
        Public Property IsRemoveDuplicateVerweise() As Boolean
            Get
                Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsRemoveDuplicateVerweise", "1")
            End Get
            Set(value As Boolean)
                If IsRemoveDuplicateVerweise = value Then Exit Property
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsRemoveDuplicateVerweise", IIf(value, "1", "0"))
                RefreshButtons()
                FillDataGridVerweise(False)
            End Set
        End Property

        Public ReadOnly Property Beringung_GUID_Daten() As String
            Get
                Return Beobachtungen.Beringung.GUID_Daten
            End Get
        End Property

        ''' <summary>
        ''' With nothing selected this falls back to the current ringing's GUID. With several rows
        ''' selected it returns their GUIDs joined by "|", through SelectedValues.
        ''' </summary>
        Public ReadOnly Property Selected_GUID_Daten() As String
            Get
                If NumSelected = 0 Then Return Beringung_GUID_Daten
                Return Me.SelectedValues("GUID_Daten")
            End Get
        End Property

        ''' <summary>
        ''' Counts the rows of table 0 in the Beobachtungen data set, not the records shown in the
        ''' grid.
        ''' </summary>
        Public ReadOnly Property NumRows() As Integer
            Get
                Return Beobachtungen.DataSet.Tables(0).Rows.Count
            End Get
        End Property

        Public ReadOnly Property NumSelected() As Integer
            Get
                Return GridGroupingControl.Table.SelectedRecords.Count
            End Get
        End Property

        ''' <summary>
        ''' Default property that joins one field's value from each selected record with "|". Null
        ''' values become "" through NZ. For example, three selected rows holding "A", null and "C"
        ''' give "A||C".
        ''' </summary>
        Default Public ReadOnly Property SelectedValues(ByVal FieldName As String) As String
            Get
                ' This early return also protects the Remove below, which would get a start index
                ' of -1 on an empty builder and throw.
                If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return ""
                Dim sb As New StringBuilder
                For Each SelectedRecord As Syncfusion.Grouping.SelectedRecord In GridGroupingControl.Table.SelectedRecords
                    sb.Append(clsGlobalFunctions.NZ(SelectedRecord.Record.GetData.Item(FieldName), "").ToString & "|")
                Next
                ' Drops the trailing "|" that the loop appends after the last value.
                sb.Remove(sb.Length - 1, 1)
                Return sb.ToString
            End Get
        End Property

#End Region

        Public Sub New()

            ' Dieser Aufruf ist erforderlich.
            InitializeComponent()
            ToolTip.SetToolTip(txtDatum, "Beringungsdatum auswählen")

        End Sub

        ''' <summary>
        ''' Requires an application, an existing OLE DB connection and a setup that has not run yet.
        ''' If any of these fails it returns silently with _IsInit still False, so a later call can
        ''' try again.
        ''' </summary>
        Public Sub Init()

            If _App Is Nothing Then Exit Sub
            If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
            If _IsInit Then Exit Sub

            cmdShowInMapBeringung.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.globe)
            cmdShowInMapFlugstrecke.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.menu_points)
            cmdReloadList.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.refresh2)
            cmdColumnSelector.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.list_point)
            cmdMenuAllgemein.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.menu)
            cmdMenuArt.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.menu)
            cmdEditOrt.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.edit)
            cmdRemoveDuplicateVerweise.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.trash)

            ' Gives the main grid its standard and full column sets from Beobachtungen. The
            ' captions are set here and again in the configuration block below.
            GridGroupingControl.SetStdColumns(Beobachtungen.StdFields)
            GridGroupingControl.SetAllColumns(Beobachtungen.AllFields)
            GridGroupingControl.ColumnCaptions = Beobachtungen.ColumnCaptions
            _App.NetObjects.BirdBaseZentralen.FillZentralen()

            ' Icons are scaled into a 19x16 list with a 3-pixel horizontal offset. They are added
            ' in order, so flag_red gets index 0 and info gets index 1.
            _ImageListVerweise = New System.Windows.Forms.ImageList()
            _ImageListVerweise.ImageSize = New System.Drawing.Size(19, 16)
            _ImageListVerweise.Images.Add(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.flag_red, 19, 16, New System.Drawing.Point(3, 0)))
            _ImageListVerweise.Images.Add(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.info, 19, 16, New System.Drawing.Point(3, 0)))

            Dim loc As New NORNERIO.Standard.Controls.Localizer
            LocalizationProvider.Provider = loc

            ' Main list: read-only, with fixed widths for Jahr (70) and MTB (50) and automatic
            ' widths for the other columns. Header context menus allow the filter bar, the column
            ' selector and column removal.
            With GridGroupingControl
                .AppTitle = _App.Version.AppTitle
                .RegistryName = Me.cRegistryName
                .IsReadOnly = True
                .FixedColumnWidths_Set("Jahr", 70)
                .FixedColumnWidths_Set("MTB", 50)
                .IsUseAutoColumnWidths = True
                .AllowUserResizeRows = False
                .InternContextmenuOnHeaders_Enabled = True
                .InternContextmenuOnHeaders_ShowEnableFilterBar = True
                .InternContextmenuOnHeaders_ShowColumnSelector = True
                .InternContextmenuOnHeaders_ShowRemoveColumn = True
                .SelectionBackColor = _App.System.SelectionColor
                .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
                .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
                .ColumnCaptions = Beobachtungen.ColumnCaptions
            End With

            ' Alias grid: no row headers, key and type-ID columns hidden, two captions renamed and
            ' the horizontal scroll bar disabled. Column widths come from the QueryColWidth
            ' handler attached below.
            With GridGroupingControlAlias
                .AppTitle = _App.Version.AppTitle
                .ShowRowHeaders = False
                .IsReadOnly = True
                .IsUseAutoColumnWidths = True
                .AllowUserResizeRows = False
                .InternContextmenuOnHeaders_Enabled = True
                .InternContextmenuOnHeaders_ShowEnableFilterBar = True
                .InternContextmenuOnHeaders_ShowColumnSelector = False
                .InternContextmenuOnHeaders_ShowRemoveColumn = False
                .SelectionBackColor = _App.System.SelectionColor
                .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
                .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
                .ExcludeColumns.Add("GUID_Daten")
                .ExcludeColumns.Add("GUID_RingnummerAlias")
                .ExcludeColumns.Add("ID_AliasTyp")
                .ColumnCaptions_Set("Alias_Ringnummer", "Ringnummer")
                .ColumnCaptions_Set("AliasTyp", "Typ")
                .TableControl.HScrollBar.Enabled = False
            End With
            ' Removing the handler before adding it keeps a single subscription when Init runs
            ' again after an application change. Removing a handler that is not attached has no
            ' effect.
            RemoveHandler GridGroupingControlAlias.TableModel.QueryColWidth, AddressOf TableModel_QueryColWidth_Alias
            AddHandler GridGroupingControlAlias.TableModel.QueryColWidth, AddressOf TableModel_QueryColWidth_Alias

            ' Reference grid, set up like the alias grid. The GUID, ring, scheme and nest columns
            ' are hidden, and VerweisTyp and RingnummerText are shown as Typ and Ringnummer.
            With GridGroupingControlVerweise
                .AppTitle = _App.Version.AppTitle
                .ShowRowHeaders = False
                .IsReadOnly = True
                .IsUseAutoColumnWidths = True
                .AllowUserResizeRows = False
                .InternContextmenuOnHeaders_Enabled = True
                .InternContextmenuOnHeaders_ShowEnableFilterBar = True
                .InternContextmenuOnHeaders_ShowColumnSelector = False
                .InternContextmenuOnHeaders_ShowRemoveColumn = False
                .SelectionBackColor = _App.System.SelectionColor
                .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
                .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
                .ExcludeColumns.Add("GUID_Daten")
                .ExcludeColumns.Add("ID_VerweisTyp")
                .ExcludeColumns.Add("Ringnummer")
                .ExcludeColumns.Add("Ringserie")
                .ExcludeColumns.Add("Zentrale")
                .ExcludeColumns.Add("GUID_Verweis")
                .ExcludeColumns.Add("GUID_Nest")
                .ColumnCaptions_Set("VerweisTyp", "Typ")
                .ColumnCaptions_Set("RingnummerText", "Ringnummer")
                .TableControl.HScrollBar.Enabled = False
            End With
            ' Same remove-then-add step as for the alias grid, so the width handler is attached
            ' only once.
            RemoveHandler GridGroupingControlVerweise.TableModel.QueryColWidth, AddressOf TableModel_QueryColWidth_Verweise
            AddHandler GridGroupingControlVerweise.TableModel.QueryColWidth, AddressOf TableModel_QueryColWidth_Verweise

            CtlBirdBaseDetails.GMap_StatusBarVisible = False

            ' Applies the saved details layout, then loads the form without reloading the data
            ' set. The context menu is built before it is assigned to the main grid.
            RefreshDesign()
            RefreshForm(False)
            CreateContextMenu()
            GridGroupingControl.ContextMenuStrip = _ContextMenu_DataGridView

            ' --- Ab Hier Programm unabhängige Einstellungen (z.B. aus der Registry)
            SplitterMain.SplitterDistance = SplitterMain.Width - _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "SplitterMain", 350)
            ' Unlike the other splitters, this value is stored as the distance from the left edge
            ' and applied directly.
            SplitterDaten.SplitterDistance = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "SplitterDaten", 450)
            ' Stored as the right-pane width, like SplitterMain: a width of 1000 with the default
            ' of 600 gives a distance of 400.
            SplitterEingabeLeft.SplitterDistance = SplitterEingabeLeft.Width - _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "SplitterEingabeLeft", 600)
            SplitterEingabeRight.SplitterDistance = SplitterEingabeRight.Width - _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "SplitterEingabeRight", 300)
            ' Each Init writes "0" to the UseHochzaehlen setting of the create-observation form,
            ' whatever value it had before.
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, "Forms.BirdBase.frmCreateBeobachtung", "UseHochzaehlen", "0")

            ' Set last, so an exception in any step above leaves the setup marked as not yet done.
            _IsInit = True
        End Sub

        ''' <summary>
        ''' Reads IsShowDetails from the registry on every call and collapses the details panel when
        ''' it is off.
        ''' </summary>
        Private Sub RefreshDesign()
            If IsShowDetails Then
                SplitterMain.Panel2Collapsed = False
            Else
                SplitterMain.Panel2Collapsed = True
            End If
        End Sub

        Public Sub SetColumnWidthsResizeToFit()
            ' Passes the user's maximum column width from the view settings to the main grid's
            ' resize-to-fit.
            GridGroupingControl.SetColumnWidthsResizeToFit(Application.Optionen.ViewSettings.MaxColumnWidthResizeToFit, True)
        End Sub

        ''' <summary>
        ''' ReloadDataset is passed on to ReloadData. With False, which Init uses, the form is
        ''' refreshed without reloading the data set. Focus is returned to the ring number box after
        ''' the buttons and layout are updated.
        ''' </summary>
        Public Sub RefreshForm(Optional ByVal ReloadDataset As Boolean = False)
            _LoadInProgress = True
            ReloadData(ReloadDataset, "")
            RefreshButtons()
            RefreshDesign()
            txtRingnummer.Focus()
            _LoadInProgress = False
        End Sub

        ''' <summary>
        ''' Fills the species and host-bird boxes the same way. Both German display modes show the
        ''' German name. Any other mode shows the BirdBase name, or the scientific name with author
        ''' when that name is blank. If the species data is Nothing, the box keeps its previous
        ''' text.
        ''' </summary>
        Private Sub ReloadDataArt()
            Dim d As clsArtData
            Dim s As String

            d = Beobachtungen.Beringung.ArtData
            If Not d Is Nothing Then
                If _App.Optionen.Options.ArtDisplayModus = clsEnums.eArtDisplayModus.Art_Deutsch Or _
                    _App.Optionen.Options.ArtDisplayModus = clsEnums.eArtDisplayModus.Art_German Then
                    s = d.Art_German
                Else
                    s = d.Art_BirdBase
                    If s.Trim = "" Then s = d.Art_Wissenschaftlich_Autor
                End If
                txtArt.Value = s
            End If

            d = Beobachtungen.Beringung.ArtDataWirtsvogel
            If Not d Is Nothing Then
                If _App.Optionen.Options.ArtDisplayModus = clsEnums.eArtDisplayModus.Art_Deutsch Or _
                    _App.Optionen.Options.ArtDisplayModus = clsEnums.eArtDisplayModus.Art_German Then
                    s = d.Art_German
                Else
                    s = d.Art_BirdBase
                    If s.Trim = "" Then s = d.Art_Wissenschaftlich_Autor
                End If
                txtWirtsvogel.Value = s
            End If
        End Sub

        ''' <summary>
        ''' Builds the place text as the place name plus the district in brackets, when that option
        ''' is on. If the district is blank the EURING region is used instead, and if both are blank
        ''' nothing is appended. For example, place "Seeufer", a blank district and region "Nord"
        ''' give "Seeufer (Nord)".
        ''' </summary>
        Private Sub ReloadDataOrt()
            Dim sb As New StringBuilder
            sb.Append(Beobachtungen.Beringung.OrtsbezeichnungOrt.Trim)

            If Application.Optionen.BirdBaseSettings.IsShowKreisOnReferenzort Then
                Dim s As String = Beobachtungen.Beringung.KreisOrt
                If s.Trim = "" Then s = Beobachtungen.Beringung.EuringRegionOrt
                If s.Trim <> "" Then sb.Append(" (" & s.Trim & ")")
            End If

            txtOrt.Value = sb.ToString
            txtOrtsbezeichnung.Value = Beobachtungen.Beringung.Ortsbezeichnung
            ' Coordinates follow the user's chosen notation. The direction correction is shown in
            ' metres or degrees according to the BirdBase settings.
            txtKoordinaten.Value = Beobachtungen.Beringung.KoordinatenText(_App.Optionen.ViewSettings.Notation, False)
            txtRichtungskorrektur.Value = Beobachtungen.Beringung.VectorText(_App.Optionen.BirdBaseSettings.IsShowVectorAsMeter,
                                                                             _App.Optionen.BirdBaseSettings.IsShowVectorAsGrad, False)
            txtToleranz.Value = Beobachtungen.Beringung.Toleranz
        End Sub

        ''' <summary>
        ''' Empties every ringing detail box, but leaves txtRingnummer untouched.
        ''' </summary>
        Private Sub ClearFields()
            txtBeringer.Value = ""
            txtDatum.Value = ""
            txtGenauigkeitDatum.Value = ""
            txtHerkunft.Value = ""
            txtArt.Value = ""
            txtAlter.Value = ""
            txtGeschlecht.Value = ""
            txtWirtsvogel.Value = ""
            txtGewicht.Value = ""
            txtFett.Value = ""
            txtMuskel.Value = ""
            txtFluegellaenge.Value = ""
            txtTeilfederlaenge.Value = ""
            txtOrt.Value = ""
            txtOrtsbezeichnung.Value = ""
            txtKoordinaten.Value = ""
            txtRichtungskorrektur.Value = ""
            txtToleranz.Value = ""
            txtBStatus1.Value = ""
            txtBStatus2.Value = ""
            txtBStatus3.Value = ""
            txtBStatus4.Value = ""
            txtQualitaet.Value = ""
            txtSonderkennzeichen.Value = ""
            txtSonderkennzeichenArt.Value = ""
            txtSonderkennzeichenInhalt.Value = ""
            txtBemerkung.Value = ""
        End Sub

        ''' <summary>
        ''' Returns True on every path. Without a ringing, without delete rights for the ringing's
        ''' owning user, or when the user cancels, it returns before anything is changed and before
        ''' RingnummerChanged is raised.
        ''' </summary>
        Public Function Beringung_Delete() As Boolean
            If HasBeringung = False Then Return True
            If Not _App.User.HasRights(clsEnums.eUserRights.eDelete,
                                       Beobachtungen.Beringung.Beobachtung.GUID_User, "", "") Then Return True

            If MessageBox.Show("Möchten Sie die aktuelle Beringung wirklich in den Papierkorb verschieben?",
                               _App.Version.AppTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Warning,
                               MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Cancel Then Return True

            ' The GUID is normalised before the lock check and the load. A blank result skips
            ' deletion but still raises RingnummerChanged.
            Dim GUID_Daten As String = clsGlobalFunctions.FormatGUID_Std(Beobachtungen.Beringung_GUID_Daten)
            If GUID_Daten.Trim <> "" Then
                ' A ringing under change protection is left untouched and the user is told why.
                If _App.NetObjects.LockItems.Item_Locked(GUID_Daten) Then
                    MessageBox.Show("Die aktuelle Beringung kann nicht gelöscht werden, da diese im Änderungsschutz ist.",
                                    _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return True
                End If
                ' The ringing is not removed: its observation is loaded by GUID, marked as trashed
                ' and stored again.
                Dim bo As clsBeobachtung
                bo = New clsBeobachtung(_App, GUID_Daten)
                bo.Flag_Trash = True
                bo.Store(True)

                ' Reloads the same scheme, series and ring number so the view reflects the
                ' ringing's trashed state before the success message appears.
                LoadRingnummer(Beobachtungen.Ringnummer.Zentrale, Beobachtungen.Ringnummer.Ringserie, Beobachtungen.Ringnummer.Ringnummer, "")

                MessageBox.Show("Die Beringung wurde erfolgreich in den Papierkorb verschoben.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            RaiseEvent RingnummerChanged()
            Return True
        End Function

    End Class
End Namespace
