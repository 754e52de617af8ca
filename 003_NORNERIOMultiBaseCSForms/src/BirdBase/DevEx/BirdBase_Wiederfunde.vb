' Shows a table of records in a read-only DevExpress grid, marks rows in red by quality and error
' counts, and puts a print-status icon in the first visible column. It also formats dates,
' coordinates, distances and measurements, and turns user actions into events for the host. The
' Application property must be set first: it fills the icon list and creates the header buttons.
' SetSpalten then defines the columns, and the first call it makes with an application also sets
' up the grid's look. RefreshData loads the rows. _App, _DruckIconsSpalte and the button fields
' are the state shared by these methods.
Namespace BirdBase.DevEx
Public Class BirdBase_Wiederfunde
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

#Region "Konstruktion"
    Public Sub New()
        InitializeComponent()
    End Sub
#End Region

#Region "Interne Variable"
    Private _App As NORNERIO.MultiBaseCS.BaseClasses.clsApplication = Nothing

    Private _CanEdit As Boolean = False
    ''' <summary>
    ''' Makes the appearance setup in SetSpalten run only once; later calls only replace the column
    ''' definitions and captions.
    ''' </summary>
    Private _IsGitterAufgebaut As Boolean = False
    ''' <summary>
    ''' Set by the caller through LoadInProgress; while True, grid selection changes do not raise
    ''' AuswahlGeaendert.
    ''' </summary>
    Private _LoadInProgress As Boolean = False
    ''' <summary>
    ''' Name of the column that currently has BildlisteDruck assigned. It starts empty, so the first
    ''' cell-format event always assigns the icon list.
    ''' </summary>
    Private _DruckIconsSpalte As String = ""
    
    ''' <summary>
    ''' Created together in CreateHeaderButtons; _cmdAnlegen being Nothing is the guard that tells
    ''' the code the buttons do not exist yet.
    ''' </summary>
    Private _cmdAnlegen As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton = Nothing
    Private _cmdSpaltenwahl As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton = Nothing
    Private _cmdNeuLaden As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton = Nothing
    
    Public Event WiederfundAnlegen()
    Public Event WiederfundBearbeiten(GUID_Daten As String)
    Public Event SpaltenwahlOeffnen()
    Public Event SpalteEntfernen(Spaltenname As String)
    Public Event NeuLaden()
    Public Event AuswahlGeaendert()


    ''' <summary>
    ''' Cancel is passed by reference, so a handler can stop the grid's context menu;
    ''' Gitter_ContextMenuOeffnet copies the result back.
    ''' </summary>
    Public Event ListenmenueOeffnet(ByRef Cancel As Boolean)
#End Region

