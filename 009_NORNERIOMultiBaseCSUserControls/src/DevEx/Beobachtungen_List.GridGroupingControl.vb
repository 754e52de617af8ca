' Formats and reacts to a grouping grid that lists observations. Text formatting fills
' group-header captions and turns raw values (partial dates, coordinate pairs, heights, distances,
' masses, lengths) into display text with units. Cell formatting sets text colour, date formats
' and icon indices. Before it picks an icon, it calls RefreshKategorieIcons so that the index
' refers to the image list now attached to that column; _KategorieIconsField records which column
' has the category list. Filter changes raise ListLoaded, and a double click on a single selected
' row raises ShowAddIn, ShowGroup or ShowEingabe, or shows table data or fields.
#Region "Imports"
Imports System.Globalization

Imports DevExpress.Utils
Imports DevExpress.XtraEditors

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.Components


#End Region

Namespace DevEx

Partial Public Class Beobachtungen_List
    Inherits Standard.Controls.DevEx.ctlBase

#Region "Members"

    ' Aktuell Indexposition der Kategorie-Icons in der Liste

    ' Bildliste für die Kategorie-Icons

    ' Bildliste für die Listen-Icons

    ' Culture-Objekt mit den Dezimaleinstellungen

#End Region

#Region "Event: ShowEingabe"

    ' Definitionen des Event "ShowEingabe"

#End Region

#Region "Event: ShowGroup"

    ' Definitionen des Event "ShowGroup"

#End Region

#Region "Event: ShowAddIn"

    ' Definitionen des Event "ShowAddIn"

#End Region

#Region "Event: ListLoaded"

    ' Definitionen des Event "ListLoaded"

#End Region

