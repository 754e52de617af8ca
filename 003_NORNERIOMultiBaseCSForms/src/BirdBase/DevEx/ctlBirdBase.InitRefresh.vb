' Shows a banding record read-only and keeps its layout and view options in the registry. The
' record is pushed into the child cards, and the alias, reference and recovery grids are filled.
' Setting Application clears _IsInit and calls Init. Init sets up each card once, but only after a
' database connection exists, then calls RefreshForm. RefreshForm runs ReloadData, which clears
' every card, refills them from Beobachtungen.Beringung when a banding exists, then rebuilds
' grids, details, buttons and headers. _IsInit and _LoadInProgress stop SchreibeSpaltenanteile
' from saving panel sizes before setup ends or during a reload.
Imports DevExpress.Utils.Menu
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Interfaces

Namespace BirdBase.DevEx
    Partial Public Class ctlBirdBase
        Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

#Region "Definitionen"
#End Region


#Region "Steuerelemente"

#End Region


#Region "Lokale Variablen"

        Private ReadOnly _MenuHelferDataGridView As New NORNERIO.Standard.DevEx.clsContextMenu()
        Private ReadOnly _MenuHelferAllgemein As New NORNERIO.Standard.DevEx.clsContextMenu()
        Private WithEvents _Timer_LoadDetails As New System.Windows.Forms.Timer

        ''' <summary>
        ''' True while RefreshForm or ReloadData runs. ReloadData sets it back to False on exit, so
        ''' inside RefreshForm it is already False for the steps after ReloadData.
        ''' </summary>
        Private _LoadInProgress As Boolean = False
        ''' <summary>
        ''' Set True only at the very end of Init and cleared by the Application setter. Init runs
        ''' again for a new application, and SchreibeSpaltenanteile stays inactive until setup has
        ''' finished.
        ''' </summary>
        Private _IsInit As Boolean = False

        Private _GUID_Daten_Selected As String = ""
        Private _NavigationInProgress As Boolean = False
#End Region


#Region "Eigenschaften"
        <Browsable(False)>
        Public Property Application As clsApplication
            Get
                Return _App
            End Get
            Set(value As clsApplication)
                ' A Nothing assignment is ignored, so the current application and setup are kept.
                If value Is Nothing Then Return
                _App = value

                ' Cleared before Init so its early-exit check does not skip setup for the new
                ' application. If Init then returns early because no OLEDB connection exists, the
                ' flag stays False and a later Init call can retry.
                _IsInit = False

                Details.Application = _App

                Init()
            End Set
        End Property

        Public Property IsShowDetails As Boolean
            Get
                ' Stored as "1" or "0" by the setter. The default "0" means the details panel is
                ' hidden when nothing is stored yet.
                Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowDetails", "0")
            End Get
            Set(value As Boolean)
                ' Equal values return at once, so nothing is written, refreshed or raised.
                If IsShowDetails = value Then Return
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowDetails", CStr(IIf(value, "1", "0")))

                ' RefreshDesign reads IsShowDetails back from the registry, so the save above must
                ' come first.
                RefreshDesign()
                RefreshDetails()

                RaiseEvent IsShowDetailsChanged()
            End Set
        End Property

        ''' <summary>
        ''' This and the next four properties only pass through to the Details control and store
        ''' nothing here.
        ''' </summary>
        Public Property Detailbereich_IsShowDetails As Boolean
            Get
                Return Details.IsShowDetails
            End Get
            Set(value As Boolean)
                Details.IsShowDetails = value
            End Set
        End Property

        Public Property Detailbereich_IsShowErrors As Boolean
            Get
                Return Details.IsShowErrors
            End Get
            Set(value As Boolean)
                Details.IsShowErrors = value
            End Set
        End Property

        Public Property Detailbereich_IsShowLogs As Boolean
            Get
                Return Details.IsShowLogs
            End Get
            Set(value As Boolean)
                Details.IsShowLogs = value
            End Set
        End Property

        Public Property Detailbereich_IsShowBriefe As Boolean
            Get
                Return Details.IsShowBriefe
            End Get
            Set(value As Boolean)
                Details.IsShowBriefe = value
            End Set
        End Property

        Public Property Detailbereich_IsShowMap As Boolean
            Get
                Return Details.IsShowMap
            End Get
            Set(value As Boolean)
                Details.IsShowMap = value
            End Set
        End Property

        Public Property IsRemoveDuplicateVerweise As Boolean
            Get
                ' Defaults to "1", so duplicate references are removed unless the user turned this
                ' off.
                Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsRemoveDuplicateVerweise", "1")
            End Get
            Set(value As Boolean)
                If IsRemoveDuplicateVerweise = value Then Return
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsRemoveDuplicateVerweise", CStr(IIf(value, "1", "0")))
                ' RefreshButtons copies this setting into Verweise.IsOhneDoppelte before the
                ' reference grid is rebuilt.
                RefreshButtons()
                FillDataGridVerweise(False) 'Verweise neu aufbauen
            End Set
        End Property

        Public ReadOnly Property Beringung_GUID_Daten As String
            Get
                Return Beobachtungen.Beringung.GUID_Daten
            End Get
        End Property

        Public ReadOnly Property Selected_GUID_Daten As String
            Get
                ' With no recovery row selected, the banding's own GUID is returned. Otherwise it
                ' is the pipe-joined GUIDs of all selected rows.
                If NumSelected = 0 Then
                    Return Beringung_GUID_Daten
                Else
                    Return Me.SelectedValues("GUID_Daten")
                End If
            End Get
        End Property

        Public ReadOnly Property NumRows() As Integer
            Get
                ' Counts rows of the first table only.
                Return Beobachtungen.DataSet.Tables(0).Rows.Count
            End Get
        End Property

        Public ReadOnly Property NumSelected As Integer
            Get
                Return Wiederfunde.Liste.AnzahlAusgewaehlt
            End Get
        End Property

        ''' <summary>
        ''' Wert der ausgewählten Zeilen abrufen
        ''' </summary>
        ''' <param name="FieldName">Name des Datenbankfeldes</param>
        ''' <value>|-getrennt</value>
        Default Public ReadOnly Property SelectedValues(FieldName As String) As String
            Get
                ' Returns an empty string, not Nothing, when nothing is selected.
                If Wiederfunde.AnzahlAusgewaehlt = 0 Then
                    Return ""
                Else
                    Dim result As New System.Text.StringBuilder
                    For Each DrView As DataRowView In Wiederfunde.Liste.AusgewaehlteZeilen
                        ' Each row adds its value, passed through NZ with an empty fallback,
                        ' followed by a pipe.
                        result.Append(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DrView(FieldName), "").ToString & "|")
                    Next
                    ' Drops the trailing pipe, e.g. rows "A" and "B" build "A|B|" and return
                    ' "A|B". This relies on the loop having appended at least one entry.
                    result.Remove(result.Length - 1, 1)
                    Return result.ToString
                End If
            End Get
        End Property
