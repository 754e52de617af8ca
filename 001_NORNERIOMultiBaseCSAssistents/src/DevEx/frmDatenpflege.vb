' Shows a dialog with a checklist of data-maintenance work items or, in a second mode, database
' service functions, from which the user ticks entries and confirms. InitList builds the list
' through the lazily created clsDataMaintenance. It filters by user group, mode, edition and
' application type, then sorts by the displayed name. The form shares the mode flag, the
' application object and the cached maintenance object. Assigning IsShowServiceFunctions or
' Application always rebuilds the list. WorkItems turns the ticked entries back into enum values
' and, in maintenance mode, adds FFH items that the database reports as needed.
#Region "Imports"
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.BaseClasses
#End Region

Namespace DevEx
Public Class frmDatenpflege

#Region "Declarations - Deklarationen"

    ''' <summary>
    ''' Eindeutiger Name für die Registrierung in Registry
    ''' </summary>
    Private Const cRegistryName As String = "Assistents.frmDatenpflege"

    ''' <summary>
    ''' Application context used for the user group, edition, application type, icons and help. It
    ''' must be set before the header icons or the list are built.
    ''' </summary>
    Private _App As clsApplication
    ''' <summary>
    ''' Cached maintenance object created by the DataMaintenance property. Setting Application
    ''' resets it to Nothing, so the next access builds it against the new context.
    ''' </summary>
    Private _DataMaintenance As clsDataMaintenance
    ''' <summary>
    ''' Backing field for the mode: False means data-maintenance routines, True means admin database
    ''' functions.
    ''' </summary>
    Private _IsShowServiceFunctions As Boolean

#End Region

#Region "Properties - Eigenschaften"

    ''' <summary>
    ''' Each read re-queries the three FFH count functions. With the FFH-LRT count at 3 and one
    ''' routine ticked, the result is that routine plus FFHLRTBewertungenInFremdenLRT.
    ''' </summary>
    Public ReadOnly Property WorkItems As List(Of clsDataMaintenance.eWorkItems)
        Get
            Dim Arbeitsschritte As New List(Of clsDataMaintenance.eWorkItems)
            For i = 0 To lstDatenpflege.Items.Count - 1
                ' Skips both unchecked and indeterminate entries.
                If lstDatenpflege.Items(i).CheckState <> CheckState.Checked Then Continue For
                ' Value holds the enum passed to the item constructor in InitList, so this round
                ' trip through Integer restores it.
                Arbeitsschritte.Add(CType(CInt(lstDatenpflege.Items(i).Value), clsDataMaintenance.eWorkItems))
            Next
            ' The Count > 0 guard means an empty selection stays empty, so the OK handler still
            ' reports that nothing was chosen.
            If Not IsShowServiceFunctions AndAlso
                Arbeitsschritte.Count > 0 AndAlso
                Not Arbeitsschritte.Contains(clsDataMaintenance.eWorkItems.FFHLRTBewertungenInFremdenLRT) AndAlso
                _App.NetObjects.Functions.GetFFHLRTBewertungenInFremdenLRT(_App) > 0 Then
                Arbeitsschritte.Add(clsDataMaintenance.eWorkItems.FFHLRTBewertungenInFremdenLRT)
            End If
            If Not IsShowServiceFunctions AndAlso
                Arbeitsschritte.Count > 0 AndAlso
                Not Arbeitsschritte.Contains(clsDataMaintenance.eWorkItems.FFHArtenBewertungenAnFremdenArten) AndAlso
                _App.NetObjects.Functions.GetFFHArtenBewertungenAnFremdenArten(_App) > 0 Then
                Arbeitsschritte.Add(clsDataMaintenance.eWorkItems.FFHArtenBewertungenAnFremdenArten)
            End If
            If Not IsShowServiceFunctions AndAlso
                Arbeitsschritte.Count > 0 AndAlso
                Not Arbeitsschritte.Contains(clsDataMaintenance.eWorkItems.FFHLRTArtenAlsArtID) AndAlso
                _App.NetObjects.Functions.GetFFHLRTArtenAlsArtID(_App) > 0 Then
                Arbeitsschritte.Add(clsDataMaintenance.eWorkItems.FFHLRTArtenAlsArtID)
            End If
            Return Arbeitsschritte
        End Get
    End Property

    ''' <summary>
    ''' Every assignment, even of an unchanged value, rebuilds the checklist, which discards the
    ''' current ticks.
    ''' </summary>
    Public Property IsShowServiceFunctions As Boolean
        Get
            Return _IsShowServiceFunctions
        End Get
        Set(value As Boolean)
            _IsShowServiceFunctions = value
            InitList()
        End Set
    End Property

    ''' <summary>
    ''' Built on first access with this form as owner. Returns Nothing while no application is set.
    ''' </summary>
    Private ReadOnly Property DataMaintenance As clsDataMaintenance
        Get
            If _App Is Nothing Then Return Nothing
            If _DataMaintenance Is Nothing Then
                _DataMaintenance = New clsDataMaintenance(_App)
                _DataMaintenance.Eigentuemer = Me
            End If
            Return _DataMaintenance
        End Get
    End Property

    ''' <summary>
    ''' Replacing the application drops the cached maintenance object and switches back to
    ''' maintenance mode, which rebuilds the list for the new context.
    ''' </summary>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
            _DataMaintenance = Nothing
            InitForm()
        End Set
    End Property

