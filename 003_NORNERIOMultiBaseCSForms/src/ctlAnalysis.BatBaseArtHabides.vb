' Builds two BatBase reports from the sorted ring-number list _Ringnummer_Sorted and the
' per-animal data in _Ringnummer_Data, and shows each one in the grid through FillGrid. The
' per-ringer report walks every ring number in order and folds its ringing and each recapture into
' an in-memory table keyed by ringer and species. It then turns each keyed row into an output row
' of plain counts or, when BatBase_ResultPercent is set, of percentage text from AddProzent. The
' detail report instead emits one row per ringing or recapture that passes the year and region
' filters. Both share _Progress and _WorkState: a pending cancel request closes the progress,
' resets the state and returns False, while a completed run closes the progress and returns True.
Imports NORNERIO.Standard.Components

Partial Public Class ctlAnalysis
    Inherits UserControl

    ''' <summary>
    ''' Groups ringings and recaptures by the key "&lt;ringer&gt;_&lt;species ID&gt;" and reports,
    ''' per group, the animals ringed and the recaptures made. Recaptures are split into own (same
    ''' ringer as the animal's ringing) and foreign. For example, observer G with species 7 gives
    ''' key "G_7", so one ringer working two species produces two rows. Returns False only when
    ''' cancelled.
    ''' </summary>
    Private Function Analysis_BatBase_Result_Wiederfunde_Art() As Boolean

        Dim Ringnummer As String = ""
        Dim Tierdata As Interfaces.clsRingnummernData
        ' Intermediate table addressed by the key string passed to SetValue, AppendValue and
        ' AddValue; the columns declared below are what those calls fill and what the second loop
        ' reads back.
        Dim Data As New BaseClasses.clsAnalysisMemoryTable(_App)
        Dim oData As DataTable
        Dim oRow As DataRow
        Dim Beringer As String = ""
        Dim KeyString As String = ""
        Dim ID_Art As Integer = 0
        Dim BeringungenProBeringer As Integer = 0
        Dim WiederfundeProBeringer As Integer = 0

        ' First progress phase: one step per ring number, matching the PerformStep at the end of
        ' each loop pass.
        If _Progress IsNot Nothing Then
            With _Progress
                .MinValue = 0
                .MaxValue = _Ringnummer_Sorted.Count
                .Value = 0
                .Increment = 1
                .InfoText = "Daten werden sortiert... Bitte warten..."
                .Refresh()
            End With
        End If

        Data.AddColumn("Key", Type.GetType("System.String"))
        Data.AddColumn("GUID_Beobachter", Type.GetType("System.String"))
        Data.AddColumn("Ansprechberinger", Type.GetType("System.String"))
        Data.AddColumn("ID_Art", Type.GetType("System.String"))
        Data.AddColumn("Ringnummern_Beringungen", Type.GetType("System.String"))
        Data.AddColumn("Ringnummern_Wiederfunde", Type.GetType("System.String"))
        Data.AddColumn("Anzahl_Wiederfunde", Type.GetType("System.Int32"))
        Data.AddColumn("Ringnummern_Wiederfunde_Eigene", Type.GetType("System.String"))
        Data.AddColumn("Anzahl_Wiederfunde_Eigene", Type.GetType("System.Int32"))
        Data.AddColumn("Ringnummern_Wiederfunde_Fremde", Type.GetType("System.String"))
        Data.AddColumn("Anzahl_Wiederfunde_Fremde", Type.GetType("System.Int32"))

        ' Phase one: a ring number's ringing is credited to the ringer's group, and each of its
        ' recaptures to the group of the observer who made it.
        For i As Integer = 0 To _Ringnummer_Sorted.Count - 1

            ' Checked at the top of every pass, so a cancel takes effect before the next ring
            ' number; the progress is closed and the state reset before returning False.
            If Me._WorkState = eWorkState.CancelQuestioned Then
                _Progress?.CloseProgress()
                _Progress = Nothing
                Me._WorkState = eWorkState.NoWork
                Return False
            End If

            Ringnummer = CType(_Ringnummer_Sorted.Keys(i), String)
            Tierdata = CType(_Ringnummer_Data.Item(Ringnummer), Interfaces.clsRingnummernData)

            If Tierdata Is Nothing Then Continue For 'does not need to be happening, only if working points have been deleted without updating the DB
            ' An animal without a ringing is skipped entirely here, so its recaptures never reach
            ' any group in this report.
            If Not Tierdata.HasBeringung Then Continue For

            ' A ringing without an observer GUID also drops the whole animal, recaptures included.
            If Tierdata.BeringungData.GUID_Beobachter.Trim = "" Then Continue For

            If Tierdata.HasBeringung Then
                ' The contact ringer becomes the grouping identity only when the option is on and
                ' this ringing actually has one; otherwise the observer GUID is used. In a single
                ' run, groups of both kinds can therefore appear.
                If BatBase_UseAnsprechberinger AndAlso Tierdata.BeringungData.Ansprechberinger.Trim <> "" Then

                    Beringer = Tierdata.BeringungData.Ansprechberinger & "_" & CStr(Tierdata.BeringungData.ID_Art)
                Else
                    Beringer = Tierdata.BeringungData.GUID_Beobachter & "_" & CStr(Tierdata.BeringungData.ID_Art)
                End If

                Data.SetValue(Beringer, "GUID_Beobachter", Tierdata.BeringungData.GUID_Beobachter)
                Data.SetValue(Beringer, "Ansprechberinger", Tierdata.BeringungData.Ansprechberinger)
                Data.SetValue(Beringer, "ID_Art", CStr(Tierdata.BeringungData.ID_Art))
                ' Phase two derives "Anzahl Beri" from this accumulated ring-number text through
                ' GetCountFromString.
                Data.AppendValue(Beringer, "Ringnummern_Beringungen", Ringnummer)
            End If

            If Tierdata.HasWiederfunde Then

                For Each Beobachtung As Interfaces.clsRingnummernDataBeobachtung In Tierdata.WiederfundData

                    ' Only this one recapture is ignored, unlike the missing GUID on the ringing
                    ' above, which drops the whole animal.
                    If Beobachtung.GUID_Beobachter.Trim = "" Then
                        'does not need to be happening, only if working points have been deleted without updating the DB
                    Else

                        ' Whether the contact ringer or the observer GUID is used follows the
                        ' observation itself, in the same way as the ringing is keyed above. The
                        ' key is built from the observation's ringer and species.
                        If BatBase_UseAnsprechberinger AndAlso Beobachtung.Ansprechberinger.Trim <> "" Then
                            Beringer = Beobachtung.Ansprechberinger & "_" & CStr(Beobachtung.ID_Art)
                        Else
                            Beringer = Beobachtung.GUID_Beobachter & "_" & CStr(Beobachtung.ID_Art)
                        End If

                        ' The recapture is filed under the finder's key, not the ringer's, so a
                        ' group can hold recaptures while having no ringings at all.
                        Data.SetValue(Beringer, "GUID_Beobachter", Beobachtung.GUID_Beobachter)
                        Data.SetValue(Beringer, "Ansprechberinger", Beobachtung.Ansprechberinger)
                        Data.SetValue(Beringer, "ID_Art", CStr(Beobachtung.ID_Art))
                        Data.AppendValue(Beringer, "Ringnummern_Wiederfunde", Ringnummer)

                        ' Counts recapture events rather than animals: an animal found twice by
                        ' the same observer adds 2 here.
                        Data.AddValue(Beringer, "Anzahl_Wiederfunde", 1)

                        If Tierdata.HasBeringung Then

                            ' Own versus foreign is judged against the ringing, using the same
                            ' mode as the key. With contact ringers on and present on the ringing,
                            ' trimmed, case-insensitive names are compared ("ABC" and " abc "
                            ' match), so a recapture without a contact ringer counts as foreign.
                            ' Otherwise the observer GUIDs are compared with GUID_Equal. Exactly
                            ' one branch adds 1, so own plus foreign always equals
                            ' Anzahl_Wiederfunde.
                            If BatBase_UseAnsprechberinger AndAlso Tierdata.BeringungData.Ansprechberinger.Trim <> "" Then

                                If Tierdata.BeringungData.Ansprechberinger.Trim.ToLower = Beobachtung.Ansprechberinger.Trim.ToLower Then
                                    Data.AppendValue(Beringer, "Ringnummern_Wiederfunde_Eigene", Ringnummer)
                                    Data.AddValue(Beringer, "Anzahl_Wiederfunde_Eigene", 1)
                                Else
                                    Data.AppendValue(Beringer, "Ringnummern_Wiederfunde_Fremde", Ringnummer)
                                    Data.AddValue(Beringer, "Anzahl_Wiederfunde_Fremde", 1)
                                End If
                            Else
                                If clsGlobalFunctions.GUID_Equal(Tierdata.BeringungData.GUID_Beobachter, Beobachtung.GUID_Beobachter) Then
                                    Data.AppendValue(Beringer, "Ringnummern_Wiederfunde_Eigene", Ringnummer)
                                    Data.AddValue(Beringer, "Anzahl_Wiederfunde_Eigene", 1)
                                Else
                                    Data.AppendValue(Beringer, "Ringnummern_Wiederfunde_Fremde", Ringnummer)
                                    Data.AddValue(Beringer, "Anzahl_Wiederfunde_Fremde", 1)
                                End If
                            End If
                        End If
                    End If
                Next
            End If
            ' Advances the progress once per ring number, including for animals that had no
            ' recaptures.
            _Progress?.PerformStep()
        Next

        ' Second progress phase: one step per grouped row.
        If _Progress IsNot Nothing Then
            With _Progress
                .MinValue = 0
                .MaxValue = Data.Rows.Count
                .Value = 0
                .Increment = 1
                .InfoText = "Auswertung wird erstellt... Bitte warten..."
                .Refresh()
            End With
        End If

        ' Count columns are Int32 for plain counts but String in percent mode, because AddProzent
        ' writes text such as "37,5 %".
        oData = New DataTable
        oData.Columns.Add(New DataColumn("Beringer", Type.GetType("System.String")))
        oData.Columns.Add(New DataColumn("Art", Type.GetType("System.String")))
        oData.Columns.Add(New DataColumn("Art Wissenschaftlich", Type.GetType("System.String")))
        oData.Columns.Add(New DataColumn("Art Deutsch", Type.GetType("System.String")))
        oData.Columns.Add(New DataColumn("Anzahl Beri", Type.GetType("System.Int32")))
        If BatBase_ResultPercent Then
            oData.Columns.Add(New DataColumn("Anzahl WF", Type.GetType("System.String")))
            oData.Columns.Add(New DataColumn("Anzahl WF Tiere", Type.GetType("System.String")))
            oData.Columns.Add(New DataColumn("Anzahl eigene WF", Type.GetType("System.String")))
            oData.Columns.Add(New DataColumn("Anzahl eigene WF Tiere", Type.GetType("System.String")))
            oData.Columns.Add(New DataColumn("Anzahl fremde WF", Type.GetType("System.String")))
            oData.Columns.Add(New DataColumn("Anzahl fremde WF Tiere", Type.GetType("System.String")))
        Else
            oData.Columns.Add(New DataColumn("Anzahl WF", Type.GetType("System.Int32")))
            oData.Columns.Add(New DataColumn("Anzahl WF Tiere", Type.GetType("System.Int32")))
            oData.Columns.Add(New DataColumn("Anzahl eigene WF", Type.GetType("System.Int32")))
            oData.Columns.Add(New DataColumn("Anzahl eigene WF Tiere", Type.GetType("System.Int32")))
            oData.Columns.Add(New DataColumn("Anzahl fremde WF", Type.GetType("System.Int32")))
            oData.Columns.Add(New DataColumn("Anzahl fremde WF Tiere", Type.GetType("System.Int32")))
        End If

        For Each r As DataRow In Data.Rows

            oRow = oData.NewRow

            ' The display name is the contact ringer text as stored; otherwise the observer GUID
            ' is resolved to a German observer name through MemoryData.
            If BatBase_UseAnsprechberinger AndAlso clsGlobalFunctions.NZ(r("Ansprechberinger"), "").ToString.Trim <> "" Then
                KeyString = CStr(r("Ansprechberinger"))
                oRow("Beringer") = KeyString
            Else
                KeyString = CStr(r("GUID_Beobachter"))
                KeyString = _App.NetObjects.MemoryData.GetValue(BaseClasses.clsMemoryData.eMemoryDataType.Beobachter, KeyString, BaseClasses.clsEnums.eSprache.German)
                oRow("Beringer") = KeyString
            End If

            ' The species ID maps to its BatBase short code, and GetArtDataFromBatBaseKuerzel maps
            ' that code back to full species data. It is called twice, repeating the lookup each
            ' time.
            ID_Art = CInt(r("ID_Art"))
            KeyString = _App.NetObjects.MemoryData.GetValue(BaseClasses.clsMemoryData.eMemoryDataType.BatBaseKuerzel, CStr(ID_Art), BaseClasses.clsEnums.eSprache.German)
            oRow("Art") = KeyString
            oRow("Art Wissenschaftlich") = GetArtDataFromBatBaseKuerzel(KeyString).Art_Wissenschaftlich_Autor
            oRow("Art Deutsch") = GetArtDataFromBatBaseKuerzel(KeyString).Art_Deutsch

            ' Stays a plain integer even in percent mode and is the base (lGesamt) for every
            ' percentage in this row.
            KeyString = CStr(clsGlobalFunctions.NZ(r("Ringnummern_Beringungen"), ""))
            BeringungenProBeringer = GetCountFromString(KeyString)
            oRow("Anzahl Beri") = BeringungenProBeringer

            ' NZ turns a database null into 0, and any non-numeric text falls back to "0" before
            ' CInt, so a group with no recaptures reads 0.
            KeyString = CStr(clsGlobalFunctions.NZ(r("Anzahl_Wiederfunde"), 0))
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(KeyString) Then KeyString = "0"
            WiederfundeProBeringer = CInt(KeyString)
            ' Percent example: 8 ringings and 3 recaptures give "37,5 %". With 12 recaptures the
            ' result is "150,0 %", since a ringer's recaptures are not bounded by their ringings.
            ' For a group with only recaptures, lGesamt is 0 and the cell stays empty.
            If BatBase_ResultPercent Then
                AddProzent(oRow, "Anzahl WF", BeringungenProBeringer, WiederfundeProBeringer, 1, False)
            Else
                oRow("Anzahl WF") = WiederfundeProBeringer
            End If

            ' Derived from the appended ring numbers via GetCountFromString, not from the event
            ' total used for "Anzahl WF".
            KeyString = CStr(clsGlobalFunctions.NZ(r("Ringnummern_Wiederfunde"), ""))
            WiederfundeProBeringer = GetCountFromString(KeyString)
            If BatBase_ResultPercent Then
                AddProzent(oRow, "Anzahl WF Tiere", BeringungenProBeringer, WiederfundeProBeringer, 1, False)
            Else
                oRow("Anzahl WF Tiere") = WiederfundeProBeringer
            End If

            ' Own and foreign columns repeat the same pattern as above: an event total from the
            ' Anzahl column and a ring-number count from the Ringnummern column.
            KeyString = CStr(clsGlobalFunctions.NZ(r("Anzahl_Wiederfunde_Eigene"), 0))
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(KeyString) Then KeyString = "0"
            WiederfundeProBeringer = CInt(KeyString)
            If BatBase_ResultPercent Then
                AddProzent(oRow, "Anzahl eigene WF", BeringungenProBeringer, WiederfundeProBeringer, 1, False)
            Else
                oRow("Anzahl eigene WF") = WiederfundeProBeringer
            End If

            KeyString = CStr(clsGlobalFunctions.NZ(r("Ringnummern_Wiederfunde_Eigene"), ""))
            WiederfundeProBeringer = GetCountFromString(KeyString)
            If BatBase_ResultPercent Then
                AddProzent(oRow, "Anzahl eigene WF Tiere", BeringungenProBeringer, WiederfundeProBeringer, 1, False)
            Else
                oRow("Anzahl eigene WF Tiere") = WiederfundeProBeringer
            End If

            ' Foreign event total; together with the own total it adds up to "Anzahl WF" in count
            ' mode.
            KeyString = CStr(clsGlobalFunctions.NZ(r("Anzahl_Wiederfunde_Fremde"), 0))
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(KeyString) Then KeyString = "0"
            WiederfundeProBeringer = CInt(KeyString)
            If BatBase_ResultPercent Then
                AddProzent(oRow, "Anzahl fremde WF", BeringungenProBeringer, WiederfundeProBeringer, 1, False)
            Else
                oRow("Anzahl fremde WF") = WiederfundeProBeringer
            End If

            KeyString = CStr(clsGlobalFunctions.NZ(r("Ringnummern_Wiederfunde_Fremde"), ""))
            WiederfundeProBeringer = GetCountFromString(KeyString)
            If BatBase_ResultPercent Then
                AddProzent(oRow, "Anzahl fremde WF Tiere", BeringungenProBeringer, WiederfundeProBeringer, 1, False)
            Else
                oRow("Anzahl fremde WF Tiere") = WiederfundeProBeringer
            End If

            oData.Rows.Add(oRow)


            _Progress?.PerformStep()
        Next

        ' Closing and clearing _Progress here means the next analysis starts without a leftover
        ' progress object.
        _Progress?.CloseProgress()
        _Progress = Nothing

        FillGrid(oData, True, False, Nothing)

        Return True

    End Function

    ''' <summary>
    ''' Writes lAnzahl as a percentage of lGesamt into FieldName as text with a decimal comma and a
    ''' trailing " %". NumDigits sets the number of decimal places.
    ''' </summary>
    Private Sub AddProzent(oDataRow As DataRow, FieldName As String, lGesamt As Integer, lAnzahl As Integer, Optional NumDigits As Integer = 1, Optional DisplayNull As Boolean = False)

        Dim sString As String
        Dim sFormat As String = ""

        ' If either value is zero, the cell is left empty; "0 %" appears only when DisplayNull is
        ' set and lAnzahl is 0. Every caller in this class passes False, so zero values show
        ' blank.
        If lGesamt = 0 Or lAnzahl = 0 Then
            If DisplayNull And lAnzahl = 0 Then
                oDataRow(FieldName) = "0 %"
            Else
                oDataRow(FieldName) = ""
            End If
            Return
        ElseIf lGesamt = lAnzahl Then
            oDataRow(FieldName) = "100 %"
            Return
        End If

        ' A NumDigits outside 0 to 3 leaves sFormat empty, which Double.ToString treats as the
        ' general format.
        Select Case NumDigits
            Case 0
                sFormat = "0"
            Case 1
                sFormat = "0.0"
            Case 2
                sFormat = "0.00"
            Case 3
                sFormat = "0.000"
        End Select

        ' VB "/" on two integers yields a Double, so there is no integer truncation: 3 / 8 * 100 =
        ' 37.5, which formats as "37.5".
        sString = (lAnzahl / lGesamt * 100).ToString(sFormat, Globalization.CultureInfo.InvariantCulture)
        ' Formatting with the invariant culture first and then replacing the point gives a comma
        ' on every machine, whatever its culture: "37.5" becomes "37,5 %".
        sString = sString.Replace(".", ",") & " %"
        oDataRow(FieldName) = sString

    End Sub

    ''' <summary>
    ''' Lists every ringing and every recapture as its own row, with year, ring number, species and
    ''' region, keeping only entries inside the year range and the selected regions. IsForShapeFile
    ''' chooses whether regions come from the BatBase shape file or from the federal-state list.
    ''' </summary>
    Private Function Analysis_BatBase_Result_Habides_Details(IsForShapeFile As Boolean) As Boolean

        Dim Ringnummer As String = ""
        Dim Tierdata As Interfaces.clsRingnummernData
        Dim Beringungsdata As Interfaces.clsRingnummernDataBeobachtung

        Dim Data As DataTable
        Dim oRow As DataRow

        Dim pBundesland As Standard.BaseClasses.Enums.eBundeslaender
        Dim blnAdd As Boolean = False
        Dim Region As String = ""

        'Progress-Bar anzeigen, falls gewünscht:
        If _Progress IsNot Nothing Then
            With _Progress
                .MinValue = 0
                .MaxValue = _Ringnummer_Sorted.Count
                .Value = 0
                .Increment = 1
                .InfoText = "Auswertung wird erstellt... Bitte warten..."
                .Refresh()
            End With
        End If

        Data = New DataTable
        Data.Columns.Add(New DataColumn("Beri/WF", Type.GetType("System.String")))
        Data.Columns.Add(New DataColumn("Jahr", Type.GetType("System.Int32")))
        Data.Columns.Add(New DataColumn("Ringnummer", Type.GetType("System.String")))
        Data.Columns.Add(New DataColumn("Art", Type.GetType("System.String")))
        Data.Columns.Add(New DataColumn("Art Wissenschaftlich", Type.GetType("System.String")))
        Data.Columns.Add(New DataColumn("Art Deutsch", Type.GetType("System.String")))
        Data.Columns.Add(New DataColumn("Region", Type.GetType("System.String")))

        ' The shape file and field are assigned once, before the loop that calls GetRegion.
        If IsForShapeFile Then
            SpatialData.ShapeFile = _BatBase_ShapeFile
            SpatialData.ShapeField = _BatBase_ShapeField
        End If

        ' mit Ringnummer als Key in For-Next. -> Ringnummer sortiert....
        For i As Integer = 0 To _Ringnummer_Sorted.Count - 1

            If Me._WorkState = eWorkState.CancelQuestioned Then
                _Progress?.CloseProgress()
                _Progress = Nothing
                Me._WorkState = eWorkState.NoWork
                Return False
            End If

            Ringnummer = CType(_Ringnummer_Sorted.Keys(i), String)
            Tierdata = CType(_Ringnummer_Data.Item(Ringnummer), Interfaces.clsRingnummernData)

            If Tierdata Is Nothing Then Continue For

            ' A ringing and each of its recaptures are filtered independently. For example, with
            ' _BatBase_StartJahr 2010, an animal ringed in 2008 and recaptured in 2012 yields only
            ' the "WF" row.
            If Tierdata.HasBeringung Then

                ' Each filter step runs only while the entry is still accepted, so later lookups
                ' such as GetRegion are skipped once it is rejected.
                blnAdd = True
                If blnAdd Then
                    ' A start or end year of 0 disables that bound. With start 2010 and end 0, the
                    ' year 2009 is dropped and every later year is kept.
                    If _BatBase_StartJahr > 0 And Tierdata.BeringungData.Jahr < _BatBase_StartJahr Then blnAdd = False
                End If
                If blnAdd Then
                    If _BatBase_EndJahr > 0 And Tierdata.BeringungData.Jahr > _BatBase_EndJahr Then blnAdd = False
                End If
                If blnAdd Then
                    ' In shape mode, an empty region name excludes the entry. Otherwise the
                    ' federal state found at X/Y must be among BatBase_Bundeslaender, and its name
                    ' fills the Region column.
                    If IsForShapeFile Then
                        Region = SpatialData.GetRegion(Tierdata.BeringungData.X, Tierdata.BeringungData.Y)
                        If Region.Trim = "" Then blnAdd = False
                    Else
                        pBundesland = SpatialData.GetBundesland(Tierdata.BeringungData.X, Tierdata.BeringungData.Y)
                        If Not BatBase_Bundeslaender.Contains(pBundesland) Then blnAdd = False
                        Region = clsGlobalFunctions.GetBundeslandName(pBundesland)
                    End If
                End If
                If blnAdd Then
                    oRow = Data.NewRow
                    oRow("Beri/WF") = "Beri"
                    oRow("Jahr") = Tierdata.BeringungData.Jahr
                    oRow("Ringnummer") = Ringnummer
                    oRow("Art") = _App.NetObjects.MemoryData.GetValue(BaseClasses.clsMemoryData.eMemoryDataType.BatBaseKuerzel, CStr(Tierdata.BeringungData.ID_Art), BaseClasses.clsEnums.eSprache.German)
                    oRow("Art Wissenschaftlich") = GetArtDataFromBatBaseKuerzel(_App.NetObjects.MemoryData.GetValue(BaseClasses.clsMemoryData.eMemoryDataType.BatBaseKuerzel, CStr(Tierdata.BeringungData.ID_Art), BaseClasses.clsEnums.eSprache.German)).Art_Wissenschaftlich_Autor
                    oRow("Art Deutsch") = GetArtDataFromBatBaseKuerzel(_App.NetObjects.MemoryData.GetValue(BaseClasses.clsMemoryData.eMemoryDataType.BatBaseKuerzel, CStr(Tierdata.BeringungData.ID_Art), BaseClasses.clsEnums.eSprache.German)).Art_Deutsch
                    oRow("Region") = Region
                    Data.Rows.Add(oRow)
                End If
            End If

            ' Unlike the per-ringer report, recaptures are listed even when the animal has no
            ' ringing, and no observer GUID is required.
            If Tierdata.HasWiederfunde Then

                For Each Beringungsdata In Tierdata.WiederfundData

                    blnAdd = True
                    If blnAdd Then
                        If _BatBase_StartJahr > 0 And Beringungsdata.Jahr < _BatBase_StartJahr Then blnAdd = False
                    End If
                    If blnAdd Then
                        If _BatBase_EndJahr > 0 And Beringungsdata.Jahr > _BatBase_EndJahr Then blnAdd = False
                    End If
                    If blnAdd Then
                        If IsForShapeFile Then
                            Region = SpatialData.GetRegion(Beringungsdata.X, Beringungsdata.Y)
                            If Region.Trim = "" Then blnAdd = False
                        Else
                            pBundesland = SpatialData.GetBundesland(Beringungsdata.X, Beringungsdata.Y)
                            If Not BatBase_Bundeslaender.Contains(pBundesland) Then blnAdd = False
                            Region = clsGlobalFunctions.GetBundeslandName(pBundesland)
                        End If
                    End If
                    If blnAdd Then
                        oRow = Data.NewRow
                        oRow("Beri/WF") = "WF"
                        oRow("Jahr") = Beringungsdata.Jahr
                        oRow("Ringnummer") = Ringnummer
                        ' Species columns use the same ID to short code to species data chain as
                        ' the ringing row, looking up the short code three times.
                        oRow("Art") = _App.NetObjects.MemoryData.GetValue(BaseClasses.clsMemoryData.eMemoryDataType.BatBaseKuerzel, CStr(Beringungsdata.ID_Art), BaseClasses.clsEnums.eSprache.German)
                        oRow("Art Wissenschaftlich") = GetArtDataFromBatBaseKuerzel(_App.NetObjects.MemoryData.GetValue(BaseClasses.clsMemoryData.eMemoryDataType.BatBaseKuerzel, CStr(Beringungsdata.ID_Art), BaseClasses.clsEnums.eSprache.German)).Art_Wissenschaftlich_Autor
                        oRow("Art Deutsch") = GetArtDataFromBatBaseKuerzel(_App.NetObjects.MemoryData.GetValue(BaseClasses.clsMemoryData.eMemoryDataType.BatBaseKuerzel, CStr(Beringungsdata.ID_Art), BaseClasses.clsEnums.eSprache.German)).Art_Deutsch
                        oRow("Region") = Region
                        Data.Rows.Add(oRow)
                    End If
                Next
            End If

            _Progress?.PerformStep()
        Next

        _Progress?.CloseProgress()
        _Progress = Nothing

        ' The table reaches the grid only on an uncancelled run.
        FillGrid(Data, True, False, Nothing)

        Return True

    End Function

    ''' <summary>
    ''' Maps a BatBase short code back to its ID and returns that species' data. An ID of 0, which
    ''' an unknown or empty code can produce, returns a new default clsArtData instead of querying
    ''' ArtData.
    ''' </summary>
    Private Function GetArtDataFromBatBaseKuerzel(BatBaseKuerzel As String) As BaseClasses.clsArtData

        Dim ID As Integer = _App.NetObjects.MemoryData.GetID(BaseClasses.clsMemoryData.eMemoryDataType.BatBaseKuerzel, BatBaseKuerzel)

        If ID = 0 Then
            Return New BaseClasses.clsArtData
        End If

        Return _App.NetObjects.ArtData.ArtData(ID)

    End Function

End Class
