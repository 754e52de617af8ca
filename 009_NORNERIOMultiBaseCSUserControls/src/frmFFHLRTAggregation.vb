''' <summary>
''' Shows four assessment grades as a read-only table. RefreshGrid rebuilds a fresh DataTable from
''' the four integer grade properties and binds it to the grid, so those properties and Application
''' must be set before each call. Each grade code 1, 2 or 3 becomes the letter A, B or C, and any
''' other value becomes "---". Three rows take their ID from a group lookup through Application, and
''' the final overall row uses -1. The Shown handler clears the wait cursor on the form and its
''' controls.
''' </summary>
Public Class frmFFHLRTAggregation
    ''' <summary>
    ''' Replaced by a new instance on every RefreshDataTable call, and the grid is bound to
    ''' whichever instance is current.
    ''' </summary>
    Private _DataTable As DataTable = Nothing
    ''' <summary>
    ''' Grade codes follow the same mapping in every row: 1 to 3 give A to C, and the default 0
    ''' shows "---".
    ''' </summary>
    Public Property Bewertung_Arteninventar As Integer = 0
    Public Property Bewertung_Habitatstrukturen As Integer = 0
    Public Property Bewertung_Beeintraechtigung As Integer = 0
    Public Property Bewertung_Gesamtbewertung As Integer = 0
    ''' <summary>
    ''' Must be assigned before RefreshGrid, because RefreshDataTable dereferences it for three
    ''' rows; Nothing here throws a NullReferenceException.
    ''' </summary>
    Public Property Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication = Nothing

    ''' <summary>
    ''' Gibt den Titel des UserControls zurück
    ''' </summary>
    Public Property Caption As String
        Get
            Caption = Me.HeaderGesamtbewertung.Text
        End Get
        Set(ByVal value As String)
            Me.HeaderGesamtbewertung.Text = value
        End Set
    End Property

    ''' <summary>
    ''' The rows are added in display order: Habitatstrukturen, Arteninventar, Beeinträchtigungen,
    ''' then the overall grade last.
    ''' </summary>
    Private Sub RefreshDataTable()
        _DataTable = New DataTable
        With _DataTable
            Call .Columns.Add(New DataColumn("ID_KBSLRT", Type.GetType("System.Int32")))
            Call .Columns.Add(New DataColumn("Kriterium", Type.GetType("System.String")))
            Call .Columns.Add(New DataColumn("Bewertung", Type.GetType("System.String")))
        End With

        Dim DataRow As DataRow
        DataRow = _DataTable.NewRow()
        With DataRow
            .Item("ID_KBSLRT") = Application.NetObjects.Functions.GetIDKBSLRT(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eKBSLRTGruppe.Gesamtbewertung_Habitatstrukturen)
            .Item("Kriterium") = "Gesamtbewertung Habitatstrukturen"
            ' For example, a value of 2 yields "B", while 0 or 4 falls to Case Else and yields
            ' "---".
            Select Case Bewertung_Habitatstrukturen
                Case 1 : .Item("Bewertung") = "A"
                Case 2 : .Item("Bewertung") = "B"
                Case 3 : .Item("Bewertung") = "C"
                Case Else : .Item("Bewertung") = "---"
            End Select
        End With
        Call _DataTable.Rows.Add(DataRow)

        DataRow = _DataTable.NewRow()
        With DataRow
            .Item("ID_KBSLRT") = Application.NetObjects.Functions.GetIDKBSLRT(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eKBSLRTGruppe.Gesamtbewertung_Arteninventar)
            .Item("Kriterium") = "Gesamtbewertung Arteninventar"
            Select Case Bewertung_Arteninventar
                Case 1 : .Item("Bewertung") = "A"
                Case 2 : .Item("Bewertung") = "B"
                Case 3 : .Item("Bewertung") = "C"
                Case Else : .Item("Bewertung") = "---"
            End Select
        End With
        Call _DataTable.Rows.Add(DataRow)


        DataRow = _DataTable.NewRow()
        With DataRow
            .Item("ID_KBSLRT") = Application.NetObjects.Functions.GetIDKBSLRT(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eKBSLRTGruppe.Gesamtbewertung_Beeinträchtigungen)
            .Item("Kriterium") = "Gesamtbewertung Beeinträchtigungen"
            Select Case Bewertung_Beeintraechtigung
                Case 1 : .Item("Bewertung") = "A"
                Case 2 : .Item("Bewertung") = "B"
                Case 3 : .Item("Bewertung") = "C"
                Case Else : .Item("Bewertung") = "---"
            End Select
        End With
        Call _DataTable.Rows.Add(DataRow)

        DataRow = _DataTable.NewRow()
        With DataRow
            ' The overall row has no group to look up, so -1 fills the column, which the grid
            ' hides anyway.
            .Item("ID_KBSLRT") = -1
            .Item("Kriterium") = "Gesamtbewertung Untersuchungsgebiet"
            Select Case Bewertung_Gesamtbewertung
                Case 1 : .Item("Bewertung") = "A"
                Case 2 : .Item("Bewertung") = "B"
                Case 3 : .Item("Bewertung") = "C"
                Case Else : .Item("Bewertung") = "---"
            End Select
        End With
        Call _DataTable.Rows.Add(DataRow)
    End Sub

    Public Sub RefreshGrid()
        ' The table is rebuilt first so that DataSource below binds to the new instance with
        ' current grades.
        Call Me.RefreshDataTable()
        With Me.DataGrid_Gesamtbewertung
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = False
            .AllowUserToResizeColumns = False
            .AllowUserToResizeRows = False
            .RowHeadersVisible = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .ReadOnly = True
            .ScrollBars = ScrollBars.None
            ' Set before DataSource is assigned, so the rows created by binding take the 26-pixel
            ' height.
            .RowTemplate.Height = 26
            .DataSource = _DataTable
            ' These columns are looked up by the table's column names, so they can only be
            ' addressed after the binding above.
            .Columns("ID_KBSLRT").Visible = False

            .Columns("Bewertung").HeaderText = "Bewertung"

            ' Bewertung keeps a fixed 90 pixels and Kriterium fills the remaining width; with no
            ' scrollbars, all four rows must fit the grid's size.
            .Columns("Bewertung").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            .Columns("Kriterium").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns("Bewertung").Width = 90

            .Columns("Bewertung").SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns("Kriterium").SortMode = DataGridViewColumnSortMode.NotSortable
        End With
    End Sub

    ''' <summary>
    ''' Runs once the form is first displayed and turns off the wait cursor on the form and on each
    ''' control individually.
    ''' </summary>
    Private Sub frmFFHAggregation_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.UseWaitCursor = False
        Me.KryptonPanel.UseWaitCursor = False
        Me.HeaderGesamtbewertung.UseWaitCursor = False
        Me.DataGrid_Gesamtbewertung.UseWaitCursor = False
    End Sub
End Class
