' Saves and discards edits in two grids of assessment rows: one of detail criteria and one of
' overall ratings, all for the current species, location and year. It also opens popup menus for
' the observer and location buttons. Each grid row holds a *_Grid column with the edited value and
' a *_DB column with the last stored value. Store writes only rows where these differ, through
' clsFFHBewertung, and then copies the saved values back into the *_DB columns. That copy-back is
' what keeps the change detection working on later saves. Cancel clears FFHKBSItems and reloads
' both grids, so any unsaved grid values are replaced.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Components
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraLayout

Namespace DevEx
Partial Public Class FFH_Bewertungen
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

#Region "Private Variables"

#End Region

#Region "Public methodes"

    ''' <summary>
    ''' With ReloadData False the grids are not rebuilt after saving. For saved rows, the *_DB
    ''' columns still hold the copied-back values.
    ''' </summary>
    Public Sub Store(Optional ReloadData As Boolean = True)
        Dim Bewertung As clsFFHBewertung = Nothing
        Dim strWert As String = ""
        Dim ID_KBS As Integer = 0

        ' With no rows, or no current row, nothing is written and CheckFFHBewertungen is not
        ' called. The only effect is the optional reload.
        If DataGrid_Bewertungen.AnzahlZeilen = 0 Then
            If ReloadData Then
                FFHKBSItems.ClearData()
                ReloadData_Bewertungen(False)
                ReloadData_Gesamtbewertung()
            End If
            Exit Sub
        ElseIf DataGrid_Bewertungen.AktuelleZeile < 0 Then
            If ReloadData Then
                FFHKBSItems.ClearData()
                ReloadData_Bewertungen(False)
                ReloadData_Gesamtbewertung()
            End If
            Exit Sub
        Else
            'ggf. Bearbeitung abschliessen
            DataGrid_Bewertungen.BearbeitungAbschliessen()
            ' Both grids are finished here because both save loops below read from them.
            DataGrid_Gesamtbewertung.BearbeitungAbschliessen()
        End If

        ' When the control cannot edit, no row is stored. CheckFFHBewertungen still runs with the
        ' same arguments it gets after a save.
        If CanEdit = False Then
            _App.NetObjects.Functions.CheckFFHBewertungen(_App, _ID_Art, _GUID_Ort_Grid, _Jahr, _App.System.Bundesland, True, 1)
            If ReloadData Then
                FFHKBSItems.ClearData()
                ReloadData_Bewertungen(False)
                ReloadData_Gesamtbewertung()
            End If
            Exit Sub
        End If

        For i = 0 To DataGrid_Bewertungen.AnzahlZeilen - 1
            ID_KBS = NZ(DataGrid_Bewertungen.Wert(i, "ID_KBS"), 0)
            ' Picking the placeholder entry is stored as an empty value: "- keine Auswahl -"
            ' becomes "".
            strWert = NZ(DataGrid_Bewertungen.Wert(i, "Wert_Grid"), "").ToString.Trim.Replace("- keine Auswahl -", "")

            ' A row is skipped only if value, both ratings, remark, justification and observer all
            ' match. The value is compared before its unit and "%" are stripped, so Wert_DB must
            ' hold the same formatted text as the grid. The save branch below rebuilds Wert_DB in
            ' that format for this reason.
            If CStr(NZ(DataGrid_Bewertungen.Wert(i, "Wert_DB"), "")) = strWert _
                And CStr(NZ(DataGrid_Bewertungen.Wert(i, "Bewertung_DB"), "")) = CStr(NZ(DataGrid_Bewertungen.Wert(i, "Bewertung_Grid"), "")) _
                And CStr(NZ(DataGrid_Bewertungen.Wert(i, "Bewertung_Gutachterlich_DB"), "")) = CStr(NZ(DataGrid_Bewertungen.Wert(i, "Bewertung_Gutachterlich_Grid"), "")) _
                And CStr(NZ(DataGrid_Bewertungen.Wert(i, "Bemerkung_DB"), "")) = CStr(NZ(DataGrid_Bewertungen.Wert(i, "Bemerkung_Grid"), "")) _
                And CStr(NZ(DataGrid_Bewertungen.Wert(i, "Gutachterlich_Begruendung_DB"), "")) = CStr(NZ(DataGrid_Bewertungen.Wert(i, "Gutachterlich_Begruendung_Grid"), "")) _
                And GUID_Equal(NZ(DataGrid_Bewertungen.Wert(i, "GUID_Beobachter"), ""), _GUID_Beobachter) Then

                Continue For
            End If

            If IsNumber(DataGrid_Bewertungen.Wert(i, "ID_KBS")) = False Then
                Continue For
            End If

            ' Unit text is removed before parsing. For example, "12 cm" with Einheit "cm" becomes
            ' "12".
            If EinheitZumWert(NZ(DataGrid_Bewertungen.Wert(i, "ID_DataType"), 0)) = True Then
                If NZ(DataGrid_Bewertungen.Wert(i, "Einheit"), "").ToString.Trim <> "" Then
                    strWert = strWert.Replace(NZ(DataGrid_Bewertungen.Wert(i, "Einheit"), "").ToString.Trim, "").Trim
                End If
            End If

            ' Percent types also lose the sign, so "45 %" becomes "45". This runs after the unit
            ' is stripped.
            Select Case CType(NZ(DataGrid_Bewertungen.Wert(i, "ID_DataType"), 0), eFFHDataType)
                Case eFFHDataType.Bewertung_Anzahl_Prozent, eFFHDataType.Prozent, eFFHDataType.Prozent_Ein_Stellen, eFFHDataType.Deckung_Dezimal_Ein_Stellen, eFFHDataType.Deckung_Prozent_Ein_Stellen, eFFHDataType.Bewertung_Anzahl_Prozent_Ein_Stellen
                    strWert = strWert.Replace("%", "").Trim
            End Select

            ' A new clsFFHBewertung is built for each changed row, keyed by the row's ID_KBS plus
            ' the control's species, location and year.
            Bewertung = New clsFFHBewertung(_App, ID_KBS, _ID_Art, _GUID_Ort_Grid, _Jahr)

            With Bewertung
                Select Case CType(NZ(DataGrid_Bewertungen.Wert(i, "ID_DataType"), 0), eFFHDataType)
                    Case eFFHDataType.Bewertung_5_stufig
                        .Bewertung = CInt(DataGrid_Bewertungen.Wert(i, "Bewertung_Grid"))
                        ' For five-level ratings, the text value is set only when the row's
                        ' Flag_Begruendung is set. Otherwise only the two ratings are set.
                        If NZ(DataGrid_Bewertungen.Wert(i, "Flag_Begruendung"), 0) Then
                            .Wert_String = strWert
                        End If
                        .Bewertung_Gutachterlich = CInt(DataGrid_Bewertungen.Wert(i, "Bewertung_Gutachterlich_Grid"))
                    Case eFFHDataType.Bewertung_Text, eFFHDataType.Bewertung_Text_mehrzeilig
                        .Bewertung = CInt(DataGrid_Bewertungen.Wert(i, "Bewertung_Grid"))
                        .Wert_String = strWert
                        .Bewertung_Gutachterlich = CInt(DataGrid_Bewertungen.Wert(i, "Bewertung_Gutachterlich_Grid"))
                    Case eFFHDataType.Text, eFFHDataType.Text_mehrzeilig, eFFHDataType.Text_Optionen, eFFHDataType.Text_Auswahl
                        .Wert_String = strWert
                    Case eFFHDataType.Cm, eFFHDataType.Dm, eFFHDataType.m, eFFHDataType.Anzahl
                        ' Non-numeric text such as "" leaves Wert_Long as Nothing instead of
                        ' failing in CLng.
                        If IsNumber(strWert) Then
                            .Wert_Long = CLng(strWert)
                        Else
                            .Wert_Long = Nothing
                        End If
                    Case eFFHDataType.Deckung, eFFHDataType.Deckung_Prozent, eFFHDataType.Deckung_Dezimal, eFFHDataType.Deckung_Dezimal_Eine_Nachkommastelle
                        If IsNumber(strWert) Then
                            ' Dots are turned into commas before the German-format parse, so "3.5"
                            ' and "3,5" both give 3.5.
                            .Wert_Double = CDbl_DE(strWert.Replace(".", ","))
                        Else
                            .Wert_Double = Nothing
                        End If
                    Case eFFHDataType.Prozent, eFFHDataType.Prozent_Ein_Stellen, eFFHDataType.Deckung_Dezimal_Ein_Stellen, eFFHDataType.Deckung_Prozent_Ein_Stellen
                        If IsNumber(strWert) Then
                            ' Percent input is stored as a fraction: "45" becomes 0.45.
                            .Wert_Double = CDbl_DE(strWert.Replace(".", ",")) / 100
                        Else
                            .Wert_Double = Nothing
                        End If
                    Case eFFHDataType.Bewertung_Anzahl, eFFHDataType.Bewertung_Anzahl_Integer
                        .Bewertung = CInt(DataGrid_Bewertungen.Wert(i, "Bewertung_Grid"))
                        If IsNumber(strWert) Then
                            .Wert_Long = CLng(strWert)
                        Else
                            .Wert_Long = Nothing
                        End If
                        .Bewertung_Gutachterlich = CInt(DataGrid_Bewertungen.Wert(i, "Bewertung_Gutachterlich_Grid"))
                    Case eFFHDataType.Bewertung_Anzahl_Dezimal, eFFHDataType.Bewertung_Anzahl_Dezimal_Eine_Nachkommastelle
                        .Bewertung = CInt(DataGrid_Bewertungen.Wert(i, "Bewertung_Grid"))
                        If IsNumber(strWert) Then
                            .Wert_Double = CDbl_DE(strWert.Replace(".", ","))
                        Else
                            .Wert_Double = Nothing
                        End If
                        .Bewertung_Gutachterlich = CInt(DataGrid_Bewertungen.Wert(i, "Bewertung_Gutachterlich_Grid"))
                    Case eFFHDataType.Bewertung_Anzahl_Prozent, eFFHDataType.Bewertung_Anzahl_Prozent_Ein_Stellen
                        .Bewertung = CInt(DataGrid_Bewertungen.Wert(i, "Bewertung_Grid"))
                        If IsNumber(strWert) Then
                            ' As with plain percent types, the rating is stored as is and the
                            ' count is divided by 100, so "12,5" becomes 0.125.
                            .Wert_Double = CDbl_DE(strWert.Replace(".", ",")) / 100
                        Else
                            .Wert_Double = Nothing
                        End If
                        .Bewertung_Gutachterlich = CInt(DataGrid_Bewertungen.Wert(i, "Bewertung_Gutachterlich_Grid"))

                End Select

                ' Observer, remark and justification are set for every data type, including types
                ' not matched by the Select above.
                .GUID_Beobachter = GUID_Beobachter
                .Wert = NZ(DataGrid_Bewertungen.Wert(i, "Bemerkung_Grid"), "")
                .Gutachterlich_Begruendung = NZ(DataGrid_Bewertungen.Wert(i, "Gutachterlich_Begruendung_Grid"), "")

                ' The *_DB columns are updated only when Store returns True. After a failed store
                ' the row still differs from its DB copy, so the next save tries it again.
                If .Store Then
                    DataGrid_Bewertungen.Wert(i, "Bemerkung_DB") = .Wert
                    DataGrid_Bewertungen.Wert(i, "Gutachterlich_Begruendung_DB") = .Gutachterlich_Begruendung
                    DataGrid_Bewertungen.Wert(i, "Bewertung_DB") = .Bewertung
                    DataGrid_Bewertungen.Wert(i, "Bewertung_Gutachterlich_DB") = .Bewertung_Gutachterlich
                    ' Wert_DB is rebuilt in the text form the grid shows, so the comparison above
                    ' matches on the next save.
                    Select Case CType(NZ(DataGrid_Bewertungen.Wert(i, "ID_DataType"), 0), eFFHDataType)
                        Case eFFHDataType.Bewertung_Text
                            DataGrid_Bewertungen.Wert(i, "Wert_DB") = .Wert_String
                        Case eFFHDataType.Text, eFFHDataType.Text_mehrzeilig, eFFHDataType.Text_Optionen, eFFHDataType.Text_Auswahl, eFFHDataType.Bewertung_Text_mehrzeilig
                            DataGrid_Bewertungen.Wert(i, "Wert_DB") = .Wert_String
                        Case eFFHDataType.Bewertung_Anzahl_Dezimal, eFFHDataType.Deckung, eFFHDataType.Deckung_Prozent, eFFHDataType.Deckung_Dezimal, eFFHDataType.Deckung_Dezimal_Eine_Nachkommastelle, eFFHDataType.Bewertung_Anzahl_Dezimal_Eine_Nachkommastelle
                            If IsNumber(.Wert_Double) Then
                                ' The Double's text gets a comma as its decimal mark, matching how
                                ' the grid value is written.
                                DataGrid_Bewertungen.Wert(i, "Wert_DB") = .Wert_Double.ToString.Replace(".", ",")
                            End If
                            If IsNumber(.Wert_Double) Then
                                If NZ(DataGrid_Bewertungen.Wert(i, "Einheit"), "").ToString.Trim <> "" Then
                                    ' The unit is appended after a space. For example, 2.5 with
                                    ' Einheit "m" becomes "2,5 m".
                                    DataGrid_Bewertungen.Wert(i, "Wert_DB") = CStr(NZ(DataGrid_Bewertungen.Wert(i, "Wert_DB"), "")) & " " & NZ(DataGrid_Bewertungen.Wert(i, "Einheit"), "").ToString.Trim
                                End If
                            End If
                        Case eFFHDataType.Bewertung_Anzahl_Prozent, eFFHDataType.Prozent, eFFHDataType.Prozent_Ein_Stellen, eFFHDataType.Deckung_Dezimal_Ein_Stellen, eFFHDataType.Deckung_Prozent_Ein_Stellen, eFFHDataType.Bewertung_Anzahl_Prozent_Ein_Stellen
                            If IsNumber(.Wert_Double) Then
                                ' The fraction is shown as a percent, e.g. 0.45 gives "45
                                ' %". It is rounded to one decimal place, written with a comma.
                                DataGrid_Bewertungen.Wert(i, "Wert_DB") = Math.Round(.Wert_Double * 100, 1).ToString.Replace(".", ",") & " %"
                            End If
                        Case eFFHDataType.Bewertung_Anzahl, eFFHDataType.Cm, eFFHDataType.Dm, eFFHDataType.m, eFFHDataType.Anzahl, eFFHDataType.Bewertung_Anzahl_Integer
                            If IsNumber(.Wert_Long) Then
                                ' A number with no unit is stored as the Long itself. With a unit
                                ' it becomes text, for example 12 and "cm" give "12 cm".
                                DataGrid_Bewertungen.Wert(i, "Wert_DB") = .Wert_Long
                            End If
                            If IsNumber(.Wert_Long) Then
                                If NZ(DataGrid_Bewertungen.Wert(i, "Einheit"), "").ToString.Trim <> "" Then
                                    DataGrid_Bewertungen.Wert(i, "Wert_DB") = CStr(NZ(DataGrid_Bewertungen.Wert(i, "Wert_DB"), "")) & " " & NZ(DataGrid_Bewertungen.Wert(i, "Einheit"), "").ToString.Trim
                                End If
                            End If
                    End Select
                End If


            End With


        Next i

        Dim ID_KGES As Integer
        ' Overall-rating rows carry no value or remark. Only the two ratings and the justification
        ' are compared and stored.
        For iGes As Integer = 0 To DataGrid_Gesamtbewertung.AnzahlZeilen - 1
            ID_KGES = NZ(DataGrid_Gesamtbewertung.Wert(iGes, "ID_KBS"), 0)

            If CStr(NZ(DataGrid_Gesamtbewertung.Wert(iGes, "Bewertung_DB"), "")) = CStr(NZ(DataGrid_Gesamtbewertung.Wert(iGes, "Bewertung_Grid"), "")) _
                AndAlso CStr(NZ(DataGrid_Gesamtbewertung.Wert(iGes, "Gutachterlich_Begruendung_DB"), "")) = CStr(NZ(DataGrid_Gesamtbewertung.Wert(iGes, "Gutachterlich_Begruendung_Grid"), "")) _
                AndAlso CStr(NZ(DataGrid_Gesamtbewertung.Wert(iGes, "Bewertung_Gutachterlich_DB"), "")) = CStr(NZ(DataGrid_Gesamtbewertung.Wert(iGes, "Bewertung_Gutachterlich_Grid"), "")) Then

                Continue For
            End If

            ' The overall row's ID_KBS column serves as the key, in the same way as for detail
            ' rows.
            Bewertung = New clsFFHBewertung(_App, ID_KGES, _ID_Art, _GUID_Ort_Grid, _Jahr)
            Bewertung.Bewertung = CInt(DataGrid_Gesamtbewertung.Wert(iGes, "Bewertung_Grid"))
            Bewertung.Bewertung_Gutachterlich = CInt(DataGrid_Gesamtbewertung.Wert(iGes, "Bewertung_Gutachterlich_Grid"))
            Bewertung.Gutachterlich_Begruendung = NZ(DataGrid_Gesamtbewertung.Wert(iGes, "Gutachterlich_Begruendung_Grid"), "")
            Bewertung.GUID_Beobachter = GUID_Beobachter

            ' As above, the DB copies change only after a successful store.
            If Bewertung.Store Then
                DataGrid_Gesamtbewertung.Wert(iGes, "Bewertung_DB") = Bewertung.Bewertung
                DataGrid_Gesamtbewertung.Wert(iGes, "Bewertung_Gutachterlich_DB") = Bewertung.Bewertung_Gutachterlich
                DataGrid_Gesamtbewertung.Wert(iGes, "Gutachterlich_Begruendung_DB") = Bewertung.Gutachterlich_Begruendung
            End If
        Next

        ' This runs after both loops even when no row changed, so the check always follows a save
        ' attempt.
        _App.NetObjects.Functions.CheckFFHBewertungen(_App, _ID_Art, _GUID_Ort_Grid, _Jahr, _App.System.Bundesland, True, 1)

        If ReloadData Then
            FFHKBSItems.ClearData()
            ReloadData_Bewertungen(False)
            ReloadData_Gesamtbewertung()
        End If
    End Sub

    ''' <summary>
    ''' Unsaved edits are discarded by clearing the cached items and reloading both grids from
    ''' storage. The status bar is refreshed here, which Store does not do.
    ''' </summary>
    Public Sub Cancel()
        _FFHKBSItems.ClearData()
        ReloadData_Bewertungen(False)
        ReloadData_Gesamtbewertung()
        Me.RefreshStatusBar()
    End Sub

