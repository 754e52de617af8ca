' Shows and edits which place types are mapped to one place. The host sets Application, which
' builds the toolbar buttons once, then sets Ort and calls RefreshData and RefreshButtons. Button
' clicks go through Root_CustomButtonClick to the add, remove or clear routines. Each routine
' changes the mapping on Ort, stores it, reloads the grid and raises ItemAdded or ItemDeleted. The
' guards in those routines require a saved place (non-empty GUID) that CanEdit allows.
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
Public Class Gebiete_Ortstypen
    Inherits Standard.Controls.DevEx.ctlBase

    ''' <summary>
    ''' Raised only after the new mapping has been stored and the grid reloaded.
    ''' </summary>
    Public Event ItemAdded()
    ''' <summary>
    ''' Raised by both the remove-selected and the clear-all routines, after storing and reloading.
    ''' </summary>
    Public Event ItemDeleted()

    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Set only once the buttons exist, so a later InitForm call does not create a second set.
    ''' </summary>
    Private _IsInit As Boolean = False
    Private _IsToolbarVisible As Boolean = True

    ' Knopf-Kennungen für die Schaltflächen in der Kopfleiste
    Private Const cKnopf_Add As String = "Hinzufuegen"
    Private Const cKnopf_Delete As String = "Entfernen"
    Private Const cKnopf_Clear As String = "Alle entfernen"

    Public Sub New()
        InitializeComponent()
    End Sub

    ' ============================================================
    ' Öffentliche Eigenschaften
    ' ============================================================

    Private ReadOnly Property ID_Mapping_Ortstyp As List(Of Integer)
        Get
            ' Collects the distinct place type IDs already mapped to Ort. A type listed twice in
            ' the mapping table is added only once, and a missing Ort gives an empty list.
            Dim res As New List(Of Integer)
            If Ort IsNot Nothing Then
                For Each row As DataRow In Ort.OrtsTypen.Tables(0).Rows
                    If res.Contains(CInt(row("ID_Ortstyp"))) = False Then res.Add(CInt(row("ID_Ortstyp")))
                Next
            End If
            Return res
        End Get
    End Property

    ''' <summary>
    ''' Ist die Kopfleiste sichtbar?
    ''' </summary>
    Public Property IsToolbarVisible As Boolean
        Get
            Return _IsToolbarVisible
        End Get
        Set(value As Boolean)
            _IsToolbarVisible = value
            ' Also shows or hides the caption text of the Root panel, not only the stored flag.
            Root.TextVisible = value
        End Set
    End Property

    Private ReadOnly Property CanEdit As Boolean
        Get
            ' An unsaved place (empty GUID) is never editable, whatever Ort.CanEdit would return.
            If Ort Is Nothing Then Return False
            If Standard.Components.clsGlobalFunctions.GUID_Empty(Ort.GUID_Ort) Then Return False
            Return Ort.CanEdit("")
        End Get
    End Property

    ''' <summary>
    ''' Die Anwendungs-Komponente
    ''' </summary>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
            ' Switching the application drops the current place, so the host must assign Ort again
            ' afterwards.
            Ort = Nothing
            InitForm()
        End Set
    End Property

    ''' <summary>
    ''' Der Ort, dessen Ortstypen zur Anzeige gebracht werden
    ''' </summary>
    Public Property Ort As clsOrt

    ' ============================================================
    ' Kopfleiste Initialisieren
    ' ============================================================

    Private Sub Kopfschaltflaechen_Init()
        Dim res As Standard.RessourcenFiles.clsRessourcen = _App.NetObjects.RessourcenFiles
        Kopfschaltflaechen.Anlegen(Root, res.GetImage(Standard.RessourcenFiles.eIcons16.DatenListeneinfuegen), "Ortstypen hinzufügen", cKnopf_Add)
        Kopfschaltflaechen.Anlegen(Root, res.GetImage(Standard.RessourcenFiles.eIcons16.DatenListeneintragentfernen), "Ausgewählte Ortstypen entfernen", cKnopf_Delete)
        Kopfschaltflaechen.Anlegen(Root, res.GetImage(Standard.RessourcenFiles.eIcons16.DatenListeallesentfernen), "Alle zugeordneten Ortstypen entfernen", cKnopf_Clear)
    End Sub

    Private Sub Root_CustomButtonClick(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles Root.CustomButtonClick
        Select Case Kopfschaltflaechen.KennungVon(e)
            Case cKnopf_Add
                AddOrtstypen()
            Case cKnopf_Delete
                RemoveSelectedOrtstypen()
            Case cKnopf_Clear
                ClearOrtstypen()
        End Select
    End Sub

    Private Sub InitForm()
        ' With no application or no connection, _IsInit stays False, so a later assignment of
        ' Application can still build the buttons.
        If _App Is Nothing Then Exit Sub
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
        If _IsInit = True Then Exit Sub

        Kopfschaltflaechen_Init()
        _IsInit = True
    End Sub

    Public Sub RefreshData()
        If _App Is Nothing Then Return
        ' Reads the backing field of the auto property Ort.
        If _Ort Is Nothing Then Return

        With DataGrid_Ortstypen
            ' Both key columns are hidden below, so only the type name shows and fills the grid
            ' width.
            .BreiteAusfuellen = Standard.Controls.DevEx.GridEx.eBreiteAusfuellen.BeiEinerSpalte
            .AllowUserEditColumnPositions = False
            .AllowUserResizeColumns = False
            .AllowUserResizeRows = False
            .ShowRowHeaders = False
            .ShowColumnHeaders = False
            .IsReadOnly = True
            .IsCanEditCell = False
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
            ' The grid is bound straight to the mapping table of Ort. It is rebound on every call,
            ' so changes made by Mapping_ID_Ortstyp_Add or Delete appear here.
            .SetDataSource(Ort.OrtsTypen.Tables(0), False, False)
            .SpalteSichtbar("GUID_Ort") = False
            .SpalteSichtbar("ID_Ortstyp") = False
        End With
    End Sub

    Public Sub RefreshButtons()
        Dim GUID As String = ""
        If _Ort IsNot Nothing Then GUID = _Ort.GUID_Ort.Trim
        ' All three buttons share one state. They are disabled when Ort is missing, unsaved or not
        ' editable.
        Dim hasEnable As Boolean = CanEdit = True AndAlso GUID <> ""
        Kopfschaltflaechen.Freigeben(Root, cKnopf_Add, hasEnable)
        Kopfschaltflaechen.Freigeben(Root, cKnopf_Delete, hasEnable)
        Kopfschaltflaechen.Freigeben(Root, cKnopf_Clear, hasEnable)
    End Sub

    ' ============================================================
    ' Ortstypen hinzufügen
    ' ============================================================

    Private Sub AddOrtstypen()
        Dim DS As DataSet
        Dim SQL As String = ""
        Dim IDs As New Text.StringBuilder
        Dim sb As New Text.StringBuilder

        ' The dialog is created before the guards, and every Exit Sub inside Using disposes it. It
        ' also skips storing, reloading and ItemAdded.
        Using FS As New Standard.Components.Forms.DevEx.frmListSearch("", "")
            If CanEdit = False Then Exit Sub
            If Ort Is Nothing Then Exit Sub

            If Standard.Components.clsGlobalFunctions.GUID_Empty(_Ort.GUID_Ort) = True Then
                With clsTaskDialog.ZeigeMeldung(Nothing, "Ort noch nicht gespeichert",
                                        "Dieser Ort wurde noch nicht gespeichert." & vbNewLine &
                                        "Sie müssen den Ort zunächst speichern, bevor " &
                                        "Sie Änderungen an den Ortstypen vornehmen können.",
                                        _App.Version.AppTitle,
                                        MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End With
                Exit Sub
            End If

            ' The exclusion list starts with 14 and then gets every type already mapped, so the
            ' picker offers only types not yet assigned.
            IDs.Append("14")
            For Each I As Integer In ID_Mapping_Ortstyp
                IDs.Append("," & I)
            Next
            'DBs nicht rechteinhabende Anwender einzupflegen
            If _App.UserRights.AllowEditFFHOrte = False Then IDs.Append(",12")
            ' These exclusions depend on the user's rights, so a type that belongs to a right the
            ' user lacks is never offered.
            If _App.UserRights.AllowEditBatBaseOrte = False Then IDs.Append(",22")
            If _App.UserRights.AllowEditBirdBaseOrte = False Then IDs.Append(",28,29")

            Application.NetObjects.Functions.SetStyle_ListSearch(FS, Application)
            With FS
                sb.Append("SELECT ID_Ortstyp AS 'ID_Ortstyp', Ortstyp AS 'Ortstyp' FROM tblOrtstyp WHERE Flag_Visible=1 ")
                Select Case _App.Version.AppEdition
                    Case clsEnums.eAppEdition.BirdBase
                        ' In the BirdBase edition only 28 and 29 are allowed. If the user also
                        ' lacks AllowEditBirdBaseOrte, both are excluded above and the picker is
                        ' empty.
                        sb.Append("AND ID_Ortstyp IN (28,29) ")
                End Select
                ' Example: Ort maps 3 and 7 and the user lacks FFH rights. IDs is "14,3,7,12",
                ' which gives "AND NOT ID_Ortstyp IN (14,3,7,12)".
                If IDs.ToString.Trim <> "" Then sb.Append("AND NOT ID_Ortstyp IN (" & IDs.ToString & ") ")
                sb.Append("ORDER BY Ortstyp")
                SQL = sb.ToString
                Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, _App.Database.OLEDBConnection)

                DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                .Datatable = DS.Tables(0)
                ' The picker returns values from ID_Ortstyp, which the loop below turns into
                ' mappings.
                .IndexColumn = "ID_Ortstyp"
                .HeaderTitle = "Ortstyp hinzufügen"
                .Text = "MultiBaseCS"
                .ShowIndexColumn = False
                .VisibleColumns.Clear()
                .VisibleColumns.Add("Ortstyp")
                .MultiSelect = True
            End With

            If FS.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            If FS.SelectedValues.Count = 0 Then Exit Sub
            ' SelectedValues is indexed from zero, hence i - 1. Values that are not numeric are
            ' skipped silently.
            For i As Integer = 1 To FS.SelectedValues.Count
                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(FS.SelectedValues(i - 1)) = True Then
                    Ort.Mapping_ID_Ortstyp_Add(CInt(FS.SelectedValues(i - 1)))
                End If
            Next
        End Using

        ' Reached only after OK with at least one selection. It persists all the additions at
        ' once.
        Ort.Store_Mapping_Ortstypen()

        RefreshData()
        RaiseEvent ItemAdded()
    End Sub

    Private Sub RemoveSelectedOrtstypen()
        If CanEdit = False Then Exit Sub
        If Ort Is Nothing Then Exit Sub
        ' Nothing happens without a selection, so no empty confirmation prompt is shown.
        If DataGrid_Ortstypen.AnzahlAusgewaehlt = 0 Then Exit Sub

        If Standard.Components.clsGlobalFunctions.GUID_Empty(Ort.GUID_Ort) = True Then
            Exit Sub
        End If

        ' The count only picks the singular or plural prompt text. Answering No cancels without
        ' any change.
        Select Case DataGrid_Ortstypen.AnzahlAusgewaehlt
            Case 1
                If clsTaskDialog.ZeigeMeldung(Nothing, "Ortstyp löschen?", "Möchten Sie den markierten Ortstyp löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Exit Sub
            Case Else
                If clsTaskDialog.ZeigeMeldung(Nothing, "Ortstypen löschen?", "Möchten Sie alle markierten Ortstypen löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Exit Sub
        End Select

        ' Each selected row's ID is removed from the mapping of Ort. Rows whose ID is not numeric
        ' are skipped.
        For Each Row As DataRowView In DataGrid_Ortstypen.AusgewaehlteZeilen
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Row("ID_Ortstyp")) = True Then Ort.Mapping_ID_Ortstyp_Delete(CInt(Row("ID_Ortstyp")))
        Next

        ' Stores the in-memory mapping after all the deletions, so one store covers several rows.
        Ort.Store_Mapping_Ortstypen()

        RefreshData()

        RaiseEvent ItemDeleted()
    End Sub

    Private Sub ClearOrtstypen()
        If CanEdit = False Then Exit Sub
        If Ort Is Nothing Then Exit Sub
        If Standard.Components.clsGlobalFunctions.GUID_Empty(Ort.GUID_Ort) = True Then
            Exit Sub
        End If

        ' Any count other than 1, including zero, gets the "all place types" prompt.
        Select Case Ort.Mapping_Ortstypen_Count
            Case 1
                If clsTaskDialog.ZeigeMeldung(Nothing, "Ortstyp löschen?", "Möchten Sie diesen Ortstyp löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Exit Sub
            Case Else
                If clsTaskDialog.ZeigeMeldung(Nothing, "Alle Ortstypen löschen?", "Möchten Sie alle Ortstypen löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Exit Sub
        End Select

        ' Clears the mapping in memory first. Store_Mapping_Ortstypen then persists the empty
        ' mapping.
        Ort.Mapping_Ortstypen_Clear()

        Ort.Store_Mapping_Ortstypen()

        RefreshData()

        RaiseEvent ItemDeleted()
    End Sub

End Class
End Namespace
