' Saves and discards the edits made in the two rating grids of this control, and handles its
' reload, save, edit-place and show-in-map buttons. Store compares each grid row's _Grid columns
' with its _DB columns and writes only changed rows through clsFFHLRTBewertung.Store. It then
' copies the stored values back into the _DB columns, runs CheckFFHLRTBewertungen and, if asked,
' reloads. Every reload path here clears FFHKBSLRTItems before calling
' ReloadData_Bewertungen(False) and then ReloadData_Gesamtbewertung. Cancel uses that same reload
' to drop unsaved edits and then refreshes the status bar.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.Utils.Menu

Namespace DevEx
Partial Public Class FFHLRT_Bewertungen
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase


#Region "IFFHLRTBewertungen"
    ''' <summary>
    ''' With ReloadData False the grids stay as they are after saving, their _DB columns already
    ''' updated from each successful store; with True, the default, both grids are rebuilt.
    ''' </summary>
    Public Sub Store(Optional ByVal ReloadData As Boolean = True)
        Dim BewObj As BaseClasses.clsFFHLRTBewertung = Nothing
        Dim Wert As String = ""
        Dim IDKBSLRT As Integer = 0

        ' With no rows, or no selected row, nothing is saved, but the grids are still reloaded
        ' when asked.
        If DataGrid_Bewertungen.AnzahlZeilen = 0 Then
            If ReloadData Then
                FFHKBSLRTItems.ClearData()
                ReloadData_Bewertungen(False)
                ReloadData_Gesamtbewertung()
            End If

            Exit Sub
        End If

        If DataGrid_Bewertungen.AktuelleZeile < 0 Then
            If ReloadData Then
                FFHKBSLRTItems.ClearData()
                ReloadData_Bewertungen(False)
                ReloadData_Gesamtbewertung()
            End If

            Exit Sub
        End If

        ' Commits any open cell editor in both grids so that the value being typed is in the _Grid
        ' columns before they are compared.
        DataGrid_Bewertungen.BearbeitungAbschliessen()
        DataGrid_Gesamtbewertung.BearbeitungAbschliessen()

        ' In read-only mode nothing is stored, but the check and the reload still run.
        If Me.CanEdit = False Then
            _App.NetObjects.Functions.CheckFFHLRTBewertungen(_App, _ID_LRT, _GUID_Ort_Grid, _Jahr, _App.System.Bundesland, True)
            If ReloadData Then
                FFHKBSLRTItems.ClearData()
                ReloadData_Bewertungen(False)
                ReloadData_Gesamtbewertung()
            End If

            Exit Sub
        End If

        For i As Integer = 0 To DataGrid_Bewertungen.AnzahlZeilen - 1
            IDKBSLRT = NZ(DataGrid_Bewertungen.Wert(i, "ID_KBSLRT"), 0)
            ' The no-selection placeholder is removed, so it compares equal to an empty stored
            ' value and is never saved as text.
            Wert = NZ(DataGrid_Bewertungen.Wert(i, "Wert_Grid"), "").ToString.Trim.Replace("- keine Auswahl -", "")
            ' A row is skipped only when value, rating, expert rating, remark and expert reasoning
            ' all match their stored copies, the row's observer is the current one and it has no
            ' ID_LRTArtenliste. Rows with a species list are therefore written on every save, and
            ' a different observer alone makes the row be written again.
            If CStr(NZ(DataGrid_Bewertungen.Wert(i, "Wert_DB"), "")) = Wert AndAlso
               Object.Equals(NZ(DataGrid_Bewertungen.Wert(i, "Bewertung_DB"), ""), NZ(DataGrid_Bewertungen.Wert(i, "Bewertung_Grid"), "")) AndAlso
               Object.Equals(NZ(DataGrid_Bewertungen.Wert(i, "Bewertung_Gutachterlich_DB"), ""), NZ(DataGrid_Bewertungen.Wert(i, "Bewertung_Gutachterlich_Grid"), "")) AndAlso
               Object.Equals(NZ(DataGrid_Bewertungen.Wert(i, "Bemerkung_DB"), ""), NZ(DataGrid_Bewertungen.Wert(i, "Bemerkung_Grid"), "")) AndAlso
               Object.Equals(NZ(DataGrid_Bewertungen.Wert(i, "Gutachterlich_Begruendung_DB"), ""), NZ(DataGrid_Bewertungen.Wert(i, "Gutachterlich_Begruendung_Grid"), "")) AndAlso
               GUID_Equal(NZ(DataGrid_Bewertungen.Wert(i, "GUID_Beobachter"), ""), _GUID_Beobachter) = True AndAlso
               CInt(NZ(DataGrid_Bewertungen.Wert(i, "ID_LRTArtenliste"), 0)) = 0 Then
                Continue For
            End If

            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(DataGrid_Bewertungen.Wert(i, "ID_KBSLRT")) = False Then Continue For
            ' Unit and percent sign are stripped before parsing; for example, type 15 with "45 %"
            ' leaves "45".
            If EinheitZumWert(NZ(DataGrid_Bewertungen.Wert(i, "ID_DataType"), 0)) = True AndAlso NZ(DataGrid_Bewertungen.Wert(i, "Einheit"), "").ToString.Trim <> "" Then Wert = Wert.Replace(NZ(DataGrid_Bewertungen.Wert(i, "Einheit"), "").ToString.Trim, "").Trim
            Select Case CInt(NZ(DataGrid_Bewertungen.Wert(i, "ID_DataType"), 0))
                Case 3, 15, 16, 17, 20, 25
                    Wert = Wert.Replace("%", "").Trim
            End Select

            ' One new object per changed row, keyed by the row's ID_KBSLRT and this control's LRT,
            ' place and year.
            BewObj = New BaseClasses.clsFFHLRTBewertung(_App, IDKBSLRT, _ID_LRT, _GUID_Ort_Grid, _Jahr)
            With BewObj
                ' Each data type fills only the fields it uses. The percent types 3, 15, 16, 17,
                ' 20 and 25 divide by 100, so "45" is stored as 0.45, and text that is not a
                ' number leaves the numeric field Nothing. Types not listed set no value field.
                Select Case CInt(NZ(DataGrid_Bewertungen.Wert(i, "ID_DataType"), 0))
                    Case 4 'Mehrfachauswahl
                        .Bewertung = DataGrid_Bewertungen.Wert(i, "Bewertung_Grid")
                        If CBool(NZ(DataGrid_Bewertungen.Wert(i, "Flag_Begruendung"), 0)) Then .Wert_String = Wert
                        .Bewertung_Gutachterlich = DataGrid_Bewertungen.Wert(i, "Bewertung_Gutachterlich_Grid")
                    Case 5, 26 '5: Freitext, 26: Timespan
                        .Bewertung = DataGrid_Bewertungen.Wert(i, "Bewertung_Grid")
                        .Wert_String = Wert
                        .Bewertung_Gutachterlich = DataGrid_Bewertungen.Wert(i, "Bewertung_Gutachterlich_Grid")
                    Case 6, 7, 8, 21 'Textfelder
                        .Wert_String = Wert
                    Case 9, 10, 11, 18 'Ganzzahl, 11: Ganzzahl Prozentwert
                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Wert) Then .Wert_Long = CLng(Wert) Else .Wert_Long = Nothing
                    Case 12, 13, 14, 19 'Kommazahl
                        ' The point is replaced by a comma, so both decimal separators reach
                        ' CDbl_DE as a comma.
                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Wert) Then .Wert_Double = CDbl_DE(Wert.Replace(".", ",")) Else .Wert_Double = Nothing
                    Case 15, 16, 17, 20 'Prozentwert
                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Wert) Then .Wert_Double = CDbl_DE(Wert.Replace(".", ",")) / 100 Else .Wert_Double = Nothing
                    Case 1, 23 'Ja/Nein
                        .Bewertung = DataGrid_Bewertungen.Wert(i, "Bewertung_Grid")
                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Wert) Then .Wert_Long = CLng(Wert) Else .Wert_Long = Nothing
                        .Bewertung_Gutachterlich = DataGrid_Bewertungen.Wert(i, "Bewertung_Gutachterlich_Grid")
                    Case 2, 24 'Kommazahl 
                        .Bewertung = DataGrid_Bewertungen.Wert(i, "Bewertung_Grid")
                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Wert) Then .Wert_Double = CDbl_DE(Wert.Replace(".", ",")) Else .Wert_Double = Nothing
                        .Bewertung_Gutachterlich = DataGrid_Bewertungen.Wert(i, "Bewertung_Gutachterlich_Grid")
                    Case 3, 25
                        .Bewertung = DataGrid_Bewertungen.Wert(i, "Bewertung_Grid")
                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Wert) Then .Wert_Double = CDbl_DE(Wert.Replace(".", ",")) / 100 Else .Wert_Double = Nothing
                        .Bewertung_Gutachterlich = DataGrid_Bewertungen.Wert(i, "Bewertung_Gutachterlich_Grid")
                End Select
                .GUID_Beobachter = GUID_Beobachter
                ' Bemerkung_Grid goes into the object's Wert property, which the write-back below
                ' copies into Bemerkung_DB.
                .Wert = NZ(DataGrid_Bewertungen.Wert(i, "Bemerkung_Grid"), "")
                .Gutachterlich_Begruendung = NZ(DataGrid_Bewertungen.Wert(i, "Gutachterlich_Begruendung_Grid"), "")

                ' The species mapping is taken from IDs_LRTArten by ID_KBSLRT; with no entry it is
                ' cleared rather than left as the object had it.
                If .ID_LRTArtenliste > 0 Then
                    If Me.IDs_LRTArten.ContainsKey(.ID_KBSLRT) = True Then
                        .Mapping_Arten = Me.IDs_LRTArten(.ID_KBSLRT)
                    Else
                        .Mapping_Arten.Clear()
                    End If
                End If

                ' The _DB columns are updated only after a successful store, so a row that failed
                ' to store still differs and is written again on the next save.
                If .Store = True Then
                    DataGrid_Bewertungen.Wert(i, "Bemerkung_DB") = .Wert
                    DataGrid_Bewertungen.Wert(i, "Gutachterlich_Begruendung_DB") = .Gutachterlich_Begruendung
                    DataGrid_Bewertungen.Wert(i, "Bewertung_DB") = .Bewertung
                    DataGrid_Bewertungen.Wert(i, "Bewertung_Gutachterlich_DB") = .Bewertung_Gutachterlich

                    ' Wert_DB is rebuilt in display form. A float gets a comma and its unit, so
                    ' 3.5 with unit m gives "3,5 m". A percent goes back to a whole number with "
                    ' %", so 0.45 gives "45 %". An integer also gets its unit.
                    Select Case CInt(NZ(DataGrid_Bewertungen.Wert(i, "ID_DataType"), 0))
                        Case 5 'Freitext
                            DataGrid_Bewertungen.Wert(i, "Wert_DB") = .Wert_String
                        Case 6, 7, 8, 21, 26 'Zeichenfolge, 26: Timespan
                            DataGrid_Bewertungen.Wert(i, "Wert_DB") = .Wert_String
                        Case 2, 12, 13, 14, 19, 24 'Fließkommazahl
                            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(.Wert_Double) Then DataGrid_Bewertungen.Wert(i, "Wert_DB") = (.Wert_Double).ToString.Replace(".", ",")

                            If NZ(DataGrid_Bewertungen.Wert(i, "Einheit"), "").ToString.Trim <> "" Then DataGrid_Bewertungen.Wert(i, "Wert_DB") = CStr(DataGrid_Bewertungen.Wert(i, "Wert_DB")) & " " & NZ(DataGrid_Bewertungen.Wert(i, "Einheit"), "").ToString.Trim
                        Case 3, 15, 16, 17, 20, 25 '3: Prozentwert, 15: Fließkommawert in Prozent, 16: Fließkommawert, 17: Fließkommawert, 20: Fließkommawert in Prozent
                            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(.Wert_Double) Then DataGrid_Bewertungen.Wert(i, "Wert_DB") = CInt((.Wert_Double * 100)) & " %"
                        Case 1, 9, 10, 11, 18, 23 'Ja/Nein, Ganzzahl
                            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(.Wert_Long) Then DataGrid_Bewertungen.Wert(i, "Wert_DB") = .Wert_Long
                            If NZ(DataGrid_Bewertungen.Wert(i, "Einheit"), "").ToString.Trim <> "" Then DataGrid_Bewertungen.Wert(i, "Wert_DB") = CStr(DataGrid_Bewertungen.Wert(i, "Wert_DB")) & " " & NZ(DataGrid_Bewertungen.Wert(i, "Einheit"), "").ToString.Trim
                    End Select
                End If
            End With
        Next

        ' Overall rows compare only rating, expert rating and expert reasoning; the observer is
        ' set on the object but is not part of the comparison.
        For i As Integer = 0 To DataGrid_Gesamtbewertung.AnzahlZeilen - 1
            IDKBSLRT = NZ(DataGrid_Gesamtbewertung.Wert(i, "ID_KBSLRT"), 0)
            If Object.Equals(NZ(DataGrid_Gesamtbewertung.Wert(i, "Bewertung_DB"), ""), NZ(DataGrid_Gesamtbewertung.Wert(i, "Bewertung_Grid"), "")) AndAlso
                Object.Equals(NZ(DataGrid_Gesamtbewertung.Wert(i, "Gutachterlich_Begruendung_DB"), ""), NZ(DataGrid_Gesamtbewertung.Wert(i, "Gutachterlich_Begruendung_Grid"), "")) AndAlso
                Object.Equals(NZ(DataGrid_Gesamtbewertung.Wert(i, "Bewertung_Gutachterlich_DB"), ""), NZ(DataGrid_Gesamtbewertung.Wert(i, "Bewertung_Gutachterlich_Grid"), "")) Then
                Continue For
            End If

            BewObj = New BaseClasses.clsFFHLRTBewertung(_App, IDKBSLRT, _ID_LRT, _GUID_Ort_Grid, _Jahr)
            BewObj.Bewertung = DataGrid_Gesamtbewertung.Wert(i, "Bewertung_Grid")
            BewObj.Bewertung_Gutachterlich = DataGrid_Gesamtbewertung.Wert(i, "Bewertung_Gutachterlich_Grid")
            BewObj.Gutachterlich_Begruendung = NZ(DataGrid_Gesamtbewertung.Wert(i, "Gutachterlich_Begruendung_Grid"), "")
            BewObj.GUID_Beobachter = GUID_Beobachter

            If BewObj.Store = True Then
                DataGrid_Gesamtbewertung.Wert(i, "Bewertung_DB") = BewObj.Bewertung
                DataGrid_Gesamtbewertung.Wert(i, "Bewertung_Gutachterlich_DB") = BewObj.Bewertung_Gutachterlich
                DataGrid_Gesamtbewertung.Wert(i, "Gutachterlich_Begruendung_DB") = BewObj.Gutachterlich_Begruendung
            End If
        Next

        ' Runs after both loops, so the check covers every row stored in this call.
        _App.NetObjects.Functions.CheckFFHLRTBewertungen(_App, _ID_LRT, _GUID_Ort_Grid, _Jahr, _App.System.Bundesland, True)

        If ReloadData Then
            FFHKBSLRTItems.ClearData()
            ReloadData_Bewertungen(False)
            ReloadData_Gesamtbewertung()
        End If
    End Sub

    ''' <summary>
    ''' Drops unsaved grid edits by rebuilding both grids from stored data, without writing
    ''' anything.
    ''' </summary>
    Public Sub Cancel()
        FFHKBSLRTItems.ClearData()
        ReloadData_Bewertungen(False)
        ReloadData_Gesamtbewertung()

        RefreshStatusBar()
    End Sub