#End Region

#Region "Private Eventhandler"

    Private Sub cmdReload_Click()
        Cancel()
    End Sub

    Private Sub cmdSave_Click()
        ' Saving from the button always reloads, so the grids show the stored values afterwards.
        Store(True)
    End Sub

#End Region


    ''' <summary>
    ''' The popup is placed 24 pixels left of the right edge of grpOrtsInfos and 27 pixels below its
    ''' top. The point is converted to screen coordinates and then to this control's client
    ''' coordinates for ShowPopup.
    ''' </summary>
    Private Sub cmdAddBeobachtung_Click()
        Dim p As Point
        p.X = grpOrtsInfos.Left + grpOrtsInfos.Width - 20 - 4
        p.Y = grpOrtsInfos.Top + 27
        p = grpOrtsInfos.PointToScreen(p)
        _ContextMenu_Beobachtung.ShowPopup(Me, PointToClient(p))
    End Sub

    Private Sub cmdEditUG_Click()
        Dim p As Point

        ' With no TF location GUID (blank or Guid.Empty), the location is edited directly through
        ' EditOrt, and nothing happens when Ort_UG is Nothing. Otherwise a menu of edit choices is
        ' shown.
        If _GUID_Ort_TF.Trim = "" Or GUID_Equal(_GUID_Ort_TF, System.Guid.Empty.ToString()) Then
            If Ort_UG Is Nothing Then
                Exit Sub
            End If

            RaiseEvent EditOrt(Ort_UG)
        Else
            ' This offset of 48 pixels from the right edge places the edit menu further left than
            ' the observer menu's 24.
            p.X = grpOrtsInfos.Left + grpOrtsInfos.Width - 40 - 8
            p.Y = grpOrtsInfos.Top + 27
            p = grpOrtsInfos.PointToScreen(p)
            _ContextMenu_Edit.ShowPopup(Me, PointToClient(p))
        End If
    End Sub

End Class
End Namespace