#Region "GridGroupingControl.ZelltextFormatieren(): Zelltext formatieren"
    ''' <summary>
    ''' Zelltext der Gruppenzeile formatieren
    ''' </summary>
    ''' <param name="e">Parameter</param>
    Private Sub GridGroupingControl_ZelltextFormatieren(ByVal e As ZelltextEventArgs) Handles GridGroupingControl.ZelltextFormatieren
        ' These locals are scratch values filled again by each case below; nothing carries over
        ' between calls.
        Dim Wert As String
        Dim Fieldname As String = ""
        Dim dblX As Double
        Dim dblY As Double
        Dim dblWert As Double
        Dim CoordsWGS84 As clsFunctions.udtCoords

        ' A group header shows the row count and the group value, for example GruppenAnzahl 5 and
        ' GruppenWert 42 give "5 Beobachtungen (ID_Duplikat: 42)"; counts 0 and 1 get their own
        ' wording.
        If e.IstGruppenkopf = True Then        ' Gruppenkopf?
            Select Case e.GruppenAnzahl
                Case 0
                    e.Anzeigetext = "keine Beobachtungen" &
                                    " (ID_Duplikat: " & CType(e.GruppenWert, String) & ")"
                Case 1
                    e.Anzeigetext = "1 Beobachtung" &
                                    " (ID_Duplikat: " & CType(e.GruppenWert, String) & ")"
                Case Else
                    e.Anzeigetext = CType(e.GruppenAnzahl, String) & " Beobachtungen" &
                                    " (ID_Duplikat: " & CType(e.GruppenWert, String) & ")"
            End Select

        Else                ' Datenzelle
            ' The column name is trimmed and lower-cased, so every case label below must be
            ' written in lower case; columns not listed keep the Anzeigetext they already had.
            Fieldname = e.Spaltenname.Trim.ToLower

            Select Case Fieldname
                Case "datum"                        ' Datumsfelder
                    ' A partial date is built from Jahr and Monat only when the full date is
                    ' DBNull; otherwise the display text stays as it is. For example, Jahr 1998
                    ' with Monat 6 gives "6/1998", and with Monat 0 it gives "1998".
                    If e.Rohwert Is DBNull.Value Then
                        Wert = CType(Standard.Components.clsGlobalFunctions.NZ(e.Wert("Jahr"), ""), String)
                        ' The month is prefixed only when it is neither blank nor "0"; both tests
                        ' read the same field through NZ.
                        If Standard.Components.clsGlobalFunctions.NZ(e.Wert("Monat"), "").ToString.Trim <> "" And
                         Standard.Components.clsGlobalFunctions.NZ(e.Wert("Monat"), "").ToString.Trim <> "0" Then
                            Wert = CType(Standard.Components.clsGlobalFunctions.NZ(e.Wert("Monat"), ""), String) & "/" & Wert
                        End If
                        e.Anzeigetext = Wert
                    End If

                Case "datum_geprueftam"             ' Datumsfelder
                    Wert = ""
                    ' IsDate guards the CDate conversion, so a value that is not a date shows an
                    ' empty cell instead of throwing; valid dates appear as day.month.year.
                    If IsDate(e.Wert("Datum_GeprueftAm")) Then
                        Wert = CDate(e.Wert("Datum_GeprueftAm")).ToString("dd.MM.yyyy")
                    End If
                    e.Anzeigetext = Wert

                ' The x and y columns are computed from the stored xWGS84/yWGS84 pair through
                ' GetCoords. The xwgs84/ywgs84 columns pass the same pair through GetCoordsWGS84
                ' instead. A missing value becomes 0 through NZ before CDbl_DE converts it.
                Case "x"
                    dblX = Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(Standard.Components.clsGlobalFunctions.NZ(e.Wert("xWGS84"), 0))
                    dblY = Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(Standard.Components.clsGlobalFunctions.NZ(e.Wert("yWGS84"), 0))
                    CoordsWGS84 = _App.NetObjects.Functions.GetCoords(_App, dblX, dblY)
                    e.Anzeigetext = CoordsWGS84.x

                ' This is the same GetCoords call on the same pair; only the y member of the
                ' result is shown.
                Case "y"
                    dblX = Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(Standard.Components.clsGlobalFunctions.NZ(e.Wert("xWGS84"), 0))
                    dblY = Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(Standard.Components.clsGlobalFunctions.NZ(e.Wert("yWGS84"), 0))
                    CoordsWGS84 = _App.NetObjects.Functions.GetCoords(_App, dblX, dblY)
                    e.Anzeigetext = CoordsWGS84.y

                ' Here the pair goes through GetCoordsWGS84, so this column can differ from the x
                ' column even though both read xWGS84/yWGS84.
                Case "xwgs84"
                    dblX = Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(Standard.Components.clsGlobalFunctions.NZ(e.Wert("xWGS84"), 0))
                    dblY = Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(Standard.Components.clsGlobalFunctions.NZ(e.Wert("yWGS84"), 0))
                    CoordsWGS84 = _App.NetObjects.Functions.GetCoordsWGS84(_App, dblX, dblY)
                    e.Anzeigetext = CoordsWGS84.x

                ' This is the y member of the GetCoordsWGS84 result for the same stored pair.
                Case "ywgs84"
                    dblX = Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(Standard.Components.clsGlobalFunctions.NZ(e.Wert("xWGS84"), 0))
                    dblY = Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(Standard.Components.clsGlobalFunctions.NZ(e.Wert("yWGS84"), 0))
                    CoordsWGS84 = _App.NetObjects.Functions.GetCoordsWGS84(_App, dblX, dblY)
                    e.Anzeigetext = CoordsWGS84.y

                ' The Aufnahme_ columns use their own coordinate pair; both members must be read,
                ' because the conversion takes x and y together.
                Case "aufnahme_xwgs84"
                    dblX = Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(Standard.Components.clsGlobalFunctions.NZ(e.Wert("Aufnahme_xWGS84"), 0))
                    dblY = Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(Standard.Components.clsGlobalFunctions.NZ(e.Wert("Aufnahme_yWGS84"), 0))
                    CoordsWGS84 = _App.NetObjects.Functions.GetCoordsWGS84(_App, dblX, dblY)
                    e.Anzeigetext = CoordsWGS84.x

                Case "aufnahme_ywgs84"
                    dblX = Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(Standard.Components.clsGlobalFunctions.NZ(e.Wert("Aufnahme_xWGS84"), 0))
                    dblY = Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(Standard.Components.clsGlobalFunctions.NZ(e.Wert("Aufnahme_yWGS84"), 0))
                    CoordsWGS84 = _App.NetObjects.Functions.GetCoordsWGS84(_App, dblX, dblY)
                    e.Anzeigetext = CoordsWGS84.y

                ' The Ort_ columns follow the same pattern with the Ort_xWGS84/Ort_yWGS84 pair.
                Case "ort_xwgs84"
                    dblX = Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(Standard.Components.clsGlobalFunctions.NZ(e.Wert("Ort_xWGS84"), 0))
                    dblY = Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(Standard.Components.clsGlobalFunctions.NZ(e.Wert("Ort_yWGS84"), 0))
                    CoordsWGS84 = _App.NetObjects.Functions.GetCoordsWGS84(_App, dblX, dblY)
                    e.Anzeigetext = CoordsWGS84.x

                Case "ort_ywgs84"
                    dblX = Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(Standard.Components.clsGlobalFunctions.NZ(e.Wert("Ort_xWGS84"), 0))
                    dblY = Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(Standard.Components.clsGlobalFunctions.NZ(e.Wert("Ort_yWGS84"), 0))
                    CoordsWGS84 = _App.NetObjects.Functions.GetCoordsWGS84(_App, dblX, dblY)
                    e.Anzeigetext = CoordsWGS84.y

                Case "hoehe"                        ' Höhe
                    ' The value is read under the original column name, not the lower-cased
                    ' Fieldname. A value of zero or less shows an empty cell. The format has no
                    ' decimals, so 1234.6 becomes 1235, with the group separator of _CultureDE
                    ' inserted.
                    dblWert = Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(Standard.Components.clsGlobalFunctions.NZ(e.Wert(e.Spaltenname), 0))
                    If dblWert > 0 Then
                        e.Anzeigetext = dblWert.ToString("#,###0", _CultureDE) & " m"
                    Else
                        e.Anzeigetext = ""
                    End If

                Case "flugstrecke", "wwflugstrecke" ' Flugstrecke
                    ' Both distance column names share this branch, and each reads its own value
                    ' through e.Spaltenname.
                    dblWert = Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(Standard.Components.clsGlobalFunctions.NZ(e.Wert(e.Spaltenname), 0))
                    If dblWert > 0 Then
                        ' The stored value is divided by 1000 before formatting without decimals,
                        ' so 12600 becomes 12.6 and is shown rounded as 13 km.
                        dblWert /= 1000
                        e.Anzeigetext = dblWert.ToString("#,###0", _CultureDE) & " km"
                    Else
                        e.Anzeigetext = ""
                    End If

                Case "masse"                        ' Masse von Fundstücken
                    dblWert = Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(Standard.Components.clsGlobalFunctions.NZ(e.Wert(e.Spaltenname), 0))
                    If dblWert > 0 Then
                        ' The mass is shown with one decimal place, so 3.27 appears as 3.3 with
                        ' the decimal separator of _CultureDE, followed by " g"; zero or missing
                        ' values stay empty.
                        e.Anzeigetext = dblWert.ToString("0.0", _CultureDE) & " g"
                    Else
                        e.Anzeigetext = ""
                    End If

                Case "lenunterarm", "len5finger", "lendaumen", "lenfluegel", "lenteilfeder"
                    ' All five length columns share one rule: one decimal place with " mm", and
                    ' values that are not positive show nothing.
                    dblWert = Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(Standard.Components.clsGlobalFunctions.NZ(e.Wert(e.Spaltenname), 0))
                    If dblWert > 0 Then
                        e.Anzeigetext = dblWert.ToString("0.0", _CultureDE) & " mm"
                    Else
                        e.Anzeigetext = ""
                    End If
            End Select
        End If

    End Sub
