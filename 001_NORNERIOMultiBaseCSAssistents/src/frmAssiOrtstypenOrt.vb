' Lets the user choose which location types (Ortstypen) are assigned to one clsOrt. On Shown the
' Ort's current mapping is copied into the working list _ID_Ortstypen, and UpdateList fills the
' grid from tblOrtstyp. Add, Clear and Delete change only that list and then call UpdateList
' again. Only the Finish button writes back: it replaces the Ort's mapping with the list, calls
' Store and closes with OK. Every editing action is gated by CanEdit, which checks the Ort's lock
' and the user's rights.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.BaseClasses

Public Class frmAssiOrtstypenOrt


    '##################################################################################
    '## PROPERTIES ####################################################################
    '##################################################################################

    Private _App As clsApplication
    Private _Ort As clsOrt

    ''' <summary>
    ''' Returns False whenever the Ort's GUID is locked. Otherwise the Ort's flags choose which
    ''' right applies, and plain Orte fall back to the general user rights.
    ''' </summary>
    Private ReadOnly Property CanEdit As Boolean
        Get
            Dim BatBaseOrt As Boolean = False
            Dim FFHUGOrt As Boolean = False

            If Not _Ort Is Nothing Then BatBaseOrt = _Ort.IsBatBaseOrt
            If Not _Ort Is Nothing Then FFHUGOrt = _Ort.IsFFHUG

            If _App.NetObjects.LockItems.Item_Locked(_Ort.GUID_Ort) Then Return False

            ' An Ort flagged both BatBase and FFH is judged only by the BatBase right, because
            ' that branch is tested first.
            If BatBaseOrt = True Then
                Return _App.UserRights.AllowEditBatBaseOrte
            ElseIf FFHUGOrt = True Then
                Return _App.UserRights.AllowEditFFHOrte
            Else
                If _Ort Is Nothing Then
                    Return _App.User.HasRights(eUserRights.eAddNewOrt, "", "", "")
                Else
                    ' The edit right is checked against the Ort's owner GUID.
                    Return _App.User.HasRights(eUserRights.eEditOrt, _Ort.GUID_User, "", "")
                End If
            End If
        End Get
    End Property

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
        End Set
    End Property

    Public Property Ort As clsOrt
        Get
            Return _Ort
        End Get
        Set(value As clsOrt)
            _Ort = value
        End Set
    End Property


    '##################################################################################
    '## INIT ##########################################################################
    '##################################################################################

    Public Sub New(Ort As clsOrt)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        _Ort = Ort
        ' The application object is taken from the Ort, so this constructor needs a non-Nothing
        ' Ort.
        _App = Ort.Application

        cmdClear.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Sonstiges16)
        cmdDelete.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Delete)

    End Sub

    ''' <summary>
    ''' Sets neither _App nor _Ort. Both must be assigned through the Application and Ort properties
    ''' before Load and Shown, which use them.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub


    '##################################################################################
    '## ONLOAD, CLOSE #################################################################
    '##################################################################################

    Private Sub frmAssiSaveSQL_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' CanEdit is read once here to enable the buttons. Each click handler checks it again, so
        ' a lock taken later is still respected.
        Dim AllowEdit As Boolean = CanEdit()

        ' Button Beschriftungen anpassen
        WizardControl.CancelButton.Text = "&Abbrechen"
        WizardControl.FinishButton.Text = "&Übernehmen"
        ' The wizard has a single page, so Next and Back are hidden.
        WizardControl.NextButton.Visible = False
        WizardControl.BackButton.Visible = False

        WizardControl.FinishButton.Enabled = AllowEdit

        With Page_Main
            .Description = "Legen Sie fest, welche Ortstypen dem Ort zugeordnet sein sollen."
            .Title = "Ortstypen ändern"
        End With

        ' IIf returns Object, which is converted here to the Krypton ButtonEnabled value.
        cmdAdd.Enabled = IIf(AllowEdit, ComponentFactory.Krypton.Toolkit.ButtonEnabled.True, ComponentFactory.Krypton.Toolkit.ButtonEnabled.False)
        cmdClear.Enabled = IIf(AllowEdit, ComponentFactory.Krypton.Toolkit.ButtonEnabled.True, ComponentFactory.Krypton.Toolkit.ButtonEnabled.False)
        cmdDelete.Enabled = IIf(AllowEdit, ComponentFactory.Krypton.Toolkit.ButtonEnabled.True, ComponentFactory.Krypton.Toolkit.ButtonEnabled.False)

    End Sub

    ''' <summary>
    ''' Closes without changing the Ort, since all edits so far live only in _ID_Ortstypen.
    ''' </summary>
    Private Sub WizardControlPage1_CancelClick(sender As Object, e As EventArgs) Handles Page_Main.CancelClick

        ' Abbruch (Button Abbrechen)

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

        Me.Close()

    End Sub

    ''' <summary>
    ''' When CanEdit is False, this returns without closing, so the dialog stays open.
    ''' </summary>
    Private Sub WizardControlPage1_FinishClick(sender As Object, e As EventArgs) Handles Page_Main.FinishClick

        ' Übernehmen (Button Fertigstellen)

        If CanEdit = False Then Return

        ' The mapping is cleared first so that types removed in the dialog disappear. Re-adding
        ' alone would only append.
        _Ort.Mapping_Ortstypen_Clear()

        ' The list holds no duplicates, because cmdAdd checks Contains before adding.
        For Each Ortstyp As Integer In _ID_Ortstypen
            _Ort.Mapping_ID_Ortstyp_Add(Ortstyp)
        Next

        ' Store persists the new mapping. The order clear, add, store is required for the saved
        ' state to match the list.
        _Ort.Store()

        Me.DialogResult = System.Windows.Forms.DialogResult.OK

        Me.Close()

    End Sub


    '##################################################################################
    '## MAIN FUNCTIONS ################################################################
    '##################################################################################

    Private _ID_Ortstypen As New List(Of Integer)

    ''' <summary>
    ''' Rebuilds the grid from _ID_Ortstypen by querying tblOrtstyp for exactly those IDs.
    ''' </summary>
    Private Sub UpdateList()

        ' ListView mit den ausgewählten Ortstypen aktualisieren

        Dim sbIDs As New Text.StringBuilder
        Dim ds As DataSet

        For Each Ortstyp As Integer In _ID_Ortstypen
            ' An empty builder marks the first ID, which gets no leading comma. For example, the
            ' list {3, 7} yields "3,7" and the query IN (3,7) ORDER BY Ortstyp.
            If sbIDs.ToString.Trim = "" Then
                sbIDs.Append(Ortstyp)
            Else
                sbIDs.Append("," & Ortstyp)
            End If
        Next

        'sortierung anpassen
        Dim SortColumn As String = ""
        Dim SortDirection As Integer

        ' The user's sort column and direction are saved here, because assigning a new DataSource
        ' drops the grid's sort.
        If Not DataGridView.SortedColumn Is Nothing Then
            SortColumn = DataGridView.SortedColumn.Name
            Select Case DataGridView.SortOrder
                Case SortOrder.Ascending
                    ' 0 and 1 match the ListSortDirection values Ascending and Descending, which
                    ' are passed to Sort below.
                    SortDirection = 0
                Case SortOrder.Descending
                    SortDirection = 1
            End Select
        End If

        If sbIDs.ToString.Trim = "" Then
            ' An empty list still queries with IN (0), so the grid gets a table with the same two
            ' columns that the setup below addresses by name.
            ds = _App.NetObjects.Access.GetDataSet(_Ort.Application.Database.OLEDBConnection, "SELECT ID_Ortstyp,Ortstyp FROM tblOrtstyp WHERE ID_Ortstyp IN (0)", _App.Database.CommandTimeOut, False, _Ort.Application.Database.OLEDBTransaction, True, 0)
        Else
            ds = _App.NetObjects.Access.GetDataSet(_Ort.Application.Database.OLEDBConnection, "SELECT ID_Ortstyp,Ortstyp FROM tblOrtstyp WHERE ID_Ortstyp IN (" & sbIDs.ToString & ") ORDER BY Ortstyp", _App.Database.CommandTimeOut, False, _Ort.Application.Database.OLEDBTransaction, True, 0)
        End If

        With DataGridView
            .DataSource = ds.Tables(0)
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = False
            .AllowUserToResizeColumns = False
            .AllowUserToResizeRows = False

            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .Columns("ID_Ortstyp").Visible = False
            .Columns("Ortstyp").HeaderText = "Ortstyp"
            .RowHeadersVisible = False
            .ReadOnly = True
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
        End With

        ' Reapplies the saved sort to the rebound table.
        If SortColumn <> "" Then DataGridView.Sort(DataGridView.Columns(SortColumn), SortDirection)

    End Sub


    '##################################################################################
    '## GUI Events ####################################################################
    '##################################################################################

    Private Sub frmAssiDeleteOrt_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' Abmessungen des Beschreibungstextes entsprechend anpassen.
        If PictureBox.Image Is Nothing Then
            ' Leaves 97 logical units for the picture when one is shown, otherwise 30.
            ' LogicalToDeviceUnits scales these for DPI.
            lblDescription.Size = New Size(GradientPanel.Width - MyBase.LogicalToDeviceUnits(30), MyBase.LogicalToDeviceUnits(35))
        Else
            lblDescription.Size = New Size(GradientPanel.Width - MyBase.LogicalToDeviceUnits(97), MyBase.LogicalToDeviceUnits(35))
        End If

        ' A fresh copy of the mapping, so edits do not reach the Ort until Finish.
        _ID_Ortstypen = New List(Of Integer)
        For Each Ortstyp As Integer In _Ort.Mapping_Ortstypen
            _ID_Ortstypen.Add(Ortstyp)
        Next

        UpdateList()

    End Sub

    ''' <summary>
    ''' Offers a multi-select search of visible location types, excluding unwanted IDs, and merges
    ''' the choices into the working list.
    ''' </summary>
    Private Sub cmdAdd_Click(sender As Object, e As EventArgs) Handles cmdAdd.Click

        ' Klick auf Hinzufügen

        Dim sSQL As String
        Dim ds As DataSet
        Dim sbAusgenommeneIDs As New Text.StringBuilder

        ' The search form is created before the CanEdit check, but it is shown only when editing
        ' is allowed.
        Dim Form As New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch("", "")

        If CanEdit = False Then Return

        Me.Cursor = Cursors.WaitCursor

        sbAusgenommeneIDs.Append("14")

        ' Already assigned IDs are excluded so they are not offered again.
        For Each Ortstyp As Integer In _ID_Ortstypen
            sbAusgenommeneIDs.Append("," & Ortstyp)
        Next

        ' Types 12, 22, and 28 and 29 are hidden when the user lacks the FFH, BatBase or BirdBase
        ' right. For example, with list {3} and no FFH right, the query excludes IN (14,3,12).
        If _App.UserRights.AllowEditFFHOrte = False Then sbAusgenommeneIDs.Append(",12")
        If _App.UserRights.AllowEditBatBaseOrte = False Then sbAusgenommeneIDs.Append(",22")
        If _App.UserRights.AllowEditBirdBaseOrte = False Then sbAusgenommeneIDs.Append(",28,29")

        _App.NetObjects.Functions.SetStyle_ListSearch(Form, _App)

        With Form

            If sbAusgenommeneIDs.ToString.Trim = "" Then
                sSQL = "SELECT ID_Ortstyp AS ID_Ortstyp,Ortstyp AS Ortstyp FROM tblOrtstyp WHERE Flag_Visible=1 ORDER BY Ortstyp"
            Else
                sSQL = "SELECT ID_Ortstyp AS ID_Ortstyp,Ortstyp AS Ortstyp FROM tblOrtstyp WHERE Flag_Visible=1 AND NOT ID_Ortstyp IN (" & sbAusgenommeneIDs.ToString & ") ORDER BY Ortstyp"
            End If

            ds = _App.NetObjects.Access.GetDataSet(_Ort.Application.Database.OLEDBConnection, sSQL, _App.Database.CommandTimeOut, False, _Ort.Application.Database.OLEDBTransaction, True, 0)

            .Datatable = ds.Tables(0)
            .IndexColumn = "ID_Ortstyp"
            .HeaderTitle = "Ortstyp hinzufügen"
            .Text = "MultiBaseCS"
            .ShowIndexColumn = False
            .VisibleColumns.Clear()
            .VisibleColumns.Add("Ortstyp")
            .MultiSelect = True

        End With

        ' The cursor is reset before the modal dialog opens, so the wait cursor is not shown
        ' during selection.
        Me.Cursor = Cursors.Default

        If Form.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            If Form.SelectedValues.Count = 0 Then Return
            ' Counter runs from 1, so Counter - 1 is the zero-based index. Non-numeric values are
            ' skipped, and Contains prevents duplicates.
            For Counter As Integer = 1 To Form.SelectedValues.Count
                If clsGlobalFunctions.IsNumber(Form.SelectedValues(Counter - 1)) Then
                    If _ID_Ortstypen.Contains(Form.SelectedValues(Counter - 1)) = False Then _ID_Ortstypen.Add(Form.SelectedValues(Counter - 1))
                End If
            Next
        End If

        ' Runs after a cancelled search too, which only redraws the unchanged list.
        UpdateList()

    End Sub

    Private Sub cmdClear_Click(sender As Object, e As EventArgs) Handles cmdClear.Click


        If CanEdit = False Then Return

        ' Empties only the working list. The Ort keeps its mapping until Finish.
        _ID_Ortstypen.Clear()

        UpdateList()

    End Sub

    Private Sub cmdDelete_Click(sender As Object, e As EventArgs) Handles cmdDelete.Click

        ' Klick auf Löschen

        If CanEdit = False Then Return

        ' With no row selected there is nothing to remove, so the grid is left as it is.
        If DataGridView.SelectedRows.Count = 0 Then Return

        'Daten löschen
        For row As Integer = 0 To (DataGridView.SelectedRows.Count - 1)
            ' Only the list is changed inside the loop, so SelectedRows stays stable. The grid is
            ' rebuilt afterwards by UpdateList.
            If _ID_Ortstypen.Contains(DataGridView.SelectedRows.Item(row).Cells("ID_Ortstyp").Value) Then _ID_Ortstypen.Remove(DataGridView.SelectedRows.Item(row).Cells("ID_Ortstyp").Value)
        Next

        UpdateList()

    End Sub

End Class
