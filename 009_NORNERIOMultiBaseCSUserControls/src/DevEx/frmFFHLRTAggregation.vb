Option Strict On
Option Explicit On
Option Infer Off

Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports DB = NORNERIO.MultiBaseCS.Tables

Namespace DevEx
''' <summary>
''' Ergebnis-Dialog, der die aggregierten Gesamt-Bewertungen anzeigt
''' </summary>
Public Class frmFFHLRTAggregation

#Region "Private Felder"

    ''' <summary>
    ''' DataTable als Datenquelle
    ''' </summary>
    Private _DataTable As DataTable = Nothing

    ' Berechnete Bewertung für Arteninventar
    Public Property Bewertung_Arteninventar As Integer = 0

    ' Berechnete Bewertung für Habitatstrukturen
    Public Property Bewertung_Habitatstrukturen As Integer = 0

    ' Berechnete Bewertung für Beeinträchtigungen
    Public Property Bewertung_Beeintraechtigung As Integer = 0

    ' Berechnete Bewertung Gesamt
    Public Property Bewertung_Gesamtbewertung As Integer = 0

#End Region

#Region "Properties"

    ''' <summary>
    ''' Datenbank-Objekt
    ''' </summary>
    Public Property Application As BaseClasses.clsApplication = Nothing

    ''' <summary>
    ''' Überschrift des Dialogs
    ''' </summary>
    Public Property Caption As String
        Get
            Return Root.Text
        End Get
        Set(value As String)
            Root.Text = value
        End Set
    End Property

#End Region

#Region "Private Methoden"

    ''' <summary>
    ''' The Cancel button. This button is closed the same weay like the OK button.
    ''' There is no "OK" button or another Close button in the Dialog
    ''' </summary>
    Protected Overrides Sub ApplyCancelButton()
        ' Das CancelButton-Property muss hier gesetzt werden, damit sich das Dialog beim Aufruf über ShowModal() schließt,
        ' wenn der Anwender den CancelButton anclickt
        MyBase.ApplyCancelButton()

        ' Wenn das CancelButton-Property bereits von außen gesetzt wurde, muss hier nichts mehr gemacht werden.
        If CancelButton IsNot Nothing Then
            Return
        End If

        ' With the OK button hidden, no CancelButton is assigned and Escape does not close the
        ' dialog.
        If FormFooter.OKButtonVisible = False Then
            Return
        Else
            ' The footer shows no cancel button, so Escape is mapped to the footer's accept button
            ' and closes the dialog the same way.
            CancelButton = FormFooter.AcceptButton
        End If
    End Sub

    ''' <summary>
    ''' Erzeugt das DataTable der Datenquelle
    ''' </summary>
    Private Sub RefreshDataTable()

        ' A new table on every call keeps repeated RefreshGrid calls from adding the rows twice.
        _DataTable = New DataTable

        With _DataTable

            .Columns.Add(New DataColumn("ID_KBSLRT", Type.GetType("System.Int32")))
            .Columns.Add(New DataColumn("Kriterium", Type.GetType("System.String")))
            .Columns.Add(New DataColumn("Bewertung", Type.GetType("System.String")))

        End With

        ' Rows appear in insertion order, because sorting is disabled on both visible columns.
        ZeileHinzufuegen(Application.NetObjects.Functions.GetIDKBSLRT(eKBSLRTGruppe.Gesamtbewertung_Habitatstrukturen), "Gesamtbewertung Habitatstrukturen", Bewertung_Habitatstrukturen)
        ZeileHinzufuegen(Application.NetObjects.Functions.GetIDKBSLRT(eKBSLRTGruppe.Gesamtbewertung_Arteninventar), "Gesamtbewertung Arteninventar", Bewertung_Arteninventar)
        ZeileHinzufuegen(Application.NetObjects.Functions.GetIDKBSLRT(eKBSLRTGruppe.Gesamtbewertung_Beeinträchtigungen), "Gesamtbewertung Beeinträchtigungen", Bewertung_Beeintraechtigung)
        ' -1 marks the study-area row, which belongs to no KBSLRT group.
        ZeileHinzufuegen(-1, "Gesamtbewertung Untersuchungsgebiet", Bewertung_Gesamtbewertung)

    End Sub

    Private Sub ZeileHinzufuegen(ID_KBSLRT As Integer, Kriterium As String, Bewertung As Integer)

        Dim dtRow As DataRow = _DataTable.NewRow

        With dtRow
            .Item("ID_KBSLRT") = ID_KBSLRT
            .Item("Kriterium") = Kriterium
            .Item("Bewertung") = Bewertungsbuchstabe(Bewertung)

        End With

        _DataTable.Rows.Add(dtRow)

    End Sub

    ''' <summary>
    ''' Maps 1 to "A", 2 to "B" and 3 to "C". Every other value, including the default 0 of an unset
    ''' rating property, shows as "---".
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
    ''' Zeigt die Daten im Grid an
    ''' </summary>
    Public Sub RefreshGrid()

        ' Application must be set before this call, because the rows look up their IDs through it.
        RefreshDataTable()

        With DataGrid_Gesamtbewertung

            .BreiteAusfuellen = NORNERIO.Standard.Controls.DevEx.GridEx.eBreiteAusfuellen.Verteilt
            .AllowUserEditColumnPositions = False
            .AllowUserResizeColumns = False
            .AllowUserResizeRows = False
            .ShowRowHeaders = False
            .MultiSelect = False
            .IsReadOnly = True
            .IsCanEditCell = False
            .BildlaufSenkrecht = NORNERIO.Standard.Controls.DevEx.GridEx.eBildlauf.Aus
            .BildlaufWaagerecht = NORNERIO.Standard.Controls.DevEx.GridEx.eBildlauf.Aus

            .FixedColumnWidths_Clear()
            ' Only the rating column has a fixed width. The criterion column takes the rest of the
            ' grid width.
            .FixedColumnWidths_Set("Bewertung", 90)

            .ListItemSize = CType(Application.Optionen.ViewSettings.ListItemSize, NORNERIO.Standard.Controls.DevEx.GridEx.eListItemSize)
            .ListItemFont = CType(Application.Optionen.ViewSettings.ListItemFont, NORNERIO.Standard.Controls.DevEx.GridEx.eListItemFont)

            .SetDataSource(_DataTable, False, False)

            ' The ID serves only as a row key and is not shown.
            .SpalteSichtbar("ID_KBSLRT") = False


            .SpalteUeberschrift("Bewertung") = "Bewertung"

            .SpalteSortierenErlaubt("Bewertung") = False
            .SpalteSortierenErlaubt("Kriterium") = False
        End With

    End Sub

#End Region

#Region "Private Form-Handler"


    Private Sub frmFFHLRTAggregation_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        UseWaitCursor = False

        LayoutMain.UseWaitCursor = False
        DataGrid_Gesamtbewertung.UseWaitCursor = False

    End Sub

    ''' <summary>
    ''' Schließt das Formular
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick

        ' Set before Close so a modal caller receives OK.
        DialogResult = System.Windows.Forms.DialogResult.OK

        Close()

    End Sub

#End Region

End Class
End Namespace
