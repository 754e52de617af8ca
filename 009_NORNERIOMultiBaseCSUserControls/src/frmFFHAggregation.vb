' Shows four assessment grades (population, habitat quality, impairments and the overall result
' for the study area) as a fixed, read-only four-row grid. Callers set the four integer grade
' properties and Application, then call RefreshGrid. RefreshGrid rebuilds a private DataTable from
' those values through RefreshDataTable and binds it to the grid. Caption reads and writes the
' header text, and the Shown handler turns off the wait cursor.
Imports NORNERIO.MultiBaseCS.BaseClasses

Public Class frmFFHAggregation
    ''' <summary>
    ''' Rebuilt on every RefreshGrid call, so changes to the grade properties only appear after the
    ''' next refresh.
    ''' </summary>
    Private _DataTable As DataTable = Nothing

    ''' <summary>
    ''' Grades 1, 2 and 3 are shown as A, B and C; any other value, including the default 0, is
    ''' shown as "---".
    ''' </summary>
    Public Property Bewertung_Population As Integer = 0
    Public Property Bewertung_Habitatqualitaet As Integer = 0
    Public Property Bewertung_Beeintraechtigung As Integer = 0
    Public Property Bewertung_Gesamtbewertung As Integer = 0


    ''' <summary>
    ''' Must be set before RefreshGrid, because the first three rows call through
    ''' Application.NetObjects and a Nothing value throws a NullReferenceException.
    ''' </summary>
    Public Property Application As clsApplication = Nothing

    Public Property Caption As String
        Get
            Caption = HeaderGesamtbewertung.Text
        End Get
        Set(value As String)
            HeaderGesamtbewertung.Text = value
        End Set
    End Property


    Private Sub RefreshDataTable()
        ' A new table is created each time, so repeated refreshes replace the four rows instead of
        ' appending to them.
        _DataTable = New DataTable
        With _DataTable
            .Columns.Add(New DataColumn("ID_KBS", Type.GetType("System.Int32")))
            .Columns.Add(New DataColumn("Kriterium", Type.GetType("System.String")))
            .Columns.Add(New DataColumn("Bewertung", Type.GetType("System.String")))
        End With

        ' Zeile 1
        Dim _DataRow As DataRow = _DataTable.NewRow
        With _DataRow
            ' Example: if Bewertung_Population is 2, this row gets "B"; if it is 5, the row gets
            ' "---".
            .Item("ID_KBS") = Application.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Population)
            .Item("Kriterium") = "Gesamtbewertung Zustand Population"
            Select Case Bewertung_Population
                Case 1
                    .Item("Bewertung") = "A"
                Case 2
                    .Item("Bewertung") = "B"
                Case 3
                    .Item("Bewertung") = "C"
                Case Else
                    .Item("Bewertung") = "---"
            End Select
        End With
        _DataTable.Rows.Add(_DataRow)

        ' Zeile 2
        _DataRow = _DataTable.NewRow
        With _DataRow
            .Item("ID_KBS") = Application.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Habitat)
            .Item("Kriterium") = "Gesamtbewertung Zustand Habitatqualität"
            Select Case Bewertung_Habitatqualitaet
                Case 1
                    .Item("Bewertung") = "A"
                Case 2
                    .Item("Bewertung") = "B"
                Case 3
                    .Item("Bewertung") = "C"
                Case Else
                    .Item("Bewertung") = "---"
            End Select
        End With
        _DataTable.Rows.Add(_DataRow)

        ' Zeile 3
        _DataRow = _DataTable.NewRow
        With _DataRow
            .Item("ID_KBS") = Application.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.Gesamtbewertung_Beeinträchtigungen)
            .Item("Kriterium") = "Gesamtbewertung Beeinträchtigungen"
            Select Case Bewertung_Beeintraechtigung
                Case 1
                    .Item("Bewertung") = "A"
                Case 2
                    .Item("Bewertung") = "B"
                Case 3
                    .Item("Bewertung") = "C"
                Case Else
                    .Item("Bewertung") = "---"
            End Select
        End With
        _DataTable.Rows.Add(_DataRow)

        ' Zeile 4
        _DataRow = _DataTable.NewRow
        With _DataRow
            ' The overall row is not looked up through GetIDKBS and gets -1, which keeps the
            ' integer column filled; the column is hidden in the grid anyway.
            .Item("ID_KBS") = -1
            .Item("Kriterium") = "Gesamtbewertung Untersuchungsgebiet"
            Select Case Bewertung_Gesamtbewertung
                Case 1
                    .Item("Bewertung") = "A"
                Case 2
                    .Item("Bewertung") = "B"
                Case 3
                    .Item("Bewertung") = "C"
                Case Else
                    .Item("Bewertung") = "---"
            End Select
        End With
        _DataTable.Rows.Add(_DataRow)
    End Sub

    Public Sub RefreshGrid()
        ' The table must exist before it is bound below.
        RefreshDataTable()

        With DataGrid_Gesamtbewertung
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = False
            .AllowUserToResizeColumns = False
            .AllowUserToResizeRows = False
            .RowHeadersVisible = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
            ' Together with ReadOnly, this keeps users from editing the bound grades.
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .ReadOnly = True
            .ScrollBars = ScrollBars.None
            .RowTemplate.Height = 26

            ' Binding creates the grid columns from the table's columns, so the named column
            ' lookups below only work after this assignment.
            .DataSource = _DataTable
            .Columns.Item("ID_KBS").Visible = False
            .Columns.Item("Bewertung").HeaderText = "Bewertung"
            .Columns.Item("Bewertung").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            ' Kriterium takes the remaining width, while Bewertung keeps the fixed 90 pixels set
            ' below.
            .Columns.Item("Kriterium").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            .Columns.Item("Bewertung").Width = 90
            .Columns.Item("Bewertung").SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns.Item("Kriterium").SortMode = DataGridViewColumnSortMode.NotSortable
        End With
    End Sub

    ''' <summary>
    ''' Clears the wait cursor on the form and on each of its visible controls once the form is
    ''' shown.
    ''' </summary>
    Private Sub frmFFHAggregation_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.UseWaitCursor = False
        Me.KryptonPanel.UseWaitCursor = False
        Me.HeaderGesamtbewertung.UseWaitCursor = False
        Me.DataGrid_Gesamtbewertung.UseWaitCursor = False
    End Sub
End Class
