' Checks imported bird-ringing and recovery records, one row or XML item at a time, before they
' are imported, and writes every finding to the error log through AddErrorLog. DoCheckDataRowItem
' handles rows of the table-based file types and DoCheckXMLItem handles items of the XML feed.
' Both follow the same order: clear the disabled correction types, convert the input to a
' clsBirdBaseBeobachtung, log the converter's errors, look up an existing Aktenzeichen through
' GetAktenzeichen, disable selected correction types, run CheckBeobachtung, and log its
' corrections. Both methods set the shared _HasMainErrorsData field whenever a finding cannot be
' imported, and never clear it.
Imports System.Xml.XPath
Imports NORNERIO.MultiBaseCS.BaseClasses

Partial Public Class ctlImportBirdBase
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Returns the Aktenzeichen of a record already in the database that matches the observation,
    ''' or an empty string if none is found. A non-empty result is what the check methods treat as
    ''' "already present".
    ''' </summary>
    Private Function GetAktenzeichen(oBeobachtung As clsBirdBaseBeobachtung, ID_ImportFileType As clsEnums.eTypeBirdBaseSDF) As String
        Dim AKnr As String = ""

        Try
            ' Ringings and all other find types use different lookups. For both, ICora_CSV first
            ' tries a lookup by ReferenzNr with the same fixed key string, and the other lookup is
            ' used only if that one gives nothing.
            Select Case oBeobachtung.ID_FundTyp
                Case BaseClasses.clsEnums.eFundTyp.Beringung
                    Select Case ID_ImportFileType
                        Case clsEnums.eTypeBirdBaseSDF.ICora_CSV
                            AKnr = Functions.GetAktenzeichenBeobachtung(oBeobachtung.Beobachtung.ReferenzNr, "2BE84865-0518-4B33-BC4C-9E59B66B2C8A")
                    End Select
                    ' This runs for every file type, so a ringing from ICora_CSV whose ReferenzNr
                    ' finds nothing still gets the ringing lookup.
                    If AKnr.Trim = "" Then
                        AKnr = Functions.GetAktenzeichenBeringung(oBeobachtung)
                    End If
                Case Else
                    Select Case ID_ImportFileType
                        Case clsEnums.eTypeBirdBaseSDF.ICora_CSV
                            AKnr = Functions.GetAktenzeichenBeobachtung(oBeobachtung.Beobachtung.ReferenzNr, "2BE84865-0518-4B33-BC4C-9E59B66B2C8A")
                    End Select
                    If AKnr.Trim = "" Then
                        ' The second argument changes with the file type. It is 1.0/60.0 for both
                        ' Larus and both Larus_Ridibundus types, 3.0/60.0 for the two Larus_Klein
                        ' CSV types, and 0.0083333333333 for every other type, including
                        ' XML_Online.
                        Select Case ID_ImportFileType
                            Case clsEnums.eTypeBirdBaseSDF.Larus_Beringungen_XLSX, clsEnums.eTypeBirdBaseSDF.Larus_Wiederfunde_XLSX
                                AKnr = Functions.GetAktenzeichenBeobachtung(oBeobachtung, 1.0 / 60.0)
                            Case clsEnums.eTypeBirdBaseSDF.Larus_Ridibundus_Beringungen_XLSX, clsEnums.eTypeBirdBaseSDF.Larus_Ridibundus_Wiederfunde_XLSX
                                AKnr = Functions.GetAktenzeichenBeobachtung(oBeobachtung, 1.0 / 60.0)
                            Case clsEnums.eTypeBirdBaseSDF.Larus_Klein_Beringungen_CSV, clsEnums.eTypeBirdBaseSDF.Larus_Klein_Wiederfunde_CSV
                                AKnr = Functions.GetAktenzeichenBeobachtung(oBeobachtung, 3.0 / 60.0)
                            Case Else
                                AKnr = Functions.GetAktenzeichenBeobachtung(oBeobachtung, 0.0083333333333)

                        End Select
                    End If
            End Select

            Return AKnr
        Catch ex As Exception
            ' Any exception in a lookup gives an empty string. The caller then treats the record
            ' as not yet present and goes on checking it.
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Checks one converted table row and returns True only when the row can go in without any
    ''' finding. Result is never set to True, so each "ret = ret And Result" clears ret. As a
    ''' result, a single logged converter message or a single correction from CheckBeobachtung makes
    ''' the return False, even when it is only a hint. Rows that are rejected return False straight
    ''' away after logging why.
    ''' </summary>
    Private Function DoCheckDataRowItem(LineNumber As Integer, oRow As DataRow, ID_ImportFileType As clsEnums.eTypeBirdBaseSDF) As Boolean
        Dim Result As Boolean = False
        Dim AKnr As String
        Dim oBeobachtung As clsBirdBaseBeobachtung
        Dim ret As Boolean = True
        Dim HasErrors As Boolean = False
        Dim ReferenzNummer As String = ""
        ' Both flags start False and the file-type cases below only set them to False. With both
        ' False, an existing ringing or recovery takes the "übersprungen" branches further down.
        Dim IsBerindung As Boolean = False
        Dim IsWiederfund As Boolean = False

        ' The disabled correction types are cleared at the start of each row, so that disables set
        ' for one file type or one duplicate do not carry over to the next row.
        CheckBeobachtung.ResetDisabledKorrekturTyp()

        ' The final argument and the line number are passed through to the converter. Any problems
        ' it finds are read back afterwards from Converter.LastErrors.
        oBeobachtung = Converter.DataRowItemToBeobachtung(oRow, ID_ImportFileType, True, LineNumber)
        If oBeobachtung IsNot Nothing Then
            ' Builds the reference label that goes in front of every log entry for this row. Its
            ' prefix depends on the file type, for example "crar_id: ", "row_id: " or "ID: ". The
            ' two tern types and Grosstrappe also include the line number. If ReferenzNr is blank,
            ' the label stays empty.
            Select Case ID_ImportFileType
                Case clsEnums.eTypeBirdBaseSDF.ICora_CSV
                    If oBeobachtung.Beobachtung.ReferenzNr.Trim <> "" Then
                        ReferenzNummer = "crar_id: " & oBeobachtung.Beobachtung.ReferenzNr.Trim
                    End If
                    IsBerindung = False
                    IsWiederfund = False
                Case clsEnums.eTypeBirdBaseSDF.Zwergseeschwalbe_XLSX
                    If oBeobachtung.Beobachtung.ReferenzNr.Trim <> "" Then
                        ReferenzNummer = "Zeile: " & LineNumber & ", Ringnummer: " & oBeobachtung.Beobachtung.ReferenzNr.Trim
                    End If
                    IsBerindung = False
                    IsWiederfund = False
                Case clsEnums.eTypeBirdBaseSDF.Buntfußsturmschwalbe_XLSX
                    If oBeobachtung.Beobachtung.ReferenzNr.Trim <> "" Then
                        ReferenzNummer = "Zeile: " & LineNumber & ", Ringnummer: " & oBeobachtung.Beobachtung.ReferenzNr.Trim
                    End If
                    IsBerindung = False
                    IsWiederfund = False

                Case clsEnums.eTypeBirdBaseSDF.Geese_Beringungen_XLSX

                    If oBeobachtung.Beobachtung.ReferenzNr.Trim <> "" Then
                        ReferenzNummer = "row_id: " & oBeobachtung.Beobachtung.ReferenzNr.Trim
                    End If
                    IsBerindung = False

                Case clsEnums.eTypeBirdBaseSDF.Geese_Wiederfunde_XLSX
                    If oBeobachtung.Beobachtung.ReferenzNr.Trim <> "" Then
                        ReferenzNummer = "row_id: " & oBeobachtung.Beobachtung.ReferenzNr.Trim
                    End If
                    IsWiederfund = False
                Case clsEnums.eTypeBirdBaseSDF.Larus_Beringungen_XLSX
                    If oBeobachtung.Beobachtung.ReferenzNr.Trim <> "" Then
                        ReferenzNummer = "ID: " & oBeobachtung.Beobachtung.ReferenzNr.Trim
                    End If
                    IsBerindung = False

                Case clsEnums.eTypeBirdBaseSDF.Larus_Wiederfunde_XLSX
                    If oBeobachtung.Beobachtung.ReferenzNr.Trim <> "" Then
                        ReferenzNummer = "ID: " & oBeobachtung.Beobachtung.ReferenzNr.Trim
                    End If
                    IsWiederfund = False
                Case clsEnums.eTypeBirdBaseSDF.Larus_Ridibundus_Beringungen_XLSX
                    If oBeobachtung.Beobachtung.ReferenzNr.Trim <> "" Then
                        ReferenzNummer = "ID: " & oBeobachtung.Beobachtung.ReferenzNr.Trim
                    End If
                    IsBerindung = False

                Case clsEnums.eTypeBirdBaseSDF.Larus_Ridibundus_Wiederfunde_XLSX
                    If oBeobachtung.Beobachtung.ReferenzNr.Trim <> "" Then
                        ReferenzNummer = "ID: " & oBeobachtung.Beobachtung.ReferenzNr.Trim
                    End If
                    IsWiederfund = False
                Case clsEnums.eTypeBirdBaseSDF.Larus_Klein_Beringungen_CSV
                    If oBeobachtung.Beobachtung.ReferenzNr.Trim <> "" Then
                        ReferenzNummer = "ID: " & oBeobachtung.Beobachtung.ReferenzNr.Trim
                    End If
                    IsBerindung = False

                Case clsEnums.eTypeBirdBaseSDF.Larus_Klein_Wiederfunde_CSV
                    If oBeobachtung.Beobachtung.ReferenzNr.Trim <> "" Then
                        ReferenzNummer = "ID: " & oBeobachtung.Beobachtung.ReferenzNr.Trim
                    End If
                    IsWiederfund = False
                Case clsEnums.eTypeBirdBaseSDF.Mandarinente_Wiederfunde_XLSX
                    If oBeobachtung.Beobachtung.ReferenzNr.Trim <> "" Then
                        ReferenzNummer = "ID: " & oBeobachtung.Beobachtung.ReferenzNr.Trim
                    End If
                    IsWiederfund = False
                Case clsEnums.eTypeBirdBaseSDF.Grosstrappe_Wiederfunde_XLSX
                    If oBeobachtung.Beobachtung.ReferenzNr.Trim <> "" Then
                        ReferenzNummer = "ID_SIGHTING: " & oBeobachtung.Beobachtung.ReferenzNr.Trim & ", Zeile: " & LineNumber
                    End If
                    IsWiederfund = False

            End Select
        End If

        ' The converter errors are logged even when the conversion returned Nothing, so the user
        ' can see why a row could not be read at all.
        For Each oKonvertierungError As clsConverter_Error In Converter.LastErrors
            ' If no label could be built from the observation, the first error's ReferenzNummer is
            ' used. Because this fills ReferenzNummer, every later error and check in this row
            ' reuses that same label.
            If ReferenzNummer.Trim = "" Then
                ReferenzNummer = oKonvertierungError.ReferenzNummer
            End If
            If oKonvertierungError.Bemerkung.Trim <> "" Then
                AddErrorLog(LineNumber, ReferenzNummer, oKonvertierungError.Message & " (" & oKonvertierungError.Bemerkung & ")", oKonvertierungError.IsHinweis)
            Else
                AddErrorLog(LineNumber, ReferenzNummer, oKonvertierungError.Message, oKonvertierungError.IsHinweis)
            End If

            ret = ret And Result
            ' IsHinweis marks a message as a hint only. Any real error stops this row below and
            ' also marks the whole import as having blocking errors.
            If Not oKonvertierungError.IsHinweis Then
                HasErrors = True
                _HasMainErrorsData = True
            End If
        Next

        If oBeobachtung Is Nothing Then
            Return False
        End If

        If HasErrors Then
            Return False
        End If


        ' The duplicate lookup runs only after a clean conversion, because GetAktenzeichen reads
        ' the observation's find type, ReferenzNr and other data.
        AKnr = GetAktenzeichen(oBeobachtung, ID_ImportFileType)

        Select Case oBeobachtung.ID_FundTyp
            Case BaseClasses.clsEnums.eFundTyp.Beringung
                ' A ringing that already has an Aktenzeichen is logged as a hint and rejected, so
                ' the database copy is not overwritten.
                If AKnr.Trim <> "" Then
                    If Not IsBerindung Then
                        AddErrorLog(LineNumber, ReferenzNummer, "Die Beringung ist bereits in der Datenbank vorhanden und wird übersprungen. (Aktenzeichen: " & AKnr & ")", True)
                        Return False
                    Else
                        AddErrorLog(LineNumber, ReferenzNummer, "Die Beringung ist bereits in der Datenbank vorhanden und wird aktualisiert. (Aktenzeichen: " & AKnr & ")", True)
                        CheckBeobachtung.DisabledKorrekturTyp(BaseClasses.clsEnums.eKorrekturTyp.BeringungEsIstExaktIdenitischVorhanden_AberEsWirdAktualisiert, True)
                        CheckBeobachtung.DisabledKorrekturTyp(BaseClasses.clsEnums.eKorrekturTyp.BeringungEsIstMitAndererGenauigkeitVorhanden_AberEsWirdAktualisiert, True)
                        CheckBeobachtung.DisabledKorrekturTyp(BaseClasses.clsEnums.eKorrekturTyp.BeringungEsIstMitAehnlicherKoordinateVorhanden_AberEsWirdAktualisiert, True)
                        ret = ret And Result
                    End If
                Else
                    ' If the ringing is new and belongs to the home centre, it is skipped unless
                    ' it has a date before 1980. For example, a date in 1975 goes on to the
                    ' checks, while a date in 1990, or no date at all, is logged and rejected.
                    If Application.NetObjects.BirdBaseZentralen.ZentraleByCode(oBeobachtung.Zentrale).IsHomeZentrale Then
                        If oBeobachtung.Datum IsNot Nothing Then
                            If oBeobachtung.Datum.Value.Year >= 1980 Then
                                AddErrorLog(LineNumber, ReferenzNummer, "Es ist eine Beringung der Heimatzentrale. Die Beobachtung wird übersprungen. (Ringnummer: " & oBeobachtung.RingnummerText(False, False, "") & ")", True)
                                Return False
                            End If
                        Else
                            AddErrorLog(LineNumber, ReferenzNummer, "Es ist eine Beringung der Heimatzentrale. Die Beobachtung wird übersprungen. (Ringnummer: " & oBeobachtung.RingnummerText(False, False, "") & ")", True)
                            Return False
                        End If
                    End If
                End If
            Case Else
                ' Recoveries are only checked for an existing Aktenzeichen. There is no
                ' home-centre rule for them.
                If AKnr.Trim <> "" Then
                    If Not IsWiederfund Then
                        AddErrorLog(LineNumber, ReferenzNummer, "Der Wiederfund ist bereits in der Datenbank vorhanden und wird übersprungen. (Aktenzeichen: " & AKnr & ")", True)
                        Return False
                    Else
                        AddErrorLog(LineNumber, ReferenzNummer, "Der Wiederfund ist bereits in der Datenbank vorhanden und wird aktualisiert. (Aktenzeichen: " & AKnr & ")", True)
                        CheckBeobachtung.DisabledKorrekturTyp(BaseClasses.clsEnums.eKorrekturTyp.WiederfundEsIstExaktIdenitischVorhanden_AberEsWirdAktualisiert, True)
                        CheckBeobachtung.DisabledKorrekturTyp(BaseClasses.clsEnums.eKorrekturTyp.WiederfundEsIstMitAndererGenauigkeitVorhanden_AberEsWirdAktualisiert, True)
                        CheckBeobachtung.DisabledKorrekturTyp(BaseClasses.clsEnums.eKorrekturTyp.WiederfundEsIstMitAehnlicherKoordinateVorhanden_AberEsWirdAktualisiert, True)
                        ret = ret And Result
                    End If
                End If
        End Select

        ' Some file types switch off time-related and species-adjustment corrections. This is done
        ' before CheckBirdBaseBeobachtung runs, so those corrections are not reported for these
        ' types.
        Select Case ID_ImportFileType
            Case clsEnums.eTypeBirdBaseSDF.Larus_Klein_Beringungen_CSV, clsEnums.eTypeBirdBaseSDF.Larus_Klein_Wiederfunde_CSV
                CheckBeobachtung.DisabledKorrekturTyp(BaseClasses.clsEnums.eKorrekturTyp.FelderNurDieEineUhrzeitAngegeben, True)
                CheckBeobachtung.DisabledKorrekturTyp(BaseClasses.clsEnums.eKorrekturTyp.BeobachtungDieArtwrdeAutomatischAngepasst, True)

            Case clsEnums.eTypeBirdBaseSDF.Zwergseeschwalbe_XLSX
                CheckBeobachtung.DisabledKorrekturTyp(BaseClasses.clsEnums.eKorrekturTyp.FelderNurDieEineUhrzeitAngegeben, True)
                CheckBeobachtung.DisabledKorrekturTyp(BaseClasses.clsEnums.eKorrekturTyp.FelderKeineUhrzeitAngegeben, True)
                CheckBeobachtung.DisabledKorrekturTyp(BaseClasses.clsEnums.eKorrekturTyp.FelderUhrzeitUngenau, True)
                CheckBeobachtung.DisabledKorrekturTyp(BaseClasses.clsEnums.eKorrekturTyp.FelderUhrzeitNichtPlausibel, True)
                CheckBeobachtung.DisabledKorrekturTyp(BaseClasses.clsEnums.eKorrekturTyp.BeobachtungDieArtwrdeAutomatischAngepasst, True)

            Case clsEnums.eTypeBirdBaseSDF.Buntfußsturmschwalbe_XLSX
                CheckBeobachtung.DisabledKorrekturTyp(BaseClasses.clsEnums.eKorrekturTyp.FelderNurDieEineUhrzeitAngegeben, True)
                CheckBeobachtung.DisabledKorrekturTyp(BaseClasses.clsEnums.eKorrekturTyp.FelderKeineUhrzeitAngegeben, True)
                CheckBeobachtung.DisabledKorrekturTyp(BaseClasses.clsEnums.eKorrekturTyp.FelderUhrzeitUngenau, True)
                CheckBeobachtung.DisabledKorrekturTyp(BaseClasses.clsEnums.eKorrekturTyp.FelderUhrzeitNichtPlausibel, True)
                CheckBeobachtung.DisabledKorrekturTyp(BaseClasses.clsEnums.eKorrekturTyp.BeobachtungDieArtwrdeAutomatischAngepasst, True)
        End Select


        ' Reset runs right before the check so that KorrekturData holds only this observation's
        ' results. ResetDisabledKorrekturTyp is a separate call, so the disables set above stay in
        ' place.
        CheckBeobachtung.Reset()
        CheckBeobachtung.CheckBirdBaseBeobachtung(oBeobachtung, False)
        ' The first pass looks only for duplicate corrections: exact, with a different precision,
        ' or with a similar coordinate. The first one it finds is logged with the ring number,
        ' plus the date when there is one, and the row is rejected. Because of that early return,
        ' no other corrections are logged for that row.
        For Each oItem As clsKorrekturInformationenItem In CheckBeobachtung.KorrekturData
            Select Case oItem.ID_KorrekturTyp
                Case BaseClasses.clsEnums.eKorrekturTyp.BeringungEsIstExaktIdenitischVorhanden_AberEsWirdAktualisiert
                    If Not IsBerindung Then
                        If oBeobachtung.Datum IsNot Nothing Then
                            AddErrorLog(LineNumber, ReferenzNummer, "Die Beringung ist bereits in der Datenbank vorhanden und wird übersprungen. (Ringnummer: " & oBeobachtung.RingnummerText(False, False, "") & ", Datum: " & oBeobachtung.Datum.Value.ToString("dd.MM.yyyy HH:mm") & ")", True)
                        Else
                            AddErrorLog(LineNumber, ReferenzNummer, "Die Beringung ist bereits in der Datenbank vorhanden und wird übersprungen. (Ringnummer: " & oBeobachtung.RingnummerText(False, False, "") & ")", True)
                        End If
                        Return False
                    End If
                Case BaseClasses.clsEnums.eKorrekturTyp.WiederfundEsIstExaktIdenitischVorhanden_AberEsWirdAktualisiert
                    If Not IsWiederfund Then
                        If oBeobachtung.Datum IsNot Nothing Then
                            AddErrorLog(LineNumber, ReferenzNummer, "Der Wiederfund ist bereits in der Datenbank vorhanden und wird übersprungen. (Ringnummer: " & oBeobachtung.RingnummerText(False, False, "") & ", Datum: " & oBeobachtung.Datum.Value.ToString("dd.MM.yyyy HH:mm") & ")", True)
                        Else
                            AddErrorLog(LineNumber, ReferenzNummer, "Der Wiederfund ist bereits in der Datenbank vorhanden und wird übersprungen. (Ringnummer: " & oBeobachtung.RingnummerText(False, False, "") & ")", True)
                        End If
                        Return False
                    End If
                Case BaseClasses.clsEnums.eKorrekturTyp.BeringungEsIstMitAndererGenauigkeitVorhanden_AberEsWirdAktualisiert
                    If Not IsBerindung Then
                        If oBeobachtung.Datum IsNot Nothing Then
                            AddErrorLog(LineNumber, ReferenzNummer, "Die Beringung ist bereits mit anderer Genauigkeit in der Datenbank vorhanden und wird übersprungen. (Ringnummer: " & oBeobachtung.RingnummerText(False, False, "") & ", Datum: " & oBeobachtung.Datum.Value.ToString("dd.MM.yyyy HH:mm") & ")", True)
                        Else
                            AddErrorLog(LineNumber, ReferenzNummer, "Die Beringung ist bereits mit anderer Genauigkeit in der Datenbank vorhanden und wird übersprungen. (Ringnummer: " & oBeobachtung.RingnummerText(False, False, "") & ")", True)
                        End If
                        Return False
                    End If
                Case BaseClasses.clsEnums.eKorrekturTyp.WiederfundEsIstMitAndererGenauigkeitVorhanden_AberEsWirdAktualisiert
                    If Not IsWiederfund Then
                        If oBeobachtung.Datum IsNot Nothing Then
                            AddErrorLog(LineNumber, ReferenzNummer, "Der Wiederfund ist bereits mit anderer Genauigkeit in der Datenbank vorhanden und wird übersprungen. (Ringnummer: " & oBeobachtung.RingnummerText(False, False, "") & ", Datum: " & oBeobachtung.Datum.Value.ToString("dd.MM.yyyy HH:mm") & ")", True)
                        Else
                            AddErrorLog(LineNumber, ReferenzNummer, "Der Wiederfund ist bereits mit anderer Genauigkeit in der Datenbank vorhanden und wird übersprungen. (Ringnummer: " & oBeobachtung.RingnummerText(False, False, "") & ")", True)
                        End If
                        Return False
                    End If
                Case BaseClasses.clsEnums.eKorrekturTyp.BeringungEsIstMitAehnlicherKoordinateVorhanden_AberEsWirdAktualisiert
                    If Not IsBerindung Then
                        If oBeobachtung.Datum IsNot Nothing Then
                            AddErrorLog(LineNumber, ReferenzNummer, "Die Beringung ist bereits mit ähnlicher Koordinate in der Datenbank vorhanden und wird übersprungen. (Ringnummer: " & oBeobachtung.RingnummerText(False, False, "") & ", Datum: " & oBeobachtung.Datum.Value.ToString("dd.MM.yyyy HH:mm") & ")", True)
                        Else
                            AddErrorLog(LineNumber, ReferenzNummer, "Die Beringung ist bereits mit ähnlicher Koordinate in der Datenbank vorhanden und wird übersprungen. (Ringnummer: " & oBeobachtung.RingnummerText(False, False, "") & ")", True)
                        End If
                        Return False
                    End If
                Case BaseClasses.clsEnums.eKorrekturTyp.WiederfundEsIstMitAehnlicherKoordinateVorhanden_AberEsWirdAktualisiert
                    If Not IsWiederfund Then
                        If oBeobachtung.Datum IsNot Nothing Then
                            AddErrorLog(LineNumber, ReferenzNummer, "Der Wiederfund ist bereits mit ähnlicher Koordinate in der Datenbank vorhanden und wird übersprungen. (Ringnummer: " & oBeobachtung.RingnummerText(False, False, "") & ", Datum: " & oBeobachtung.Datum.Value.ToString("dd.MM.yyyy HH:mm") & ")", True)
                        Else
                            AddErrorLog(LineNumber, ReferenzNummer, "Der Wiederfund ist bereits mit ähnlicher Koordinate in der Datenbank vorhanden und wird übersprungen. (Ringnummer: " & oBeobachtung.RingnummerText(False, False, "") & ")", True)
                        End If
                        Return False
                    End If
            End Select
        Next

        ' The second pass logs every correction that is left, with the enum description and any
        ' remark. CanImport is passed as the hint flag, so a correction that blocks the import is
        ' logged as an error and sets _HasMainErrorsData.
        For Each oItem As clsKorrekturInformationenItem In CheckBeobachtung.KorrekturData
            If oItem.Bemerkung.Trim <> "" Then
                AddErrorLog(LineNumber, ReferenzNummer, BaseClasses.clsEnums.GetEnumDescription(oItem.ID_KorrekturTyp) & " (" & oItem.Bemerkung.Trim & ")", oItem.CanImport)
            Else
                AddErrorLog(LineNumber, ReferenzNummer, BaseClasses.clsEnums.GetEnumDescription(oItem.ID_KorrekturTyp), oItem.CanImport)
            End If
            ret = ret And Result
            If Not oItem.CanImport Then
                _HasMainErrorsData = True
            End If
        Next
        ' The result is True only when the converter reported nothing and KorrekturData was empty.
        Return ret
    End Function

    ''' <summary>
    ''' Checks one item from the XML feed and uses the same True/False rule as DoCheckDataRowItem.
    ''' There is no reference label here, so every log entry gets an empty string in its place, and
    ''' the duplicate lookup always uses the XML_Online file type.
    ''' </summary>
    Private Function DoCheckXMLItem(LineNumber As Integer, oItem As XPathNodeIterator) As Boolean
        Dim Result As Boolean = False
        Dim AKnr As String
        Dim oBeobachtung As clsBirdBaseBeobachtung
        Dim ret As Boolean = True
        Dim HasErrors As Boolean = False

        CheckBeobachtung.ResetDisabledKorrekturTyp()
        ' The XML item is converted without a line number. LineNumber is only used in the log
        ' entries.
        oBeobachtung = Converter.XMLItemToBeobachtung(oItem, True)

        ' Converter messages are logged before checking for Nothing, as in the table path. Any
        ' message that is not a hint blocks this item and sets _HasMainErrorsData.
        For Each oKonvertierungError As clsConverter_Error In Converter.LastErrors

            If oKonvertierungError.Bemerkung.Trim <> "" Then
                AddErrorLog(LineNumber, "", oKonvertierungError.Message & " (" & oKonvertierungError.Bemerkung & ")", oKonvertierungError.IsHinweis)
            Else
                AddErrorLog(LineNumber, "", oKonvertierungError.Message, oKonvertierungError.IsHinweis)
            End If
            ret = ret And Result
            If Not oKonvertierungError.IsHinweis Then
                HasErrors = True
                _HasMainErrorsData = True
            End If
        Next

        If oBeobachtung Is Nothing Then
            Return False
        End If

        If HasErrors Then
            Return False
        End If


        ' With XML_Online, a ringing is looked up by the ringing lookup. Any other find type is
        ' looked up by observation with the default argument from GetAktenzeichen.
        AKnr = GetAktenzeichen(oBeobachtung, clsEnums.eTypeBirdBaseSDF.XML_Online)

        ' For the XML feed, an existing ringing is logged and the check goes on. An existing
        ' recovery is logged and leaves the method at once with False, so no further corrections
        ' are checked or logged for it.
        If AKnr.Trim <> "" Then
            Select Case oBeobachtung.ID_FundTyp
                Case BaseClasses.clsEnums.eFundTyp.Beringung
                    AddErrorLog(LineNumber, "", "Die Beringung ist bereits in der Datenbank vorhanden und wird aktualisiert. (Aktenzeichen: " & AKnr & ")", True)
                Case Else
                    AddErrorLog(LineNumber, "", "Der Wiederfund ist bereits in der Datenbank vorhanden und wird überprungen. (Aktenzeichen: " & AKnr & ")", True)
                    Return False

            End Select
            ret = ret And Result
            ' This runs only for an existing ringing. It disables the exact-duplicate correction
            ' so that the check below does not report the same match again; the other duplicate
            ' correction types stay enabled.
            CheckBeobachtung.DisabledKorrekturTyp(BaseClasses.clsEnums.eKorrekturTyp.BeringungEsIstExaktIdenitischVorhanden_AberEsWirdAktualisiert, True)
        End If

        ' The check runs with the disables that are set at this point, and its results are read
        ' from KorrekturData.
        CheckBeobachtung.Reset()
        CheckBeobachtung.CheckBirdBaseBeobachtung(oBeobachtung, False)

        ' Every correction is logged with CanImport as the hint flag. Unlike the table path, there
        ' is no duplicate pass before this that rejects the item early.
        For Each oValue As clsKorrekturInformationenItem In CheckBeobachtung.KorrekturData
            If oValue.Bemerkung.Trim <> "" Then
                AddErrorLog(LineNumber, "", BaseClasses.clsEnums.GetEnumDescription(oValue.ID_KorrekturTyp) & " (" & oValue.Bemerkung.Trim & ")", oValue.CanImport)
            Else
                AddErrorLog(LineNumber, "", BaseClasses.clsEnums.GetEnumDescription(oValue.ID_KorrekturTyp), oValue.CanImport)
            End If
            ret = ret And Result
            If Not oValue.CanImport Then
                _HasMainErrorsData = True
            End If
        Next

        ' The result is False if any converter message, existing ringing or correction was logged,
        ' because each of them applies "And Result".
        Return ret
    End Function

End Class
