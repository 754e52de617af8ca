' Loads BatBase observation rows from the Access database in batches and groups them per ring
' number into one ringing record and a set of recovery records for the analyses.
' Analysis_BatBase_Fill_Objects builds the SELECT with extra columns and joins that depend on the
' analysis type, and passes each batch's DataSet to Analysis_BatBase_Fill_Objects_Datasets. That
' method filters rows by season and hands each kept row to
' Analysis_BatBase_Fill_Objects_Beobachtungen, which stores it in _Ringnummer_Data and
' _Ringnummer_Sorted. Analysis_BatBase_Check_Data works on that collected data, so those methods
' must run first. Every long loop polls _WorkState, and a cancel request closes the progress
' window, resets the state and returns False.
Imports System.Data.OleDb
Imports System.Text
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.Interfaces.clsEnums
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Interfaces.clsProgress
Imports DevExpress.XtraCharts
Imports NORNERIO.Standard.Components.Forms

Partial Public Class ctlAnalysis
    Inherits UserControl

#Region "BatBase"

    ''' <summary>
    ''' Returns False only when cancelled and True otherwise. Items are joined into an IN list until
    ''' the list grows past cDBQueryLength characters, then one query runs and the list restarts, so
    ''' a large selection costs several round trips rather than one oversized statement.
    ''' </summary>
    Private Function Analysis_BatBase_Fill_Objects(oAnalysis As eAnalysisTypeBatBase) As Boolean
        Dim SqlText As New StringBuilder
        Dim SubSQLText As New StringBuilder
        Dim oDataset As DataSet
        Dim ItemFields As New List(Of String)
        Dim SubFromItems As New List(Of String)

        Analysis_BatBase_Clear_Objects()

        ' Adds the extra columns each analysis needs; types not listed add nothing.
        ' Analysis_BatBase_Fill_Objects_Beobachtungen only copies a column such as
        ' GUID_Beobachter, Region or xWGS84 when it is present in the result, so these lists
        ' decide which observation fields get filled.
        Select Case oAnalysis
            Case eAnalysisTypeBatBase.BatBaseMatrix,
                 eAnalysisTypeBatBase.Beringungen_Jahr,
                 eAnalysisTypeBatBase.Wiederfunde_Art,
                 eAnalysisTypeBatBase.Wiederfunde_Jahr,
                 eAnalysisTypeBatBase.Beringungen_Zeitraeume,
                 eAnalysisTypeBatBase.Wiederfunde_Zeitraeume,
                 eAnalysisTypeBatBase.Wiederfunde_Zeitraeume_Tiere,
                 eAnalysisTypeBatBase.Beringungen_Alter_Geschlecht,
                 eAnalysisTypeBatBase.Wiederfunde_Alter_Geschlecht,
                 eAnalysisTypeBatBase.Wiederfunde_Alter_Geschlecht_Tiere, eAnalysisTypeBatBase.Beringungen_Sommer_Winter, eAnalysisTypeBatBase.Wiederfunde_Sommer_Winter, eAnalysisTypeBatBase.Wiederfunde_Sommer_Winter_Tiere

                SubFromItems.Add("LEFT OUTER JOIN tblBeobachter ON tblDaten.GUID_Beobachter=tblBeobachter.GUID_Beobachter")
                ' tblBeobachter is joined a second time under an alias so the contact ringer's
                ' name can be read through the observer row's GUID_Ansprechberinger.
                SubFromItems.Add("LEFT OUTER JOIN tblBeobachter tblBeobachterAnsprechberinger ON tblBeobachter.GUID_Ansprechberinger=tblBeobachterAnsprechberinger.GUID_Beobachter")
                ItemFields.Add("tblDaten.GUID_Beobachter AS GUID_Beobachter")
                ' The free-text field is kept under its own alias because
                ' Analysis_BatBase_Fill_Objects_Beobachtungen falls back to it only when the
                ' joined name is blank.
                ItemFields.Add("tblBeobachter.Ansprechberinger AS Ansprechberinger_veraltet")
                ItemFields.Add("tblBeobachterAnsprechberinger.Beobachter AS Ansprechberinger")
            Case eAnalysisTypeBatBase.Laender_Auswertung, eAnalysisTypeBatBase.Habides_Auswertung_Details_BL, eAnalysisTypeBatBase.Habides_Auswertung_Details_Shape, eAnalysisTypeBatBase.Habides_Auswertung_Zusammengefasst_BL, eAnalysisTypeBatBase.Habides_Auswertung_Zusammengefasst_Shape
                ItemFields.Add("Region AS Region,xWGS84 AS xWGS84,yWGS84 AS yWGS84")
            Case eAnalysisTypeBatBase.Entfernungsauswertung
                ItemFields.Add("xWGS84 AS xWGS84,yWGS84 AS yWGS84")
        End Select

        ' Ring numbers take priority: when _Ringnummern holds any entry, _GUIDs is not read at
        ' all.
        If _Ringnummern.Count = 0 Then
            If Not _Progress Is Nothing Then
                With _Progress
                    ' The progress bar counts items, not queries, so it advances once per GUID
                    ' even though the database is hit only per batch.
                    .MaxValue = _GUIDs.Count
                    .InfoText = "Daten werden zusammengestellt... Bitte warten..."
                    .Value = 0
                    .Refresh()
                End With
            End If

            For iLng = 0 To _GUIDs.Count - 1
                ' Batches loaded before the cancel stay in the collected objects; only the
                ' remaining items are skipped.
                If _WorkState = eWorkState.CancelQuestioned Then
                    If Not _Progress Is Nothing Then
                        _Progress.CloseProgress()
                        _Progress = Nothing
                    End If
                    _WorkState = eWorkState.NoWork
                    Return False
                End If

                ' SQL Statement dynamisch erzeugen
                If SubSQLText.ToString.Trim = "" Then
                    ' Neues Query anfangen
                    SubSQLText.Append(FormatGUID(_GUIDs.Item(iLng), _App.Database.OLEDBConnection, ",", True))
                Else
                    ' Commas separate the formatted GUIDs so the text can go straight into the IN
                    ' clause.
                    SubSQLText.Append("," & FormatGUID(_GUIDs.Item(iLng), _App.Database.OLEDBConnection, ",", True))
                End If

                ' Abfrage durchführen, wenn GUID-Blockgröße erreicht wurde oder das letzte Element erreicht ist
                If (SubSQLText.ToString.Length > cDBQueryLength) Or iLng = _GUIDs.Count - 1 Then
                    ' The length check comes after the append, so a batch can pass cDBQueryLength
                    ' by one entry; the last-index test makes sure the final partial batch is also
                    ' queried.
                    SqlText.Clear()
                    ' These fixed columns are always selected because
                    ' Analysis_BatBase_Fill_Objects_Datasets and
                    ' Analysis_BatBase_Fill_Objects_Beobachtungen read them by name without
                    ' checking whether they exist.
                    SqlText.Append("SELECT ID_Art AS ID_Art,ID_Alter AS ID_Alter,ID_Geschlecht AS ID_Geschlecht,Datum AS Datum,")
                    SqlText.Append("ID_FundTyp AS ID_FundTyp,Ringnummer AS Ringnummer")

                    For Each sText In ItemFields
                        SqlText.Append("," & sText)
                    Next

                    SqlText.Append(" FROM tblDaten")
                    For Each sText In SubFromItems
                        SqlText.Append(" " & sText)
                    Next
                    SqlText.Append(" LEFT JOIN tblDatenZusatz ON tblDaten.GUID_Daten=tblDatenZusatz.GUID_Daten")
                    SqlText.Append(" WHERE")
                    ' Rows without a ring number or date are dropped here, and ID_AddIn limits the
                    ' result to BatBase records.
                    SqlText.Append(" tblDaten.GUID_Daten IN (" & SubSQLText.ToString & ") AND NOT Ringnummer IS NULL AND NOT Datum IS NULL AND")
                    SqlText.Append(" ID_AddIn=" & eAddInType.BatBase)

                    oDataset = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                                 SqlText.ToString,
                                                                 _App.Database.CommandTimeOut,
                                                                 False, _App.Database.OLEDBTransaction, True, 0)

                    ' Objekte mit Daten füllen
                    Analysis_BatBase_Fill_Objects_Datasets(oDataset)

                    ' StringBuilder löschen
                    SubSQLText.Clear()
                End If

                If Not _Progress Is Nothing Then
                    ' One step per GUID, matching the MaxValue set above.
                    _Progress.PerformStep()
                End If
            Next
        Else
            'Hier um die Ringnummern zusammensetzen
            If Not _Progress Is Nothing Then
                With _Progress
                    .MaxValue = _Ringnummern.Count
                    .InfoText = "Daten werden zusammengestellt... Bitte warten..."
                    .Value = 0
                    .Refresh()
                End With
            End If

            For iLng = 0 To _Ringnummern.Count - 1
                If _WorkState = eWorkState.CancelQuestioned Then
                    If Not _Progress Is Nothing Then
                        _Progress.CloseProgress()
                        _Progress = Nothing
                    End If
                    _WorkState = eWorkState.NoWork
                    Return False
                End If
                ' SQL Statement dynamisch erzeugen
                If SubSQLText.ToString.Trim = "" Then
                    ' Neues Query anfangen
                    SubSQLText.Append("'" & Replace(_Ringnummern.Item(iLng), "'", "''") & "'")
                Else
                    SubSQLText.Append(",'" & Replace(_Ringnummern.Item(iLng), "'", "''") & "'")
                End If

                ' Abfrage durchführen, wenn GUID-Blockgröße erreicht wurde oder das letzte Element erreicht ist
                If (SubSQLText.ToString.Length > cDBQueryLength) Or iLng = _Ringnummern.Count - 1 Then
                    ' Rebuilt for every batch. The column and join lists are the same as in the
                    ' GUID branch; only the WHERE clause differs.
                    SqlText.Clear()
                    SqlText.Append("SELECT ID_Art AS ID_Art,ID_Alter AS ID_Alter,ID_Geschlecht AS ID_Geschlecht,Datum AS Datum,")
                    SqlText.Append("ID_FundTyp AS ID_FundTyp,Ringnummer AS Ringnummer")

                    For Each sText In ItemFields
                        SqlText.Append("," & sText)
                    Next

                    SqlText.Append(" FROM tblDaten")
                    For Each sText In SubFromItems
                        SqlText.Append(" " & sText)
                    Next
                    SqlText.Append(" LEFT JOIN tblDatenZusatz ON tblDaten.GUID_Daten=tblDatenZusatz.GUID_Daten")
                    SqlText.Append(" WHERE")
                    ' Matches on ring number, not record GUID, so every BatBase record that
                    ' carries one of the rings is loaded. This includes ringings and recoveries
                    ' outside the user's selection.
                    SqlText.Append(" tblDaten.Ringnummer IN (" & SubSQLText.ToString & ") AND NOT Datum IS NULL AND")
                    SqlText.Append(" ID_AddIn=" & eAddInType.BatBase)

                    oDataset = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                                 SqlText.ToString,
                                                                 _App.Database.CommandTimeOut,
                                                                 False, _App.Database.OLEDBTransaction, True, 0)

                    ' Objekte mit Daten füllen
                    Analysis_BatBase_Fill_Objects_Datasets(oDataset)

                    ' StringBuilder löschen
                    SubSQLText.Clear()
                End If

                If Not _Progress Is Nothing Then
                    _Progress.PerformStep()
                End If
            Next

        End If

        Return True
    End Function

    ''' <summary>
    ''' Post-processes each collected ring in the order of _Ringnummer_Sorted. It applies the season
    ''' mode to recoveries and, for Entfernungsauswertung, completes missing attributes and computes
    ''' route, distance and direction. Returns False only on cancel.
    ''' </summary>
    Private Function Analysis_BatBase_Check_Data(oAnalysis As eAnalysisTypeBatBase) As Boolean
        Dim Key As String = ""
        Dim Data As clsRingnummernData

        Dim WFFundortKoord As New Hashtable
        Dim Distanz As Double
        Dim Winkel As Double

        If Not _Progress Is Nothing Then
            With _Progress
                .MinValue = 0
                .MaxValue = _Ringnummer_Sorted.Count
                .Value = 0
                .Increment = 1
                .InfoText = "Wiederfunddaten werden geprüft... Bitte warten..."
                .Refresh()
            End With
        End If

        For I = 0 To _Ringnummer_Sorted.Count - 1
            If _WorkState = eWorkState.CancelQuestioned Then
                If Not _Progress Is Nothing Then
                    _Progress.CloseProgress()
                    _Progress = Nothing
                End If
                _WorkState = eWorkState.NoWork
                Return False
            End If
            ' Keys are read by index so every ring is visited exactly once; a ring whose entry in
            ' _Ringnummer_Data is Nothing is skipped.
            Key = _Ringnummer_Sorted.Keys(I)
            Data = _Ringnummer_Data(Key)
            If Data Is Nothing Then
                Continue For
            End If


            ' Season mode filter. With Gleicher_Zeitraum only recoveries from the same period
            ' as the ringing stay (Sommer ringing drops Winter recoveries and vice versa).
            ' With Anderer_Zeitraum only recoveries from the opposite period stay. A
            ' ringing in any other period keeps all its recoveries.
            If BatBase_Zeitraum_ModusBeriWF <> eBatBaseZeitraumModusBeriWF.None Then
                ' Rings with only recoveries and no ringing record keep all their recoveries,
                ' because the season mode needs the ringing period to compare against.
                If Data.HasBeringung Then
                    Select Case BatBase_Zeitraum_ModusBeriWF
                        Case eBatBaseZeitraumModusBeriWF.Gleicher_Zeitraum
                            Select Case Data.BeringungData.Zeitraum
                                Case eBatBaseZeitraum.Sommer
                                    Data.RemoveWiederfundZeitraum(eBatBaseZeitraum.Winter)
                                Case eBatBaseZeitraum.Winter
                                    Data.RemoveWiederfundZeitraum(eBatBaseZeitraum.Sommer)
                            End Select
                        Case eBatBaseZeitraumModusBeriWF.Anderer_Zeitraum
                            Select Case Data.BeringungData.Zeitraum
                                Case eBatBaseZeitraum.Sommer
                                    Data.RemoveWiederfundZeitraum(eBatBaseZeitraum.Sommer)
                                Case eBatBaseZeitraum.Winter
                                    Data.RemoveWiederfundZeitraum(eBatBaseZeitraum.Winter)
                            End Select
                    End Select
                End If
            End If

            Select Case oAnalysis
                Case eAnalysisTypeBatBase.Entfernungsauswertung

                    If Data.HasBeringung And Data.HasWiederfunde Then
                        For Each BeoData In Data.WiederfundData
                            ' A recovery with no sex code inherits the code recorded at ringing.
                            If BeoData.ID_Geschlecht = 0 Then
                                'Dann das aus der Beringung verwenden
                                BeoData.ID_Geschlecht = Data.BeringungData.ID_Geschlecht
                            End If

                            ' A missing age code is derived from the years. If the ringing year is
                            ' N and the recovery year is N+2, the ringing year is earlier and the
                            ' code becomes 2. If both fall in the same year, the test fails and
                            ' the code becomes 11.
                            If BeoData.ID_Alter = 0 Then
                                If Data.BeringungData.Jahr < BeoData.Jahr Then
                                    BeoData.ID_Alter = 2
                                Else
                                    BeoData.ID_Alter = 11
                                End If

                            End If
                        Next
                    End If

            End Select

            Select Case oAnalysis
                ' Route type follows ringing period, then recovery period: Sommer to
                ' Sommer and Winter to Winter give Sonstige, Sommer to Winter
                ' gives SoWi, and Winter to Sommer gives WiSo. Any other
                ' combination leaves Zugweg as it was.
                Case eAnalysisTypeBatBase.Entfernungsauswertung
                    If Data.HasBeringung And Data.HasWiederfunde Then
                        For Each BeoData In Data.WiederfundData
                            Select Case Data.BeringungData.Zeitraum
                                Case eBatBaseZeitraum.Sommer
                                    Select Case BeoData.Zeitraum
                                        Case eBatBaseZeitraum.Sommer
                                            BeoData.Zugweg = clsRingnummernDataBeobachtung.eZugweg.Sonstige
                                        Case eBatBaseZeitraum.Winter
                                            BeoData.Zugweg = clsRingnummernDataBeobachtung.eZugweg.SoWi
                                    End Select
                                Case eBatBaseZeitraum.Winter
                                    Select Case BeoData.Zeitraum
                                        Case eBatBaseZeitraum.Sommer
                                            BeoData.Zugweg = clsRingnummernDataBeobachtung.eZugweg.WiSo
                                        Case eBatBaseZeitraum.Winter
                                            BeoData.Zugweg = clsRingnummernDataBeobachtung.eZugweg.Sonstige
                                    End Select
                            End Select

                            'Berechnungen der Wanderstrecke und der Richtung vornehmen
                            Distanz = _App.NetObjects.GISFunctions.GetLengthFromWGS84(Data.BeringungData.X, Data.BeringungData.Y, BeoData.X, BeoData.Y)
                            'Wanderstrecke in Meter
                            BeoData.SetEntfernungsgruppe(Distanz)

                            ' Angle and text direction are taken from the ringing point to the
                            ' recovery point, using the same X/Y values as the distance above.
                            Winkel = _App.NetObjects.GISFunctions.GetAngle(Data.BeringungData.X, Data.BeringungData.Y, BeoData.X, BeoData.Y)
                            BeoData.Zugrichtung = _App.NetObjects.GISFunctions.GetDirectionText(Winkel, False)
                        Next
                    End If
            End Select
            ' One step per ring, matching MaxValue = _Ringnummer_Sorted.Count.
            If Not _Progress Is Nothing Then
                _Progress.PerformStep()
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' Turns one query result into observations. A Nothing DataSet or an empty table adds nothing
    ''' and still returns True.
    ''' </summary>
    Private Function Analysis_BatBase_Fill_Objects_Datasets(oDataset As DataSet) As Boolean
        Dim Ringnummer As String
        Dim Datum As Date?
        Dim FundTyp As eFundTyp
        Dim ID_Art As Integer
        Dim BatBaseZeitraum As clsBatBaseArtenZeitraum.Zeitraum

        If oDataset Is Nothing Then Return True

        If oDataset.Tables(0).Rows.Count > 0 Then
            ' Created once on the first non-empty batch and reused for all later batches and rows.
            If _BatBaseArtenZeitraum Is Nothing Then
                _BatBaseArtenZeitraum = New clsBatBaseArtenZeitraum(_App)
            End If
            ' Counts every returned row, including rows the season filter drops below.
            _WorkedItems += oDataset.Tables(0).Rows.Count

            For Each DBrow As DataRow In oDataset.Tables(0).Rows
                Ringnummer = NZ(DBrow.Item("Ringnummer"), "")
                Datum = DBValueToNullableDate(DBrow.Item("Datum"), False)
                FundTyp = NZ(DBrow.Item("ID_FundTyp"), 542)
                ID_Art = NZ(DBrow.Item("ID_Art"), 0)
                ' The period and year come from the record date and species, using the configured
                ' winter bounds and options. The result supplies the season filter below and the
                ' Jahr and Zeitraum stored on the observation.
                BatBaseZeitraum = _BatBaseArtenZeitraum.GetZeitraum(Datum, ID_Art,
                                                                    BatBase_Zeitraum_Artensteckbrief,
                                                                    BatBase_Zeitraum_Winter_Start,
                                                                    BatBase_Zeitraum_Winter_Ende,
                                                                    _BatBase_JoinWinter)

                ' Ringing rows are filtered by BatBase_Zeitraum_Beringung, all other rows by
                ' BatBase_Zeitraum_Wiederfund. A filter set to Sommer only drops Winter
                ' rows and the reverse, so rows in any other period always pass, as does every
                ' row when the setting is neither value.
                Select Case FundTyp
                    Case eFundTyp.Beringung
                        Select Case BatBase_Zeitraum_Beringung
                            Case eBatBaseZeitraum.Sommer
                                If BatBaseZeitraum.BatBaseZeitraum = eBatBaseZeitraum.Winter Then Continue For
                            Case eBatBaseZeitraum.Winter
                                If BatBaseZeitraum.BatBaseZeitraum = eBatBaseZeitraum.Sommer Then Continue For
                        End Select
                    Case Else
                        Select Case BatBase_Zeitraum_Wiederfund
                            Case eBatBaseZeitraum.Sommer
                                If BatBaseZeitraum.BatBaseZeitraum = eBatBaseZeitraum.Winter Then Continue For
                            Case eBatBaseZeitraum.Winter
                                If BatBaseZeitraum.BatBaseZeitraum = eBatBaseZeitraum.Sommer Then Continue For
                        End Select
                End Select

                ' Runs only after the season filter, so a ring whose rows were all dropped never
                ' appears in _Ringnummer_Sorted or _Ringnummer_Data. Analysis_BatBase_Check_Data
                ' walks this list.
                If Not _Ringnummer_Sorted.ContainsKey(Ringnummer) Then _Ringnummer_Sorted.Add(Ringnummer, Ringnummer)

                Analysis_BatBase_Fill_Objects_Beobachtungen(Ringnummer, FundTyp, ID_Art, DBrow, BatBaseZeitraum)

            Next
        End If

        Return True
    End Function

    ''' <summary>
    ''' Appends one row to its ring's clsRingnummernData, creating that entry the first time the
    ''' ring appears. The row becomes the ringing record when ID_FundTyp is Beringung and a recovery
    ''' otherwise. Always returns True.
    ''' </summary>
    Private Function Analysis_BatBase_Fill_Objects_Beobachtungen(Ringnummer As String, ID_FundTyp As eFundTyp, ID_Art As Integer, oRow As DataRow, oBatBaseZeitraum As clsBatBaseArtenZeitraum.Zeitraum) As Boolean
        Dim Data As clsRingnummernData
        Dim NewBeoData As clsRingnummernDataBeobachtung
        Dim ID_Alter As Integer = 0
        Dim ID_Geschlecht As Integer = 0


        ' Missing age or sex codes are stored as 0, which Analysis_BatBase_Check_Data later fills
        ' for the distance analysis.
        ID_Alter = NZ(oRow.Item("ID_Alter"), 0)
        ID_Geschlecht = NZ(oRow.Item("ID_Geschlecht"), 0)

        If _Ringnummer_Data.ContainsKey(Ringnummer) Then
            Data = _Ringnummer_Data(Ringnummer)
        Else
            Data = New clsRingnummernData
            _Ringnummer_Data.Add(Ringnummer, Data)
        End If

        NewBeoData = New clsRingnummernDataBeobachtung
        With NewBeoData
            .ID_Alter = ID_Alter
            .ID_Art = ID_Art
            .ID_Geschlecht = ID_Geschlecht
            .Jahr = oBatBaseZeitraum.Jahr
            .Zeitraum = oBatBaseZeitraum.BatBaseZeitraum
            ' Optional fields are read only when the query for this analysis type selected them,
            ' so the same method serves all column layouts.
            If oRow.Table.Columns.Contains("GUID_Beobachter") Then
                .GUID_Beobachter = NZ(oRow.Item("GUID_Beobachter").ToString, "")
            End If
            If oRow.Table.Columns.Contains("Ansprechberinger") Then
                .Ansprechberinger = NZ(oRow.Item("Ansprechberinger").ToString, "")
            End If

            ' The contact ringer's name from the joined observer row wins; the older free-text
            ' field only fills it when that name is blank.
            If oRow.Table.Columns.Contains("Ansprechberinger_veraltet") Then
                If .Ansprechberinger.Trim = "" Then
                    .Ansprechberinger = NZ(oRow.Item("Ansprechberinger_veraltet").ToString, "")
                End If
            End If


            If oRow.Table.Columns.Contains("Region") Then
                .Region = NZ(oRow.Item("Region").ToString, "")
            End If

            ' The coordinate is read as text and converted with CDbl_DE.
            If oRow.Table.Columns.Contains("xWGS84") Then
                .X = CDbl_DE(NZ(oRow.Item("xWGS84").ToString, 0))
            End If

            If oRow.Table.Columns.Contains("yWGS84") Then
                .Y = CDbl_DE(NZ(oRow.Item("yWGS84").ToString, 0))
            End If

        End With

        With Data
            Select Case ID_FundTyp
                ' Recoveries are appended, while the handling of a repeated ringing row for the
                ' same ring is left to AddBeringung.
                Case eFundTyp.Beringung
                    .AddBeringung(NewBeoData)
                Case Else
                    .AddWiederfund(NewBeoData)

            End Select
        End With

        Return True

    End Function

    ''' <summary>
    ''' Counts the non-blank entries of a pipe-separated string. For "a||b| ", Split gives "a", "",
    ''' "b" and " "; the two blank parts are skipped, so the result is 2, and a blank input gives 0.
    ''' </summary>
    Private Function GetCountFromString(sTemp As String) As Integer
        Dim Teile() As String
        Dim Count As Integer = 0

        Teile = sTemp.Split("|")

        For Each ItemText In Teile
            If ItemText.Trim = "" Then Continue For
            Count += 1
        Next

        Return Count
    End Function

    ''' <summary>
    ''' Returns the first configured range text of the form "from-to" whose bounds include Jahr at
    ''' both ends. For example, Jahr 2012 against "2010-2014" returns "2010-2014". Entries with
    ''' fewer than two parts or non-numeric bounds are skipped, and no match returns an empty
    ''' string.
    ''' </summary>
    Private Function GetZeitraum(Jahr As Integer) As String
        Dim Temp() As String
        Dim VonJahr As String
        Dim BisJahr As String

        If _BatBase_Zeitraeume.Count = 0 Then Return ""

        For Each sRange As String In BatBase_Zeitraeume
            ' Splitting on "-" uses only the first two parts, so any text after a second dash is
            ' ignored.
            Temp = sRange.Split("-")
            If Temp.Length < 2 Then Continue For
            VonJahr = Temp(0).Trim
            BisJahr = Temp(1).Trim

            If IsNumber(VonJahr) = False Then Continue For
            If IsNumber(BisJahr) = False Then Continue For

            If Jahr >= CInt(VonJahr) And Jahr <= CInt(BisJahr) Then
                Return sRange
            End If
        Next

        Return ""
    End Function

#End Region

End Class