#End Region


#Region "Konstruktor"
        Public Sub New()
            InitializeComponent()

            ' Tightens padding on the six data cards. Bemerkung is not included.
            KartenVerdichten(Allgemein, Ortsdaten, Artangaben, Statusangaben, Biometrie, Sonderkennzeichen)
        End Sub

        ''' <summary>
        ''' For each card, the first LayoutControl found by LayoutVon gets root padding of 8 left
        ''' and right and 4 top and bottom. Cards without a layout are skipped.
        ''' </summary>
        Friend Shared Sub KartenVerdichten(ParamArray Karten() As NORNERIO.Standard.Controls.DevEx.ctlBase)
            For Each Karte As NORNERIO.Standard.Controls.DevEx.ctlBase In Karten
                Dim oLayout As DevExpress.XtraLayout.LayoutControl = LayoutVon(Karte)
                If oLayout Is Nothing Then Continue For

                CType(oLayout.Root, DevExpress.XtraLayout.BaseLayoutItem).Padding = New DevExpress.XtraLayout.Utils.Padding(8, 8, 4, 4)
            Next
        End Sub

        ''' <summary>
        ''' Every column gets fill weight 100, so existing columns share the grid width evenly, e.g.
        ''' three columns each take a third. Columns already at 100 are not set again.
        ''' </summary>
        Friend Shared Sub SpaltenGleichBreit(Gitter As NORNERIO.Standard.Controls.DevEx.GridEx)
            Gitter.BreiteAusfuellen = NORNERIO.Standard.Controls.DevEx.GridEx.eBreiteAusfuellen.BestehendeSpalten
            For Each strspalte As String In Gitter.SpaltenNamen
                If Gitter.SpalteFuellgewicht(strspalte) = 100 Then Continue For
                Gitter.SpalteFuellgewicht(strspalte) = 100
            Next
        End Sub

        ''' <summary>
        ''' Depth-first search: each child is tested, then its own children, before the next sibling
        ''' is looked at. Returns the first LayoutControl found, or Nothing.
        ''' </summary>
        Private Shared Function LayoutVon(oControl As Control) As DevExpress.XtraLayout.LayoutControl
            For Each oSubControl As Control In oControl.Controls
                Dim oLayout As DevExpress.XtraLayout.LayoutControl = TryCast(oSubControl, DevExpress.XtraLayout.LayoutControl)
                If oLayout IsNot Nothing Then Return oLayout

                oLayout = LayoutVon(oSubControl)
                If oLayout IsNot Nothing Then Return oLayout
            Next

            Return Nothing
        End Function
