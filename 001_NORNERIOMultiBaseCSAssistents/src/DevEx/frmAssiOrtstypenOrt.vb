' Lets the user edit which location types are assigned to one location, in a single-page wizard.
' On Shown, the location's current type IDs are copied into the working list _ID_Ortstypen. The
' Add, Remove and Clear buttons change only that list, and each change is followed by a call to
' UpdateList, which reloads the grid from tblOrtstyp. Only Finish writes the list back to the
' location and stores it. CanEdit gates the buttons on Load and is checked again before every
' change and before the write-back.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports System.Text

Namespace DevEx
    Public Class frmAssiOrtstypenOrt
        Inherits Standard.Controls.DevEx.frmBase
        ''' <summary>
        ''' Keys that link the header buttons created in KopfschaltflaechenAnlegen to the cases in
        ''' grpOrtstypen_CustomButtonClick; both places must use the same values.
        ''' </summary>
        Private Const cKnopfAdd As String = "Add"
        Private Const cKnopfDelete As String = "Delete"
        Private Const cKnopfClear As String = "Clear"

        Private _App As clsApplication
        Private _Ort As clsOrt
        ''' <summary>
        ''' Working copy of the assigned type IDs; the location itself is untouched until Finish.
        ''' </summary>
        Private _ID_Ortstypen As List(Of Integer) = New List(Of Integer)

        ''' <summary>
        ''' A lock on the location wins first and returns False. Otherwise the bat-base flag is
        ''' tested before the FFH flag, and only unflagged locations fall through to the general
        ''' user rights. A flagged location whose matching right is off reaches the final Return
        ''' False.
        ''' </summary>
        Private ReadOnly Property CanEdit As Boolean
            Get
                Dim bTemp As Boolean = False
                Dim bTemp1 As Boolean = False
                If Not _Ort Is Nothing Then bTemp = _Ort.IsBatBaseOrt
                If Not _Ort Is Nothing Then bTemp1 = _Ort.IsFFHUG

                If _App.NetObjects.LockItems.Item_Locked(_Ort.GUID_Ort) = True Then Return False

                If bTemp = True Then
                    If _App.UserRights.AllowEditBatBaseOrte = True Then Return True
                ElseIf bTemp1 = True Then
                    If _App.UserRights.AllowEditFFHOrte = True Then Return True
                Else
                    If _Ort Is Nothing Then
                        Return _App.User.HasRights(clsEnums.eUserRights.eAddNewOrt, "", "", "")
                    Else
                        Return _App.User.HasRights(clsEnums.eUserRights.eEditOrt, _Ort.GUID_User, "", "")
                    End If
                End If
                Return False
            End Get
        End Property

        Public Property Application() As clsApplication
            Get
                Return _App
            End Get
            Set(value As clsApplication)
                _App = value
            End Set
        End Property
        Public Property Ort() As clsOrt
            Get
                Return _Ort
            End Get
            Set(value As clsOrt)
                _Ort = value
            End Set
        End Property

        ''' <summary>
        ''' Takes the application from the location, so Ort must not be Nothing here.
        ''' </summary>
        Public Sub New(ByVal Ort As clsOrt)

            ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
            InitializeComponent()

            ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
            _Ort = Ort
            _App = Ort.Application
            Page_Main.Text = "Ort: " & _Ort.Ortsbezeichnung

            KopfschaltflaechenAnlegen()
        End Sub

        Private Sub KopfschaltflaechenAnlegen()
            ' Each button's key is passed as its last argument, and KennungVon returns that key on
            ' click.
            Kopfschaltflaechen.Anlegen(grpOrtstypen, _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.OrtsTyp), "Ortstyp(en) hinzufügen", cKnopfAdd)
            Kopfschaltflaechen.Anlegen(grpOrtstypen, _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Delete), "Ortstyp(en) entfernen", cKnopfDelete)
            Kopfschaltflaechen.Anlegen(grpOrtstypen, _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.DeleteAll), "Alle Ortstypen entfernen", cKnopfClear)
        End Sub

        Private Sub grpOrtstypen_CustomButtonClick(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles grpOrtstypen.CustomButtonClick
            Select Case Kopfschaltflaechen.KennungVon(e)
                Case cKnopfAdd
                    OrtstypenHinzufuegen()
                Case cKnopfDelete
                    OrtstypenEntfernen()
                Case cKnopfClear
                    OrtstypenLeeren()
            End Select
        End Sub

        ''' <summary>
        ''' The parameterless constructor leaves _Ort and _App unset, so Ort and Application must be
        ''' set before the form loads; CanEdit and Shown both use them.
        ''' </summary>
        Public Sub New()

            ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
            InitializeComponent()

            ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        End Sub

        Private Sub frmAssiOrtstypenOrt_Load(sender As Object, e As EventArgs) Handles MyBase.Load
            ' CanEdit is evaluated once and drives Finish and all three buttons, so they stay
            ' consistent with each other.
            Dim bEnableEdit As Boolean = CanEdit

            WizardControl.FertigText = "&Übernehmen"
            WizardControl.ZurueckSichtbar = False

            WizardControl.FertigErlaubt = bEnableEdit
            Kopfschaltflaechen.Freigeben(grpOrtstypen, cKnopfAdd, bEnableEdit)
            Kopfschaltflaechen.Freigeben(grpOrtstypen, cKnopfClear, bEnableEdit)
            Kopfschaltflaechen.Freigeben(grpOrtstypen, cKnopfDelete, bEnableEdit)
        End Sub
        Private Sub frmAssiOrtstypenOrt_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
            _ID_Ortstypen = New List(Of Integer)
            ' Copied element by element, so Add, Remove and Clear change only the form's own list
            ' and leave the location's mapping as it was.
            For Each iID_Ortstyp As Integer In _Ort.Mapping_Ortstypen
                _ID_Ortstypen.Add(iID_Ortstyp)
            Next

            UpdateList()
        End Sub

        Private Sub WizardControl_Cancel(sender As Object, e As EventArgs) Handles WizardControl.Cancel
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End Sub
        Private Sub WizardControl_Finish(sender As Object, e As EventArgs) Handles WizardControl.Finish
            ' Rights are checked again because the lock state can change while the dialog is open.
            If CanEdit = False Then Exit Sub

            ' Clearing before re-adding makes the stored mapping match the working list exactly,
            ' so removed types disappear as well.
            _Ort.Mapping_Ortstypen_Clear()
            For Each iID_Ortstyp As Integer In _ID_Ortstypen
                _Ort.Mapping_ID_Ortstyp_Add(iID_Ortstyp)
            Next
            _Ort.Store()

            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End Sub

        Private Sub OrtstypenHinzufuegen()
            Dim sSQL As String
            Dim oDataSet As Data.DataSet
            Dim sb As New System.Text.StringBuilder
            Dim frmList As New Standard.Components.Forms.DevEx.frmListSearch("", "")
            Try
                ' Exit Sub here still runs the Finally block but skips the UpdateList call at the
                ' end.
                If CanEdit = False Then Exit Sub

                Cursor = Cursors.WaitCursor
                ' The exclusion list starts with a fixed ID, so the string is never empty when the
                ' query is built.
                sb.Append("14")
                ' Types already assigned are excluded so the picker offers only new ones. For
                ' example, with IDs 3 and 7 assigned and only the FFH right missing, the clause
                ' becomes NOT ID_Ortstyp IN (14,3,7,12).
                For Each iID_Ortstyp As Integer In _ID_Ortstypen
                    sb.Append("," & iID_Ortstyp)
                Next
                ' Fixed type IDs are hidden from the picker when the user lacks the matching edit
                ' right.
                If _App.UserRights.AllowEditFFHOrte = False Then
                    sb.Append(",12")
                End If
                If _App.UserRights.AllowEditBatBaseOrte = False Then
                    sb.Append(",22")
                End If
                If _App.UserRights.AllowEditBirdBaseOrte = False Then
                    sb.Append(",28" & ",29")
                End If
                With Application.NetObjects.Functions
                    .SetStyle_ListSearch(frmList, _App)
                End With
                With frmList
                    If sb.ToString.Trim = "" Then
                        sSQL = "SELECT ID_Ortstyp AS ID_Ortstyp,Ortstyp AS Ortstyp FROM tblOrtstyp WHERE Flag_Visible=1 ORDER BY Ortstyp"
                    Else
                        sSQL = "SELECT ID_Ortstyp AS ID_Ortstyp,Ortstyp AS Ortstyp FROM tblOrtstyp WHERE Flag_Visible=1 AND NOT ID_Ortstyp IN (" & sb.ToString & ") ORDER BY Ortstyp"
                    End If
                    oDataSet = _App.NetObjects.Access.GetDataSet(_Ort.Application.Database.OLEDBConnection, sSQL, _App.Database.CommandTimeOut, False, _Ort.Application.Database.OLEDBTransaction, True, 0)
                    .Datatable = oDataSet.Tables(0)
                    .IndexColumn = "ID_Ortstyp"
                    .HeaderTitle = "Verfügbare Ortstypen"
                    .Text = "Ortstypen hinzufügen"
                    .ShowIndexColumn = False
                    .VisibleColumns.Clear()
                    .VisibleColumns.Add("Ortstyp")
                    .MultiSelect = True
                End With
                ' Only the DataTable handed to frmList is used after this point.
                oDataSet.Dispose()
                Cursor = Cursors.Default

                If frmList.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                    ' An OK with no selection returns without refreshing the grid, because nothing
                    ' changed.
                    If frmList.SelectedValues.Count = 0 Then Exit Sub

                    For iSelected As Integer = 1 To frmList.SelectedValues.Count
                        ' Non-numeric selections are skipped, and IDs already in the list are not
                        ' added again, so the list holds no duplicates from this path.
                        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(frmList.SelectedValues(iSelected - 1)) = True Then
                            If _ID_Ortstypen.Contains(CInt(frmList.SelectedValues(iSelected - 1))) = False Then
                                _ID_Ortstypen.Add(CInt(frmList.SelectedValues(iSelected - 1)))
                            End If
                        End If
                    Next
                End If
            Finally
                ' The picker is disposed whether the dialog was confirmed, cancelled or failed.
                frmList?.Dispose()
            End Try
            ' Also runs when the picker was cancelled, which reloads the grid unchanged.
            UpdateList()
        End Sub

        Private Sub OrtstypenLeeren()
            If CanEdit = False Then Exit Sub

            _ID_Ortstypen.Clear()
            UpdateList()
        End Sub
        Private Sub OrtstypenEntfernen()
            If CanEdit = False Then Exit Sub
            ' Nothing happens when no grid row is selected.
            If DataGridView.AnzahlAusgewaehlt = 0 Then Exit Sub

            For iSelected As Integer = 0 To DataGridView.AnzahlAusgewaehlt - 1
                ' Each selected row's hidden ID_Ortstyp column holds the ID, and that value is
                ' removed from the working list.
                If _ID_Ortstypen.Contains(CInt(DataGridView.AusgewaehlterWert(iSelected, "ID_Ortstyp"))) = True Then
                    _ID_Ortstypen.Remove(CInt(DataGridView.AusgewaehlterWert(iSelected, "ID_Ortstyp")))
                End If
            Next

            UpdateList()
        End Sub

        Private Sub UpdateList()
            Dim sSortColumn As String = ""
            Dim oSortDirection As ComponentModel.ListSortDirection
            Dim sSQL As String
            Dim oDataSet As Data.DataSet
            Dim oDatatable As Data.DataTable
            Dim sb As New StringBuilder

            ' Builds a comma list without a leading comma. For example, IDs 5 and 9 give "5,9".
            For Each iID_Ortstyp As Integer In _ID_Ortstypen
                If sb.ToString.Trim = "" Then
                    sb.Append(iID_Ortstyp)
                Else
                    sb.Append("," & iID_Ortstyp)
                End If
            Next

            ' The first sorted column and its direction are saved before rebinding, so they can be
            ' reapplied afterwards.
            If DataGridView.SortierteSpalten.Count > 0 Then
                sSortColumn = DataGridView.SortierteSpalten(0)
                If DataGridView.SpalteSortiertAbsteigend(sSortColumn) = True Then
                    oSortDirection = ComponentModel.ListSortDirection.Descending
                Else
                    oSortDirection = ComponentModel.ListSortDirection.Ascending
                End If
            End If

            If sb.ToString.Trim = "" Then
                ' With no IDs the query uses IN (0) instead of an empty IN list, which keeps the
                ' SQL valid and still gives the grid an ID_Ortstyp and Ortstyp column layout.
                oDataSet = _App.NetObjects.Access.GetDataSet(_Ort.Application.Database.OLEDBConnection, "SELECT ID_Ortstyp,Ortstyp FROM tblOrtstyp WHERE ID_Ortstyp IN (0)", _App.Database.CommandTimeOut, False, _Ort.Application.Database.OLEDBTransaction, True, 0)
            Else
                sSQL = "SELECT ID_Ortstyp,Ortstyp FROM tblOrtstyp WHERE ID_Ortstyp IN (" & sb.ToString & ") ORDER BY Ortstyp"
                oDataSet = _App.NetObjects.Access.GetDataSet(_Ort.Application.Database.OLEDBConnection, sSQL, _App.Database.CommandTimeOut, False, _Ort.Application.Database.OLEDBTransaction, True, 0)
            End If
            oDatatable = oDataSet.Tables(0)
            oDataSet.Dispose()

            With DataGridView
                .BreiteAusfuellen = Standard.Controls.DevEx.GridEx.eBreiteAusfuellen.Immer
                .AllowUserEditColumnPositions = False
                .AllowUserResizeColumns = False
                .AllowUserResizeRows = False
                .ShowRowHeaders = False
                .IsReadOnly = True
                .IsCanEditCell = False
                .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
                .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

                ' ID_Ortstyp stays in the data source, hidden, because OrtstypenEntfernen reads it
                ' from the selected rows.
                .SetDataSource(oDatatable, False, False)
                .SpalteSichtbar("ID_Ortstyp") = False
                .SpalteUeberschrift("Ortstyp") = "Ortstyp"
            End With
            ' The saved sort is reapplied only if one existed. For example, a grid sorted
            ' descending by Ortstyp comes back sorted descending after the reload.
            If sSortColumn <> "" Then
                DataGridView.SortierungAufheben()
                DataGridView.SortierenNach(sSortColumn, oSortDirection = ComponentModel.ListSortDirection.Descending, False)
            End If
        End Sub

    End Class
End Namespace
