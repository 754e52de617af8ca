' Builds, sets up once and repopulates the form for editing one observation record. The
' constructor fixes keyboard tab order. Init runs a one-time setup: it restores the window layout,
' assigns icons, configures the alias and nest-reference grids, and sets the species display
' styles. RefreshForm switches the panel layout by find type, then calls ReloadData, which copies
' every field of the bound observation into its control, reloads both grids and the location data,
' and finally discards pending location values through ClearNewData. _LoadInProgress is True while
' RefreshForm runs.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Components
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.PDF
Imports System.Net.Mail
Imports System.Drawing.Printing
Imports Syncfusion.Pdf
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.Assistents

Namespace BirdBase
    Partial Public Class frmEditBeobachtung
        Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "Members"

        ''' <summary>
        ''' Set by ReloadData to True only when the observer's ID_Personentyp in tblBeobachter is 3.
        ''' It is False when there is no valid observer GUID, when no row is found (NZ turns that
        ''' into 0) or when the lookup throws.
        ''' </summary>
        Private _ZentraleAsBeobachter As Boolean = False

        ''' <summary>
        ''' Set only on the last line of Init. An early return for a missing application or
        ''' connection leaves it False, so a later Init call tries the whole setup again.
        ''' </summary>
        Private _IsInit As Boolean = False
        ''' <summary>
        ''' Raised at the start of RefreshForm and lowered at its end, so it stays True across the
        ''' whole reload, buttons and headers sequence.
        ''' </summary>
        Private _LoadInProgress As Boolean = False
#End Region


#Region "Designer"
        ''' <summary>
        ''' InitializeComponent must run first, because the splitters, headers and grids changed
        ''' below are created there.
        ''' </summary>
        Public Sub New(ByVal Application As clsApplication)
            InitializeComponent()
            Me.Application = Application

            ' Brings both splitters and their panels into the Tab cycle, left splitter before
            ' right and Panel1 before Panel2 inside each.
            SplitterLeft.TabStop = True
            SplitterLeft.TabIndex = 1
            SplitterLeft.Panel1.TabIndex = 1
            SplitterLeft.Panel1.TabStop = True
            SplitterLeft.Panel2.TabIndex = 2
            SplitterLeft.Panel2.TabStop = True
            SplitterRight.TabStop = True
            SplitterRight.TabIndex = 2
            SplitterRight.Panel1.TabIndex = 1
            SplitterRight.Panel1.TabStop = True
            SplitterRight.Panel2.TabIndex = 2
            SplitterRight.Panel2.TabStop = True


            ' The grid headers and the read-only alias and reference grids are left out of the Tab
            ' cycle, so keyboard focus moves only between the editable areas.
            Header_Alias.TabStop = False
            Header_Verweise.TabStop = False
            GridGroupingControlAlias.TabStop = False
            GridGroupingControlNestVerweise.TabStop = False

        End Sub

        ''' <summary>
        ''' Refuses to run without an application object or an open OLE DB connection, and runs only
        ''' once per form instance. This keeps the grid handlers below from being attached twice.
        ''' </summary>
        Public Sub Init()

            If _App Is Nothing Then Return
            If _App.Database.OLEDBConnection Is Nothing Then Return
            If _IsInit = True Then Return

            ' Restores the saved window state through the application's control helper, using the
            ' app title and cRegistryName. The 1000 by 600 size, the -1, -1 position,
            ' center-screen start and normal state are passed along with it.
            _App.NetObjects.Controls.RestoreFormStatus(Me,
     _App.Version.AppTitle,
     cRegistryName,
     1000,
     600,
     -1,
     -1,
     FormStartPosition.CenterScreen,
     FormWindowState.Normal)


            ' Icons are fetched by numeric code cast to eIcons16. The same code is reused for
            ' buttons that share an image, for example the three copy buttons and the two remove
            ' buttons. cmdShowInWeb instead takes the image registered for the .html file type.
            cmdShowRasterAssistent.Image = _App.NetObjects.RessourcenFiles.GetImage(CType(7053, eIcons16))
            cmdEditInMapBeringung.Image = _App.NetObjects.RessourcenFiles.GetImage(CType(7026, eIcons16))
            cmdSearchReferenzOrt.Image = _App.NetObjects.RessourcenFiles.GetImage(CType(7060, eIcons16))
            cmdSetVector.Image = _App.NetObjects.RessourcenFiles.GetImage(CType(7219, eIcons16))
            cmdMenuAllgemein.Image = _App.NetObjects.RessourcenFiles.GetImage(CType(7079, eIcons16))
            cmdMenuOrt.Image = _App.NetObjects.RessourcenFiles.GetImage(CType(7079, eIcons16))
            cmdCopyArt.Image = _App.NetObjects.RessourcenFiles.GetImage(CType(7148, eIcons16))
            cmdCopyOrt.Image = _App.NetObjects.RessourcenFiles.GetImage(CType(7148, eIcons16))
            cmdCopySonderkennzeichen.Image = _App.NetObjects.RessourcenFiles.GetImage(CType(7148, eIcons16))
            cmdCoordsLocked.Image = _App.NetObjects.RessourcenFiles.GetImage(CType(7127, eIcons16))
            cmdGetWebData.Image = _App.NetObjects.RessourcenFiles.GetImage(CType(7010, eIcons16))
            cmdBeobachterCreate.Image = _App.NetObjects.RessourcenFiles.GetImage(CType(7301, eIcons16))
            cmdNestverweisAdd.Image = _App.NetObjects.RessourcenFiles.GetImage(CType(7503, eIcons16))
            cmdNestverweisSelect.Image = _App.NetObjects.RessourcenFiles.GetImage(CType(7501, eIcons16))
            cmdNestverweisInfo.Image = _App.NetObjects.RessourcenFiles.GetImage(CType(7502, eIcons16))
            cmdShowInWeb.Image = _App.NetObjects.RessourcenFiles.GetMimeImage(".html")
            cmdAliasRemove.Image = _App.NetObjects.RessourcenFiles.GetImage(CType(7024, eIcons16))
            cmdNestverweisRemove.Image = _App.NetObjects.RessourcenFiles.GetImage(CType(7024, eIcons16))

            ' The Beringungsdatum context menu field is given to the date box only after
            ' CreateContextMenu has run.
            CreateContextMenu()

            txtDatum.ContextMenuInt = _ContextMenu_Beringungsdatum

            ' The alias grid is display-only. Its header context menu offers just the filter bar.
            ' Key and ID columns are hidden, and RingnummerText and AliasTyp get shorter captions.
            With GridGroupingControlAlias

                .AppTitle = _App.Version.AppTitle
                .IsReadOnly = True
                .IsUseAutoColumnWidths = True
                .AllowUserResizeRows = False
                .ShowRowHeaders = False

                .InternContextmenuOnHeaders_Enabled = True
                .InternContextmenuOnHeaders_ShowEnableFilterBar = True
                .InternContextmenuOnHeaders_ShowColumnSelector = False
                .InternContextmenuOnHeaders_ShowRemoveColumn = False

                .SelectionBackColor = _App.System.SelectionColor
                .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
                .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

                .ExcludeColumns.Add("GUID_RingnummerAlias")
                .ExcludeColumns.Add("ID_AliasTyp")
                .ExcludeColumns.Add("Zentrale")
                .ExcludeColumns.Add("Ringserie")
                .ExcludeColumns.Add("Ringnummer")

                .ColumnCaptions_Set("RingnummerText", "Ringnummer")
                .ColumnCaptions_Set("AliasTyp", "Typ")

            End With
            ' Column widths of the alias grid are then supplied by this handler. It is attached
            ' here because Init runs only once.
            AddHandler GridGroupingControlAlias.TableModel.QueryColWidth, AddressOf TableModel_QueryColWidth_Alias

            ' Same setup as the alias grid, but more ID and GUID columns are hidden, including the
            ' age, sex and find-type IDs.
            With GridGroupingControlNestVerweise

                .AppTitle = _App.Version.AppTitle
                .IsReadOnly = True
                .IsUseAutoColumnWidths = True
                .AllowUserResizeRows = False
                .ShowRowHeaders = False

                .InternContextmenuOnHeaders_Enabled = True
                .InternContextmenuOnHeaders_ShowEnableFilterBar = True
                .InternContextmenuOnHeaders_ShowColumnSelector = False
                .InternContextmenuOnHeaders_ShowRemoveColumn = False

                .SelectionBackColor = _App.System.SelectionColor
                .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
                .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

                .ExcludeColumns.Add("GUID_Verweis")
                .ExcludeColumns.Add("GUID_Nest")
                .ExcludeColumns.Add("GUID_Daten")
                .ExcludeColumns.Add("Zentrale")
                .ExcludeColumns.Add("Ringserie")
                .ExcludeColumns.Add("Ringnummer")
                .ExcludeColumns.Add("ID_VerweisTyp")
                .ExcludeColumns.Add("ID_Alter")
                .ExcludeColumns.Add("ID_Geschlecht")
                .ExcludeColumns.Add("ID_Fundtyp")

                .ColumnCaptions_Set("RingnummerText", "Ringnummer")
                .ColumnCaptions_Set("VerweisTyp", "Typ")

            End With
            ' The width handler for the reference grid, attached once for the same reason as the
            ' alias handler.
            AddHandler GridGroupingControlNestVerweise.TableModel.QueryColWidth, AddressOf TableModel_QueryColWidth_Verweise

            ' ClearStyles runs first so the rules don't pile up. List rows whose ID_TaxaStatus is
            ' 1 are drawn struck through, and rows where it is 2 are drawn in italics.
            With txtArt

                .ClearStyles()
                .AddStyle("ID_TaxaStatus", 1, Nothing, FontStyle.Strikeout)
                .AddStyle("ID_TaxaStatus", 2, Nothing, FontStyle.Italic)

            End With

            ' The host-bird species box uses the same two taxon-status styles as the species box.
            With txtWirtsvogel

                .ClearStyles()
                .AddStyle("ID_TaxaStatus", 1, Nothing, FontStyle.Strikeout)
                .AddStyle("ID_TaxaStatus", 2, Nothing, FontStyle.Italic)

            End With


            ' Special markings are forced to upper case as they are typed.
            txtSonderkennzeichen.CharacterCasing = CharacterCasing.Upper

            ' The remarks pane starts collapsed, and ReloadData collapses it again on every
            ' reload.
            SplitterBemerkungen.Panel2Collapsed = True

            _IsInit = True

        End Sub

#End Region

#Region "Form"

        ''' <summary>
        ''' RefreshCombos is passed on to ReloadData, where True refreshes the shared combo datasets
        ''' before the fields are filled.
        ''' </summary>
        Public Sub RefreshForm(Optional ByVal RefreshCombos As Boolean = False)

            _LoadInProgress = True

            ' The cached alias and reference data on the observation are cleared first, so the
            ' grids are rebuilt from it during ReloadData.
            Beobachtung.ResetAlias()
            Beobachtung.ResetVerweise()

            ' A ringing record shows the B status panel, sets the three top panels to 158 px and
            ' hides ring verification. Any other find type shows the W panel, adds 23 px (181 px)
            ' and shows the verification combo.
            Select Case Beobachtung.ID_FundTyp

                Case clsEnums.eFundTyp.Beringung

                    PanelStatusB.Visible = True
                    PanelStatusW.Visible = False

                    PanelDataTopLeft.Height = 158
                    PanelDataTopMiddle.Height = 158
                    PanelDataTopRight.Height = 158

                    txtVerifikationRingnummer.Visible = False

                Case Else

                    PanelStatusB.Visible = False
                    PanelStatusW.Visible = True

                    PanelDataTopLeft.Height = 181
                    PanelDataTopMiddle.Height = 181
                    PanelDataTopRight.Height = 181

                    txtVerifikationRingnummer.Visible = True

            End Select

            ' The data is loaded before the buttons and headers are refreshed, and focus then goes
            ' to the ring number field.
            ReloadData(RefreshCombos)
            RefreshButtons()
            RefreshHeaders()

            txtRingnummer.Focus()

            _LoadInProgress = False

        End Sub

        ''' <summary>
        ''' The display options are reapplied from the current settings inside
        ''' BeginUpdate/EndUpdate, so changed options show on each reload without repainting partway
        ''' through. The rows come from DataTableVerweise(False) and are sorted by RingnummerText.
        ''' </summary>
        Private Sub ReloadDataVerweise()

            With GridGroupingControlNestVerweise
                .BeginUpdate()
                .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
                .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
                .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
                .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
                .SetDataSource(_Beobachtung.DataTableVerweise(False), False, True)
                .SortColumn("RingnummerText", False)
            End With
            GridGroupingControlNestVerweise.EndUpdate(True)
            GridGroupingControlNestVerweise.Refresh()

        End Sub

        ''' <summary>
        ''' Built the same way as the reference grid, but with rows from DataTableAlias() and
        ''' sorting on the Datum column.
        ''' </summary>
        Private Sub ReloadDataAlias()

            With GridGroupingControlAlias
                .BeginUpdate()
                .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
                .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
                .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
                .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
                .SetDataSource(Beobachtung.DataTableAlias(), False, True)
                .SortColumn("Datum", False)
            End With
            GridGroupingControlAlias.EndUpdate(True)
            GridGroupingControlAlias.Refresh()

        End Sub

        ''' <summary>
        ''' Drops the DataTable of all 22 combo-style fields. ReloadData calls this only after the
        ''' shared combo datasets were refreshed, so no control keeps pointing at a table from
        ''' before the refresh.
        ''' </summary>
        Private Sub ResetComboDataTables()

            txtToleranz.DataTable = Nothing
            txtBeringer.DataTable = Nothing
            txtGenauigkeitDatum.DataTable = Nothing
            txtHerkunft.DataTable = Nothing
            txtArt.DataTable = Nothing
            txtAlter.DataTable = Nothing
            txtGeschlecht.DataTable = Nothing
            txtWirtsvogel.DataTable = Nothing
            txtBrutstatusW.DataTable = Nothing
            txtFundstatusW.DataTable = Nothing
            txtFundursacheW.DataTable = Nothing
            txtFundzustandW.DataTable = Nothing
            txtQualitaetW.DataTable = Nothing
            txtBStatus1B.DataTable = Nothing
            txtBrutstatusB.DataTable = Nothing
            txtBStatus3B.DataTable = Nothing
            txtBStatus4B.DataTable = Nothing
            txtQualitaetB.DataTable = Nothing
            txtVerifikationRingnummer.DataTable = Nothing
            txtSonderkennzeichenArt.DataTable = Nothing
            txtSonderkennzeichenInhalt.DataTable = Nothing
            txtBearbeitungsstatus.DataTable = Nothing

        End Sub

        ''' <summary>
        ''' Fills every control from _Beobachtung. The status combos filled depend on the find type,
        ''' which matches the panels RefreshForm made visible.
        ''' </summary>
        Private Sub ReloadData(Optional ByVal ReloadCombos As Boolean = False)

            SplitterBemerkungen.Panel2Collapsed = True

            ' The order matters: the datasets are refreshed first and the combo tables are cleared
            ' after, never the other way round.
            If ReloadCombos = True Then
                _App.NetObjects.ComboBoxDatasets.Refresh()

                ResetComboDataTables()

            End If


            txtRingnummer.Value = _Beobachtung.RingnummerText(False, False, "")
            ' The date is cleared first, so an observation without a date shows an empty field.
            ' The time is added only when it isn't 00:00. For example, 14:30 on a day shows as
            ' "dd.MM.yyyy HH:mm", while a value of exactly midnight shows as the date alone.
            txtDatum.Value = ""
            If _Beobachtung.Datum.HasValue = True Then
                If _Beobachtung.Datum.Value.ToString("HH:mm") <> "00:00" Then
                    txtDatum.Value = _Beobachtung.Datum.Value.ToString("dd.MM.yyyy HH:mm")
                Else
                    txtDatum.Value = _Beobachtung.Datum.Value.ToString("dd.MM.yyyy")
                End If


            End If

            ' For a ringing record whose ringing centre is the home centre, an empty date is
            ' filled in with today's date. Only the text box changes here, not _Beobachtung.
            If _Beobachtung.ID_FundTyp = clsEnums.eFundTyp.Beringung Then
                If _App.NetObjects.BirdBaseZentralen.ZentraleByCode(_Beobachtung.Zentrale).IsHomeZentrale = True Then
                    If txtDatum.Value = "" Then
                        txtDatum.Value = Now.ToString("dd.MM.yyyy")
                    End If
                End If
            End If

            txtDatumWiedervorlage.Value = ""
            If _Beobachtung.DatumWiedervorlage.HasValue = True Then
                txtDatumWiedervorlage.Value = _Beobachtung.DatumWiedervorlage.Value.ToString("dd.MM.yyyy")
            End If

            ' NZ turns a null measurement or text into an empty string for the text box.
            txtGewicht.Value = clsGlobalFunctions.NZ(_Beobachtung.Gewicht, "")
            txtFett.Value = clsGlobalFunctions.NZ(_Beobachtung.Fett, "")
            txtMuskel.Value = clsGlobalFunctions.NZ(_Beobachtung.Muskel, "")
            txtFluegellaenge.Value = clsGlobalFunctions.NZ(_Beobachtung.Fluegellaenge, "")
            txtTeilfederlaenge.Value = clsGlobalFunctions.NZ(_Beobachtung.Teilfederlaenge, "")
            txtBemerkung.Value = clsGlobalFunctions.NZ(_Beobachtung.Bemerkung, "")
            txtSonderkennzeichen.Value = clsGlobalFunctions.NZ(_Beobachtung.Sonderkennzeichen, "")

            txtOrtsbezeichnung.Value = _Beobachtung.Ortsbezeichnung
            ' The unringed count shows as empty when it has no value, rather than as 0.
            If _Beobachtung.AnzahlUnberingt.HasValue = True Then
                txtAnzahlUnberingt.Value = _Beobachtung.AnzahlUnberingt.Value
            Else
                txtAnzahlUnberingt.Value = ""
            End If

            ' The observer's person type is read with a single DLookup, and the GUID is formatted
            ' for the current connection. Any failure counts as "not the centre as observer".
            If clsGlobalFunctions.IsGUID(_Beobachtung.GUID_Beobachter) = True Then
                Try
                    Select Case clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Personentyp", "tblBeobachter", "GUID_Beobachter=" & clsGlobalFunctions.FormatGUID(_Beobachtung.GUID_Beobachter, _App.Database.OLEDBConnection)), 0)
                        Case 3
                            _ZentraleAsBeobachter = True
                        Case Else
                            _ZentraleAsBeobachter = False
                    End Select
                Catch ex As Exception
                    _ZentraleAsBeobachter = False
                End Try
            Else
                _ZentraleAsBeobachter = False
            End If

            ' Each combo is filled from the matching ID or GUID of the observation, through the
            ' form's CheckCombo.
            CheckCombo(txtBeringer, _Beobachtung.GUID_Beobachter)
            CheckCombo(txtGenauigkeitDatum, _Beobachtung.ID_GenauigkeitDatum)

            CheckCombo(txtHerkunft, _Beobachtung.GUID_Herkunft)
            CheckCombo(txtArt, _Beobachtung.ID_Art)
            CheckCombo(txtAlter, _Beobachtung.ID_Alter)
            CheckCombo(txtGeschlecht, _Beobachtung.ID_Geschlecht)

            'Wirtsart
            CheckCombo(txtWirtsvogel, _Beobachtung.ID_Art_Wirtsvogel)

            ' ID_BStatus_2 and ID_Qualitaet go to the B combos for ringing and to the W combos for
            ' all other find types. Only the non-ringing branch fills ring verification.
            Select Case _Beobachtung.ID_FundTyp

                Case clsEnums.eFundTyp.Beringung

                    'Vogel
                    CheckCombo(txtBStatus1B, _Beobachtung.ID_BStatus_1)
                    CheckCombo(txtBrutstatusB, _Beobachtung.ID_BStatus_2)
                    CheckCombo(txtBStatus3B, _Beobachtung.ID_BStatus_3)
                    CheckCombo(txtBStatus4B, _Beobachtung.ID_BStatus_4)
                    CheckCombo(txtQualitaetB, _Beobachtung.ID_Qualitaet)

                Case Else

                    'Ei/Kadaver
                    CheckCombo(txtBrutstatusW, _Beobachtung.ID_BStatus_2)
                    CheckCombo(txtFundstatusW, _Beobachtung.ID_Fundstatus)
                    CheckCombo(txtFundursacheW, _Beobachtung.ID_Fundursache)
                    CheckCombo(txtQualitaetW, _Beobachtung.ID_Qualitaet)
                    CheckCombo(txtFundzustandW, _Beobachtung.ID_Fundzustand)
                    CheckCombo(txtVerifikationRingnummer, _Beobachtung.ID_VerifikationRing)

            End Select

            CheckCombo(txtSonderkennzeichenInhalt, _Beobachtung.ID_InhaltSonderkennzeichen)
            CheckCombo(txtSonderkennzeichenArt, _Beobachtung.ID_ArtSonderkennzeichen)
            CheckCombo(txtBearbeitungsstatus, _Beobachtung.ID_Bearbeitungsstatus)
            CheckCombo(txtToleranz, _Beobachtung.ID_Toleranz)

            ' The grids are filled after the field values, then the location data is refreshed.
            ReloadDataAlias()
            ReloadDataVerweise()

            RefreshDataOrt()

            ' IIf maps the coordinate lock flag onto the Krypton button check state: True gives
            ' Checked and anything else gives Unchecked.
            cmdCoordsLocked.Checked = IIf(_Beobachtung.Flag_CoordsLocked = True, ComponentFactory.Krypton.Toolkit.ButtonCheckState.Checked, ComponentFactory.Krypton.Toolkit.ButtonCheckState.Unchecked)

            ' Runs last, so location or vector values left pending from an earlier edit are not
            ' carried into the freshly loaded record.
            ClearNewData()

        End Sub

#End Region

#Region "Others"

        ''' <summary>
        ''' Sets the pending new location to Nothing, its GUID to an empty string, and the point and
        ''' vector values to 0.
        ''' </summary>
        Private Sub ClearNewData()

            _NewOrt = Nothing
            _NewGUID_Ort = ""
            _NewPoint_X = 0
            _NewPoint_Y = 0
            _NewVector_Grad = 0
            _NewVector_Meter = 0

        End Sub


#End Region


    End Class
End Namespace