#End Region


#Region "Methoden"
        Public Sub Init()
            ' Nothing happens until an application with an open OLEDB connection is set, and only
            ' once per application.
            If _App Is Nothing Then Return
            If _App.Database.OLEDBConnection Is Nothing Then Return
            If _IsInit Then Return

            Allgemein.Application = _App
            Allgemein.Ueberschrift = "Beringungsdaten"
            Allgemein.IsShowKartenknoepfe = True
            Allgemein.IsShowMenu = True
            Allgemein.IsShowVerifikation = False
            Allgemein.CanEdit = False

            Artangaben.Application = _App
            Artangaben.IsShowMenu = True
            Artangaben.CanEdit = False

            Biometrie.Application = _App
            Biometrie.CanEdit = False

            Ortsdaten.Application = _App
            Ortsdaten.OrtBeschriftung = "&Beringungsort"
            Ortsdaten.IsShowOrtBearbeiten = True
            Ortsdaten.IsShowBearbeitungsknoepfe = False
            Ortsdaten.CanEdit = False

            Statusangaben.Application = _App
            Statusangaben.Fundtyp = eFundTyp.BirdBaseOhneWiederfund
            Statusangaben.CanEdit = False

            Sonderkennzeichen.Application = _App
            Sonderkennzeichen.CanEdit = False

            Bemerkung.Application = _App
            Bemerkung.IsShowBearbeitungsstatus = False
            Bemerkung.CanEdit = False

            ' Ansicht is set before Application on the alias and reference lists.
            Aliasliste.Ansicht = BirdBase_Alias.eAnsicht.Modulcontrol
            Aliasliste.Application = _App
            Aliasliste.CanEdit = False

            Verweise.Ansicht = BirdBase_Verweise.eAnsicht.Modulcontrol
            Verweise.Application = _App
            ' The reference list starts with the stored duplicate setting. RefreshButtons
            ' reapplies it on every refresh.
            Verweise.IsOhneDoppelte = IsRemoveDuplicateVerweise
            Verweise.CanEdit = False

            Wiederfunde.Application = _App
            Wiederfunde.RegistryName = cRegistryName
            ' Column lists and captions for the recovery grid come from Beobachtungen.
            Wiederfunde.SetSpalten(Beobachtungen.StdFields, Beobachtungen.AllFields, Beobachtungen.ColumnCaptions)
            ' Only the recovery list is editable. Every other card in this control is set
            ' read-only.
            Wiederfunde.CanEdit = True

            ' BirdBaseZentralen is filled before the first RefreshForm loads data.
            _App.NetObjects.BirdBaseZentralen.FillZentralen()

            Details.Map_StatusBarVisible = False

            RefreshDesign()
            RefreshForm()
            CreateContextMenu()
            ' The context menu is built after the first load and then handed to the recovery list.
            Wiederfunde.Listenmenue = _ContextMenu_DataGridView

            ' Saved panel sizes are applied after the first refresh and before _IsInit becomes
            ' True, so SchreibeSpaltenanteile does not write them back.
            LiesSpaltenanteile()

            ' Resets UseHochzaehlen for frmCreateBeobachtung to "0" on every setup.
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, "Forms.BirdBase.frmCreateBeobachtung", "UseHochzaehlen", "0")

            ' Set last, so any early return above leaves Init retryable.
            _IsInit = True
        End Sub

        Private Sub LiesSpaltenanteile()
            If _App Is Nothing Then Return

            ' Defaults are 350 for the details width and 250 for the recovery height when nothing
            ' is stored.
            itemDetails.Width = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "BreiteDetails", 350)
            itemWiederfunde.Height = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "HoeheWiederfunde", 250)
        End Sub

        Private Sub SchreibeSpaltenanteile()
            If _App Is Nothing Then Return
            If Not _IsInit Then Return
            ' Skipped before setup ends and during reloads, so only sizes changed outside those
            ' phases are persisted.
            If _LoadInProgress Then Return

            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "BreiteDetails", itemDetails.Width)
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "HoeheWiederfunde", itemWiederfunde.Height)
        End Sub

        ''' <summary>
        ''' Asks each of the six data cards to report its content height. Begin/EndUpdate batches
        ''' these so LayoutMain recalculates once.
        ''' </summary>
        Private Sub UebernehmeHoehen()
            If _App Is Nothing Then Return

            LayoutMain.BeginUpdate()

            Allgemein.MeldeInhaltshoehe()
            Ortsdaten.MeldeInhaltshoehe()
            Artangaben.MeldeInhaltshoehe()
            Statusangaben.MeldeInhaltshoehe()
            Biometrie.MeldeInhaltshoehe()
            Sonderkennzeichen.MeldeInhaltshoehe()

            LayoutMain.EndUpdate()
        End Sub

        ''' <summary>
        ''' Public entry for the same height pass.
        ''' </summary>
        Public Sub UebernehmeHoehenFuerPruefung()
            UebernehmeHoehen()
        End Sub

        Protected Overrides Sub OnLoad(e As EventArgs)
            MyBase.OnLoad(e)
            ' Runs now and again through BeginInvoke, which posts the call so it runs after the
            ' current message is done. BeginInvoke needs a window handle, hence the
            ' IsHandleCreated check.
            UebernehmeHoehen()
            If IsHandleCreated Then
                BeginInvoke(New Action(AddressOf UebernehmeHoehen))
            End If
        End Sub

        Private Sub RefreshDesign()
            ' Always or Never depending on the stored IsShowDetails. The details item and its
            ' splitter are always switched together.
            Dim LayoutVisibility As DevExpress.XtraLayout.Utils.LayoutVisibility = CType(IIf(IsShowDetails, DevExpress.XtraLayout.Utils.LayoutVisibility.Always, DevExpress.XtraLayout.Utils.LayoutVisibility.Never), DevExpress.XtraLayout.Utils.LayoutVisibility)
            itemDetails.Visibility = LayoutVisibility
            SplitterDetails.Visibility = LayoutVisibility
        End Sub

        Public Sub SetColumnWidthsResizeToFit()
            ' The maximum column width comes from the application options.
            Wiederfunde.Liste.SetColumnWidthsResizeToFit(Application.Optionen.ViewSettings.MaxColumnWidthResizeToFit, True)
        End Sub

        ''' <summary>
        ''' Reloads data first, then buttons, design and heights. The final height pass is also
        ''' posted through BeginInvoke when a handle exists.
        ''' </summary>
        Public Sub RefreshForm(Optional ReloadDataset As Boolean = False)
            Me._LoadInProgress = True

            ReloadData(ReloadDataset)
            RefreshButtons()
            RefreshDesign()
            UebernehmeHoehen()

            ' Leaves keyboard focus on the recovery list after each refresh.
            Wiederfunde.Focus()

            Me._LoadInProgress = False

            If IsHandleCreated Then
                BeginInvoke(New Action(AddressOf UebernehmeHoehen))
            End If
        End Sub

        ''' <summary>
        ''' ReloadDataset and the GUID are passed only to FillDataGrid. RefreshForm never passes a
        ''' GUID, so it receives "".
        ''' </summary>
        Private Sub ReloadData(Optional ReloadDataset As Boolean = False, Optional GUID_Daten_Selected As String = "")
            Me._LoadInProgress = True

            ' Cards are cleared first, so they stay empty when no banding exists.
            ClearFields()

            If Beobachtungen.HasBeringung Then
                Dim beobachtung As clsBirdBaseBeobachtung = Beobachtungen.Beringung

                Allgemein.Beobachtung = beobachtung
                Artangaben.Beobachtung = beobachtung
                Biometrie.Beobachtung = beobachtung
                Ortsdaten.Beobachtung = beobachtung
                Statusangaben.Beobachtung = beobachtung
                Sonderkennzeichen.Beobachtung = beobachtung
                Bemerkung.Beobachtung = beobachtung

                ' Ortsdaten is not refreshed here. ReloadDataOrt sets its texts and then refreshes
                ' it.
                Allgemein.RefreshData()
                Artangaben.RefreshData()
                Biometrie.RefreshData()

                Statusangaben.RefreshData()
                Sonderkennzeichen.RefreshData()

                Bemerkung.RefreshData()

                ReloadDataOrt()

                ' Biometrie gets the species ID after its RefreshData call.
                Biometrie.ID_Art = beobachtung.ID_Art
            End If

            ' The grids are rebuilt whether or not a banding exists.
            FillDataGridAlias(False)
            FillDataGridVerweise(False)
            FillDataGrid(ReloadDataset, GUID_Daten_Selected)

            RefreshDetails()
            RefreshButtons()

            Me._LoadInProgress = False
        End Sub

        ''' <summary>
        ''' Does nothing without a banding. The place text is only used when it is not blank.
        ''' Coordinates and direction correction are formatted using the notation and vector flags
        ''' from the options.
        ''' </summary>
        Private Sub ReloadDataOrt()
            If Not Beobachtungen.HasBeringung Then Return

            Dim result As New Text.StringBuilder
            If Beobachtungen.Beringung.OrtsbezeichnungOrt.Trim <> "" Then result.Append(Beobachtungen.Beringung.OrtsbezeichnungOrt)

            Ortsdaten.OrtText = result.ToString
            Ortsdaten.KoordinatenText = Beobachtungen.Beringung.KoordinatenText(_App.Optionen.ViewSettings.Notation)
            Ortsdaten.RichtungskorrekturText = Beobachtungen.Beringung.VectorText(_App.Optionen.BirdBaseSettings.IsShowVectorAsMeter, _App.Optionen.BirdBaseSettings.IsShowVectorAsGrad)

            Ortsdaten.RefreshData()
        End Sub

        ''' <summary>
        ''' Bemerkung is cleared here too, although it is not in the height pass.
        ''' </summary>
        Private Sub ClearFields()
            Allgemein.Clear()
            Artangaben.Clear()
            Biometrie.Clear()
            Ortsdaten.Clear()
            Statusangaben.Clear()
            Sonderkennzeichen.Clear()
            Bemerkung.Clear()
        End Sub

        ''' <summary>
        ''' Beringung löschen
        ''' </summary>
        ''' <returns>True: Abgebrochen (keine Datenänderung)</returns>
        ''' <remarks>True: Abgebrochen (keine Datenänderung)</remarks>
        Public Function Beringung_Delete() As Boolean
            ' Returns True with no change when there is no banding, the user lacks delete rights
            ' for the observation's owner, or answers No.
            If HasBeringung = False Then Return True
            If _App.User.HasRights(eUserRights.Delete, Beobachtungen.Beringung.Beobachtung.GUID_User) = False Then Return True
            If NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Beringung in den Papierkorb verschieben?", "Möchten Sie die aktuelle Beringung wirklich in den Papierkorb verschieben?", _App.Version.AppTitle,
                                           MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.No Then Return True

            ' A blank formatted GUID skips the whole move but still raises RingnummerChanged, and
            ' the method returns True.
            Dim strGUID As String = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Beobachtungen.Beringung_GUID_Daten)

            If strGUID.Trim <> "" Then
                ' A banding under change protection is not moved. The user is told and True is
                ' returned.
                If _App.NetObjects.LockItems.Item_Locked(strGUID) Then
                    NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Beringung kann nicht gelöscht werden", "Die aktuelle Beringung kann nicht gelöscht werden, da diese im Änderungsschutz ist.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Return True
                End If

                ' The observation is reloaded by GUID, flagged as trash and stored, so it is moved
                ' to the recycle bin rather than deleted.
                Dim oObservation As New clsBeobachtung(_App, strGUID)
                oObservation.Flag_Trash = True
                oObservation.Store(True)

                ' Reloads the same central, series and ring number so the control shows the state
                ' after the move.
                LoadRingnummer(Beobachtungen.Ringnummer.Zentrale, Beobachtungen.Ringnummer.Ringserie, Beobachtungen.Ringnummer.Ringnummer)

                NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Beringung im Papierkorb", "Die Beringung wurde erfolgreich in den Papierkorb verschoben.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If

            RaiseEvent RingnummerChanged()

            ' False only after a successful move to the recycle bin.
            Return strGUID.Trim = ""
        End Function

        Private Sub RefreshButtons()
            ' A banding counts as present when its GUID is not empty.
            Dim HasBeringung As Boolean = Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(Beringung_GUID_Daten)
            ' The two card-button flags are: the banding has a Beringung_Point, and
            ' Flugstrecke_Laenge is above zero.
            Allgemein.SetKartenknoepfe(HasBeringung AndAlso Beobachtungen.Beringung_Point IsNot Nothing, HasBeringung AndAlso Beobachtungen.Flugstrecke_Laenge > 0)

            Verweise.IsOhneDoppelte = IsRemoveDuplicateVerweise
            If HasBeringung Then
                ' A non-blank file number is trimmed into the title, e.g. " A12 " gives
                ' "Beringungsdaten (A12)".
                If Beobachtungen.Beringung.Aktenzeichen.Trim <> "" Then
                    Allgemein.Ueberschrift = "Beringungsdaten (" & Beobachtungen.Beringung.Aktenzeichen.Trim & ")"
                Else
                    Allgemein.Ueberschrift = "Beringungsdaten"
                End If
            Else
                Allgemein.Ueberschrift = "Beringungsdaten (Keine Beringung vorhanden)"
            End If

            RefreshHeaders()
        End Sub

        Private Sub RefreshHeaders()
            Dim result As New Text.StringBuilder

            ' Reset first, so every early return leaves the plain title "Ortsdaten".
            Ortsdaten.Ueberschrift = "Ortsdaten"

            If Beobachtungen Is Nothing Then Return

            If Not Beobachtungen.HasBeringung Then Return
            If Beobachtungen.Beringung.Ort Is Nothing Then Return

            ' Only Referenzort or Fundort adds a type, each followed by ", geprüft" when
            ' ID_Qualitaet is 2.
            If Beobachtungen.Beringung.Ort.IsOrtstyp(eOrtstyp.Referenzort) Then
                result.Append("Referenzort")
                If Beobachtungen.Beringung.Ort.ID_Qualitaet = 2 Then result.Append(", geprüft")
            ElseIf Beobachtungen.Beringung.Ort.IsOrtstyp(eOrtstyp.Fundort) Then
                result.Append("Fundort")
                If Beobachtungen.Beringung.Ort.ID_Qualitaet = 2 Then result.Append(", geprüft")
            End If

            Dim m As Integer, s As Integer
            ' Tolerance 1 and 0 append "sekundengenau" and 4 appends "minutengenau". Any other
            ' value adds nothing.
            Select Case Beobachtungen.Beringung.Ort.ID_Toleranz
                Case 1
                    If result.Length > 0 Then result.Append(", ")
                    result.Append("sekundengenau")
                Case 4
                    If result.Length > 0 Then result.Append(", ")
                    result.Append("minutengenau")
                Case 0
                    _App.NetObjects.GISFunctions.Dezimalgrad2Grad_ex(Beobachtungen.Beringung.Ort.xWGS84, Nothing, Nothing, m, s)
                    If m = 0 Then _App.NetObjects.GISFunctions.Dezimalgrad2Grad_ex(Beobachtungen.Beringung.Ort.yWGS84, s, Nothing, m)
                    If result.Length > 0 Then result.Append(", ")
                    result.Append("sekundengenau")
            End Select

            ' The title changes only when something was collected, e.g. Referenzort, quality 2,
            ' tolerance 4 gives "Ortsdaten (Referenzort, geprüft, minutengenau)".
            If result.Length > 0 Then Ortsdaten.Ueberschrift = "Ortsdaten (" & result.ToString & ")"
        End Sub 'RefreshHeaders

#End Region
    End Class
End Namespace
