' A dialog that searches taxa through a REST client and returns the chosen taxon's integer ID.
' Each change to the search text restarts a 500 ms timer, and only its tick calls SearchTaxa,
' which rebinds the grid to a fresh table of ID and name pairs. Double-click or OK stores the
' first selected row's ID in TaxonID and closes with OK; Cancel closes without touching it.
' Application should be set before the first search, because the Rest client is built from it
' once, on first use.
Option Strict On
Option Explicit On

Public Class frmSearchArtenWerbeo
    Private _Application As BaseClasses.clsApplication = Nothing
    Private _Rest As BaseClasses.clsREST_Werbeo = Nothing
    Private _DataTable_ArtSearch As System.Data.DataTable = Nothing
    ''' <summary>
    ''' Stays 0 until a dialog close with OK finds a selected row.
    ''' </summary>
    Private _TaxonID As Integer = 0
    Public Property ID_Portal As Integer
    Public Property SessionToken As String = ""
    Public Property InitSuchwert As String = ""

    Private ReadOnly Property Rest() As BaseClasses.clsREST_Werbeo
        Get
            ' Built once from the current Application; assigning Application later does not
            ' rebuild this client.
            If _Rest Is Nothing Then
                _Rest = New BaseClasses.clsREST_Werbeo(_Application)
            End If
            Return _Rest
        End Get
    End Property

    Public Property Application() As BaseClasses.clsApplication
        Get
            Return _Application
        End Get
        Set(ByVal value As BaseClasses.clsApplication)
            _Application = value
            ' Runs again on every assignment; assigning Nothing returns early and leaves the grid
            ' unconfigured.
            InitForm()
        End Set
    End Property

    Public ReadOnly Property TaxonID As Integer
        Get
            Return _TaxonID
        End Get
    End Property

    Private Sub InitForm()
        If _Application Is Nothing Then
            Exit Sub
        End If

        ' Stopping the timer here keeps a search from firing before any text change.
        With Timer
            .Stop()
            .Enabled = False
        End With

        With DataGrid_ArtMapping
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = False
            .AllowUserToResizeColumns = True
            .AllowUserToResizeRows = False
            .RowHeadersVisible = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = True
            .ReadOnly = True
            .RowTemplate.Height = 26
        End With
    End Sub

    Private Sub SearchTaxa()
        ' Keys are the display names and values are the IDs, as the loop below stores them.
        Dim arrTaxa As SortedList(Of String, Integer) = Rest.GetTaxons(SessionToken, ID_Portal, txtSuchwert.Value.Trim)

        ' Each search builds a new table, so the previous one is disposed first.
        If Not _DataTable_ArtSearch Is Nothing Then
            _DataTable_ArtSearch.Dispose()
            _DataTable_ArtSearch = Nothing
        End If

        _DataTable_ArtSearch = New DataTable
        _DataTable_ArtSearch.Columns.Add("TaxonID", Type.GetType("System.Int32"))
        _DataTable_ArtSearch.Columns.Add("Art_Werbeo", Type.GetType("System.String"))

        For Each Taxon In arrTaxa
            Dim myRow As DataRow = Nothing
            myRow = _DataTable_ArtSearch.NewRow
            With myRow
                .Item("TaxonID") = Taxon.Value
                .Item("Art_Werbeo") = Taxon.Key
            End With
            _DataTable_ArtSearch.Rows.Add(myRow)
        Next

        With DataGrid_ArtMapping
            .SuspendLayout()
            ' The data source is cleared before Rows.Clear, because a DataGridView throws when
            ' clearing rows while it is bound.
            .DataSource = Nothing
            .Rows.Clear()
            .DataBindings.Clear()

            .DataSource = _DataTable_ArtSearch
            .Columns("Art_Werbeo").HeaderText = "Art (Werbeo)"
            .Columns("Art_Werbeo").FillWeight = 90
            .Columns("TaxonID").FillWeight = 10
            .Columns("Art_Werbeo").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Sort(.Columns("Art_Werbeo"), System.ComponentModel.ListSortDirection.Ascending)
            .ResumeLayout()
        End With
    End Sub

    Private Sub frmSearchArtenWerbeo_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        txtSuchwert.Value = InitSuchwert
    End Sub

    Public Overloads Sub Dispose()
        If Not _DataTable_ArtSearch Is Nothing Then
            _DataTable_ArtSearch.Dispose()
            _DataTable_ArtSearch = Nothing
        End If
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Debounces typing: typing three characters within 500 ms of each other restarts the timer
    ''' each time, so only one search runs, for the final text.
    ''' </summary>
    Private Sub txtSuchwert_ValueChanged(Sender As Object) Handles txtSuchwert.ValueChanged
        With Timer
            .Stop()
            .Enabled = False
            .Interval = 100
            ' Only this last interval takes effect.
            .Interval = 500
            .Enabled = True
            .Start()
        End With
    End Sub

    Private Sub Timer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer.Tick
        With Timer
            ' Stopping on the first tick makes the timer one-shot per text change.
            .Stop()
            .Enabled = False
        End With
        SearchTaxa()
    End Sub

    Private Sub DataGrid_ArtMapping_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGrid_ArtMapping.CellDoubleClick
        ' MultiSelect is on, but only the first selected row counts; with no selection TaxonID
        ' keeps its old value, yet the result is still OK.
        If DataGrid_ArtMapping.SelectedRows.Count > 0 Then
            _TaxonID = CInt(DataGrid_ArtMapping.SelectedRows(0).Cells("TaxonID").Value)
        End If

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Same selection rule and result as the double-click handler.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        If DataGrid_ArtMapping.SelectedRows.Count > 0 Then
            _TaxonID = CInt(DataGrid_ArtMapping.SelectedRows(0).Cells("TaxonID").Value)
        End If

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        ' TaxonID is left unchanged.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
