' Shows and edits the place types mapped to one clsOrt in a read-only grid with add, delete and
' clear buttons. Setting Application clears Ort and runs InitForm, which loads the toolbar icons
' once. Ort must be set before RefreshData and RefreshButtons do anything useful: RefreshData
' binds the grid to the first table of Ort.OrtsTypen, and RefreshButtons enables the buttons only
' for a saved, editable place. Each button handler changes the mapping through Ort, stores it with
' Store_Mapping_Ortstypen, rebinds the grid and raises ItemAdded or ItemDeleted.
#Region "Imports"

Imports System.ComponentModel
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports DataRow = System.Data.DataRow


#End Region

Public Class Gebiete_Ortstypen

#Region "Declarations/Properties"


    Private Const cRegistryName As String = "UserControls.Gebiete_Ortstypen"

    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Set only after the icons are assigned. If the application or its connection is missing, it
    ''' stays False, so a later Application assignment tries the initialisation again.
    ''' </summary>
    Private _IsInit As Boolean = False
    Private WithEvents _ContextMenu As ContextMenuStrip

    Public Event ItemAdded()
    Public Event ItemDeleted()

    Private Const cCMenu_AddNew As Integer = 200001
    Private Const cCMenu_Edit As Integer = 200002
    Private Const cCMenu_Delete As Integer = 200003


    Public Property Ort As clsOrt

    ''' <summary>
    ''' Collects the distinct ID_Ortstyp values of the current mapping rows. For example, rows with
    ''' IDs 3, 5 and 3 give {3, 5}. The list is empty when Ort is Nothing. The add handler uses it
    ''' to hide types that are already mapped.
    ''' </summary>
    Private ReadOnly Property ID_Mapping_Ortstyp As List(Of Integer)
        Get
            Dim Liste As New List(Of Integer)
            If Not Ort Is Nothing Then
                For Each r As DataRow In Ort.OrtsTypen.Tables(0).Rows
                    If Not Liste.Contains(r("ID_Ortstyp")) Then Liste.Add(r("ID_Ortstyp"))
                Next
            End If
            Return Liste
        End Get
    End Property

    Public Property IsToolbarVisible As Boolean
        Get
            Return HeaderOrtstypen.Visible
        End Get
        Set(value As Boolean)
            HeaderOrtstypen.Visible = value
        End Set
    End Property

    ''' <summary>
    ''' False when there is no place or the place's GUID is empty, meaning the place is not yet
    ''' saved. Otherwise the decision is left to Ort.CanEdit, called with an empty string.
    ''' </summary>
    Private ReadOnly Property CanEdit As Boolean
        Get
            If Ort Is Nothing Then Return False
            If BaseClasses.clsGlobalFunctions.GUID_Empty(Ort.GUID_Ort) Then Return False

            Return Ort.CanEdit("")
        End Get
    End Property

#End Region

#Region "Events"
#End Region

#Region "Event Handlers"
#End Region

#Region "Public Properties"

    Public Property Application() As clsApplication
        Get
            Return Me._App
        End Get
        Set(value As clsApplication)
            Me._App = value

            ' The place shown under a previous application is dropped, but the grid is not rebound
            ' here. The caller must set Ort and call RefreshData again.
            Me.Ort = Nothing
            Me.InitForm()
        End Set
    End Property


#End Region

#Region "Public Methods"


#End Region

#Region "Private Methods"

    Private Sub InitForm()

        If _App Is Nothing Then Return
        If _App.Database.OLEDBConnection Is Nothing Then Return
        ' Guards against assigning the icons more than once when Application is set repeatedly.
        If _IsInit Then Return

        cmdClear_Ortstyp.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Toolbar_Clean_16x16)
        cmdDelete_Ortstyp.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Remove_Red_16x16)
        cmdAdd_Ortstyp.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Add_16x16)

        _IsInit = True
    End Sub

    Sub RefreshData()

        If Me._App Is Nothing Then Return
        ' Reads the backing field of the auto-property Ort, so this check is the same as testing
        ' Ort.
        If Me._Ort Is Nothing Then Return

        With DataGrid_Ortstypen
            .DataSource = Ort.OrtsTypen.Tables(0)
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = False
            .AllowUserToResizeColumns = False
            .AllowUserToResizeRows = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill

            ' The bound table must contain both GUID_Ort and ID_Ortstyp. They stay in the data but
            ' are hidden from view, and the delete handler reads ID_Ortstyp from the hidden cell.
            .Columns("GUID_Ort").Visible = False
            .Columns("ID_Ortstyp").Visible = False

            .RowHeadersVisible = False
            .ColumnHeadersVisible = False

            .ReadOnly = True

            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .Refresh()
        End With

    End Sub

    Sub RefreshButtons()

        Dim GUID_Ort As String = ""
        ' The GUID is trimmed, so a GUID made only of blanks counts as unsaved and keeps all three
        ' buttons disabled.
        If Not _Ort Is Nothing Then GUID_Ort = _Ort.GUID_Ort.Trim

        Dim AllowEdit As Boolean = CanEdit

        ' IIf yields an Object, which is converted to the toolbar's ButtonEnabled value. All three
        ' buttons share one condition.
        cmdAdd_Ortstyp.Enabled = IIf(AllowEdit AndAlso GUID_Ort <> "", ButtonEnabled.True, ButtonEnabled.False)
        cmdDelete_Ortstyp.Enabled = IIf(AllowEdit AndAlso GUID_Ort <> "", ButtonEnabled.True, ButtonEnabled.False)
        cmdClear_Ortstyp.Enabled = IIf(AllowEdit AndAlso GUID_Ort <> "", ButtonEnabled.True, ButtonEnabled.False)

    End Sub


#End Region

#Region "Form Event Handlers"

    Private Sub cmdAdd_Ortstyp_Click(sender As Object, e As EventArgs) Handles cmdAdd_Ortstyp.Click
        Dim data As DataSet
        Dim sSQL As String = ""
        Dim SB1 As New Text.StringBuilder
        Dim SB2 As New Text.StringBuilder
        Dim L As New frmListSearch("", "")

        'Prüfen, ob bearbeitet werden darf
        If Not CanEdit() Then
            Return
        End If

        ' This repeats part of CanEdit, but only here does an unsaved place get a message instead
        ' of a silent return.
        If Ort Is Nothing Then Return
        If BaseClasses.clsGlobalFunctions.GUID_Empty(Ort.GUID_Ort) Then
            System.Windows.Forms.MessageBox.Show("Dieser Ort wurde noch nicht gespeichert." & vbCrLf & "Sie müssen den Ort zunächst speichern, bevor Sie Änderungen an den Ortstypen vornehmen können.",
                                                 Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        'gefiltert wird nach den Ortstypen die:
        '-> Bereits als Kombination vorhanden sind am Datensatz
        '-> nur in der FFH als möglich anzugeben sind
        '-> night speciifiziert sind
        'Der Einfachheit halber wird hierzu die ID_Ortstyp als Liste abgearbeitet

        SB1.Append("14")
        ' The exclusion list always starts with 14, followed by every mapped ID and then the IDs
        ' tied to missing user rights. For example, mapped {3, 5} and no FFH right give
        ' "14,3,5,12".
        For Each i In ID_Mapping_Ortstyp
            SB1.Append("," & i)
        Next

        If Not _App.UserRights.AllowEditFFHOrte Then
            SB1.Append(",12")
        End If
        If Not _App.UserRights.AllowEditBatBaseOrte Then
            SB1.Append(",22")
        End If
        If Not _App.UserRights.AllowEditBirdBaseOrte Then
            SB1.Append(",28,29")
        End If

        Application.NetObjects.Functions.SetStyle_ListSearch(L, Application)

        With L
            SB2.Append("SELECT ID_Ortstyp AS 'ID_Ortstyp', Ortstyp AS 'Ortstyp' FROM tblOrtstyp WHERE Flag_Visible=1 ")
            ' The PreventionEdition only offers 28 and 29. If the user also lacks the BirdBase
            ' right, both are excluded, and the dialog opens with an empty list.
            Select Case _App.Version.AppEdition
                Case clsEnums.eAppEdition.PreventionEdition
                    SB2.Append("AND ID_Ortstyp IN (28,29) ")
                Case Else
            End Select
            ' SB1 always holds at least "14", so the NOT IN clause is always added.
            If SB1.ToString.Trim <> "" Then SB2.Append("AND NOT ID_Ortstyp IN (" & SB1.ToString & ") ")
            SB2.Append("ORDER BY Ortstyp")
            sSQL = SB2.ToString
            BaseClasses.clsGlobalFunctions.ReplaceAsStatements(sSQL, _App.Database.OLEDBConnection)
            ' The query runs on the application's current connection and transaction.
            data = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sSQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

            .Datatable = data.Tables(0)
            .IndexColumn = "ID_Ortstyp"
            .HeaderTitle = "Ortstyp hinzufügen"
            .Text = "MultiBaseCS"
            .ShowIndexColumn = False
            .VisibleColumns.Clear()
            .VisibleColumns.Add("Ortstyp")
            .MultiSelect = True

            ' Cancelling the dialog leaves the mapping and the stored data unchanged.
            If L.ShowDialog <> DialogResult.OK Then Return

            If L.SelectedValues.Count = 0 Then Return
            ' SelectedValues is zero-based, so the 1-based counter indexes it with i - 1. Selected
            ' values that are not numeric are skipped.
            For i As Integer = 1 To L.SelectedValues.Count
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(L.SelectedValues(i - 1)) Then
                    Ort.Mapping_ID_Ortstyp_Add(L.SelectedValues(i - 1))
                End If
            Next

            ' The mapping is stored once, after all selected types have been added, and then the
            ' grid is rebound to show the result.
            Ort.Store_Mapping_Ortstypen()

            RefreshData()

            RaiseEvent ItemAdded()
        End With
    End Sub

    Private Sub cmdDelete_Ortstyp_Click(sender As Object, e As EventArgs) Handles cmdDelete_Ortstyp.Click
        '---------------------------------------
        If Not CanEdit() Then
            Return
        End If

        If Ort Is Nothing Then Return
        ' At least one row must be selected. The selected count then decides between the singular
        ' and the plural confirmation prompt.
        If DataGrid_Ortstypen.SelectedRows.Count = 0 Then Return
        If BaseClasses.clsGlobalFunctions.GUID_Empty(Ort.GUID_Ort) Then Return

        Select Case DataGrid_Ortstypen.SelectedRows.Count
            Case 1
                If MessageBox.Show("Möchten Sie den markierten Ortstyp löschen?", Me._App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                    Return
                End If

            Case Else

                If MessageBox.Show("Möchten Sie alle markierten Ortstypen löschen?", Me._App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                    Return
                End If
        End Select
        '---------------------------------------

        For Each R As DataGridViewRow In DataGrid_Ortstypen.SelectedRows
            ' The type ID comes from the hidden ID_Ortstyp cell of each selected row. Rows without
            ' a numeric ID are skipped.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(R.Cells("ID_Ortstyp").Value) Then
                Ort.Mapping_ID_Ortstyp_Delete(R.Cells("ID_Ortstyp").Value)
            End If
        Next

        ' All deletions are stored in one call after the loop.
        Ort.Store_Mapping_Ortstypen()
        RefreshData()

        RaiseEvent ItemDeleted()
    End Sub

    Private Sub cmdClear_Ortstyp_Click(sender As Object, e As EventArgs) Handles cmdClear_Ortstyp.Click
        '---------------------------------------
        If Not CanEdit() Then
            Return
        End If

        If Ort Is Nothing Then Return
        If BaseClasses.clsGlobalFunctions.GUID_Empty(Ort.GUID_Ort) Then Return

        ' The prompt depends on the number of mapped types. Case Else also covers zero, so the
        ' plural prompt appears even when nothing is mapped.
        Select Case Ort.Mapping_Ortstypen_Count
            Case 1
                If MessageBox.Show("Möchten Sie diesen Ortstyp löschen?", Me._App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                    Return
                End If

            Case Else

                If MessageBox.Show("Möchten Sie alle Ortstypen löschen?", Me._App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                    Return
                End If
        End Select
        '---------------------------------------

        Ort.Mapping_Ortstypen_Clear()
        Ort.Store_Mapping_Ortstypen()
        RefreshData()

        ' Clearing raises the same event as deleting, so listeners cannot tell a full clear from a
        ' partial delete.
        RaiseEvent ItemDeleted()
    End Sub

#End Region

End Class