#End Region

#Region "Constructor - Konstruktor"

    ''' <summary>
    ''' _App is assigned first because KopfschaltflaechenBelegen loads the icons through it and
    ''' InitForm builds the list from it.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        InitializeComponent()
        _App = Application

        ' Grundlegende Eigenschaften des Dialogs belegen
        KopfschaltflaechenBelegen()

        InitForm()
    End Sub

#End Region

#Region "Control Events"

    ''' <summary>
    ''' Builds the list again when the dialog first appears, after it was already filled during
    ''' construction.
    ''' </summary>
    Private Sub frmDatenpflege_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        InitList()

    End Sub

#End Region

#Region "Methoden"

    ''' <summary>
    ''' Goes through the property setter, so the list is rebuilt as a side effect.
    ''' </summary>
    Private Sub InitForm()

        IsShowServiceFunctions = False

    End Sub

    Private Sub InitList()

        Dim Liste As New List(Of DevExpress.XtraEditors.Controls.CheckedListBoxItem)
        Dim Eintrag As DevExpress.XtraEditors.Controls.CheckedListBoxItem

        For Each Arbeitsschritt In DataMaintenance.AllWorkItems
            ' Relies on the numeric order of the user-group enum: an item appears only if its
            ' minimum group is less than or equal to the user's group.
            If DataMaintenance.WorkItemMinUserGroup(Arbeitsschritt) > _App.User.UserGroup Then Continue For
            ' Shows only the items whose service-function flag matches the current mode.
            If IsShowServiceFunctions <> DataMaintenance.WorkItemIsServiceFunction(Arbeitsschritt) Then Continue For
            Select Case _App.Version.AppEdition
                Case clsEnums.eAppEdition.Community
                    Select Case Arbeitsschritt
                        ' The Community edition never offers the index and table optimisation
                        ' routines.
                        Case clsDataMaintenance.eWorkItems.OptimizeIndexes, clsDataMaintenance.eWorkItems.OptimizeTables
                            Continue For
                    End Select
            End Select
            ' Each application type hides the routines that do not apply to it. Types not listed
            ' here keep every item that passed the earlier filters.
            Select Case _App.Version.AppType
                Case clsEnums.eAppType.Gehoelzkartierung
                    Select Case Arbeitsschritt
                        Case clsDataMaintenance.eWorkItems.OhneTakson, clsDataMaintenance.eWorkItems.BaumIder, clsDataMaintenance.eWorkItems.BaumWaeldernummer,
                             clsDataMaintenance.eWorkItems.BaumLfdGbEindeutig, clsDataMaintenance.eWorkItems.BaumMitGbDefektenKoordinaten,
                             clsDataMaintenance.eWorkItems.AeltestenBaeumeAuflisten, clsDataMaintenance.eWorkItems.ChecklistMchn,
                             clsDataMaintenance.eWorkItems.ErfassteKoordinatenUebersicht
                            Continue For
                    End Select
                Case clsEnums.eAppType.ScharrererHang
                    Select Case Arbeitsschritt
                        Case clsDataMaintenance.eWorkItems.TeilflaechenPruefen, clsDataMaintenance.eWorkItems.InvasoreHK,
                            clsDataMaintenance.eWorkItems.InvasoreTeilflaecheMngBkt, clsDataMaintenance.eWorkItems.HekBande,
                            clsDataMaintenance.eWorkItems.InvasorenunbekuemmerteTf, clsDataMaintenance.eWorkItems.TeilflOhneHekontur,
                            clsDataMaintenance.eWorkItems.BergfuchsRecords, clsDataMaintenance.eWorkItems.DatenInProzent,
                            clsDataMaintenance.eWorkItems.StratifiZuordnung, clsDataMaintenance.eWorkItems.ArtenZaehlung,
                            clsDataMaintenance.eWorkItems.ArtenZaehlungDb, clsDataMaintenance.eWorkItems.HanglageErzeugen
                            Continue For
                    End Select
                ' These three FFH items are never shown for these types. WorkItems may still add
                ' them automatically in maintenance mode.
                Case clsEnums.eAppType.MittelwaldpflegePlan, clsEnums.eAppType.LebensraumAnalyse, clsEnums.eAppType.FFH_Management
                    Select Case Arbeitsschritt
                        Case clsDataMaintenance.eWorkItems.FFHLRTBewertungenInFremdenLRT, clsDataMaintenance.eWorkItems.FFHArtenBewertungenAnFremdenArten,
                             clsDataMaintenance.eWorkItems.FFHLRTArtenAlsArtID
                            Continue For
                    End Select
            End Select
            ' A new item is created for each entry, so rebuilding the list starts every entry
            ' unticked.
            Eintrag = New DevExpress.XtraEditors.Controls.CheckedListBoxItem(Arbeitsschritt)
            Eintrag.Description = DataMaintenance.WorkItemName(Arbeitsschritt)
            Liste.Add(Eintrag)
        Next

        ' Sortieren nach der Bezeichnung
        Liste.Sort(AddressOf VergleicheNachBezeichnung)

        ' Daten in die Liste eintragen
        With lstDatenpflege
            ' Cleared before filling so that a mode switch replaces the entries instead of
            ' appending to them.
            .Items.Clear()
            For Each Eintrag In Liste
                .Items.Add(Eintrag)
            Next
        End With

        ' Kopfschaltflächen umbenennen
        Dim buAllOn As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton = Kopfknopf("AllOn")
        ' Both header buttons may be missing. Each access is guarded because Kopfknopf returns
        ' Nothing when no button carries the tag.
        Dim buAllOff As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton = Kopfknopf("AllOff")
        ' Titles, OK text and header buttons follow the mode. "Select all" is hidden for database
        ' functions, leaving only "select none".
        If IsShowServiceFunctions Then
            Me.Text = "Datenbankfunktionen"
            Root.Text = "Datenbankfunktion durchführen"
            FormFooterStyle.OKButtonText = "&Ausführen"
            If buAllOn IsNot Nothing Then buAllOn.Visible = False
            If buAllOff IsNot Nothing Then buAllOff.ToolTip = "Keine Datenbankfunktionen auswählen"
        Else
            Me.Text = "Datenpflege"
            Root.Text = "Datenpflege durchführen"
            FormFooterStyle.OKButtonText = "&Datenpflege starten"
            If buAllOn IsNot Nothing Then buAllOn.Visible = True
            If buAllOff IsNot Nothing Then buAllOff.ToolTip = "Keine Datenpflegeroutinen auswählen"
        End If

    End Sub

    ''' <summary>
    ''' Comparison for List.Sort that uses culture-aware ordering of the displayed names, so umlauts
    ''' sort as the current culture expects.
    ''' </summary>
    Private Shared Function VergleicheNachBezeichnung(ByVal Links As DevExpress.XtraEditors.Controls.CheckedListBoxItem,
                                        ByVal Rechts As DevExpress.XtraEditors.Controls.CheckedListBoxItem) As Integer
        Return String.Compare(Links.Description, Rechts.Description, StringComparison.CurrentCulture)
    End Function

    ''' <summary>
    ''' Shows the name and description of the highlighted entry in the info bar. SelectedIndex is -1
    ''' when nothing is highlighted.
    ''' </summary>
    Private Sub lstDatenpflege_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstDatenpflege.SelectedIndexChanged

        If lstDatenpflege.SelectedIndex < 0 Then Exit Sub
        Dim Eintrag = lstDatenpflege.Items(lstDatenpflege.SelectedIndex)
        If Eintrag Is Nothing Then Exit Sub
        With InfoLabelBar
            ' Converts the stored value back to the enum, the same way WorkItems does.
            .Title = DataMaintenance.WorkItemName(CType(CInt(Eintrag.Value), clsDataMaintenance.eWorkItems))
            .InfoText = DataMaintenance.WorkItemDescription(CType(CInt(Eintrag.Value), clsDataMaintenance.eWorkItems))
        End With

    End Sub

    Private Sub FormFooterStyle_CancelButtonClick() Handles FormFooterStyle.CancelButtonClick

        DialogResult = DialogResult.Cancel
        Close()

    End Sub

    ''' <summary>
    ''' The dialog closes with OK only if WorkItems is non-empty. Otherwise a warning names the
    ''' empty selection for the current mode and the dialog stays open.
    ''' </summary>
    Private Sub FormFooterStyle_OKButtonClick() Handles FormFooterStyle.OKButtonClick

        If WorkItems.Count = 0 Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Keine Funktion ausgewählt",
                                       If(IsShowServiceFunctions,
                                          "Es ist keine Datenbankfunktion ausgewählt.",
                                          "Es ist keine Datenpflegeroutine ausgewählt."), Text,
                                       MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        Else
            DialogResult = DialogResult.OK
            Close()
        End If

    End Sub

    ''' <summary>
    ''' Opens the help topic for tools and utilities, with an empty second argument.
    ''' </summary>
    Private Sub FormFooterStyle_HelpButtonClick() Handles FormFooterStyle.HelpButtonClick

        _App.System.ShowHelp(clsEnums.eHelpContext.Werkzeuge_Dienstprogramme, "")

    End Sub

    ''' <summary>
    ''' Dispatches header buttons by their Tag text. These tags must match the ones used in
    ''' KopfschaltflaechenBelegen and InitList.
    ''' </summary>
    Private Sub Root_CustomButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles Root.CustomButtonClick

        Dim Schaltflaeche = TryCast(e.Button, DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton)
        If Schaltflaeche Is Nothing Then Exit Sub

        Select Case TryCast(Schaltflaeche.Tag, String)
            Case "Datenpflege"
                DatenpflegeZeigen()
            Case "SpecialFunctions"
                DatenbankfunktionenZeigen()
            Case "AllOn"
                AlleAnhaken(True)
            Case "AllOff"
                AlleAnhaken(False)
        End Select

    End Sub

    ''' <summary>
    ''' The property setter already calls InitList, so this builds the list twice in a row.
    ''' </summary>
    Private Sub DatenpflegeZeigen()

        IsShowServiceFunctions = False
        InitList()

    End Sub

    ''' <summary>
    ''' Non-admin users get a warning and the mode stays unchanged.
    ''' </summary>
    Private Sub DatenbankfunktionenZeigen()

        If _App.User.UserGroup <> clsEnums.eUserGroup.Admin Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Nur unter Admin-Login",
                                       "Diese Funktion ist nur unter dem Admin-Login verfügbar.",
                                       _App.Version.AppTitle,
                                       MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        IsShowServiceFunctions = True
        InitList()

    End Sub

    ''' <summary>
    ''' Ticks or unticks every entry currently in the list, whatever the mode.
    ''' </summary>
    Private Sub AlleAnhaken(ByVal Angehakt As Boolean)

        For i = 0 To lstDatenpflege.Items.Count - 1
            lstDatenpflege.SetItemChecked(i, Angehakt)
        Next

    End Sub