#End Region

#Region "GridGroupingControl.RefreshKategorieIcons(): Bildliste der Kategorie-Icons überprüfen"
    ''' <summary>
    ''' Bildliste der Kategorie-Icons überprüfen
    ''' </summary>
    Private Sub RefreshKategorieIcons()
        ' This runs for each formatted cell, so the early exit keeps repeated calls cheap. The
        ' image lists are reassigned only when the first visible column differs from the one
        ' recorded last time.
        If FirstVisibleField = _KategorieIconsField Then
            Exit Sub
        End If

        ' Both location columns are first reset to the list icons. If one of them was the first
        ' visible column earlier, it gets its own list back. If one of them is the first visible
        ' column now, the next line overrides it with the category list.
        GridGroupingControl.SpalteBildliste("Ort_Ortsbezeichnung") = _ImageList_Liste
        GridGroupingControl.SpalteBildliste("Ortsbezeichnung") = _ImageList_Liste

        ' Recording the column here is what lets the early exit above skip work until the first
        ' visible column changes again.
        GridGroupingControl.SpalteBildliste(FirstVisibleField) = _ImageList_KategorieIcons
        _KategorieIconsField = FirstVisibleField
    End Sub
#End Region

#Region "GridGroupingControl.ZelleFormatieren(): Zellformatierungen"
    ''' <summary>
    ''' Zelle formatieren
    ''' </summary>
    ''' <param name="e">Parameter</param>
    Private Sub GridGroupingControl_ZelleFormatieren(ByVal e As ZellFormatEventArgs) Handles GridGroupingControl.ZelleFormatieren
        ' The strings default to "0" and the IDs to 0, so missing or non-numeric fields end up in
        ' the default branches below.
        Dim Wert_ID_Art As String = "0"
        Dim Wert_ID_Kategorie As String = "0"

        Dim ID_Kategorie As Integer = 0
        Dim ID_Art As Integer = 0
        Dim ID_AddIn As Integer = 0

        Dim IstFehlerhaft As Boolean = False
        Dim Fieldname As String

        ' evtl. Zeilenkopf? -> verlassen
        If e.IstZeilenkopf = True Then
            ' Row-header cells get no colour, format, icon or wrapping setting.
            Exit Sub
        End If

        Fieldname = e.Spaltenname

        '-- Icon für das fehlerhafte Feld ID_Qualitaet

        ' Wert_Beobachtungen auslesen
        Wert_ID_Art = CType(Standard.Components.clsGlobalFunctions.NZ(e.Wert("ID_AddIn"), 0), String)
        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Wert_ID_Art) = True Then ID_AddIn = CInt(Wert_ID_Art)

        ' Wert_Beobachtungen auslesen
        Wert_ID_Art = CType(Standard.Components.clsGlobalFunctions.NZ(e.Wert("ID_Qualitaet"), 0), String)
        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Wert_ID_Art) = True Then

            ' Quality values 1 and 3 colour every cell of the row red. IstFehlerhaft then stops
            ' the blue rule below, so red wins.
            Select Case CInt(Wert_ID_Art)
                Case 1, 3
                    ' Textfarbe einstellen
                    e.Textfarbe = Color.Red
                    IstFehlerhaft = True

                Case Else
            End Select

        End If

        If IstFehlerhaft = False Then
            ' Es handelt sich um eine Anfrage vom Status "Unbesteimmt"

            If ID_AddIn = 14 Then
                If Standard.Components.clsGlobalFunctions.NZ(e.Wert("GUID_Group"), "").ToString.Trim <> "" Then
                    e.Textfarbe = Color.Blue
                End If
            End If

        End If

        '-- Format
        Select Case Fieldname
            ' These cases compare the exact column name and are case-sensitive, unlike the
            ' lower-cased matching in the text formatter.
            Case "Datum"                ' Datum
                e.Format = "dd/MM/yyyy"

            Case "Geburt", "Wiedervorlage", "DatumWiedervorlage", "Aufnahme_Datum", "DatumGenehmigung"         ' Datum
                e.Format = "dd/MM/yyyy"

            Case "wwZeitdifferenz", "Zeitdifferenz"
                ' The time difference and flight distance columns replace the display value with
                ' text built by the application's helper functions, instead of setting a format
                ' string.
                e.Anzeigewert = _App.NetObjects.Functions.Zeitdifferenz_Text(e.Anzeigewert.ToString)

            Case "wwFlugstrecke", "Flugstrecke"
                e.Anzeigewert = _App.NetObjects.Functions.Flugstrecke_Text(e.Anzeigewert.ToString)

        End Select

        ' Sind die Icons schon verschoben?
        RefreshKategorieIcons()

        '-- Bildindex
        Select Case Fieldname
            ' FirstVisibleField is evaluated at run time, and the first matching case wins. If a
            ' location column is the first visible column, it gets category icons here and the
            ' location branches below are skipped. RefreshKategorieIcons has just attached the
            ' category list to this column.
            Case FirstVisibleField              ' Kategorie-Bild mit Kategorie ID_Art-Bild
                ' Wert_Kategorie auslesen
                Wert_ID_Kategorie = CType(Standard.Components.clsGlobalFunctions.NZ(e.Wert("ID_Kategorie"), 0), String)
                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Wert_ID_Kategorie) = True Then ID_Kategorie = CInt(Wert_ID_Kategorie)

                ' Wert_Art auslesen
                Wert_ID_Art = CType(Standard.Components.clsGlobalFunctions.NZ(e.Wert("ID_Art"), 0), String)
                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Wert_ID_Art) = True Then ID_Art = CInt(Wert_ID_Art)

                ' The category image list is laid out in blocks of eight: each special state sits
                ' 8, 16 or 24 positions after the plain icon. Negative record, not mapped and
                ' dummy species are checked in that order, and the first match wins.
                Select Case ID_Kategorie
                    Case 3
                        Select Case ID_AddIn
                            Case 13
                                ' For category 3 with ID_AddIn 13, the plain icon is 7, and the
                                ' special states are 15, 23 and 31.
                                e.Bildnummer = 7
                                If _App.NetObjects.Functions.IsNegativNachweis(ID_Art) = True Then
                                    ' 'Negativ-Nachweis'
                                    e.Bildnummer = 15

                                ElseIf _App.NetObjects.Functions.IsNichtKartiert(ID_Art) = True Then
                                    ' Nicht kartieren!
                                    e.Bildnummer = 23

                                ElseIf _App.NetObjects.Functions.IsDummyArt(ID_Art) = True Then
                                    ' Dummy-Art (unbestimmt etc.)
                                    e.Bildnummer = 31
                                End If

                            Case Else
                                ' For category 3 with any other ID_AddIn, the plain icon is 2, and
                                ' the special states are 10, 18 and 26.
                                e.Bildnummer = 2
                                If _App.NetObjects.Functions.IsNegativNachweis(ID_Art) = True Then
                                    ' 'Negativ-Nachweis'
                                    e.Bildnummer = 10

                                ElseIf _App.NetObjects.Functions.IsNichtKartiert(ID_Art) = True Then
                                    ' Nicht kartieren!
                                    e.Bildnummer = 18

                                ElseIf _App.NetObjects.Functions.IsDummyArt(ID_Art) = True Then
                                    ' Dummy-Art (unbestimmt etc.)
                                    e.Bildnummer = 26
                                End If
                        End Select

                    Case Else
                        ' For other categories, the plain icon is ID_Kategorie minus 1. For
                        ' example, ID_Kategorie 2 gives 1, and 9, 17 or 25 for the special states.
                        e.Bildnummer = ID_Kategorie - 1
                        If _App.NetObjects.Functions.IsNegativNachweis(ID_Art) = True Then
                            ' 'Negativ-Nachweis'
                            e.Bildnummer = 7 + ID_Kategorie

                        ElseIf _App.NetObjects.Functions.IsNichtKartiert(ID_Art) = True Then
                            ' Nicht kartieren!
                            e.Bildnummer = 15 + ID_Kategorie

                        ElseIf _App.NetObjects.Functions.IsDummyArt(ID_Art) = True Then
                            ' Dummy-Art (unbestimmt etc.)
                            e.Bildnummer = 23 + ID_Kategorie
                        End If
                End Select

            Case "Ort_Ortsbezeichnung"          ' Orts- bzw. Gebietsbezeichnung bei doppelten Benutzungen von Orten
                ' Location icons appear only when the view option is on. A non-empty GUID_Ort
                ' marks a place, where Flag_Basisort chooses between 2 and 0; otherwise the row is
                ' an area with icon 1. These indices refer to the list icons set in
                ' RefreshKategorieIcons.
                If Optionen.ViewSettings.IsShowOrteUndGebieteIcon = True Then
                    ' Icon je nach Status anzeigen
                    If Standard.Components.clsGlobalFunctions.GUID_Empty(Standard.Components.clsGlobalFunctions.NZ(e.Wert("GUID_Ort"), "").ToString) = False Then
                        If CType(Standard.Components.clsGlobalFunctions.NZ(e.Wert("Flag_Basisort"), 0), Boolean) = True Then
                            e.Bildnummer = 2                ' Ort (als Basisort)
                        Else
                            e.Bildnummer = 0                ' Ort (als Nicht-Basisort)
                        End If

                    Else
                        e.Bildnummer = 1                    ' Gebiet

                    End If
                End If

            Case "Ortsbezeichnung"          ' Orts- bzw. Gebietsbezeichnung bei doppelten Benutzungen von Orten
                ' The unprefixed location column applies the same rule to the same GUID_Ort and
                ' Flag_Basisort fields.
                If Optionen.ViewSettings.IsShowOrteUndGebieteIcon = True Then
                    ' Icon je nach Status anzeigen
                    If Standard.Components.clsGlobalFunctions.GUID_Empty(Standard.Components.clsGlobalFunctions.NZ(e.Wert("GUID_Ort"), "").ToString) = False Then
                        If CType(Standard.Components.clsGlobalFunctions.NZ(e.Wert("Flag_Basisort"), 0), Boolean) = True Then
                            e.Bildnummer = 2                ' Ort (als Basisort)
                        Else
                            e.Bildnummer = 0                ' Ort (als Nicht-Basisort)
                        End If

                    Else
                        e.Bildnummer = 1                    ' Gebiet

                    End If
                End If
        End Select

        ' Word wrap is switched off for every cell that is not a row header, whatever branch ran
        ' above.
        e.Umbrechen = False
    End Sub
#End Region

#Region "GridGroupingControl.RecordFiltersChanged(): Wird bei einer Filterung ausgelöst"
    Private Sub GridGroupingControl_RecordFiltersChanged() Handles GridGroupingControl.RecordFiltersChanged
        ' Trash-bin mode raises ListLoaded with "Papierkorb" and "ClosePapierkorb"; all other
        ' modes send "Liste" and an empty second argument. The filter bar is refreshed in both
        ' cases.
        Select Case _Beobachtungen.FilterModus
            Case clsBeobachtungenList.eFilterModus.Papierkorb
                RaiseEvent ListLoaded("Papierkorb", "ClosePapierkorb")

            Case Else
                RaiseEvent ListLoaded("Liste", "")

        End Select

        RefreshShowFilterBar()
    End Sub
#End Region

#Region "GridGroupingControl.RemoveColumn(): Spalte entfernen"
    ''' <summary>
    ''' Spalte entfernen
    ''' </summary>
    ''' <param name="ColumnName">Name der Spalte</param>
    Private Sub GridGroupingControl_RemoveColumn(ColumnName As String) Handles GridGroupingControl.RemoveColumn
        ' The grid's request is passed on to this control's RemoveColumn, which does the actual
        ' work.
        RemoveColumn(ColumnName)
    End Sub
#End Region

#Region "GridGroupingControl.ShowColumnSelector()"
    Private Sub GridGroupingControl_ShowColumnSelector() Handles GridGroupingControl.ShowColumnSelector
        ' The grid's request is passed on to this control's ShowColumnSelector.
        ShowColumnSelector()
    End Sub
#End Region

#Region "GridGroupingControl.ShowTableData(): Daten in Tabellen anzeigen wenn Doppelklick oder ENTER auf die Tabellenzelle"
    Private Sub GridGroupingControl_TableControlCellDoubleClick(Button As Windows.Forms.MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles GridGroupingControl.CellDoubleClick
        Dim Tablecolumn As String
        Dim ColID_AddIn As String
        Dim mID_AddIn As Integer = 0
        Dim mGUID_Daten As String
        Dim mGUID_Group As String

        ' Only a single selected row is handled, because every value below is read from selection
        ' index 0.
        If Me.GridGroupingControl.AnzahlAusgewaehlt <> 1 Then
            Exit Sub
        End If

        ' Spalte mit den Tabellennamen enthalten?
        If GridGroupingControl.Column_Contains("Tabellen") = True Then
            ' In the table-list view, a double click in column index 1 shows the table's data, and
            ' any other column shows its fields. The return keeps the GUID checks below from
            ' running.
            Tablecolumn = Standard.Components.clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(0, "Tabellen"), "").ToString

            Select Case ColumnIndex
                Case 1
                    ShowTableData(Tablecolumn)

                Case Else
                    ShowTableFields(Tablecolumn)

            End Select

            Exit Sub
        End If

        ' Spalte GUID_Daten enthalten?
        If GridGroupingControl.Column_Contains("GUID_Daten") = True Then
            ' Spalte GUID enthalten

            ' ID_AddIn
            If GridGroupingControl.Column_Contains("ID_AddIn") = True Then
                ColID_AddIn = Standard.Components.clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(0, "ID_AddIn"), "").ToString

                ' The order of checks sets the priority: a numeric ID_AddIn above 0 raises
                ' ShowAddIn, then a non-blank GUID_Group raises ShowGroup. A zero or non-numeric
                ' ID_AddIn falls through to those later checks.
                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(ColID_AddIn) = True Then
                    ' Zahl

                    mID_AddIn = CInt(ColID_AddIn)

                    If mID_AddIn > 0 Then        ' Daten
                        mGUID_Daten = Standard.Components.clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(0, "GUID_Daten"), "").ToString
                        ' The GUID is normalised with FormatGUID_Std before it is handed to
                        ' listeners.
                        mGUID_Daten = Standard.Components.clsGlobalFunctions.FormatGUID_Std(mGUID_Daten)

                        RaiseEvent ShowAddIn(mGUID_Daten, mID_AddIn)

                        Exit Sub
                    End If
                End If
            End If

            ' GUID_Group
            If GridGroupingControl.Column_Contains("GUID_Group") = True Then
                mGUID_Group = Standard.Components.clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(0, "GUID_Group"), "").ToString
                ' Blankness is checked after FormatGUID_Std, so the test applies to the normalised
                ' GUID.
                mGUID_Group = Standard.Components.clsGlobalFunctions.FormatGUID_Std(mGUID_Group)

                If mGUID_Group.Trim <> "" Then
                    RaiseEvent ShowGroup(mGUID_Group)

                    Exit Sub
                End If
            End If

            ' This is the fallback when neither an add-in nor a group applies: the record's own
            ' GUID_Daten opens ShowEingabe.
            mGUID_Daten = Standard.Components.clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(0, "GUID_Daten"), "").ToString
            mGUID_Daten = Standard.Components.clsGlobalFunctions.FormatGUID_Std(mGUID_Daten)

            RaiseEvent ShowEingabe(mGUID_Daten)
        End If
    End Sub
#End Region

End Class


End Namespace