#Region "Eigenschaften"
    <ComponentModel.Browsable(False)>
    Public Property Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(value As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
            ' A non-Nothing application fills the icon list and creates the header buttons. Both
            ' methods guard against repeats, so assigning it again adds no duplicates.
            _App = value
            If _App IsNot Nothing Then
                FuelleBildliste()
                CreateHeaderButtons()
            End If
        End Set
    End Property

    Public Property CanEdit As Boolean
        Get
            Return _CanEdit
        End Get
        Set(value As Boolean)
            _CanEdit = value

            ' Before the buttons exist this only stores the value; CreateHeaderButtons applies it
            ' later through RefreshHeaderButtons.
            RefreshHeaderButtons()
        End Set
    End Property

    <ComponentModel.Browsable(False)>
    Public Property LoadInProgress As Boolean
        Get
            Return _LoadInProgress
        End Get
        Set(value As Boolean)
            _LoadInProgress = value
        End Set
    End Property


    Public Property RegistryName As String
        Get
            Return Gitter.RegistryName
        End Get
        Set(value As String)
            Gitter.RegistryName = value
        End Set
    End Property

    <ComponentModel.Browsable(False)>
    Public Property Listenmenue As DevExpress.Utils.Menu.DXPopupMenu
        Get
            Return Gitter.ContextMenuDev
        End Get
        Set(value As DevExpress.Utils.Menu.DXPopupMenu)
            Gitter.ContextMenuDev = value
        End Set
    End Property

    <ComponentModel.Browsable(False)>
    Public ReadOnly Property Liste As NORNERIO.Standard.Controls.DevEx.GridEx
        Get
            Return Gitter
        End Get
    End Property

    <ComponentModel.Browsable(False)>
    Public ReadOnly Property AnzahlAusgewaehlt As Integer
        Get
            Return Gitter.AnzahlAusgewaehlt
        End Get
    End Property

    ''' <summary>
    ''' Column at index 0 of the grid's column name list; the print-status icons are drawn in this
    ''' column.
    ''' </summary>
    Private ReadOnly Property ErsteSichtbareSpalte As String
        Get
            Return Gitter.SpaltenNamen(0)
        End Get
    End Property
#End Region

#Region "Funktionen"
    ''' <summary>
    ''' Returns "" when no row is selected; otherwise reads the given column of the first selected
    ''' row through NZ with "" and converts it to a string.
    ''' </summary>
    Public Function AusgewaehlterWert(Spaltenname As String) As String
        If Gitter.AnzahlAusgewaehlt = 0 Then Return ""

        Return NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Gitter.AusgewaehlterWert(0, Spaltenname), "").ToString()
    End Function

    Public Sub SetSpalten(StdFelder As Collection, AlleFelder As Collection, Ueberschriften As Dictionary(Of String, String))
        ' Without an application nothing is set, not even the columns.
        If _App Is Nothing Then Exit Sub

        Gitter.SetStdColumns(StdFelder)
        Gitter.SetAllColumns(AlleFelder)
        Gitter.ColumnCaptions = Ueberschriften

        ' The column lists and captions above are reapplied on every call, while the block below
        ' runs only on the first call with an application.
        If Not _IsGitterAufgebaut Then
            With Gitter
                .AppTitle = _App.Version.AppTitle
                .IsReadOnly = True

                ' Only Jahr (70) and MTB (50) get fixed widths; all other columns are sized
                ' automatically.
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
            End With

            _IsGitterAufgebaut = True
        End If
    End Sub

    ''' <summary>
    ''' Display options are read again on every load, so changed settings take effect the next time
    ''' data is loaded. Sorting happens only for a non-blank column name, e.g. ("Datum", True) sorts
    ''' by Datum descending.
    ''' </summary>
    Public Sub RefreshData(Daten As DataTable, Optional Sortierspalte As String = "", Optional Absteigend As Boolean = False)
        If _App Is Nothing Then Exit Sub

        With Gitter
            .BeginUpdate()

            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines

            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

            .SetDataSource(Daten, False, True)
            If Not Sortierspalte.Trim = "" Then .SortColumn(Sortierspalte, Absteigend)
        End With

        Gitter.EndUpdate(True)

        ' After the new data source is set, the first visible column may be a different one, so
        ' the icon list is assigned to it again.
        If Gitter.Column_Contains(ErsteSichtbareSpalte) Then Gitter.SpalteBildliste(ErsteSichtbareSpalte) = BildlisteDruck
        Gitter.Refresh()
    End Sub

    Public Sub Clear()
        ' Unbinds the rows through the same SetDataSource call RefreshData uses; column
        ' definitions stay as they are.
        Gitter.SetDataSource(Nothing, False, True)
    End Sub

    ''' <summary>
    ''' The order of the images sets their indices: 0 PunkteBlank, 1 BearbeitenKlein, 2 Drucken.
    ''' Gitter_ZelleFormatieren uses these indices as Bildnummer. A non-empty list means it was
    ''' already filled, so it runs only once.
    ''' </summary>
    Private Sub FuelleBildliste()
        If BildlisteDruck.Images.Count > 0 Then Exit Sub

        BildlisteDruck.Images.Add(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.PunkteBlank))
        BildlisteDruck.Images.Add(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.BearbeitenKlein))
        BildlisteDruck.Images.Add(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Drucken))
    End Sub
#End Region

