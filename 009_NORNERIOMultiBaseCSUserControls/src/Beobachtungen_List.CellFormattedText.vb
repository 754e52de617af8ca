' Supplies the display text for cells of the observation grid by handling the grouping control's
' QueryCellFormattedText event. Column header and filter bar cells keep the grid's own text. Group
' caption rows show the group's filtered record count together with its category. Record row cells
' are formatted by column name: partial dates from year and month, the checked date, the time of
' day, coordinates converted through the application's GetCoords function, and measured values
' with units. Each formatting branch sets e.Handled so the grid shows the supplied text, and every
' value is read from the parent record of the row being drawn.
Imports SyncfusionClass = NORNERIO.Standard.Controls.SyncfusionClass
Imports DevExpressClass = NORNERIO.Standard.Controls.DevXClass
Imports SyncfusionMessageBoxOptions = Syncfusion.Windows.Forms.MessageBoxAdv
Imports System.ComponentModel
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.BaseClasses.clsGlobalSystems
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports System.Data.OleDb
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports Syncfusion.Windows.Forms.Grid

Partial Public Class Beobachtungen_List
    Inherits UserControl

#Region "Deklarationen"

#End Region

#Region "events"

    ''' <summary>
    ''' Runs for each cell the grid draws, so it is called often. Any path that leaves e.Handled
    ''' false falls back to the grid's default formatting.
    ''' </summary>
    Private Sub GridGroupingControl_QueryCellFormattedText(ByVal sender As Object, ByVal e As GridCellTextEventArgs) Handles GridGroupingControl.QueryCellFormattedText

        Dim strFntColName As String = ""
        Dim Ident As GridTableCellStyleInfoIdentity
        Dim theRows As GridRecordRow
        Dim theCaptionRows As GridCaptionRow
        Dim strResult As String
        Dim dblWGS84 As Double
        Dim dblWGS84_Y As Double
        Dim dblDistance As Double
        Dim udtCoords As BaseClasses.clsFunctions.udtCoords

        ' Cell types are compared by their trimmed lower-case names, so differences in letter case
        ' do not matter.
        If e.Style.CellType.Trim.ToLower = "ColumnHeaderCell".ToLower Then Exit Sub
        If e.Style.CellType.Trim.ToLower = "FilterBarCell".ToLower Then Exit Sub

        Ident = CType(e.Style.CellIdentity, GridTableCellStyleInfoIdentity)
        ' The row kind is found by the display element's type name rather than by a type check.
        ' The same lower-case name drives the Select Case below.
        If Ident.DisplayElement.GetType().Name.Trim.ToLower() = "GridFilterBarRow".ToLower Then Exit Sub
        If Ident.DisplayElement.GetType().Name.Trim.ToLower() = "GridColumnHeaderRow".ToLower Then Exit Sub

        Select Case Ident.DisplayElement.GetType().Name.Trim.ToLower()

            Case "GridCaptionRow".ToLower
                theCaptionRows = CType(Ident.DisplayElement, GridCaptionRow)
                If theCaptionRows Is Nothing Then Exit Sub

                ' For example, a group with category 17 and three records left after filtering
                ' gets the caption "3 Beobachtungen (ID_Duplikat: 17)". Zero and one records get
                ' their own wording.
                Select Case theCaptionRows.ParentGroup.FilteredRecords.Count
                    Case 0
                        e.Text = "keine Beobachtungen (ID_Duplikat: " & theCaptionRows.ParentGroup.Category & ")"
                    Case 1
                        e.Text = "1 Beobachtung (ID_Duplikat: " & theCaptionRows.ParentGroup.Category & ")"
                    Case Else
                        e.Text = theCaptionRows.ParentGroup.FilteredRecords.Count & " Beobachtungen (ID_Duplikat: " & theCaptionRows.ParentGroup.Category & ")"
                End Select

                e.Handled = True

            Case "GridRecordRow".ToLower
                theRows = CType(Ident.DisplayElement, GridRecordRow)
                If theRows Is Nothing Then Exit Sub
                ' Rows whose kind is Record leave here, so the column formatting below only
                ' applies to record rows of any other kind.
                If theRows.Kind = Syncfusion.Grouping.DisplayElementKind.Record Then Exit Sub ' bei "InnerMerge"
                If Ident.Column IsNot Nothing Then
                    ' If the cell has no column, strFntColName stays empty, no case below matches,
                    ' and the default text is kept.
                    strFntColName = Ident.Column.Name.Trim.ToLower
                End If

                Select Case strFntColName

                    Case "Datum".ToLower
                        ' The date is only rebuilt when Datum is DBNull; otherwise the grid's own
                        ' formatting is used. The year stands alone unless Monat is present and
                        ' not "0". For example, Monat 5 gives "5/" followed by the year.
                        If e.Value Is DBNull.Value Then
                            strResult = CStr(NZ(theRows.ParentRecord.Item("Jahr"), ""))
                            If NZ(theRows.ParentRecord.Item("Monat"), "").ToString.Trim <> "" And NZ(theRows.ParentRecord.Item("Monat"), "").ToString.Trim <> "0" Then strResult = NZ(theRows.ParentRecord.Item("Monat"), "") & "/" & strResult
                            e.Text = strResult
                            e.Handled = True
                        End If

                    Case "Datum_GeprueftAm".ToLower
                        strResult = ""
                        ' A value that IsDate does not accept gives an empty cell rather than an
                        ' error.
                        If IsDate(theRows.ParentRecord.Item("Datum_GeprueftAm")) Then strResult = CDate(theRows.ParentRecord.Item("Datum_GeprueftAm")).ToString("dd.MM.yyyy")
                        e.Text = strResult
                        e.Handled = True

                    Case "Uhrzeit".ToLower
                        strResult = ""
                        ' The time of day is taken from the Datum column and shown on the 24-hour
                        ' clock, for example 14:05.
                        If IsDate(theRows.ParentRecord.Item("Datum")) Then strResult = CDate(theRows.ParentRecord.Item("Datum")).ToString("HH:mm")
                        e.Text = strResult
                        e.Handled = True

                    ' GetCoords converts a pair of coordinates, so both WGS84 values are read even
                    ' though only the x part is shown. Null values become 0 before they are
                    ' converted.
                    Case "x".ToLower
                        dblWGS84 = CDbl_DE(NZ(theRows.ParentRecord.Item("xWGS84"), 0))
                        dblWGS84_Y = CDbl_DE(NZ(theRows.ParentRecord.Item("yWGS84"), 0))
                        udtCoords = _App.NetObjects.Functions.GetCoords(_App, dblWGS84, dblWGS84_Y)
                        e.Text = udtCoords.x
                        e.Handled = True

                    ' The same conversion as the x column is repeated here, and its y part is
                    ' shown, so both columns always come from one pair.
                    Case "y".ToLower
                        dblWGS84 = CDbl_DE(NZ(theRows.ParentRecord.Item("xWGS84"), 0))
                        dblWGS84_Y = CDbl_DE(NZ(theRows.ParentRecord.Item("yWGS84"), 0))
                        udtCoords = _App.NetObjects.Functions.GetCoords(_App, dblWGS84, dblWGS84_Y)
                        e.Text = udtCoords.y
                        e.Handled = True

                    ' The capture position follows the same pattern as x and y, using the Aufnahme
                    ' coordinate pair.
                    Case "Aufnahme_xWGS84".ToLower
                        dblWGS84 = CDbl_DE(NZ(theRows.ParentRecord.Item("Aufnahme_xWGS84"), 0))
                        dblWGS84_Y = CDbl_DE(NZ(theRows.ParentRecord.Item("Aufnahme_yWGS84"), 0))
                        udtCoords = _App.NetObjects.Functions.GetCoords(_App, dblWGS84, dblWGS84_Y)
                        e.Text = udtCoords.x
                        e.Handled = True

                    Case "Aufnahme_yWGS84".ToLower
                        dblWGS84 = CDbl_DE(NZ(theRows.ParentRecord.Item("Aufnahme_xWGS84"), 0))
                        dblWGS84_Y = CDbl_DE(NZ(theRows.ParentRecord.Item("Aufnahme_yWGS84"), 0))
                        udtCoords = _App.NetObjects.Functions.GetCoords(_App, dblWGS84, dblWGS84_Y)
                        e.Text = udtCoords.y
                        e.Handled = True

                    ' The place position also follows this pattern, using the Ort coordinate pair.
                    Case "Ort_xWGS84".ToLower
                        dblWGS84 = CDbl_DE(NZ(theRows.ParentRecord.Item("Ort_xWGS84"), 0))
                        dblWGS84_Y = CDbl_DE(NZ(theRows.ParentRecord.Item("Ort_yWGS84"), 0))
                        udtCoords = _App.NetObjects.Functions.GetCoords(_App, dblWGS84, dblWGS84_Y)
                        e.Text = udtCoords.x
                        e.Handled = True

                    Case "Ort_yWGS84".ToLower
                        dblWGS84 = CDbl_DE(NZ(theRows.ParentRecord.Item("Ort_xWGS84"), 0))
                        dblWGS84_Y = CDbl_DE(NZ(theRows.ParentRecord.Item("Ort_yWGS84"), 0))
                        udtCoords = _App.NetObjects.Functions.GetCoords(_App, dblWGS84, dblWGS84_Y)
                        e.Text = udtCoords.y
                        e.Handled = True

                    Case "Hoehe".ToLower
                        ' The value is read through the column's own name. Zero, negative or null
                        ' values show an empty cell. With de-DE, "#,###0" rounds to whole numbers
                        ' and groups thousands with a dot, so 1234.6 becomes "1.235 m".
                        dblDistance = CDbl_DE(NZ(theRows.ParentRecord.Item(Ident.Column.Name), 0))
                        If dblDistance > 0 Then
                            e.Text = dblDistance.ToString("#,###0", Globalization.CultureInfo.CreateSpecificCulture("de-DE")) & " m"
                            e.Handled = True
                        Else
                            e.Text = ""
                            e.Handled = True
                        End If

                    Case "Flugstrecke".ToLower, "wwFlugstrecke".ToLower
                        dblDistance = CDbl_DE(NZ(theRows.ParentRecord.Item(Ident.Column.Name), 0))
                        If dblDistance > 0 Then
                            ' The stored value is divided by 1000 before the km suffix is added.
                            ' For example, 12345 becomes 12.345, which is shown as "12 km" because
                            ' the format rounds to a whole number.
                            dblDistance = dblDistance / 1000
                            e.Text = dblDistance.ToString("#,###0", Globalization.CultureInfo.CreateSpecificCulture("de-DE")) & " km"
                            e.Handled = True
                        Else
                            e.Text = ""
                            e.Handled = True
                        End If

                    Case "Masse".ToLower
                        dblDistance = CDbl_DE(NZ(theRows.ParentRecord.Item(Ident.Column.Name), 0))
                        If dblDistance > 0 Then
                            ' This shows one decimal with a German comma, so 21.47 becomes "21,5
                            ' g".
                            e.Text = dblDistance.ToString("0.0", Globalization.CultureInfo.CreateSpecificCulture("de-DE")) & " g"
                            e.Handled = True
                        Else
                            e.Text = ""
                            e.Handled = True
                        End If

                    ' The five length columns share this formatting, for example 38.25 becomes
                    ' "38,3 mm". Values that are not positive give an empty cell.
                    Case "LenUnterarm".ToLower, "Len5Finger".ToLower, "LenDaumen".ToLower, "LenFluegel".ToLower, "LenTeilfeder".ToLower
                        dblDistance = CDbl_DE(NZ(theRows.ParentRecord.Item(Ident.Column.Name), 0))
                        If dblDistance > 0 Then
                            e.Text = dblDistance.ToString("0.0", Globalization.CultureInfo.CreateSpecificCulture("de-DE")) & " mm"
                            e.Handled = True
                        Else
                            e.Text = ""
                            e.Handled = True
                        End If

                End Select

        End Select

    End Sub ' GridGroupingControl_QueryCellFormattedText

#End Region

End Class ' Beobachtungen_List
