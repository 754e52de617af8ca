' A DevExpress user control that lists FFH monitoring observations in a read-only grouping grid,
' filtered by species (ID_Art), study area (GUID_Ort_UG) and year (Jahr). Assigning Application
' stores the app object, drops the cached observation set and runs InitControl, which configures
' the grid and its context menu once per application. The filter setters only reset the lazily
' built clsBeobachtungen. RefreshList then sets the where clause, fetches the dataset and binds
' its first table. Column removal rewrites the saved column list and reloads, while menu clicks
' and row double-clicks raise events for the host to handle.
Imports NORNERIO.Standard.DevEx
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.ButtonPanel
Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports Std = NORNERIO.Standard.Components.clsGlobalFunctions

Namespace DevEx

    Public Class FFH_Beobachtungen
        Inherits Standard.Controls.DevEx.ctlBase

        ''' <summary>
        ''' Registry key under which the grid keeps its layout; RemoveColumn reads and writes the
        ''' "Columns" list under the same name, so both must stay identical.
        ''' </summary>
        Private Const cRegistryName As String = "UserControls.FFH_Beobachtungen"

        Private _App As NORNERIO.MultiBaseCS.BaseClasses.clsApplication = Nothing
        Private _Func As BaseClasses.clsFunctions = Nothing

        ''' <summary>
        ''' Built on first access of Beobachtungen and set back to Nothing when Application changes,
        ''' so the next access creates it with the new application object.
        ''' </summary>
        Private _Beobachtungen As BaseClasses.clsBeobachtungen = Nothing

        ''' <summary>
        ''' Filter values: an empty GUID, or 0 for species or year, makes RefreshHeader show the "no
        ''' selection" caption.
        ''' </summary>
        Private _GUID_Ort_UG As String = ""
        Private _ID_Art As Integer = 0
        Private _Jahr As Integer = 0
        Private _IsInit As Boolean = False
        Private _IsShowBeibeobachtungen As Boolean = False

        Private _VisibleFields As New Collection
        Private _ExcludeColumns As New Collection
        Private _SortedColumns As New List(Of String)

        Private ReadOnly _MenuHelfer As New clsContextMenu
        Private _ContextMenu_List As DXPopupMenu = Nothing
        ''' <summary>
        ''' Raised both from the context menu entry and from the grid's own header menu, so the host
        ''' needs to handle only this one event.
        ''' </summary>
        Public Event ShowColumnSelector()
        ''' <summary>
        ''' Carries the GUID_Daten of the double-clicked row in normalized form.
        ''' </summary>
        Public Event ShowEingabe(GUID_Daten As String)

        'Buttons im Header des Pads
        Private Const cMenu_ShowColumnSelector As Integer = 100001
        ''' <summary>
        ''' Header button of the group box; HeaderButton_Click identifies it by reference, and
        ''' SetzeKopfsymbole assigns its icon once an application is known.
        ''' </summary>
        Private cmdMenu As GroupBoxButton = Nothing

        Public Sub New()

            InitializeComponent()
            ' Runs before any application is set, so the button exists here but gets its image
            ' later, through InitControl.
            CreateHeaderButtons()

        End Sub

        Private ReadOnly Property Beobachtungen As BaseClasses.clsBeobachtungen
            Get

                ' The first access creates the set for the FFH monitoring table and hands its
                ' standard and full field lists to the grid, so the column selection knows them
                ' before any data is bound. It uses whatever _App holds at that moment.
                If _Beobachtungen Is Nothing Then

                    _Beobachtungen = New BaseClasses.clsBeobachtungen(_App) With {
                        .DatasetTyp = BaseClasses.clsBeobachtungen.eDatasetTyp.tblDatenFFHMonitoring
                    }
                    GridGroupingControl.SetStdColumns(_Beobachtungen.StdFields)
                    GridGroupingControl.SetAllColumns(_Beobachtungen.AllFields)


                End If
                Return _Beobachtungen
            End Get
        End Property

        Public ReadOnly Property Functions As BaseClasses.clsFunctions
            Get

                If _Func Is Nothing Then _Func = New BaseClasses.clsFunctions

                Return _Func
            End Get
        End Property

        Public ReadOnly Property WhereClause As String
            Get
                ' Built anew on every read from the current filter values, so it always matches
                ' what RefreshHeader shows.
                Return Functions.GetFFHBeobachtungenWhereClause(_App, ID_Art, GUID_Ort_UG, Jahr, True, True)
            End Get
        End Property

        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)>
        Public Property Application As BaseClasses.clsApplication
            Get
                Return _App
            End Get
            Set(value As BaseClasses.clsApplication)

                ' A Nothing value is ignored and the previous application stays active.
                If value Is Nothing Then Exit Property
                _App = value
                ' Clearing the flag and the cache forces InitControl and the next Beobachtungen
                ' access to start from the new application.
                _IsInit = False
                _Beobachtungen = Nothing
                InitControl()
            End Set
        End Property

        Public Property GUID_Ort_UG As String
            Set(value As String)

                'Das Datenset muss nur neu geladen werden, wenn sich die GUID für die 
                If Not Std.GUID_Equal(_GUID_Ort_UG, value) Then

                    _GUID_Ort_UG = value
                    ' Resets only an existing set; if none exists yet, the first access builds a
                    ' fresh one anyway.
                    If _Beobachtungen IsNot Nothing Then _Beobachtungen.Reset()

                End If
            End Set
            Get
                Return Std.FormatGUID_Std(_GUID_Ort_UG)
            End Get
        End Property

        Public Property IsShowBeibeobachtungen As Boolean
            Get
                Return _IsShowBeibeobachtungen
            End Get
            Set(value As Boolean)

                If _IsShowBeibeobachtungen <> value Then

                    _IsShowBeibeobachtungen = value
                    If _Beobachtungen IsNot Nothing Then _Beobachtungen.Reset()

                End If


            End Set
        End Property

        Public Property ID_Art As Integer
            Get
                Return _ID_Art
            End Get
            Set(value As Integer)
                If _ID_Art <> value Then

                    _ID_Art = value
                    If _Beobachtungen IsNot Nothing Then _Beobachtungen.Reset()

                End If
            End Set
        End Property

        Public Property Jahr As Integer
            Get
                Return _Jahr
            End Get
            Set(value As Integer)
                If _Jahr <> value Then

                    _Jahr = value
                    If _Beobachtungen IsNot Nothing Then _Beobachtungen.Reset()

                End If

            End Set
        End Property

        ''' <summary>
        ''' The icon is refreshed on every call; everything after the _IsInit check runs once per
        ''' application and needs _App to be set.
        ''' </summary>
        Public Sub InitControl()

            SetzeKopfsymbole()

            If _IsInit Then Exit Sub
            CreateContextMenu()

            With GridGroupingControl
                .AppTitle = _App.Version.AppTitle
                .RegistryName = cRegistryName
                .IsReadOnly = True
                ' These three columns get fixed widths; the rest are sized automatically.
                .FixedColumnWidths_Set("Datum", 100)
                .FixedColumnWidths_Set("Jahr", 70)
                .FixedColumnWidths_Set("MTB", 50)
                .IsUseAutoColumnWidths = True
                .AllowUserResizeRows = False

                .InternContextmenuOnHeaders_Enabled = True
                .InternContextmenuOnHeaders_ShowColumnSelector = True
                .InternContextmenuOnHeaders_ShowRemoveColumn = True

                .SelectionBackColor = _App.System.SelectionColor

                .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
                .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
            End With

            _IsInit = True

        End Sub

        Private Sub CreateContextMenu()

            Dim conHlp As New Standard.Components.clsControls


            _ContextMenu_List = _MenuHelfer.MenueAnlegen(GridGroupingControl)

            _MenuHelfer.EintragAnlegen(_ContextMenu_List, cMenu_ShowColumnSelector, "Spaltenkonfiguration", Nothing, "Spaltenauswahl anpassen", Sub(a, b) Menu_Clicked(a, b))
            GridGroupingControl.ContextMenuDev = _ContextMenu_List

        End Sub

        ''' <summary>
        ''' Called on every refresh, so changed application options reach the grid without a new
        ''' InitControl.
        ''' </summary>
        Private Sub SetGridOptions()

            With GridGroupingControl
                .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
                .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines

                .ListItemSize = Application.Optionen.ViewSettings.ListItemSize
                .ListItemFont = Application.Optionen.ViewSettings.ListItemFont

            End With

        End Sub

        ''' <summary>
        ''' With False, a cached dataset is reused unless one of the filter setters has already
        ''' reset it; True always forces a reload.
        ''' </summary>
        Public Sub RefreshList(ReloadDataset As Boolean)

            If _App Is Nothing Then Exit Sub
            ' Without an application or an open connection, the grid keeps its old content.
            If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

            RefreshHeader()

            If ReloadDataset Then Beobachtungen.Reset()

            ' Set before Dataset is read, so a reload uses the current filters.
            Beobachtungen.WhereClause = WhereClause

            Dim dsDaten As DataSet = Beobachtungen.Dataset
            ' If no dataset comes back, the grid keeps showing the previous rows.
            If dsDaten Is Nothing Then Exit Sub

            SetGridOptions()

            With GridGroupingControl
                ' Binding and captions happen between BeginUpdate and EndUpdate, so the grid
                ' redraws only once.
                .BeginUpdate()
                .SetDataSource(dsDaten.Tables(0), False, True)
                .ColumnCaptions = Beobachtungen.ColumnCaptions
            End With

            GridGroupingControl.EndUpdate(True)


            GridGroupingControl.SpaltenbreitenAutomatischAnpassen(400)

            GridGroupingControl.Refresh()

        End Sub

        ''' <summary>
        ''' Takes the numeric tag either from sTag or from the sender's DXMenuItem.Tag, and exits on
        ''' anything non-numeric. Example: the entry created with 100001 carries that tag, which
        ''' matches cMenu_ShowColumnSelector and raises ShowColumnSelector.
        ''' </summary>
        Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As EventArgs, Optional ByVal sTag As String = "")

            Dim objTag As Object = Nothing

            If sTag.Trim = "" Then
                Dim mnuItem As DXMenuItem = TryCast(sender, DXMenuItem)
                If mnuItem IsNot Nothing Then objTag = mnuItem.Tag
                If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(objTag) Then Exit Sub
            Else
                If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sTag) Then Exit Sub
                objTag = sTag
            End If

            Select Case CInt(objTag)

                Case cMenu_ShowColumnSelector
                    RaiseEvent ShowColumnSelector()

            End Select

        End Sub

        ''' <summary>
        ''' Reads the saved pipe-separated column list and rebuilds it without the named column,
        ''' matching trimmed and case-insensitive. It saves and reloads only if a match was found.
        ''' Example: "Datum|Art|MTB" with "art" becomes "Datum|MTB". Returns True in every case.
        ''' </summary>
        Public Function RemoveColumn(ByVal ColumnName As String) As Boolean

            Dim bSpalteZumEntfernen As Boolean = False
            Dim strTrennzeichen As String
            Dim sbSpalten As System.Text.StringBuilder
            Dim sFields() As String

            strTrennzeichen = "|"
            sbSpalten = New System.Text.StringBuilder

            Dim strListe As String = ""


            ' Joins the standard fields with "|" to pass as the fallback value for the settings
            ' read.
            For Each sAuf As String In Beobachtungen.StdFields
                If sbSpalten.ToString = "" Then
                    sbSpalten.Append(sAuf.ToString.Trim)
                Else
                    sbSpalten.Append(strTrennzeichen + sAuf.ToString.Trim)
                End If
            Next

            strListe = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns", sbSpalten.ToString)
            sbSpalten.Clear()

            sFields = strListe.Split(strTrennzeichen.ToCharArray)

            For Each strFld As String In sFields

                ' Blank entries, as in "A||B", are dropped, so a save also compacts the list.
                If strFld.Trim = "" Then Continue For

                If strFld.Trim.ToLower.Equals(ColumnName.Trim.ToLower) Then
                    bSpalteZumEntfernen = True
                Else
                    If sbSpalten.ToString = "" Then
                        sbSpalten.Append(strFld.ToString.Trim)
                    Else
                        sbSpalten.Append(strTrennzeichen + strFld.ToString.Trim)
                    End If
                End If
            Next

            If bSpalteZumEntfernen Then 'Änderung in der Spaltenliste?

                _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns", sbSpalten.ToString)

                ' Reloads the dataset so the grid reflects the shortened column list.
                RefreshList(True)
            End If


            Return True

        End Function

        Private Sub RefreshHeader()

            ' All three filters must be set before the caption names the year period.
            If _ID_Art = 0 OrElse _Jahr = 0 OrElse _GUID_Ort_UG.Trim = "" Then
                grpInhalt.Text = "Beobachtungen im Untersuchungsgebiet - keine Auswahl für Jahr, Art oder Untersuchungsgebiet"
            Else
                grpInhalt.Text = "Beobachtungen im Untersuchungsgebiet im Zeitraum " & Application.NetObjects.Functions.GetFFHDataPeriodStartJahr(Jahr) & " bis " & Application.NetObjects.Functions.GetFFHDataPeriodEndJahr(Jahr)
            End If
        End Sub

        Private Sub cmdMenu_Click()

            ' Anchors the popup 5 pixels inside the group box's right edge and 24 pixels below its
            ' top, below the header button.
            Dim ptLoc As New Point(grpInhalt.Left + grpInhalt.Width - 5, grpInhalt.Top + 24)
            _ContextMenu_List.ShowPopup(grpInhalt, ptLoc)
        End Sub

        Private Sub GridGroupingControl_ZelleFormatieren(e As Standard.Controls.DevEx.ZellFormatEventArgs) Handles GridGroupingControl.ZelleFormatieren


            Select Case e.Spaltentyp

                ' Date columns are shown as day/month/year.
                Case Type.GetType("System.Date"), Type.GetType("System.DateTime")
                    e.Format = "dd/MM/yyyy"

            End Select

        End Sub

        Private Sub GridGroupingControl_RemoveColumn(ColumnName As String) Handles GridGroupingControl.RemoveColumn

            RemoveColumn(ColumnName)

        End Sub

        Private Sub GridGroupingControl_ShowColumnSelector() Handles GridGroupingControl.ShowColumnSelector

            RaiseEvent ShowColumnSelector()

        End Sub

        Private Sub GridGroupingControl_CellDoubleClick(Button As Windows.Forms.MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles GridGroupingControl.CellDoubleClick

            ' Acts only when exactly one row is selected, so multi-selection never opens an entry.
            If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Exit Sub

            ' A null cell becomes "" and is then normalized; an empty result raises no event.
            Dim GUID_Daten As String = Std.NZ(GridGroupingControl.AusgewaehlterWert(0, "GUID_Daten"), "").ToString
            GUID_Daten = Std.FormatGUID_Std(GUID_Daten)
            If GUID_Daten.Trim = "" Then Exit Sub

            RaiseEvent ShowEingabe(GUID_Daten)

        End Sub


        Private Sub CreateHeaderButtons()

            ' Guards against adding the button and its click handler twice.
            If Not cmdMenu Is Nothing Then Exit Sub

            cmdMenu = NeuerKopfknopf("Menü der Beobachtungen")

            ' Clearing first leaves the menu button as the only custom header button.
            grpInhalt.CustomHeaderButtons.Clear()

            grpInhalt.CustomHeaderButtons.Add(cmdMenu)

            AddHandler grpInhalt.CustomButtonClick, AddressOf HeaderButton_Click


        End Sub

        ''' <summary>
        ''' The caption is hidden (UseCaption False) and serves as the tooltip text; only the image
        ''' shows.
        ''' </summary>
        Private Function NeuerKopfknopf(ByVal sToolTip As String) As GroupBoxButton
            Dim cmd As New GroupBoxButton
            With cmd
                .Caption = sToolTip
                .ToolTip = sToolTip
                .UseCaption = False
                .UseImage = True
                .Visible = True
            End With
            Return cmd
        End Function

        Private Sub HeaderButton_Click(sender As Object, e As BaseButtonEventArgs)

            ' Ignores clicks without a button, and HeaderButton_Click reacts only to cmdMenu.
            If e Is Nothing OrElse e.Button Is Nothing Then Exit Sub

            If e.Button Is cmdMenu Then

                cmdMenu_Click()

            End If

        End Sub

        Private Sub SetzeKopfsymbole()

            ' Without an application there is no resource source for the icon, so the button keeps
            ' no image until InitControl runs again.
            If _App Is Nothing Then Exit Sub

            If cmdMenu Is Nothing Then Exit Sub
            cmdMenu.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Menu_10)

        End Sub

    End Class
End Namespace