#Region "Kopfschaltflächen"

    ''' <summary>
    ''' Linear search of the header buttons for the first GroupBoxButton whose Tag equals the given
    ''' text. Returns Nothing when none matches.
    ''' </summary>
    Private Function Kopfknopf(Kennung As String) As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton

        For Each Knopf As DevExpress.XtraEditors.ButtonPanel.IBaseButton In Root.CustomHeaderButtons
            Dim GruppenKnopf As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton = TryCast(Knopf, DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton)
            If GruppenKnopf IsNot Nothing AndAlso TryCast(GruppenKnopf.Tag, String) = Kennung Then Return GruppenKnopf
        Next
        Return Nothing

    End Function


    ''' <summary>
    ''' Assigns an icon to each of the four header buttons by tag.
    ''' </summary>
    Private Sub KopfschaltflaechenBelegen()

        SymbolSetzen("Datenpflege", eIcons16.versionico16)
        SymbolSetzen("SpecialFunctions", eIcons16.Extrudieren16)
        SymbolSetzen("AllOn", eIcons16.Kreis16Schwarz)
        SymbolSetzen("AllOff", eIcons16.Kreis16)

    End Sub

    ''' <summary>
    ''' Silently skips a tag with no matching button. Otherwise it loads the image through the
    ''' application's resource files.
    ''' </summary>
    Private Sub SymbolSetzen(Kennung As String, Symbol As eIcons16)

        Dim Schalter As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton = Kopfknopf(Kennung)
        If Schalter Is Nothing Then Exit Sub
        Schalter.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(Symbol)

    End Sub

#End Region

#End Region

End Class
End Namespace
