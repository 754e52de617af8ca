' Formats the display text of record cells in the grouping grid, turning raw field values into
' readable strings. The QueryCellFormattedText handler skips header cells, filter-bar cells and
' any element that is not a record row, then picks a branch by the lowercased column name. Each
' branch reads values from the row's parent record, builds the text and sets Handled so the grid
' shows that text. Columns not listed in the Select keep the grid's default text.
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports Npgsql
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsFunctions
Imports NORNERIO.MultiBaseCS.Forms.BandBase
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.UserControls.BandBase
Imports DotSpatial.Data
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports clsField = NORNERIO.MultiBaseCS.BaseClasses.clsFunctions.clsField

Namespace BatBase
Partial Public Class ctlBatBase
    Inherits UserControl

    Private Enum eCheckStatus As Integer
        Ungeprueft = 0
        Ringnummer_vorhanden = 1
        Beringer_vorhanden = 2
        Beringungsort_vorhanden = 3
        Beringungsdatum_vorhanden = 4
        Art_vorhanden = 5
    End Enum


#Region "Events am Form"

    Private Sub GridGroupingControl_QueryCellFormattedText(sender As Object, e As GridCellTextEventArgs) Handles GridGroupingControl.QueryCellFormattedText


        Dim oRow As GridRecordRow
        Dim aStyleInfoIdentity As GridTableCellStyleInfoIdentity
        Dim sFieldName As String = ""

        ' Header and filter-bar cells keep their default text, and lowercasing both sides makes
        ' the comparison case-insensitive.
        If e.Style.CellType.Trim.ToLower = "ColumnHeaderCell".ToLower Then Exit Sub

        If e.Style.CellType.Trim.ToLower = "FilterBarCell".ToLower Then Exit Sub


        ' The cast expects a grouping-grid table cell identity, and the display element's type
        ' name is checked as a second guard against header and filter rows.
        aStyleInfoIdentity = CType(e.Style.CellIdentity, GridTableCellStyleInfoIdentity)
        If aStyleInfoIdentity.DisplayElement.GetType().Name.Trim.ToLower = "GridFilterBarRow".ToLower Then Exit Sub

        If aStyleInfoIdentity.DisplayElement.GetType().Name.Trim.ToLower = "gridcolumnheaderrow".ToLower Then Exit Sub

        ' Only record rows carry the ParentRecord that every branch below reads its field values
        ' from.
        If Not TypeOf aStyleInfoIdentity.DisplayElement Is GridRecordRow Then Exit Sub

        oRow = CType(aStyleInfoIdentity.DisplayElement, GridRecordRow)

        If oRow Is Nothing Then Exit Sub


        ' sFieldName stays empty when there is no column, so no Case matches and the cell is left
        ' untouched.
        If aStyleInfoIdentity.Column IsNot Nothing Then sFieldName = aStyleInfoIdentity.Column.Name.Trim.ToLower


        Select Case sFieldName

            Case "Datum".ToLower

                ' Only an empty date is rewritten, so a stored date keeps the grid's text. For
                ' example, Jahr 1998 with Monat 7 gives "7/1998", while an empty Monat or a Monat
                ' of 0 gives just "1998".
                If e.Value Is DBNull.Value Then

                    Dim sText As String = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow.ParentRecord("Jahr"), "")


                    If (NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow.ParentRecord("Monat"), "")).ToString.Trim <> "" _
                            And (NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow.ParentRecord("Monat"), "")).ToString.Trim <> "0" Then

                        sText = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow.ParentRecord("Monat"), "") & "/" & sText

                    End If

                    e.Text = sText
                    e.Handled = True

                End If

            Case "Uhrzeit".ToLower

                Dim sText As String = ""

                ' The time is taken from the record's Datum field, not from the cell's own value,
                ' and a value that is not a date shows as empty text.
                If IsDate(oRow.ParentRecord("Datum")) Then sText = CType(oRow.ParentRecord("Datum"), Date).ToString("HH:mm")

                e.Text = sText
                e.Handled = True

            Case "Flugstrecke".ToLower, "wwFlugstrecke".ToLower

                ' The value is divided by 1000 and shown with "km". For example, 2500 shows as
                ' "2.5 km", using the current culture's decimal separator and at most four
                ' decimals. Null, zero or negative values show as empty.
                Dim dbl As Double = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow.ParentRecord(aStyleInfoIdentity.Column.Name), 0))

                If dbl > 0.0# Then

                    dbl /= 1000.0#
                    e.Text = dbl.ToString("0.####") & " km"
                    e.Handled = True


                Else
                    e.Text = ""
                    e.Handled = True


                End If

            Case "Masse".ToLower


                ' The mass is shown with up to four decimals and trailing zeros dropped, so 12.30
                ' shows as "12.3 g". Null, zero or negative values show as empty.
                Dim dbl As Double = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow.ParentRecord(aStyleInfoIdentity.Column.Name), 0))

                If dbl > 0.0# Then

                    e.Text = dbl.ToString("0.####") & " g"
                    e.Handled = True


                Else
                    e.Text = ""
                    e.Handled = True


                End If


            ' All five length columns share one rule: positive values get the unit "mm" and the
            ' rest show as empty.
            Case "LenUnterarm".ToLower, "Len5Finger".ToLower, "LenDaumen".ToLower, "LenFluegel".ToLower, "LenTeilfeder".ToLower

                Dim dbl As Double = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow.ParentRecord(aStyleInfoIdentity.Column.Name), 0))

                If dbl > 0.0# Then

                    e.Text = dbl.ToString("0.####") & " mm"
                    e.Handled = True


                Else
                    e.Text = ""
                    e.Handled = True


                End If


            Case "x".ToLower, "xWGS84".ToLower

                ' Both WGS84 values are read whichever column is drawn, with missing values
                ' counted as 0. GetCoords turns them into a pair, and its x part fills this cell.
                Dim xWGS84 As Double = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow.ParentRecord("xWGS84"), 0))
                Dim yWGS84 As Double = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow.ParentRecord("yWGS84"), 0))


                Dim sCoords = _App.NetObjects.Functions.GetCoords(_App, xWGS84, yWGS84)

                e.Text = sCoords.x
                e.Handled = True

            Case "y".ToLower, "yWGS84".ToLower

                Dim xWGS84 As Double = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow.ParentRecord("xWGS84"), 0))
                Dim yWGS84 As Double = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow.ParentRecord("yWGS84"), 0))


                ' This uses the same conversion as the x branch, but only the y part is shown.
                ' Handled is set even when the resulting text is empty.
                Dim sCoords = _App.NetObjects.Functions.GetCoords(_App, xWGS84, yWGS84)

                e.Text = sCoords.y
                e.Handled = True


        End Select

    End Sub

#End Region

End Class
End Namespace