#End Region

#Region "Form Events"
    Private Sub cmdReload_Click()
        Cancel()
    End Sub

    Private Sub cmdSave_Click()
        Store(True)
    End Sub

    Private Sub cmdEditUG_Click()
        ' When _GUID_Ort_TF is blank or the empty GUID, Ort_UG is edited directly if it is set;
        ' otherwise _ContextMenu_Edit is shown instead.
        If (Me._GUID_Ort_TF.Trim <> "" AndAlso GUID_Equal(Me._GUID_Ort_TF, Guid.Empty.ToString) = True) OrElse
           Me._GUID_Ort_TF.Trim = "" Then
            If Me.Ort_UG Is Nothing Then Exit Sub
            RaiseEvent EditOrt(Me.Ort_UG)
        Else
            ' The point lies near the right edge of grpOrtsInfos; it is turned into screen
            ' coordinates and then into this control's client coordinates for ShowPopup.
            Dim pt As New Point(Me.grpOrtsInfos.Left + Me.grpOrtsInfos.Width - 40 - 8, Me.grpOrtsInfos.Top + 27)
            pt = Me.grpOrtsInfos.PointToScreen(pt)
            _ContextMenu_Edit.ShowPopup(Me, Me.PointToClient(pt))
        End If
    End Sub

    Private Sub cmdShowMapUG_Click()
        ' Same choice as the edit button, but raising ShowInMap or showing _ContextMenu_Map.
        If (Me._GUID_Ort_TF.Trim <> "" AndAlso GUID_Equal(Me._GUID_Ort_TF, Guid.Empty.ToString) = True) OrElse
           Me._GUID_Ort_TF.Trim = "" Then
            If Me.Ort_UG Is Nothing Then Exit Sub
            RaiseEvent ShowInMap(Me.Ort_UG)
        Else
            ' Placed further left than the point used for the edit menu.
            Dim pt As New Point(Me.grpOrtsInfos.Left + Me.grpOrtsInfos.Width - 60 - 12, Me.grpOrtsInfos.Top + 27)
            pt = Me.grpOrtsInfos.PointToScreen(pt)
            _ContextMenu_Map.ShowPopup(Me, Me.PointToClient(pt))
        End If
    End Sub

#End Region

End Class
End Namespace
