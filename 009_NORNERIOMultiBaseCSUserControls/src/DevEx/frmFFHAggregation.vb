' A dialog that shows four fixed, read-only rating rows: population, habitat quality, impairments
' and the overall rating of the study area. Callers set the four rating properties and
' Application, then call RefreshGrid, which rebuilds the table through RefreshDataTable and
' ZeileHinzufuegen and binds it to the grid. Application must be set first, because both the row
' IDs and the grid's view settings are read from it. Clicking OK returns DialogResult.OK and
' closes the form.
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses
Namespace DevEx
Public Class frmFFHAggregation
    Inherits frmBase

    ''' <summary>
    ''' Stays Nothing until RefreshDataTable runs, which replaces it with a new table on each call.
    ''' </summary>
    Private _DataTable As DataTable = Nothing

#Region "Eigenschaften"

    ''' <summary>
    ''' Ratings 1 to 3 are shown as A to C; the default 0 shows "---".
    ''' </summary>
    Public Property Bewertung_Population As Integer = 0
    Public Property Bewertung_Habitatqualitaet As Integer = 0
    Public Property Bewertung_Beeintraechtigung As Integer = 0
    Public Property Bewertung_Gesamtbewertung As Integer = 0

    Public Property Application As clsApplication = Nothing

    Public Property Caption As String
        Get
            Return Root.Text
        End Get
        Set(value As String)
            Root.Text = value
        End Set
    End Property
#End Region

    Protected Overrides Sub ApplyCancelButton()
        MyBase.ApplyCancelButton()

        ' A cancel button is assigned only when the base class set none and OK is visible, so
        ' Escape then acts like the footer's accept button.
        If CancelButton IsNot Nothing Then Exit Sub
        If FormFooter.OKButtonVisible = False Then Exit Sub
        CancelButton = FormFooter.AcceptButton
    End Sub


    Private Sub RefreshDataTable()
        _DataTable = New DataTable
        With _DataTable
            .Columns.Add(New DataColumn("ID_KBS", Type.GetType("System.Int32")))
            .Columns.Add(New DataColumn("Kriterium", Type.GetType("System.String")))
            .Columns.Add(New DataColumn("Bewertung", Type.GetType("System.String")))
        End With

        ZeileHinzufuegen(Application.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Population), "Gesamtbewertung Zustand Population", Bewertung_Population)
        ZeileHinzufuegen(Application.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Habitat), "Gesamtbewertung Zustand Habitatqualität", Bewertung_Habitatqualitaet)
        ZeileHinzufuegen(Application.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.Gesamtbewertung_Beeinträchtigungen), "Gesamtbewertung Beeinträchtigungen", Bewertung_Beeintraechtigung)
        ' The overall row has no KBS group lookup, so it gets -1 as its ID.
        ZeileHinzufuegen(-1, "Gesamtbewertung Untersuchungsgebiet", Bewertung_Gesamtbewertung)
    End Sub

    Private Sub ZeileHinzufuegen(ID_KBS As Integer, Kriterium As String, Bewertung As Integer)
        Dim oNeueZeile As DataRow = _DataTable.NewRow
        With oNeueZeile
            .Item("ID_KBS") = ID_KBS
            .Item("Kriterium") = Kriterium
            ' The rating is stored as its letter, which is why the column is typed String.
            .Item("Bewertung") = Bewertungsbuchstabe(Bewertung)
        End With
        _DataTable.Rows.Add(oNeueZeile)
    End Sub

    ''' <summary>
    ''' For example, 2 gives "B", and 0 or 4 gives "---".
    ''' </summary>
    Private Shared Function Bewertungsbuchstabe(Bewertung As Integer) As String
        Select Case Bewertung
            Case 1
                Return "A"
            Case 2
                Return "B"
            Case 3
                Return "C"
            Case Else
                Return "---"
        End Select
    End Function

    ''' <summary>
    ''' The table is rebuilt on every call, so changed rating properties appear after calling this
    ''' again.
    ''' </summary>
    Public Sub RefreshGrid()
        RefreshDataTable()

        With DataGrid_Gesamtbewertung
            .BreiteAusfuellen = GridEx.eBreiteAusfuellen.Nie
            .AllowUserEditColumnPositions = False
            .AllowUserResizeColumns = False
            .AllowUserResizeRows = False
            .ShowRowHeaders = False
            .MultiSelect = False
            .IsReadOnly = True
            .IsCanEditCell = False

            .BildlaufSenkrecht = GridEx.eBildlauf.Aus
            .BildlaufWaagerecht = GridEx.eBildlauf.Aus

            ' Widths are cleared first so that only the 90-pixel Bewertung width applies.
            .FixedColumnWidths_Clear()
            .FixedColumnWidths_Set("Bewertung", 90)
            .ListItemSize = Application.Optionen.ViewSettings.ListItemSize
            .ListItemFont = Application.Optionen.ViewSettings.ListItemFont
            .SetDataSource(_DataTable, False, False)

            ' ID_KBS stays in the data but is hidden from view.
            .SpalteSichtbar("ID_KBS") = False

            .SpalteUeberschrift("Bewertung") = "Bewertung"

            ' With sorting off, rows keep their insertion order.
            .SpalteSortierenErlaubt("Bewertung") = False
            .SpalteSortierenErlaubt("Kriterium") = False
        End With

    End Sub

    Private Sub frmFFHAggregation_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        UseWaitCursor = False
        LayoutMain.UseWaitCursor = False
        DataGrid_Gesamtbewertung.UseWaitCursor = False
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
End Class
End Namespace