#Region "Kopfknöpfe"
    Private Sub CreateHeaderButtons()
        If _cmdAnlegen IsNot Nothing Then Exit Sub

        _cmdAnlegen = NeuerKopfknopf("Wiederfund anlegen", NORNERIO.Standard.RessourcenFiles.eIcons16.NeuAnlegen)
        _cmdSpaltenwahl = NeuerKopfknopf("Spalten auswählen", NORNERIO.Standard.RessourcenFiles.eIcons16.Liste_Definieren)
        _cmdNeuLaden = NeuerKopfknopf("Liste neu laden", NORNERIO.Standard.RessourcenFiles.eIcons16.AktualisierenHell)

        ' Replaces any custom buttons already in the Root header. The guard above makes sure the
        ' click handler is attached only once.
        Root.CustomHeaderButtons.Clear()
        Root.CustomHeaderButtons.Add(_cmdAnlegen)
        Root.CustomHeaderButtons.Add(_cmdSpaltenwahl)
        Root.CustomHeaderButtons.Add(_cmdNeuLaden)

        AddHandler Root.CustomButtonClick, AddressOf HeaderButton_Click

        RefreshHeaderButtons()
    End Sub

    ''' <summary>
    ''' The caption is set but hidden by UseCaption = False, so the text shows only as the tooltip.
    ''' This needs _App, because the icon comes from its resources.
    ''' </summary>
    Private Function NeuerKopfknopf(sToolTip As String, nIcon As NORNERIO.Standard.RessourcenFiles.eIcons16) As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton
        Dim Knopf As New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton
        With Knopf
            .Caption = sToolTip
            .ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(nIcon)
            .ToolTip = sToolTip
            .UseCaption = False
            .UseImage = True
            .Visible = True
        End With

        Return Knopf
    End Function

    Private Sub RefreshHeaderButtons()
        If _cmdAnlegen Is Nothing Then Exit Sub

        ' Only the create button depends on CanEdit; column selection and reload always stay
        ' enabled.
        _cmdAnlegen.Enabled = _CanEdit
    End Sub

    Private Sub HeaderButton_Click(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs)
        If e Is Nothing OrElse e.Button Is Nothing Then Exit Sub

        ' Buttons are matched by reference against the stored fields, and each one raises its own
        ' event.
        If e.Button Is _cmdAnlegen Then
            RaiseEvent WiederfundAnlegen()
        End If

        If e.Button Is _cmdSpaltenwahl Then
            RaiseEvent SpaltenwahlOeffnen()
        End If

        If e.Button Is _cmdNeuLaden Then
            RaiseEvent NeuLaden()
        End If
    End Sub
#End Region

#Region "Gitterereignisse"
    Private Sub Gitter_ZelleFormatieren(e As NORNERIO.Standard.Controls.DevEx.ZellFormatEventArgs) Handles Gitter.ZelleFormatieren
        ' Assigns the icon list again whenever the first visible column changes, e.g. after the
        ' user removes or moves columns, and tracks the change in _DruckIconsSpalte.
        If Not ErsteSichtbareSpalte = _DruckIconsSpalte Then
            Gitter.SpalteBildliste(ErsteSichtbareSpalte) = BildlisteDruck
            _DruckIconsSpalte = ErsteSichtbareSpalte
        End If

        If e.IstZeilenkopf Then Exit Sub

        ' An ID_Qualitaet of 1 or 3 turns the text red. Any other numeric value turns it red only
        ' if CountFehler > 0: ID 2 with CountFehler 3 is red, ID 2 with 0 is not. A non-numeric
        ' quality value skips both checks.
        Dim istQuali As String = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(e.Wert("ID_Qualitaet"), 0))
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(istQuali) Then
            Select Case CInt(istQuali)
                Case 1, 3
                    e.Textfarbe = Color.Red
                Case Else
                    istQuali = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(e.Wert("CountFehler"), 0))
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(istQuali) Then
                        If CInt(istQuali) > 0 Then e.Textfarbe = Color.Red
                    End If
            End Select
        End If

        ' Icon for the first visible column: CountDruckpflicht > 0 gives index 0; otherwise
        ' Flag_Gedruckt true gives 2, and false gives 1. For example, CountDruckpflicht 0 with
        ' Flag_Gedruckt 1 shows the Drucken icon.
        Select Case e.Spaltenname
            Case ErsteSichtbareSpalte
                If CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(e.Wert("CountDruckpflicht"), 0)) > 0 Then
                    e.Bildnummer = 0
                Else
                    If CBool(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(e.Wert("Flag_Gedruckt"), 0)) Then
                        e.Bildnummer = 2
                    Else
                        e.Bildnummer = 1
                    End If
                End If
        End Select

        Select Case e.Spaltenname
            Case "Datum"
                ' A shown value with time 00:00:00 is treated as date only; any other time keeps
                ' hours and minutes.
                If e.Anzeigewert.ToString.Contains("00:00:00") Then
                    e.Format = "dd/MM/yyyy"
                Else
                    e.Format = "dd/MM/yyyy HH:mm"
                End If

            Case "Geburt", "Wiedervorlage", "DatumWiedervorlage"
                e.Format = "dd/MM/yyyy"

            Case "wwZeitdifferenz", "Zeitdifferenz"
                ' The shown value is replaced by text built from the application's helper
                ' functions. This case and the next also cover the ww-prefixed columns.
                e.Anzeigewert = _App.NetObjects.Functions.Zeitdifferenz_Text(e.Anzeigewert.ToString)

            Case "wwFlugstrecke", "Flugstrecke"
                e.Anzeigewert = _App.NetObjects.Functions.Flugstrecke_Text(e.Anzeigewert.ToString)

            Case Else
                ' Any other date column gets 24-hour time with seconds.
                If e.Spaltentyp Is GetType(Date) Then e.Format = "dd/MM/yyyy HH:mm:ss"

        End Select

    End Sub

    ''' <summary>
    ''' Group header rows and missing application are skipped. Column names are trimmed and
    ''' lowercased, and every case label is lowercased too, so matching ignores case.
    ''' </summary>
    Private Sub Gitter_ZelltextFormatieren(e As NORNERIO.Standard.Controls.DevEx.ZelltextEventArgs) Handles Gitter.ZelltextFormatieren
        If e.IstGruppenkopf Then Exit Sub
        If _App Is Nothing Then Exit Sub

        Dim Anzeigetext As String

        Select Case e.Spaltenname.Trim.ToLower
            Case "Datum".ToLower
                ' A missing date falls back to Jahr, with "Monat/" in front when Monat is neither
                ' empty nor "0": Jahr 2019 with Monat 5 gives "5/2019", and with Monat 0 it gives
                ' "2019".
                If e.Rohwert Is DBNull.Value Then
                    Anzeigetext = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(e.Wert("Jahr"), ""))
                    If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(e.Wert("Monat"), "").ToString.Trim <> "" And NORNERIO.Standard.Components.clsGlobalFunctions.NZ(e.Wert("Monat"), "").ToString.Trim <> "0" Then
                        Anzeigetext = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(e.Wert("Monat"), "")) + "/" + Anzeigetext
                    End If
                    e.Anzeigetext = Anzeigetext
                Else
                    ' Time appears only when hour or minute is above zero; 14:30 gives "dd.MM.yyyy
                    ' HH:mm", and seconds alone do not count.
                    If CDate(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(e.Wert("Datum"), "")).Hour > 0 Or CDate(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(e.Wert("Datum"), "")).Minute > 0 Then
                        Anzeigetext = CDate(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(e.Wert("Datum"), "")).ToString("dd.MM.yyyy") + " " + CDate(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(e.Wert("Datum"), "")).ToString("HH:mm")
                    Else
                        Anzeigetext = CDate(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(e.Wert("Datum"), "")).ToString("dd.MM.yyyy")
                    End If

                    e.Anzeigetext = Anzeigetext
                End If

            Case "x".ToLower
                ' Columns x and y are both computed from the xWGS84/yWGS84 pair through GetCoords,
                ' and the WGS84 columns through GetCoordsWGS84. Each cell converts the whole pair
                ' and shows one part of it. Missing values are passed as 0.
                Dim dblX As Double = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(e.Wert("xWGS84"), 0))
                Dim dblY As Double = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(e.Wert("yWGS84"), 0))
                Dim tCoords As NORNERIO.MultiBaseCS.BaseClasses.clsFunctions.udtCoords = _App.NetObjects.Functions.GetCoords(_App, dblX, dblY)

                e.Anzeigetext = tCoords.x

            Case "xWGS84".ToLower
                Dim dblX As Double = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(e.Wert("xWGS84"), 0))
                Dim dblY As Double = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(e.Wert("yWGS84"), 0))
                Dim tCoords As NORNERIO.MultiBaseCS.BaseClasses.clsFunctions.udtCoords = _App.NetObjects.Functions.GetCoordsWGS84(_App, dblX, dblY)

                e.Anzeigetext = tCoords.x

            Case "y".ToLower
                Dim dblX As Double = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(e.Wert("xWGS84"), 0))
                Dim dblY As Double = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(e.Wert("yWGS84"), 0))
                Dim tCoords As NORNERIO.MultiBaseCS.BaseClasses.clsFunctions.udtCoords = _App.NetObjects.Functions.GetCoords(_App, dblX, dblY)

                e.Anzeigetext = tCoords.y

            Case "yWGS84".ToLower
                Dim dblX As Double = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(e.Wert("xWGS84"), 0))
                Dim dblY As Double = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(e.Wert("yWGS84"), 0))
                Dim tCoords As NORNERIO.MultiBaseCS.BaseClasses.clsFunctions.udtCoords = _App.NetObjects.Functions.GetCoordsWGS84(_App, dblX, dblY)

                e.Anzeigetext = tCoords.y

            Case "Flugstrecke".ToLower, "wwFlugstrecke".ToLower
                ' The stored value is divided by 1000 and shown with up to four decimals: 12345
                ' gives 12.345 km, with the current culture's decimal separator. Zero or negative
                ' values show as blank.
                Dim dblWert As Double = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(e.Wert(e.Spaltenname), 0))

                If dblWert > 0 Then
                    dblWert /= 1000.0
                    e.Anzeigetext = dblWert.ToString("0.####") + " km"
                Else
                    e.Anzeigetext = ""
                End If


            Case "Masse".ToLower
                ' Grams with up to four decimals; zero or negative values show as blank.
                Dim dblWert As Double = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(e.Wert(e.Spaltenname), 0))

                If dblWert > 0 Then
                    e.Anzeigetext = dblWert.ToString("0.####") + " g"
                Else
                    e.Anzeigetext = ""
                End If


            Case "LenUnterarm".ToLower, "Len5Finger".ToLower, "LenDaumen".ToLower, "LenFluegel".ToLower, "LenTeilfeder".ToLower
                ' These five length columns are shown in millimetres with up to four decimals;
                ' zero or negative values are blank.
                Dim dblWert As Double = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(e.Wert(e.Spaltenname), 0))

                If dblWert > 0 Then
                    e.Anzeigetext = dblWert.ToString("0.####") + " mm"
                Else
                    e.Anzeigetext = ""
                End If
        End Select

    End Sub

    Private Sub Gitter_SelectionChanged() Handles Gitter.SelectionChanged
        ' Selection changes made while data is loading are not passed on.
        If _LoadInProgress Then Exit Sub

        RaiseEvent AuswahlGeaendert()
    End Sub

    Private Sub Gitter_CellDoubleClick(Button As System.Windows.Forms.MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles Gitter.CellDoubleClick
        ' Runs only when exactly one row is selected; the clicked button, cell and value are not
        ' used.
        If Not Gitter.AnzahlAusgewaehlt = 1 Then Exit Sub

        ' The row's GUID_Daten is normalised through FormatGUID_Std; a blank result raises no edit
        ' event.
        Dim GUID_Daten As String = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Gitter.AusgewaehlterWert(0, "GUID_Daten"), "").ToString)
        If GUID_Daten.Trim = "" Then Exit Sub

        RaiseEvent WiederfundBearbeiten(GUID_Daten)
    End Sub

    Private Sub Gitter_ShowColumnSelector() Handles Gitter.ShowColumnSelector
        ' Raised from the grid's header context menu, which SetSpalten turns on; the header button
        ' raises the same event.
        RaiseEvent SpaltenwahlOeffnen()
    End Sub

    Private Sub Gitter_RemoveColumn(ColumnName As String) Handles Gitter.RemoveColumn
        RaiseEvent SpalteEntfernen(ColumnName)
    End Sub

    Private Sub Gitter_ContextMenuOeffnet(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Gitter.ContextMenuOeffnet
        ' A local copy goes to the event by reference so handlers can change it, and the final
        ' value is written back so the grid sees the cancel.
        Dim Cancel As Boolean = e.Cancel

        RaiseEvent ListenmenueOeffnet(Cancel)

        e.Cancel = Cancel
    End Sub
#End Region

End Class
End Namespace
