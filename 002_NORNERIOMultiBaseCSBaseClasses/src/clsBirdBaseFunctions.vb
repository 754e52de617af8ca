Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.PDF
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

Public Class clsBirdBaseFunctions
    ''' <summary>
    ''' Every database method reaches connection, transaction, parameters and shared services
    ''' through this object, so it has to be set before any such call; the constructor sets it.
    ''' </summary>
    Private _App As clsApplication
    Private _LastQueryError As System.Exception = Nothing
    ''' <summary>
    ''' Value type returned by GetOrtsRegionen; because it is a Structure, each return hands the
    ''' caller a copy, so changing a returned value does not alter the cached entry.
    ''' </summary>
    Public Structure udtOrtsRegionen
        Public Land As String
        Public LandKuerzel As String
        Public Bundesland As String
        Public Kreis As String
        Public Kreisschluessel As String
        Public Ortsbezeichnung As String
    End Structure
    ''' <summary>
    ''' Cache for GetOrtsRegionen, keyed by the standard-format place GUID, or by that GUID plus "-"
    ''' and the date as dd.MM.yyyy; it only grows until ClearOrtsRegionen empties it.
    ''' </summary>
    Private _OrtsRegionen As New Dictionary(Of String, udtOrtsRegionen)
    ''' <summary>
    ''' Last result of GetAllParentsRegionen; it is disposed and replaced on the next call, so a
    ''' table handed out earlier must not be used after that.
    ''' </summary>
    Private _DataTable_Orte_Parents As DataTable = Nothing
    ''' <summary>
    ''' Point table searched by GetNearGUID_Ort; loaded lazily by GetNearGUID_Ort_Start and released
    ''' by GetNearGUID_Ort_Stop.
    ''' </summary>
    Private _DataTable_Orte_Points As DataTable = Nothing
    ''' <summary>
    ''' Last result of GetDataTableRingbestand, disposed when that method runs again.
    ''' </summary>
    Private _DataTable_Ringausgabe As DataTable = Nothing
    ''' <summary>
    ''' Last result of GetDataTableRingbestand_Abgeschrieben, disposed when that method runs again.
    ''' </summary>
    Private _DataTable_Ringausgabe_Abgeschrieben As DataTable = Nothing

    ''' <summary>
    ''' Returns the same object as _App; setting it redirects every later database call of this
    ''' instance.
    ''' </summary>
    Public Property Application() As clsApplication
        Set(ByVal value As clsApplication)
            _App = value
        End Set
        Get
            Return _App
        End Get
    End Property

#Region "'Properties"
    Public ReadOnly Property LastQueryError() As Exception
        Get
            Return _LastQueryError
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Stores the application object that the database methods use.
    ''' </summary>
    Public Sub New(Application As clsApplication)
        _App = Application
    End Sub

    ''' <summary>
    ''' Call after place or region data change, because cached entries are otherwise returned
    ''' unchanged for the lifetime of this instance.
    ''' </summary>
    Public Sub ClearOrtsRegionen()
        _OrtsRegionen?.Clear()
    End Sub

    ''' <summary>
    ''' Returns the count of years between an estimated birth year and the recovery date, or -1 when
    ''' no estimate is possible. The birth year is first taken from the ringing year minus the years
    ''' implied by the ringing age class; if that yields 0, the recovery year and recovery age class
    ''' are used the same way. Example: ringing year Y with EINJÄHRIG gives birth year Y-1; a
    ''' recovery in July of Y+3 returns (Y+3)-(Y-1)=4, one in March of Y+3 returns 3.
    ''' </summary>
    Public Function GetLebensjahr(Datum_Beringung As Nullable(Of Date), Datum_Wiederfund As Nullable(Of Date), ID_Alter_Beringung As Integer, ID_Alter_Wiederfund As Integer) As Integer
        Dim Jahr_Beringung As Integer = Nothing
        Dim Jahr_Wiederfund As Integer = Nothing

        Dim Lebensjahr_Beringung As Integer = 0

        Dim Jahr_Ermittelt As Integer = -1

        ' A recovery date is needed in every case, because both the fallback and the final month
        ' rule read it.
        If Datum_Wiederfund.HasValue = False Then Return -1

        If Datum_Beringung.HasValue = True Then
            Jahr_Beringung = Datum_Beringung.Value.Year

            ' An age code of 0 or below gives no ringing-based estimate and leads to the
            ' recovery-based fallback.
            If ID_Alter_Beringung > 0 Then
                Select Case ID_Alter_Beringung
                    ' These classes place the birth year in the ringing year itself; EINJÄHRIG to
                    ' VIERJÄHRIG subtract one to four years.
                    Case eAlterVogel.NICHTFLÜGGE, eAlterVogel.JUVENIL, eAlterVogel.SUBADULT, eAlterVogel.ADULT, eAlterVogel.DIESJÄHRIG, eAlterVogel.NESTLING_A
                        Lebensjahr_Beringung = Jahr_Beringung
                    Case eAlterVogel.EINJÄHRIG
                        Lebensjahr_Beringung = Jahr_Beringung - 1
                    Case eAlterVogel.ZWEIJÄHRIG
                        Lebensjahr_Beringung = Jahr_Beringung - 2
                    Case eAlterVogel.DREIJÄHRIG
                        Lebensjahr_Beringung = Jahr_Beringung - 3
                    Case eAlterVogel.VIERJÄHRIG
                        Lebensjahr_Beringung = Jahr_Beringung - 4
                    Case Else
                        Lebensjahr_Beringung = 0 'Keine Aussage
                End Select
            End If
        End If

        ' Reached when no ringing date exists, ID_Alter_Beringung is 0 or below, or its class is
        ' not listed; the recovery year and its age class then give the birth year, with 0 again
        ' meaning no estimate.
        If Lebensjahr_Beringung = 0 Then
            Jahr_Wiederfund = Datum_Wiederfund.Value.Year

            Select Case ID_Alter_Wiederfund
                Case eAlterVogel.NICHTFLÜGGE, eAlterVogel.JUVENIL, eAlterVogel.SUBADULT, eAlterVogel.ADULT, eAlterVogel.DIESJÄHRIG, eAlterVogel.NESTLING_A
                    Lebensjahr_Beringung = Jahr_Wiederfund
                Case eAlterVogel.EINJÄHRIG
                    Lebensjahr_Beringung = Jahr_Wiederfund - 1
                Case eAlterVogel.ZWEIJÄHRIG
                    Lebensjahr_Beringung = Jahr_Wiederfund - 2
                Case eAlterVogel.DREIJÄHRIG
                    Lebensjahr_Beringung = Jahr_Wiederfund - 3
                Case eAlterVogel.VIERJÄHRIG
                    Lebensjahr_Beringung = Jahr_Wiederfund - 4
                Case Else
                    Lebensjahr_Beringung = 0 'Keine Aussage
            End Select
        End If

        ' Recoveries from January to May count one year less than those from June onward. Example:
        ' JUVENIL found in May of the birth year Y gives Y-Y-1 = -1, the same value as no
        ' estimate, while found in June it gives 0.
        If Lebensjahr_Beringung > 0 Then
            'Es wurde über das Alter ein Jahr berechnet
            If Datum_Wiederfund.Value.Month < 6 Then
                Jahr_Ermittelt = Datum_Wiederfund.Value.Year - Lebensjahr_Beringung - 1
            Else
                Jahr_Ermittelt = Datum_Wiederfund.Value.Year - Lebensjahr_Beringung
            End If
        End If

        Return Jahr_Ermittelt
    End Function

    ''' <summary>
    ''' Recomputes ID_Ringverwendung in tblRinge for the given ring GUIDs: a ring counts as
    ''' Verwendet when a ringing record with the same number and series exists under the home
    ''' Zentrale codes or a Historienummer/Neuberingung alias names it; otherwise a stored Verloren
    ''' is kept and any other value is reset to 0. GUIDs are sent in batches and only changed rows
    ''' are updated. Returns True whenever it completes, including after a cancel.
    ''' </summary>
    Public Function CheckRingVerwendet(GUIDs_Ring As List(Of String), Optional oProgress As frmProgress = Nothing) As Boolean
        Dim oDataset As DataSet
        Dim strGUIDs_Ring As New System.Text.StringBuilder
        Dim strSQL As String = ""
        Dim ShowProgress As Boolean = False
        Dim eVerwendung As eRingverwendung
        Dim CloseProgress As Boolean = False

        ' Without a caller-supplied dialog one is created here; ShowProgress and CloseProgress
        ' then mark it as owned, so only this dialog is shown and later closed and disposed.
        If oProgress Is Nothing Then
            oProgress = New frmProgress(False)
            ShowProgress = True
            CloseProgress = True
        End If

        ' A caller-supplied dialog is reconfigured too, so its title, text, range and cancel
        ' setting are overwritten.
        With oProgress
            .Title = _App.Version.AppTitle
            .AllowCancel = True
            .InfoText = "Ringverwendung wird geprüft... Bitte warten..."
            .MinValue = 0
            ' The range counts GUIDs, not batches: PerformStep runs once per GUID, whether or not
            ' that GUID triggered a query.
            .MaxValue = GUIDs_Ring.Count
            .Increment = 1
            .IsShowMarquee = False
        End With

        If CloseProgress = True Then oProgress.Show(_App.System.MainWindow)

        For lngCounter As Integer = 0 To GUIDs_Ring.Count - 1
            'SQL Statement speichern
            If strGUIDs_Ring.Length > 0 Then
                strGUIDs_Ring.Append(",")
            End If
            ' Each GUID is formatted for the current connection and added to the comma-separated
            ' list that becomes the IN clause of the batch query.
            strGUIDs_Ring.Append(clsGlobalFunctions.FormatGUID(GUIDs_Ring(lngCounter), _App.Database.OLEDBConnection, ",", True))

            ' A batch is sent once the list grows past MaxQueryLength or the last GUID is reached,
            ' so a batch can exceed the limit by one formatted GUID; an empty GUID list never
            ' enters the loop and sends no query.
            If strGUIDs_Ring.Length > _App.Database.MaxQueryLength Or lngCounter = GUIDs_Ring.Count - 1 Then
                ' The LEFT OUTER JOINs keep ring rows without matches; tblDaten and the alias
                ' table are matched on number and series only within the home Zentrale codes, and
                ' only Historienummer and Neuberingung aliases count.
                strSQL = "SELECT tblRinge.GUID_Ring AS GUID_Ring, tblRinge.ID_Ringverwendung AS ID_Ringverwendung, " & _
                    "tblDaten.GUID_Daten AS GUID_Daten, tblRingnummerAlias.GUID_RingnummerAlias AS GUID_RingnummerAlias " & _
                    "FROM tblRinge " & _
                    "INNER JOIN tblRingserien ON tblRinge.GUID_Ringserie = tblRingserien.GUID_Ringserie " & _
                    "LEFT OUTER JOIN tblDaten ON tblRinge.Ringnummer = tblDaten.Ringnummer AND tblDaten.Zentrale IN (" & _App.NetObjects.BirdBaseZentralen.HomeZentraleInSQL & ") AND tblDaten.Ringserie = tblRingserien.Ringserie " & _
                    "AND tblDaten.ID_FundTyp=" & eFundTyp.Beringung & " " & _
                    "LEFT OUTER JOIN tblRingnummerAlias ON tblRinge.Ringnummer = tblRingnummerAlias.Alias_Ringnummer AND tblRingnummerAlias.Alias_Zentrale IN (" & _App.NetObjects.BirdBaseZentralen.HomeZentraleInSQL & ") AND tblRingnummerAlias.Alias_Ringserie = tblRingserien.Ringserie AND tblRingnummerAlias.ID_AliasTyp IN (" & eAliasTyp.Historienummer & "," & eAliasTyp.Neuberingung & ") " & _
                    "WHERE GUID_Ring IN (" & strGUIDs_Ring.ToString() & ")"
                oDataset = _App.Database.GetDataset(strSQL)
                ' Emptied right after the query, so the next GUID starts a new batch.
                strGUIDs_Ring.Clear()

                'Sofern eine Beobachtung im tblDatenZusatz bzw. einen Kombinationsring existiert,
                'so wird tblRinge.ID_Ringverwendung gesetzt.
                For Each R As DataRow In oDataset.Tables(0).Rows
                    ' 0 stands for no usage; it is compared with the stored value below, where
                    ' NULL is read as 0.
                    eVerwendung = 0

                    If clsGlobalFunctions.GUID_Empty(clsGlobalFunctions.NZ(R("GUID_Daten"), "").ToString) = False Then
                        eVerwendung = eRingverwendung.Verwendet
                    End If

                    If clsGlobalFunctions.GUID_Empty(clsGlobalFunctions.NZ(R("GUID_RingnummerAlias"), "").ToString) = False Then
                        eVerwendung = eRingverwendung.Verwendet
                    End If

                    ' A lost ring without any matching record keeps Verloren; once a record or
                    ' alias exists, Verwendet replaces Verloren.
                    If eVerwendung = 0 And clsGlobalFunctions.NZ(R("ID_Ringverwendung"), 0) = eRingverwendung.Verloren Then
                        eVerwendung = eRingverwendung.Verloren
                    End If

                    ' Only rows whose computed state differs from the stored one are written, so
                    ' Date_Changed moves only for rings whose state changes.
                    If CInt(eVerwendung) <> clsGlobalFunctions.NZ(R("ID_Ringverwendung"), 0) Then
                        strSQL = "UPDATE tblRinge SET ID_Ringverwendung=" & CInt(eVerwendung) & ", " & _
                            "Date_Changed=" & clsGlobalFunctions.FormatDate(Now(), _App.Database.OLEDBConnection, True) & " " & _
                            "WHERE GUID_Ring=" & clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(R("GUID_Ring"), "").ToString, _App.Database.OLEDBConnection, ",", True)
                        ' Runs on the application's connection and current transaction object,
                        ' like the batch query before it.
                        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, _
                                                                strSQL, _
                                                                _App.Database.CommandTimeOut, _
                                                                _App.Database.OLEDBTransaction, _
                                                                True)
                    End If
                Next
            End If
            'Fortschrittsanzeige
            If oProgress IsNot Nothing Then
                oProgress.PerformStep()
                ' Cancelling asks for confirmation; Yes leaves the loop, so GUIDs appended since
                ' the last sent batch and all later ones stay unchecked, while No resets the flag
                ' and the loop continues.
                If oProgress.IsCancelClicked = True Then
                    If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        Exit For
                    Else
                        oProgress.IsCancelClicked = False
                    End If
                End If
            End If
        Next

        ' Only the dialog created above is closed and disposed; a caller's dialog stays open.
        If ShowProgress = True Then
            oProgress?.CloseProgress()
            oProgress?.Dispose()
            oProgress = Nothing
        End If

        Return True
    End Function

    ''' <summary>
    ''' Returns new clsRingnummerData objects, one per distinct Zentrale/Ringserie/Ringnummer after
    ''' trimming and upper-casing, ordered by Zentrale, then within each Zentrale first the numeric
    ''' ring numbers of every series (series ascending, numbers ascending as integers), then the
    ''' text ring numbers of every series. Example: Z A 12, Z A 3, Z B 5, Z A X1, z a 3 gives Z A 3,
    ''' Z A 12, Z B 5, Z A X1. Only Zentrale, Ringserie and Ringnummer are set on the results; the
    ''' input objects are only read.
    ''' </summary>
    Public Function GetRingnummernSorted(oRingnummern As List(Of clsRingnummerData)) As List(Of clsRingnummerData)
        Dim lstReturnValue As New List(Of clsRingnummerData)
        Dim oRingnummer As clsRingnummerData
        Dim listZentralen As New SortedList(Of String, String)
        Dim listRingserien As New SortedList(Of String, String)
        Dim listNumbers As New SortedList(Of Integer, Integer)
        Dim listStrings As New SortedList(Of String, String)

        'Vorgefilterte Daten vorbereiten
        For Each oRingnummer In oRingnummern
            ' Collects the distinct normalized Zentrale codes; the SortedList keys, compared with
            ' its default string comparison, give the order of the Zentrale blocks.
            If listZentralen.ContainsKey(oRingnummer.Zentrale.Trim.ToUpper) = True Then
            Else
                listZentralen.Add(oRingnummer.Zentrale.Trim.ToUpper, oRingnummer.Zentrale.Trim.ToUpper)
            End If
        Next

        'Sortieren nach Zentrale - Ringserie - Ringnummer
        'Joinen nach Zentrale - Ringserie
        'Zahlen zuerst aufsteigend sortiert, danach Textfelder anhängen
        For Each strZentrale In listZentralen.Keys
            ' Series are gathered per Zentrale, so each Zentrale block lists only its own series.
            listRingserien.Clear()

            For Each oRingnummer In oRingnummern
                If strZentrale <> oRingnummer.Zentrale.Trim.ToUpper Then Continue For

                If listRingserien.ContainsKey(oRingnummer.Ringserie.Trim.ToUpper) = True Then Continue For
                listRingserien.Add(oRingnummer.Ringserie.Trim.ToUpper, oRingnummer.Ringserie.Trim.ToUpper)
            Next

            'Zahlen anhängen
            For Each strRingserie In listRingserien.Keys
                listNumbers.Clear()

                For Each oRingnummer In oRingnummern
                    If strZentrale <> oRingnummer.Zentrale.Trim.ToUpper Then Continue For
                    If strRingserie <> oRingnummer.Ringserie.Trim.ToUpper Then Continue For
                    ' Numeric ring numbers are keyed as Integer, so "007" and "7" merge into one
                    ' entry and 2 sorts before 10; CInt requires the value to fit in an Integer.
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oRingnummer.Ringnummer.Trim) = False Then Continue For

                    If listNumbers.ContainsKey(CInt(oRingnummer.Ringnummer.Trim)) = True Then Continue For
                    listNumbers.Add(CInt(oRingnummer.Ringnummer.Trim), CInt(oRingnummer.Ringnummer.Trim))
                Next

                'Zahlen anhängen
                For Each lngNumber In listNumbers.Keys
                    ' A fresh object per entry: Zentrale and Ringserie are the upper-cased keys
                    ' and the number loses leading zeros, e.g. "007" becomes "7".
                    oRingnummer = New clsRingnummerData

                    Dim oRingnummerTemp As clsRingnummerData = oRingnummer

                    With oRingnummerTemp
                        .Zentrale = strZentrale
                        .Ringserie = strRingserie
                        .Ringnummer = CStr(lngNumber)
                    End With

                    lstReturnValue.Add(oRingnummer)
                Next
            Next

            'Texte anhängen
            For Each strRingserie In listRingserien.Keys
                listStrings.Clear()

                For Each oRingnummer In oRingnummern
                    If strZentrale <> oRingnummer.Zentrale.Trim.ToUpper Then Continue For
                    If strRingserie <> oRingnummer.Ringserie.Trim.ToUpper Then Continue For
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oRingnummer.Ringnummer.Trim) = True Then Continue For

                    ' Deduplication is case-insensitive because the upper-cased value is both key
                    ' and output.
                    If listStrings.ContainsKey(oRingnummer.Ringnummer.Trim.ToUpper) = True Then Continue For
                    listStrings.Add(oRingnummer.Ringnummer.Trim.ToUpper, oRingnummer.Ringnummer.Trim.ToUpper)
                Next

                'Texte anhängen
                For Each strNamen In listStrings.Keys
                    oRingnummer = New clsRingnummerData

                    Dim oRingnummerTemp As clsRingnummerData = oRingnummer

                    With oRingnummerTemp
                        .Zentrale = strZentrale
                        .Ringserie = strRingserie
                        .Ringnummer = strNamen
                    End With

                    lstReturnValue.Add(oRingnummer)
                Next
            Next

        Next

        Return lstReturnValue
    End Function

    ''' <summary>
    ''' Turns ring numbers into one string: after sorting through GetRingnummernSorted, runs of
    ''' consecutive numbers within one Zentrale and series are gathered between oRingnummer_Start
    ''' and oRingnummer_End and written whenever a run breaks and once after the loop. Plain format
    ''' writes a run as "Z A 3 - Z A 5", joined by " + "; UseSDFFormat writes each ring of a run as
    ''' its own "+"-joined entry. Example: Z A 3, Z A 4, Z A 5, Z A 9 gives "Z A 3 - Z A 5 + Z A 9"
    ''' in plain format and four entries in SDF format.
    ''' </summary>
    Public Function GetRingnummernText(Ringnummern As List(Of clsRingnummerData), UseSDFFormat As Boolean) As String
        Dim strReturnValue As New System.Text.StringBuilder
        Dim oRingnummer As clsRingnummerData
        Dim strRingnummer_Text_Next As String = ""
        Dim strLast As String

        Dim oRingnummer_Start As clsRingnummerData = Nothing
        Dim oRingnummer_End As clsRingnummerData = Nothing

        Dim intCounterConinueousRingnummern As Integer = 0
        Dim strStep As String = ""

        Dim strRingnummer As String = ""
        Dim intArraySize As Integer = 0

        strStep = "10"

        ' An empty list returns "" before any Zentrale lookup happens.
        If Ringnummern.Count = 0 Then
            Return ""
        End If

        ' The sorted copy replaces the argument, so run detection sees normalized, deduplicated
        ' values in Zentrale and numbers-then-texts order; the caller's list is left as it was.
        Ringnummern = GetRingnummernSorted(Ringnummern)

        strStep = "20"

        For lngCounter As Integer = 0 To Ringnummern.Count - 1
            oRingnummer = Ringnummern(lngCounter)

            ' Key of the current ring in the same "Zentrale Ringserie Ringnummer" form as
            ' strRingnummer_Text_Next, so a run continues exactly when this ring equals the
            ' previous number plus one in the same Zentrale and series.
            strLast = oRingnummer.Zentrale & " " & oRingnummer.Ringserie & " " & oRingnummer.Ringnummer

            ' The first ring opens a run; for a text ring number the expected next key is "",
            ' which can never equal a key because every key contains spaces, so text entries
            ' always form runs of one.
            If lngCounter = 0 Then
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oRingnummer.Ringnummer) Then
                    strRingnummer_Text_Next = oRingnummer.Zentrale & " " & oRingnummer.Ringserie & " " & (CDbl(oRingnummer.Ringnummer) + 1).ToString
                Else
                    strRingnummer_Text_Next = ""
                End If
                intCounterConinueousRingnummern = 1
                oRingnummer_Start = oRingnummer
                oRingnummer_End = oRingnummer
            Else
                strStep = "30"

                If strRingnummer_Text_Next = strLast Then
                    'FortlaufendeRingnummer
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oRingnummer.Ringnummer) Then
                        strRingnummer_Text_Next = oRingnummer.Zentrale & " " & oRingnummer.Ringserie & " " & (CDbl(oRingnummer.Ringnummer) + 1).ToString
                    Else
                        strRingnummer_Text_Next = ""
                    End If
                    intCounterConinueousRingnummern = intCounterConinueousRingnummern + 1
                    oRingnummer_End = oRingnummer
                Else
                    'Neue Ringnummer, alte Beobachtung abspeichern

                    strStep = "40"

                    ' SDF output of the finished run: numeric start and end expand to every number
                    ' in between, each as its own entry; otherwise only the start value is
                    ' written.
                    If UseSDFFormat = True Then
                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oRingnummer_Start.Ringnummer.Trim()) AndAlso NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oRingnummer_End.Ringnummer.Trim()) Then
                            For lngRingnummer As Integer = CInt(oRingnummer_Start.Ringnummer.Trim) To CInt(oRingnummer_End.Ringnummer.Trim)
                                strRingnummer = oRingnummer_Start.Ringserie
                                ' A series of "k.a." in any case is written as empty, which also
                                ' widens the number field to the full 9 characters.
                                If strRingnummer.Trim.ToLower = "k.a." Then strRingnummer = ""

                                intArraySize = 9 - strRingnummer.Length

                                If strReturnValue.Length > 0 Then strReturnValue.Append("+")
                                ' The Zentrale is looked up through the indexer; entries of the
                                ' home Zentrale carry no Zentrale code, all others start with the
                                ' trimmed upper-case code.
                                If Application.NetObjects.BirdBaseZentralen(oRingnummer_Start.Zentrale.Trim.ToUpper).IsHomeZentrale = False Then
                                    strReturnValue.Append(oRingnummer_Start.Zentrale.Trim.ToUpper)
                                End If
                                ' The series is written at its own length, then the number is
                                ' fitted by SetLineText into 9 minus the series length characters
                                ' with "0" as fill, e.g. series "AB" leaves 7 characters for the
                                ' number.
                                strReturnValue.Append(clsGlobalFunctions.SetLineText(strRingnummer, strRingnummer.Length, False, " "))
                                strReturnValue.Append(clsGlobalFunctions.SetLineText(lngRingnummer.ToString, intArraySize, True, "0"))
                            Next
                        Else
                            strRingnummer = oRingnummer_Start.Ringserie
                            If strRingnummer.Trim.ToLower = "k.a." Then strRingnummer = ""

                            intArraySize = 9 - strRingnummer.Length

                            If strReturnValue.Length > 0 Then strReturnValue.Append("+")
                            If Application.NetObjects.BirdBaseZentralen(oRingnummer_Start.Zentrale.Trim.ToUpper).IsHomeZentrale = False Then
                                strReturnValue.Append(oRingnummer_Start.Zentrale.Trim.ToUpper)
                            End If
                            strReturnValue.Append(clsGlobalFunctions.SetLineText(strRingnummer, strRingnummer.Length, False, " "))
                            strReturnValue.Append(clsGlobalFunctions.SetLineText(oRingnummer_Start.Ringnummer.ToString, intArraySize, True, "0"))
                        End If
                    Else
                        ' Plain output: a run of one writes a single key, a longer run writes
                        ' start and end keys joined by " - ".
                        If strReturnValue.Length > 0 Then strReturnValue.Append(" + ")

                        If intCounterConinueousRingnummern = 1 Then
                            strReturnValue.Append(oRingnummer_Start.Zentrale & " " & oRingnummer_Start.Ringserie & " " & oRingnummer_Start.Ringnummer)
                        Else
                            strReturnValue.Append(oRingnummer_Start.Zentrale & " " & oRingnummer_Start.Ringserie & " " & oRingnummer_Start.Ringnummer & " - " & oRingnummer_End.Zentrale & " " & oRingnummer_End.Ringserie & " " & oRingnummer_End.Ringnummer)
                        End If
                    End If

                    strStep = "50"

                    ' The current ring, which broke the previous run, starts the next run with its
                    ' own expected successor.
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oRingnummer.Ringnummer) Then
                        strRingnummer_Text_Next = oRingnummer.Zentrale & " " & oRingnummer.Ringserie & " " & (CInt(oRingnummer.Ringnummer.Trim) + 1).ToString
                    Else
                        strRingnummer_Text_Next = ""
                    End If
                    intCounterConinueousRingnummern = 1

                    oRingnummer_Start = oRingnummer
                    oRingnummer_End = oRingnummer
                End If
            End If
        Next

        strStep = "60"

        ' The last run is still open when the loop ends and is written here with the same rules;
        ' without this block the final ring or range would be missing from the result.
        If UseSDFFormat = True Then
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oRingnummer_Start.Ringnummer.Trim()) AndAlso NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oRingnummer_End.Ringnummer.Trim()) Then
                For lngRingnummer As Integer = CInt(oRingnummer_Start.Ringnummer.Trim) To CInt(oRingnummer_End.Ringnummer.Trim)
                    strRingnummer = oRingnummer_Start.Ringserie
                    If strRingnummer.Trim.ToLower = "k.a." Then strRingnummer = ""

                    intArraySize = 9 - strRingnummer.Length

                    If strReturnValue.Length > 0 Then strReturnValue.Append("+")
                    If Application.NetObjects.BirdBaseZentralen(oRingnummer_Start.Zentrale.Trim.ToUpper).IsHomeZentrale = False Then
                        strReturnValue.Append(oRingnummer_Start.Zentrale.Trim.ToUpper)
                    End If
                    strReturnValue.Append(clsGlobalFunctions.SetLineText(strRingnummer, strRingnummer.Length, False, " "))
                    strReturnValue.Append(clsGlobalFunctions.SetLineText(lngRingnummer.ToString, intArraySize, True, "0"))
                Next
            Else
                strRingnummer = oRingnummer_Start.Ringserie
                If strRingnummer.Trim.ToLower = "k.a." Then strRingnummer = ""

                intArraySize = 9 - strRingnummer.Length

                If strReturnValue.Length > 0 Then strReturnValue.Append("+")
                If Application.NetObjects.BirdBaseZentralen(oRingnummer_Start.Zentrale.Trim.ToUpper).IsHomeZentrale = False Then
                    strReturnValue.Append(oRingnummer_Start.Zentrale.Trim.ToUpper)
                End If
                strReturnValue.Append(clsGlobalFunctions.SetLineText(strRingnummer, strRingnummer.Length, False, " "))
                strReturnValue.Append(clsGlobalFunctions.SetLineText(oRingnummer_Start.Ringnummer.ToString, intArraySize, True, "0"))
            End If
        Else
            If strReturnValue.Length > 0 Then strReturnValue.Append(" + ")

            If intCounterConinueousRingnummern = 1 Then
                strReturnValue.Append(oRingnummer_Start.Zentrale & " " & oRingnummer_Start.Ringserie & " " & oRingnummer_Start.Ringnummer)
            Else
                strReturnValue.Append(oRingnummer_Start.Zentrale & " " & oRingnummer_Start.Ringserie & " " & oRingnummer_Start.Ringnummer & " - " & oRingnummer_End.Zentrale & " " & oRingnummer_End.Ringserie & " " & oRingnummer_End.Ringnummer)
            End If
        End If

        strStep = "70"

        Return strReturnValue.ToString()
    End Function

    ''' <summary>
    ''' Builds a PDF file name without extension from the letter type. Example: RingnummerText "Z A
    ''' 5" and Aktenzeichen "WH42/X" for a Beringerbrief give "Z-A-5_WH42-X_B_" followed by today as
    ''' yyyyMMdd.
    ''' </summary>
    Public Function GetPDFFileName(Aktenzeichen As String, RingnummerText As String, Code_Beringer As String, ImportFileName As String, ID_Brieftyp As eBrieftypen) As String
        Dim strReturnValue As String = ""

        ' Slashes, backslashes and spaces become "-" so the values can be part of a file name;
        ' both strings must not be Nothing because Replace is called on them.
        Aktenzeichen = Aktenzeichen.Replace("/", "-")
        Aktenzeichen = Aktenzeichen.Replace("\", "-")
        Aktenzeichen = Aktenzeichen.Replace(" ", "-")

        RingnummerText = RingnummerText.Replace("/", "-")
        RingnummerText = RingnummerText.Replace("\", "-")
        RingnummerText = RingnummerText.Replace(" ", "-")

        ' Each letter type adds its own short code (AB, AZ, B, E, F, FL, FR) between file number
        ' and date, so names of different letters for the same ring differ.
        Select Case ID_Brieftyp
            Case eBrieftypen.AnforderungBeringer
                strReturnValue = RingnummerText & "_" & Aktenzeichen & "_AB_" & Now.ToString("yyyyMMdd")
            Case eBrieftypen.AnforderungZentrale
                strReturnValue = RingnummerText & "_" & Aktenzeichen & "_AZ_" & Now.ToString("yyyyMMdd")
            Case eBrieftypen.Beringerbrief
                strReturnValue = RingnummerText & "_" & Aktenzeichen & "_B_" & Now.ToString("yyyyMMdd")
            Case eBrieftypen.Entschuldigungsschreiben
                strReturnValue = RingnummerText & "_" & Aktenzeichen & "_E_" & Now.ToString("yyyyMMdd")
            Case eBrieftypen.Fundbestaetigung
                strReturnValue = RingnummerText & "_" & Aktenzeichen & "_F_" & Now.ToString("yyyyMMdd")
            Case eBrieftypen.FundmeldungNotHomeZentraleByLocation
                strReturnValue = RingnummerText & "_" & Aktenzeichen & "_FL_" & Now.ToString("yyyyMMdd")
            Case eBrieftypen.FundmeldungNotHomeZentraleByRing
                strReturnValue = RingnummerText & "_" & Aktenzeichen & "_FR_" & Now.ToString("yyyyMMdd")
            Case eBrieftypen.Kontrollliste
                ' Kontrollliste ignores ring text, file number and date and uses only the base
                ' name of ImportFileName.
                strReturnValue = "Kontrollliste_" & IO.Path.GetFileNameWithoutExtension(ImportFileName)
            Case eBrieftypen.Ringbestandsmeldung
                ' Ringbestandsmeldung uses the trimmed Code_Beringer and writes the date in
                ' ddMMyyyy order, unlike the yyyyMMdd used by the other types.
                strReturnValue = "Ringbestand_" & Code_Beringer.Trim & "_" & Now.ToString("ddMMyyyy")
        End Select

        ' A letter type without a case returns an empty name.
        Return strReturnValue
    End Function

    ''' <summary>
    ''' Rounds both decimal-degree values in place to the nearest whole arc minute and returns True.
    ''' Each value is split into degrees, minutes and seconds by Dezimalgrad2Grad, seconds of 30 or
    ''' more raise the minute, a minute of 60 carries into the degree, and the sign is restored
    ''' before Grad2Dezimalgrad rebuilds the value with zero seconds. Example: 10°59'40" becomes
    ''' 11°00', 10°29'29" becomes 10°29'.
    ''' </summary>
    Public Function SetNextCoordWithoutSeconds(ByRef xWGS84 As Double, ByRef yWGS84 As Double) As Boolean
        Dim X_Neg As Boolean = False
        Dim Y_Neg As Boolean = False

        Dim X_Grad, X_Minuten, X_Sekunden As Integer
        Dim Y_Grad, Y_Minuten, Y_Sekunden As Integer

        Dim dblValue_X As Double = xWGS84
        Dim dblValue_Y As Double = yWGS84

        Dim decMilliSekunden As Decimal

        Call Standard.GIS.clsFunctions.Dezimalgrad2Grad(dblValue_X, X_Grad, X_Minuten, X_Sekunden, decMilliSekunden)
        Call Standard.GIS.clsFunctions.Dezimalgrad2Grad(dblValue_Y, Y_Grad, Y_Minuten, Y_Sekunden, decMilliSekunden)

        ' The sign is taken from the degree part and removed, so the carry below works on positive
        ' values; it is reapplied before the conversion back.
        If X_Grad < 0 Then
            X_Neg = True
        End If

        If Y_Grad < 0 Then
            Y_Neg = True
        End If

        X_Grad = Math.Abs(X_Grad)
        Y_Grad = Math.Abs(Y_Grad)

        ' Seconds of 30 or more round the minute up; smaller seconds are dropped.
        If X_Sekunden >= 30 Then 'Dann ist das X_Minuten + 1 (aufgerundet) ==> Nächste X_Minute
            X_Minuten += 1
        End If

        If Y_Sekunden >= 30 Then 'Dann ist das Y_Minuten + 1 (aufgerundet) ==> Nächste Y_Minute
            Y_Minuten += 1
        End If

        'Grad, minuten, Sekunden sind jetzt konsistent und müssen in das Format kommen, 
        'das dem BirdBase entspricht
        If X_Minuten >= 60 Then
            X_Grad += 1
            X_Minuten -= 60
        End If

        If Y_Minuten >= 60 Then
            Y_Grad += 1
            Y_Minuten -= 60
        End If

        If X_Neg = True Then X_Grad *= -1
        If Y_Neg = True Then Y_Grad *= -1

        xWGS84 = Standard.GIS.clsFunctions.Grad2Dezimalgrad(X_Grad, X_Minuten, 0, 0)
        yWGS84 = Standard.GIS.clsFunctions.Grad2Dezimalgrad(Y_Grad, Y_Minuten, 0, 0)

        Return True
    End Function

    ''' <summary>
    ''' Builds the German confirmation text shown when the nearest place found for a coordinate
    ''' differs from the place in use. Each side comes from a clsOrt object if given, otherwise from
    ''' tblGeometrie by GUID; if either side has neither, the result is "". The Application
    ''' parameter is used only to format coordinates, while the lookups go through _App.
    ''' </summary>
    Public Function GetQueryTextNewOrt(Application As clsApplication,
                                        Optional Ort_OldOrt As clsOrt = Nothing,
                                        Optional Ort_NewOrt As clsOrt = Nothing,
                                        Optional GUID_Ort_OldOrt As String = "",
                                        Optional GUID_Ort_NewOrt As String = "") As String
        Dim strOldOrtsbezeichnung As String
        Dim strNewOrtsbezeichnung As String

        Dim dblOldxWGS84 As Double
        Dim dblNewxWGS84 As Double

        Dim dblOldyWGS84 As Double
        Dim dblNewyWGS84 As Double

        Dim strText As New System.Text.StringBuilder

        ' The object takes precedence: when Ort_OldOrt is set, GUID_Ort_OldOrt is ignored.
        If Ort_OldOrt IsNot Nothing Then
            strOldOrtsbezeichnung = Ort_OldOrt.Ortsbezeichnung
            dblOldxWGS84 = Ort_OldOrt.xWGS84
            dblOldyWGS84 = Ort_OldOrt.yWGS84
        Else
            If GUID_Empty(GUID_Ort_OldOrt) = False Then
                ' Three separate DLookups read name, x and y for the same GUID; a missing row
                ' gives an empty name and 0 coordinates.
                strOldOrtsbezeichnung = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection,
                                                "Ortsbezeichnung",
                                                "tblGeometrie",
                                                "GUID_Ort=" & clsGlobalFunctions.FormatGUID(GUID_Ort_OldOrt, _App.Database.OLEDBConnection, ",", True),
                                                _App.Database.CommandTimeOut,
                                                _App.Database.OLEDBTransaction,
                                                True), "")
                ' The looked-up value is turned into text with "." replaced by "," and parsed by
                ' CDbl_DE, so a value rendered with a decimal point still parses as a German
                ' decimal.
                dblOldxWGS84 = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection,
                                                "xWGS84",
                                                "tblGeometrie",
                                                "GUID_Ort=" & clsGlobalFunctions.FormatGUID(GUID_Ort_OldOrt, _App.Database.OLEDBConnection, ",", True),
                                                _App.Database.CommandTimeOut,
                                                _App.Database.OLEDBTransaction,
                                                True), 0).ToString.Replace(".", ","))
                dblOldyWGS84 = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection,
                                                "yWGS84",
                                                "tblGeometrie",
                                                "GUID_Ort=" & clsGlobalFunctions.FormatGUID(GUID_Ort_OldOrt, _App.Database.OLEDBConnection, ",", True),
                                                _App.Database.CommandTimeOut,
                                                _App.Database.OLEDBTransaction,
                                                True), 0).ToString.Replace(".", ","))
            Else
                Return ""
            End If
        End If

        ' The new place follows the same rules as the old one: object first, then GUID, else "".
        If Ort_NewOrt IsNot Nothing Then
            strNewOrtsbezeichnung = Ort_NewOrt.Ortsbezeichnung
            dblNewxWGS84 = Ort_NewOrt.xWGS84
            dblNewyWGS84 = Ort_NewOrt.yWGS84
        Else
            If GUID_Empty(GUID_Ort_NewOrt) = False Then
                strNewOrtsbezeichnung = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection,
                                                "Ortsbezeichnung",
                                                "tblGeometrie",
                                                "GUID_Ort=" & clsGlobalFunctions.FormatGUID(GUID_Ort_NewOrt, _App.Database.OLEDBConnection, ",", True),
                                                _App.Database.CommandTimeOut,
                                                _App.Database.OLEDBTransaction,
                                                True), "")
                dblNewxWGS84 = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection,
                                                "xWGS84",
                                                "tblGeometrie",
                                                "GUID_Ort=" & clsGlobalFunctions.FormatGUID(GUID_Ort_NewOrt, _App.Database.OLEDBConnection, ",", True),
                                                _App.Database.CommandTimeOut,
                                                _App.Database.OLEDBTransaction,
                                                True), 0).ToString.Replace(".", ","))
                dblNewyWGS84 = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection,
                                                "yWGS84",
                                                "tblGeometrie",
                                                "GUID_Ort=" & clsGlobalFunctions.FormatGUID(GUID_Ort_NewOrt, _App.Database.OLEDBConnection, ",", True),
                                                _App.Database.CommandTimeOut,
                                                _App.Database.OLEDBTransaction,
                                                True), 0).ToString.Replace(".", ","))
            Else
                Return ""
            End If
        End If

        strText.Append("Der für die ermittelte Koordinate nächstgelegene Ort weicht vom bisher verwendeten Ort ab." & vbNewLine & vbNewLine)
        strText.Append("Bisheriger Ort: " & vbNewLine)
        strText.Append(strOldOrtsbezeichnung & vbNewLine)
        ' Each coordinate line writes y before x, each passed to Dezimalgrad2GradString_Ex with
        ' its own flag value.
        strText.Append(Application.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(dblOldyWGS84, True) & ", ")
        strText.Append(Application.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(dblOldxWGS84, False) & vbNewLine & vbNewLine)
        strText.Append("Neuer Ort: " & vbNewLine)
        strText.Append(strNewOrtsbezeichnung & vbNewLine)
        strText.Append(Application.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(dblNewyWGS84, True) & ", ")
        strText.Append(Application.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(dblNewxWGS84, False) & vbNewLine & vbNewLine)
        strText.Append("Möchten Sie den neu ermittelten Ort verwenden?")

        Return strText.ToString
    End Function

    ''' <summary>
    ''' Returns the SELECT and FROM part of the observation query with no WHERE or ORDER BY, so
    ''' callers append their own filter. The base column list joins tblDatenZusatz, tblGeometrie and
    ''' the Sonderkennzeichen alias; ExtendedDataTable adds display texts from lookup tables, counts
    ''' of correction entries and of letters without Date_Druck, and fixed placeholder columns.
    ''' </summary>
    Public Function GetBeobachtungenSQL(ExtendedDataTable As Boolean) As String
        Dim strSQL As New System.Text.StringBuilder
        Dim blnExtended_DataTable As Boolean = ExtendedDataTable

        strSQL.Append("SELECT tblDaten.GUID_Daten AS GUID_Daten,tblDaten.ID_FundTyp AS ID_FundTyp,tblDaten.Ringnummer AS Ringnummer,tblDaten.RingnummerText AS RingnummerText,")
        strSQL.Append("tblDaten.GUID_Beobachter AS GUID_Beobachter,tblDaten.GUID_Datenbankherkunft AS GUID_Datenbankherkunft,tblDaten.GUID_Ort AS GUID_Ort,tblDaten.ID_Art AS ID_Art,tblDaten.Flag_LastImport AS Flag_LastImport,")
        strSQL.Append("tblDaten.xWGS84 AS xWGS84,tblDaten.yWGS84 AS yWGS84,tblDaten.Datum AS Datum,tblDaten.Bemerkung AS Bemerkung,")
        strSQL.Append("tblDaten.Zentrale AS Zentrale,tblDaten.Ringserie AS Ringserie,tblDaten.ID_GenauigkeitDatum AS ID_GenauigkeitDatum,tblDatenZusatz.DatumWiedervorlage AS DatumWiedervorlage,")
        strSQL.Append("tblDaten.ID_GenauigkeitAnzahl AS ID_GenauigkeitAnzahl,tblDaten.Vector_Grad AS Vector_Grad,tblDaten.Vector_Meter AS Vector_Meter,tblDaten.ID_Qualitaet,")
        strSQL.Append("tblDaten.GUID_Herkunft AS GUID_Herkunft,tblDaten.GUID_Datenbankherkunft AS GUID_Datenbankherkunft,tblDatenZusatz.ID_Art_Wirtsvogel AS ID_Art_Wirtsvogel,tblDatenZusatz.ID_Fundzustand AS ID_Fundzustand,tblDatenZusatz.Flag_Benachrichtigt AS Flag_Gedruckt,")
        strSQL.Append("tblDatenZusatz.ID_Fundursache AS ID_Fundursache,tblDatenZusatz.ID_Fundstatus AS ID_Fundstatus,tblDatenZusatz.ID_Bearbeitungsstatus AS ID_Bearbeitungsstatus,tblDatenZusatz.ID_BStatus_1 AS ID_BStatus_1,")
        strSQL.Append("tblDatenZusatz.ID_BStatus_2 AS ID_BStatus_2,tblDaten.ID_Alter AS ID_Alter,tblDatenZusatz.ID_BStatus_3 AS ID_BStatus_3,")
        strSQL.Append("tblDatenZusatz.ID_BStatus_4 AS ID_BStatus_4,tblDatenZusatz.ID_VerifikationRing AS ID_VerifikationRing,tblDatenZusatz.Brutnummer AS Brutnummer,tblDatenZusatz.AnzahlUnberingt AS AnzahlUnberingt,")
        strSQL.Append("tblDaten.Masse AS Masse,tblDatenZusatz.LenFluegel AS LenFluegel,tblDatenZusatz.LenTeilfeder AS LenTeilfeder,tblDatenZusatz.Fett AS Fett,tblDatenZusatz.Muskel AS Muskel,")
        strSQL.Append("tblDaten.Ortsbezeichnung AS Ortsbezeichnung,tblGeometrie.Ortsbezeichnung AS Fundort,tblDatenZusatz.ID_Vorgang AS ID_Vorgang,")
        strSQL.Append("tblDatenZusatz.Aktenzeichen AS Aktenzeichen,tblDatenZusatz.ID_Geschlecht AS ID_Geschlecht,tblDaten.ID_Toleranz AS ID_Toleranz,")
        strSQL.Append("tblSonderkennzeichen.ID_ArtSonderkennzeichen AS ID_ArtSonderkennzeichen,tblSonderkennzeichen.ID_InhaltSonderkennzeichen AS ID_InhaltSonderkennzeichen,")
        strSQL.Append("tblSonderkennzeichen.Sonderkennzeichen AS Sonderkennzeichen,tblSonderkennzeichen.GUID_RingnummerAlias AS GUID_RingnummerAlias,")
        strSQL.Append("tblDatenZusatz.Flag_DataValid AS Flag_DataValid,tblDatenZusatz.Flag_KorrekturDataValid AS Flag_KorrekturDataValid,tblDatenZusatz.Flag_DruckstatusValid AS Flag_DruckstatusValid,tblDatenZusatz.Flag_Benachrichtigt AS Flag_Gedruckt,tblDatenZusatz.Flag_CoordsLocked AS Flag_CoordsLocked,tblDatenZusatz.Zeitdifferenz AS Zeitdifferenz,tblDatenZusatz.Tagesdifferenz AS Tagesdifferenz,")
        strSQL.Append("tblDatenZusatz.Flugstrecke AS Flugstrecke,tblDatenZusatz.Flugrichtung AS Flugrichtung,tblDatenZusatz.wwZeitdifferenz AS wwZeitdifferenz,")
        strSQL.Append("tblDatenZusatz.wwTagesdifferenz AS wwTagesdifferenz,tblDatenZusatz.wwFlugstrecke AS wwFlugstrecke,tblDatenZusatz.wwFlugrichtung AS wwFlugrichtung,")

        ' GUID_Nest is the smallest nest reference of the record, so several nest links still give
        ' one value; for PostgreSQL the GUID is cast to text before MIN, other systems apply MIN
        ' to the column directly.
        Select Case Application.Database.DBMS
            Case eDBMS.ePostGreSQL
                strSQL.Append("(SELECT MIN(tblNestverweise.GUID_Nest::text) FROM tblNestVerweise WHERE tblNestverweise.GUID_Daten = tblDaten.GUID_Daten) AS GUID_Nest ")
            Case Else
                strSQL.Append("(SELECT MIN(tblNestverweise.GUID_Nest) FROM tblNestVerweise WHERE tblNestverweise.GUID_Daten = tblDaten.GUID_Daten) AS GUID_Nest ")
        End Select

        If blnExtended_DataTable = True Then
            ' Placeholder columns with fixed empty or 0 values give the extended result its column
            ' set; the query itself does not fill them.
            strSQL.Append(",'' AS RingnummerLeben,0 AS ID_RingtypLeben,'' AS RingtypLeben, '' AS Datenbankherkunft")
            strSQL.Append(",tblFundTyp.ItemValue AS Fundtyp, tblGenauigkeitDatum.ItemValue AS GenauigkeitDatum, tblGenauigkeitAnzahl.ItemValue AS GenauigkeitAnzahl,tblQualitaet.Qualitaet AS Qualitaet")
            strSQL.Append(",tblBeobachter.Beobachter AS Beobachter, tblArten.Art_German AS Art_German, tblArten.Art_Wissenschaftlich AS Art_Wissenschaftlich")
            strSQL.Append(",tblArten.Autor AS Autor, tblArten.Art_BirdBase AS Art_BirdBase, tblHerkunft.Herkunft AS Herkunft, tblArtWirtsvogel.Art_Wissenschaftlich AS Art_Wissenschaftlich_Wirtsvogel")
            strSQL.Append(",tblArtWirtsvogel.Art_BirdBase AS Art_BirdBase_Wirtsvogel, tblAlter.Altersdefinition AS Altersdefinition, tblToleranz.BirdBase AS Toleranz")
            strSQL.Append(",tblFundzustand.ItemValue AS Fundzustand, tblBearbeitungsstatus.ItemValue AS Bearbeitungsstatus, tblFundursache.ItemValue AS Fundursache, tblFundstatus.ItemValue AS Fundstatus")
            strSQL.Append(",tblBStatus_1.ItemValue AS BStatus_1, tblBStatus_2.ItemValue AS BStatus_2, tblBStatus_3.ItemValue AS BStatus_3, tblBStatus_4.ItemValue AS BStatus_4")
            strSQL.Append(",tblVerifikationRing.ItemValue AS VerifikationRing, tblArtSonderkennzeichen.ItemValue AS ArtSonderkennzeichen, tblInhaltSonderkennzeichen.ItemValue AS InhaltSonderkennzeichen")
            strSQL.Append(",tblRingnummerAlias.Alias_Zentrale,tblRingnummerAlias.Alias_Ringserie, tblRingnummerAlias.Alias_Ringnummer, tblRingnummerAlias.ID_AliasTyp")
            ' Correlated subqueries run per row, counting tblKorrekturInformationen entries and
            ' tblBriefe rows with Date_Druck NULL for the record.
            strSQL.Append(",(SELECT COUNT(*) FROM tblKorrekturInformationen WHERE tblKorrekturInformationen.GUID_Daten=tblDaten.GUID_Daten) AS CountFehler")
            strSQL.Append(",(SELECT COUNT(*) FROM tblBriefe WHERE tblBriefe.GUID_Daten=tblDaten.GUID_Daten AND Date_Druck IS NULL) AS CountDruckpflicht")
        End If

        strSQL.Append(" FROM tblDaten ")
        strSQL.Append("LEFT OUTER JOIN tblDatenZusatz On tblDaten.GUID_Daten=tblDatenZusatz.GUID_Daten ")
        strSQL.Append("LEFT OUTER JOIN tblGeometrie ON tblDaten.GUID_Ort=tblGeometrie.GUID_Ort ")
        ' tblRingnummerAlias is joined under the name tblSonderkennzeichen and limited to the
        ' Sonderkennzeichen type, so this join brings in no other alias types.
        strSQL.Append("LEFT OUTER JOIN tblRingnummerAlias tblSonderkennzeichen ON tblDaten.GUID_Daten=tblSonderkennzeichen.GUID_Daten AND tblSonderkennzeichen.ID_AliasTyp=" & eAliasTyp.Sonderkennzeichen & " ")

        If blnExtended_DataTable = True Then
            strSQL.Append("LEFT OUTER JOIN tblArten ON tblDaten.ID_Art=tblArten.ID_Art ")
            strSQL.Append("LEFT OUTER JOIN tblArten tblArtWirtsvogel ON tblDatenZusatz.ID_Art_Wirtsvogel=tblArtWirtsvogel.ID_Art ")
            strSQL.Append("LEFT OUTER JOIN tblAlter ON tblDaten.ID_Alter=tblAlter.ID_Alter ")
            strSQL.Append("LEFT OUTER JOIN tblToleranz ON tblDaten.ID_Toleranz=tblToleranz.ID_Toleranz ")
            strSQL.Append("LEFT OUTER JOIN tblQualitaet ON tblDaten.ID_Qualitaet=tblQualitaet.ID_Qualitaet ")
            strSQL.Append("LEFT OUTER JOIN tblBeobachter ON tblDaten.GUID_Beobachter=tblBeobachter.GUID_Beobachter ")
            strSQL.Append("LEFT OUTER JOIN tblHerkunft ON tblDaten.GUID_Herkunft=tblHerkunft.GUID_Herkunft ")
            ' A second join of tblRingnummerAlias under its own name covers only Neuberingung and
            ' Historienummer; a record with several such aliases appears once per alias row.
            strSQL.Append("LEFT OUTER JOIN tblRingnummerAlias ON tblDaten.GUID_Daten=tblRingnummerAlias.GUID_Daten And tblRingnummerAlias.ID_AliasTyp IN (" & eAliasTyp.Neuberingung & "," & eAliasTyp.Historienummer & ") ")
            ' tblUserRefList is joined once per lookup column under a different name, each
            ' matching ID_URef to its own ID column.
            strSQL.Append("LEFT OUTER JOIN tblUserRefList tblFundTyp ON tblDaten.ID_FundTyp=tblFundTyp.ID_URef ")
            strSQL.Append("LEFT OUTER JOIN tblUserRefList tblGenauigkeitDatum ON tblDaten.ID_GenauigkeitDatum=tblGenauigkeitDatum.ID_URef ")
            strSQL.Append("LEFT OUTER JOIN tblUserRefList tblGenauigkeitAnzahl ON tblDaten.ID_GenauigkeitAnzahl=tblGenauigkeitAnzahl.ID_URef ")
            strSQL.Append("LEFT OUTER JOIN tblUserRefList tblFundzustand ON tblDatenZusatz.ID_Fundzustand=tblFundzustand.ID_URef ")
            strSQL.Append("LEFT OUTER JOIN tblUserRefList tblFundursache ON tblDatenZusatz.ID_Fundursache=tblFundursache.ID_URef ")
            strSQL.Append("LEFT OUTER JOIN tblUserRefList tblFundstatus ON tblDatenZusatz.ID_Fundstatus=tblFundstatus.ID_URef ")
            strSQL.Append("LEFT OUTER JOIN tblUserRefList tblBearbeitungsstatus ON tblDatenZusatz.ID_Bearbeitungsstatus=tblBearbeitungsstatus.ID_URef ")
            strSQL.Append("LEFT OUTER JOIN tblUserRefList tblBStatus_1 ON tblDatenZusatz.ID_BStatus_1=tblBStatus_1.ID_URef ")
            strSQL.Append("LEFT OUTER JOIN tblUserRefList tblBStatus_2 ON tblDatenZusatz.ID_BStatus_2=tblBStatus_2.ID_URef ")
            strSQL.Append("LEFT OUTER JOIN tblUserRefList tblBStatus_3 ON tblDatenZusatz.ID_BStatus_3=tblBStatus_3.ID_URef ")
            strSQL.Append("LEFT OUTER JOIN tblUserRefList tblBStatus_4 ON tblDatenZusatz.ID_BStatus_4=tblBStatus_4.ID_URef ")
            strSQL.Append("LEFT OUTER JOIN tblUserRefList tblVerifikationRing ON tblDatenZusatz.ID_VerifikationRing=tblVerifikationRing.ID_URef ")
            strSQL.Append("LEFT OUTER JOIN tblUserRefList tblArtSonderkennzeichen ON tblSonderkennzeichen.ID_ArtSonderkennzeichen=tblArtSonderkennzeichen.ID_URef ")
            strSQL.Append("LEFT OUTER JOIN tblUserRefList tblInhaltSonderkennzeichen ON tblSonderkennzeichen.ID_InhaltSonderkennzeichen=tblInhaltSonderkennzeichen.ID_URef ")
        End If

        Return strSQL.ToString
    End Function

    ''' <summary>
    ''' Loads regions with ID_Regiontyp 5, 3 and 2 that are valid, flagged Flag_BirdBaseRegion and
    ''' not deleted, labels them 'Kreis', 'Bundesland' and 'Land', and adds the name of each parent
    ''' region. The result is kept in _DataTable_Orte_Parents and the previous table is disposed, so
    ''' a table returned by an earlier call must not be used after calling this again.
    ''' </summary>
    Public Function GetAllParentsRegionen() As DataTable
        Dim strQuery As New System.Text.StringBuilder

        strQuery.Append("SELECT tblRegionen.GUID_Region AS GUID_Region, tblRegionen.Region AS Region, 'Kreis' AS Regiontyp, ")
        strQuery.Append("tblRegionen.Kuerzel AS Kürzel, tblParent.Region AS Übergeordnet, tblRegionen.Datum_Start AS GueltigAb ")
        strQuery.Append("FROM tblRegionen ")
        strQuery.Append("LEFT OUTER JOIN tblRegionen tblParent ON tblRegionen.GUID_Parent = tblParent.GUID_Region ")
        strQuery.Append("WHERE ")
        strQuery.Append("tblRegionen.ID_Regiontyp=5 AND tblRegionen.Flag_Valid=1 AND tblRegionen.Flag_BirdBaseRegion=1 AND tblRegionen.Flag_Deleted=0 ")
        ' UNION drops identical rows across the three parts; columns line up by position.
        strQuery.Append("UNION ")
        strQuery.Append("SELECT tblRegionen.GUID_Region AS GUID_Region, tblRegionen.Region AS Region, 'Bundesland' AS Regiontyp, ")
        strQuery.Append("tblRegionen.Kuerzel AS Kürzel, tblParent.Region AS Übergeordnet, tblRegionen.Datum_Start AS GueltigAb ")
        strQuery.Append("FROM tblRegionen ")
        strQuery.Append("LEFT OUTER JOIN tblRegionen tblParent ON tblRegionen.GUID_Parent = tblParent.GUID_Region ")
        strQuery.Append("WHERE ")
        strQuery.Append("tblRegionen.ID_Regiontyp=3 AND tblRegionen.Flag_Valid=1 AND tblRegionen.Flag_BirdBaseRegion=1 AND tblRegionen.Flag_Deleted=0 ")
        strQuery.Append("UNION ")
        strQuery.Append("SELECT tblRegionen.GUID_Region AS GUID_Region, tblRegionen.Region AS Region, 'Land' AS Regiontyp, ")
        ' 'Land' rows skip the parent join and return '' as Übergeordnet.
        strQuery.Append("tblRegionen.Kuerzel AS Kürzel, '' AS Übergeordnet, tblRegionen.Datum_Start AS GueltigAb ")
        strQuery.Append("FROM tblRegionen ")
        strQuery.Append("WHERE ")
        strQuery.Append("tblRegionen.ID_Regiontyp=2 AND tblRegionen.Flag_Valid=1 AND tblRegionen.Flag_BirdBaseRegion=1 AND tblRegionen.Flag_Deleted=0 ")

        If _DataTable_Orte_Parents IsNot Nothing Then
            _DataTable_Orte_Parents?.Dispose()
            _DataTable_Orte_Parents = Nothing
        End If

        ' Only Tables(0) of the returned DataSet is kept.
        _DataTable_Orte_Parents = _App.Database.GetDataset(strQuery.ToString).Tables(0)

        Return _DataTable_Orte_Parents
    End Function

    ''' <summary>
    ''' Creates a clsBriefEditor for the observer and returns its Ringbestandsmeldung PDF document.
    ''' </summary>
    Public Function GetRingliste(GUID_Beobachter As String) As SyncfusionPDF.PDFDocument
        Dim oBriefEditor As New clsBriefEditor(Application)

        oBriefEditor.GUID_Beobachter = GUID_Beobachter

        Return oBriefEditor.GetPDFDocument(eBrieftypen.Ringbestandsmeldung)
    End Function

    ''' <summary>
    ''' Maps a count of young birds to a BStatus code: 1 to 7 give 445 to 451, anything above 7
    ''' gives 452, and 0 or negative counts give 0.
    ''' </summary>
    Public Function AnzahlJungvoegelToBStatus(lAnzahl As Integer) As Integer
        Select Case lAnzahl
            Case Is = 1
                Return 445 '1 Jungvogel
            Case Is = 2
                Return 446 '2 Jungvögel
            Case Is = 3
                Return 447 '3 Jungvögel
            Case Is = 4
                Return 448 '4 Jungvögel
            Case Is = 5
                Return 449 '5 Jungvögel
            Case Is = 6
                Return 450 '6 Jungvögel
            Case Is = 7
                Return 451 '7 Jungvögel
            Case Is > 7
                Return 452 '> 7 Junvögel
            Case Else
                Return 0 '0 Jungvögel
        End Select
    End Function

    ''' <summary>
    ''' Moves every row whose Datum is not a date to the end of the table, keeping the dated rows in
    ''' their order. Example: rows r1 (no date), r2 (date), r3 (no date) end as r2, r3, r1, because
    ''' rows are collected from the end backwards and appended in that order.
    ''' </summary>
    Public Sub MoveNullDatumToEnd(ByRef oDataTable As DataTable)
        Dim NewList As New List(Of DataRow)
        Dim oRow As DataRow
        Dim NewDataRow As DataRow

        ' The loop runs backwards so removing a row does not shift the indexes still to be
        ' visited.
        For lngCounter As Integer = oDataTable.Rows.Count - 1 To 0 Step -1

            ' NZ turns DBNull into "", which IsDate rejects, so empty dates move as well.
            If Not IsDate(clsGlobalFunctions.NZ(oDataTable.Rows(lngCounter)("Datum"), "")) Then
                ' Values are copied into a new row of the same table before the original is
                ' removed; the copies are appended after the loop.
                NewDataRow = oDataTable.NewRow

                NewDataRow.ItemArray = oDataTable.Rows(lngCounter).ItemArray
                NewList.Add(NewDataRow)
                oDataTable.Rows.Remove(oDataTable.Rows(lngCounter))
            End If
        Next

        For Each oRow In NewList
            oDataTable.Rows.InsertAt(oRow, oDataTable.Rows.Count)
        Next
    End Sub

    ''' <summary>
    ''' Builds a two-column report table of lost rings (Verloren) that belong to no observer,
    ''' optionally limited to the given series, and keeps it as
    ''' _DataTable_Ringausgabe_Abgeschrieben. Rings are fed into clsBeobachterRingausgabeSerien,
    ''' whose DataTable_Abgeschrieben supplies ranges with Ringserie, MinRingnummer, MaxRingnummer
    ''' and Anzahl; ranges are laid out two per row, followed by an empty row and a total from
    ''' Anzahl_Verloren.
    ''' </summary>
    Public Function GetDataTableRingbestand_Abgeschrieben(Ringserien As List(Of String)) As DataTable
        Dim oClass As New clsBeobachterRingausgabeSerien
        Dim strSQL As New System.Text.StringBuilder
        Dim ods As DataSet
        Dim strRingserie, strRingnummer As String
        Dim lAnzahl As Integer = 0
        Dim strNewSerie As String

        Dim intArrayPter1 As Integer
        Dim intArrayPter2 As Integer

        Dim drNew As DataRow
        Dim ExecuteNext As Boolean
        Dim dtRingausgabe As DataTable

        Dim oRingBeobachter As DataRow

        Dim strRingserien As New System.Text.StringBuilder

        ' The previous table is disposed first, so a table returned by an earlier call becomes
        ' unusable.
        _DataTable_Ringausgabe_Abgeschrieben?.Dispose()
        _DataTable_Ringausgabe_Abgeschrieben = Nothing

        ' Each series is quoted with doubled single quotes; an empty list adds no series filter,
        ' so every series is included.
        For Each strValue In Ringserien
            If strRingserien.Length > 0 Then strRingserien.Append(",")
            strRingserien.Append("'" & Replace(strValue, "'", "''") & "'")
        Next

        strSQL.Append("SELECT Ringserie AS Ringserie,Ringnummer AS Ringnummer,Date_Ausgabe AS Date_Ausgabe ")
        strSQL.Append("FROM tblRinge ")
        strSQL.Append("INNER JOIN tblRingserien ON tblRingserien.GUID_Ringserie = tblRinge.GUID_Ringserie ")
        strSQL.Append("WHERE GUID_Beobachter IS NULL AND ID_Ringverwendung=" & CStr(eRingverwendung.Verloren) & " ")
        If strRingserien.Length > 0 Then strSQL.Append("AND Ringserie IN (" & strRingserien.ToString & ") ")
        strSQL.Append("ORDER BY Ringserie,Ringnummer")

        ods = _App.Database.GetDataset(strSQL.ToString())

        'Ringbestand der Beobachter auffüllen
        For Each oRingBeobachter In ods.Tables(0).Rows
            strRingserie = clsGlobalFunctions.NZ(oRingBeobachter("Ringserie"), "").ToString.Trim
            strRingnummer = clsGlobalFunctions.NZ(oRingBeobachter("Ringnummer"), "").ToString.Trim
            strNewSerie = clsGlobalFunctions.NZ(oRingBeobachter("Date_Ausgabe"), "").ToString

            ' Ring numbers must be numeric because of CInt; every ring is added as Verloren with
            ' Date.MinValue as its date.
            oClass.AddRing(strRingserie, CInt(strRingnummer), Date.MinValue, eRingverwendung.Verloren)
        Next

        _DataTable_Ringausgabe_Abgeschrieben = New DataTable

        'Columns
        'Spalte1 - Ringserie - Ringnummer bis Ringnummer
        'Spalte2 - Anzahl
        'Spalte3 - Leer
        'Spalte4 - Values2
        'Spalte5 - Values2

        _DataTable_Ringausgabe_Abgeschrieben.Columns.Add("Spalte1", Type.GetType("System.String"))
        _DataTable_Ringausgabe_Abgeschrieben.Columns.Add("Spalte2", Type.GetType("System.Int32"))
        _DataTable_Ringausgabe_Abgeschrieben.Columns.Add("SpalteLeer", Type.GetType("System.String"))
        _DataTable_Ringausgabe_Abgeschrieben.Columns.Add("SpalteLeer2", Type.GetType("System.String"))
        _DataTable_Ringausgabe_Abgeschrieben.Columns.Add("Spalte4", Type.GetType("System.String"))
        _DataTable_Ringausgabe_Abgeschrieben.Columns.Add("Spalte5", Type.GetType("System.Int32"))

        ' Ranges at even indexes fill Spalte1/Spalte2 and the following odd index fills
        ' Spalte4/Spalte5, so the report shows two ranges side by side.
        dtRingausgabe = oClass.DataTable_Abgeschrieben
        intArrayPter1 = 0
        intArrayPter2 = 1

        'Tabelle füllen
        Do
            drNew = _DataTable_Ringausgabe_Abgeschrieben.NewRow
            ExecuteNext = False

            If intArrayPter1 <= dtRingausgabe.Rows.Count - 1 Then
                oRingBeobachter = dtRingausgabe.Rows(intArrayPter1)

                ' Each side reads "first ring-last ring", both ends formatted by
                ' GetBirdBaseRingnummerText with the range's series.
                strNewSerie = _App.NetObjects.Functions.GetBirdBaseRingnummerText(CStr(oRingBeobachter("Ringserie")), CStr(oRingBeobachter("MinRingnummer"))) & "-" & _
                    _App.NetObjects.Functions.GetBirdBaseRingnummerText(CStr(oRingBeobachter("Ringserie")), CStr(oRingBeobachter("MaxRingnummer")))

                drNew("Spalte1") = strNewSerie
                drNew("Spalte2") = oRingBeobachter("Anzahl")

                lAnzahl += oRingBeobachter("Anzahl")
                ExecuteNext = True
            End If

            If intArrayPter2 <= dtRingausgabe.Rows.Count - 1 Then
                oRingBeobachter = dtRingausgabe.Rows(intArrayPter2)

                strNewSerie = _App.NetObjects.Functions.GetBirdBaseRingnummerText(CStr(oRingBeobachter("Ringserie")), CStr(oRingBeobachter("MinRingnummer"))) & "-" & _
                    _App.NetObjects.Functions.GetBirdBaseRingnummerText(CStr(oRingBeobachter("Ringserie")), CStr(oRingBeobachter("MaxRingnummer")))

                drNew("Spalte4") = strNewSerie
                drNew("Spalte5") = oRingBeobachter("Anzahl")

                lAnzahl += oRingBeobachter("Anzahl")
                ExecuteNext = True
            End If

            If ExecuteNext = True Then
                _DataTable_Ringausgabe_Abgeschrieben.Rows.Add(drNew)
            Else
                Exit Do
            End If

            intArrayPter1 += 2
            intArrayPter2 += 2
        Loop

        'Lerrzeile
        drNew = _DataTable_Ringausgabe_Abgeschrieben.NewRow
        drNew("Spalte1") = " "

        _DataTable_Ringausgabe_Abgeschrieben.Rows.Add(drNew)

        'Anzahl Ringe
        drNew = _DataTable_Ringausgabe_Abgeschrieben.NewRow
        drNew("Spalte4") = "Anzahl abgeschrieben:"
        ' The total comes from Anzahl_Verloren of the collecting object rather than from the
        ' summed range counts.
        drNew("Spalte5") = oClass.Anzahl_Verloren

        _DataTable_Ringausgabe_Abgeschrieben.Rows.Add(drNew)

        Return _DataTable_Ringausgabe_Abgeschrieben
    End Function

    ''' <summary>
    ''' Same layout as GetDataTableRingbestand_Abgeschrieben, but for all rings without an observer:
    ''' each ring is added with its stored ID_Ringverwendung, ranges come from
    ''' clsBeobachterRingausgabeSerien.DataTable, and three total rows follow.
    ''' </summary>
    Public Function GetDataTableRingbestand(Ringserien As List(Of String)) As DataTable
        Dim oClass As New clsBeobachterRingausgabeSerien
        Dim strSQL As New System.Text.StringBuilder
        Dim ods As DataSet
        Dim strRingserie, strRingnummer As String
        Dim lAnzahl As Integer = 0
        Dim strNewSerie As String

        Dim intArrayPter1 As Integer
        Dim intArrayPter2 As Integer

        Dim drNew As DataRow
        Dim ExecuteNext As Boolean
        Dim dtRingausgabe As DataTable

        Dim oRingBeobachter As DataRow

        Dim lngRingverwendung As Integer

        Dim strRingserien As New System.Text.StringBuilder

        _DataTable_Ringausgabe?.Dispose()
        _DataTable_Ringausgabe = Nothing

        For Each strValue In Ringserien
            If strRingserien.Length > 0 Then strRingserien.Append(",")
            strRingserien.Append("'" & Replace(strValue, "'", "''") & "'")
        Next

        strSQL.Append("SELECT Ringserie AS Ringserie,Ringnummer AS Ringnummer,Date_Ausgabe AS Date_Ausgabe, ID_Ringverwendung AS ID_Ringverwendung ")
        strSQL.Append("FROM tblRinge ")
        strSQL.Append("INNER JOIN tblRingserien ON tblRingserien.GUID_Ringserie = tblRinge.GUID_Ringserie ")
        ' No usage filter here; the stored usage is handed to AddRing, which decides how each ring
        ' is counted.
        strSQL.Append("WHERE GUID_Beobachter IS NULL ")
        If strRingserien.Length > 0 Then strSQL.Append("AND Ringserie IN (" & strRingserien.ToString & ") ")
        strSQL.Append("ORDER BY Ringserie,Ringnummer")

        ods = _App.Database.GetDataset(strSQL.ToString())

        'Ringbestand der Beobachter auffüllen
        For Each oRingBeobachter In ods.Tables(0).Rows
            strRingserie = clsGlobalFunctions.NZ(oRingBeobachter("Ringserie"), "").ToString.Trim
            strRingnummer = clsGlobalFunctions.NZ(oRingBeobachter("Ringnummer"), "").ToString.Trim
            strNewSerie = clsGlobalFunctions.NZ(oRingBeobachter("Date_Ausgabe"), "").ToString
            ' A NULL usage becomes 0 before it is passed to AddRing.
            lngRingverwendung = CInt(clsGlobalFunctions.NZ(oRingBeobachter("ID_Ringverwendung"), 0))

            oClass.AddRing(strRingserie, CInt(strRingnummer), Date.MinValue, lngRingverwendung)
        Next

        _DataTable_Ringausgabe = New DataTable

        'Columns
        'Spalte1 - Ringserie - Ringnummer bis Ringnummer
        'Spalte2 - Anzahl
        'Spalte3 - Leer
        'Spalte4 - Values2
        'Spalte5 - Values2

        _DataTable_Ringausgabe.Columns.Add("Spalte1", Type.GetType("System.String"))
        _DataTable_Ringausgabe.Columns.Add("Spalte2", Type.GetType("System.Int32"))
        _DataTable_Ringausgabe.Columns.Add("SpalteLeer", Type.GetType("System.String"))
        _DataTable_Ringausgabe.Columns.Add("SpalteLeer2", Type.GetType("System.String"))
        _DataTable_Ringausgabe.Columns.Add("Spalte4", Type.GetType("System.String"))
        _DataTable_Ringausgabe.Columns.Add("Spalte5", Type.GetType("System.Int32"))

        dtRingausgabe = oClass.DataTable
        intArrayPter1 = 0
        intArrayPter2 = 1

        'Tabelle füllen
        Do
            drNew = _DataTable_Ringausgabe.NewRow
            ExecuteNext = False

            If intArrayPter1 <= dtRingausgabe.Rows.Count - 1 Then
                oRingBeobachter = dtRingausgabe.Rows(intArrayPter1)

                strNewSerie = _App.NetObjects.Functions.GetBirdBaseRingnummerText(CStr(oRingBeobachter("Ringserie")), CStr(oRingBeobachter("MinRingnummer"))) & "-" & _
                    _App.NetObjects.Functions.GetBirdBaseRingnummerText(CStr(oRingBeobachter("Ringserie")), CStr(oRingBeobachter("MaxRingnummer")))

                drNew("Spalte1") = strNewSerie
                drNew("Spalte2") = oRingBeobachter("Anzahl")

                ' lAnzahl sums the Anzahl of every listed range and becomes the "verfügbar" figure
                ' below.
                lAnzahl += oRingBeobachter("Anzahl")
                ExecuteNext = True
            End If

            If intArrayPter2 <= dtRingausgabe.Rows.Count - 1 Then
                oRingBeobachter = dtRingausgabe.Rows(intArrayPter2)

                strNewSerie = _App.NetObjects.Functions.GetBirdBaseRingnummerText(CStr(oRingBeobachter("Ringserie")), CStr(oRingBeobachter("MinRingnummer"))) & "-" & _
                    _App.NetObjects.Functions.GetBirdBaseRingnummerText(CStr(oRingBeobachter("Ringserie")), CStr(oRingBeobachter("MaxRingnummer")))

                drNew("Spalte4") = strNewSerie
                drNew("Spalte5") = oRingBeobachter("Anzahl")

                lAnzahl += oRingBeobachter("Anzahl")
                ExecuteNext = True
            End If

            If ExecuteNext = True Then
                _DataTable_Ringausgabe.Rows.Add(drNew)
            Else
                Exit Do
            End If

            intArrayPter1 += 2
            intArrayPter2 += 2
        Loop

        'Lerrzeile
        drNew = _DataTable_Ringausgabe.NewRow
        drNew("Spalte1") = " "

        _DataTable_Ringausgabe.Rows.Add(drNew)

        'Anzahl Ringe
        drNew = _DataTable_Ringausgabe.NewRow
        drNew("Spalte4") = "Gesamtbestand:"
        ' Gesamtbestand adds the lost rings to the listed ranges. Example: listed ranges of 10 and
        ' 5 rings with Anzahl_Verloren 3 give Gesamtbestand 18, davon abgeschrieben 3 and
        ' verfügbar 15.
        drNew("Spalte5") = lAnzahl + oClass.Anzahl_Verloren

        _DataTable_Ringausgabe.Rows.Add(drNew)

        'Anzahl Ringe
        drNew = _DataTable_Ringausgabe.NewRow
        drNew("Spalte4") = "davon abgeschrieben:"
        drNew("Spalte5") = oClass.Anzahl_Verloren

        _DataTable_Ringausgabe.Rows.Add(drNew)

        'Anzahl Ringe
        drNew = _DataTable_Ringausgabe.NewRow
        drNew("Spalte4") = "verfügbar:"
        drNew("Spalte5") = lAnzahl

        _DataTable_Ringausgabe.Rows.Add(drNew)

        Return _DataTable_Ringausgabe
    End Function

    ''' <summary>
    ''' Decides whether a letter must be printed: False without an observer GUID or when
    ''' GetGUID_Beobachter_Adressat finds no addressee; for Beringerbrief, Fundbestaetigung and
    ''' FundmeldungNotHomeZentraleByRing also False when no recovery observer is given or GetIsEWF
    ''' links both observers; True otherwise.
    ''' </summary>
    Public Function GetHasDruckpflicht(GUID_Beobachter As String, ID_Personentyp As ePersonentyp, ID_Adressierung As eAdressierung, ID_Brieftyp As eBrieftypen, GUID_Beobachter_Wiederfund As String) As Boolean
        Dim GUID_Beobachter_Adressat As String

        If GUID_Empty(GUID_Beobachter) = True Then Return False

        ' The addressee is resolved from the passed type and addressing, so KeinBriefdruck, or a
        ' reference chain ending there, yields "" and no print duty.
        GUID_Beobachter_Adressat = GetGUID_Beobachter_Adressat(GUID_Beobachter, ID_Personentyp, ID_Adressierung)

        If GUID_Beobachter_Adressat.Trim = "" Then Return False

        'Prüfungen: Sind spezielle Briefkonstellationen nicht druckpflichtig?
        Select Case ID_Brieftyp
            Case Is = eBrieftypen.Beringerbrief, eBrieftypen.Fundbestaetigung, eBrieftypen.FundmeldungNotHomeZentraleByRing
                'Regel: Wenn GUID_Beobachter denselben Parent hat wie BFP, dann kein Druck (EWF)
                If GUID_Empty(GUID_Beobachter_Wiederfund) = True Then Return False 'Es ist ein Beringer welcher schon beringt hat, kein Druck

                If GetIsEWF(GUID_Beobachter, GUID_Beobachter_Wiederfund) = True Then Return False
        End Select

        Return True
    End Function

    ''' <summary>
    ''' True when both observer GUIDs are equal or when they share at least one parent of person
    ''' type BirdBase_BeringerGruppe in tblBeobachterMapping.
    ''' </summary>
    Public Function GetIsEWF(GUID_Beobachter_Beringung As String, GUID_Beobachter_Wiederfund As String) As Boolean
        Dim strSQL As New System.Text.StringBuilder

        If GUID_Equal(GUID_Beobachter_Beringung, GUID_Beobachter_Wiederfund) = True Then Return True

        ' The two IN subqueries collect the group parents of each observer; any mapping row whose
        ' parent is in both sets makes the count positive.
        strSQL.Append("SELECT COUNT(*) AS Anzahl FROM tblBeobachterMapping WHERE ")
        strSQL.Append("GUID_ParentBeobachter IN (")
        strSQL.Append("SELECT DISTINCT GUID_ParentBeobachter FROM tblBeobachterMapping ")
        strSQL.Append("INNER JOIN tblBeobachter ON tblBeobachterMapping.GUID_ParentBeobachter = tblBeobachter.GUID_Beobachter ")
        strSQL.Append("WHERE tblBeobachterMapping.GUID_Beobachter=" & clsGlobalFunctions.FormatGUID(GUID_Beobachter_Beringung, Application.Database.OLEDBConnection, ",", True) & " AND ")
        strSQL.Append("tblBeobachter.ID_Personentyp=" & ePersonentyp.BirdBase_BeringerGruppe & ") ")
        strSQL.Append("AND GUID_ParentBeobachter IN (")
        strSQL.Append("SELECT DISTINCT GUID_ParentBeobachter FROM tblBeobachterMapping ")
        strSQL.Append("INNER JOIN tblBeobachter ON tblBeobachterMapping.GUID_ParentBeobachter = tblBeobachter.GUID_Beobachter ")
        strSQL.Append("WHERE tblBeobachterMapping.GUID_Beobachter=" & clsGlobalFunctions.FormatGUID(GUID_Beobachter_Wiederfund, Application.Database.OLEDBConnection, ",", True) & " AND ")
        strSQL.Append("tblBeobachter.ID_Personentyp=" & ePersonentyp.BirdBase_BeringerGruppe & ") ")

        ' A NULL from ExecuteScalar counts as 0, meaning no shared group.
        If clsGlobalFunctions.NZ(_App.Database.ExecuteScalar(strSQL.ToString), 0) > 0 Then Return True

        Return False
    End Function

    ''' <summary>
    ''' Formats a correction vector as distance and direction. A distance of 0 gives a fixed text;
    ''' ShowVectorAsGrad shows the angle in degrees, otherwise GetDirectionText names the direction;
    ''' ShowVectorAsMeter forces metres, otherwise below 500 m metres are shown, 500 to 999 m show
    ''' as 1 km, and from 1000 m kilometres are rounded.
    ''' </summary>
    Public Function GetVectorText(Vector_Meter As Integer, Vector_Grad As Integer, ShowVectorAsMeter As Boolean, ShowVectorAsGrad As Boolean, UseShortDirections As Boolean) As String
        Dim strVector_Grad As String

        If Vector_Meter = 0 Then Return "- keine Richtungskorrektur -"

        If ShowVectorAsGrad = True Then
            strVector_Grad = Vector_Grad & " Grad"
        Else
            strVector_Grad = _App.NetObjects.GISFunctions.GetDirectionText(Vector_Grad, UseShortDirections)
        End If

        If ShowVectorAsMeter = True Then
            Return Vector_Meter & " m / " & strVector_Grad
        End If

        Select Case Vector_Meter
            Case Is < 500
                Return Vector_Meter & " m / " & strVector_Grad
            Case Is < 1000
                Return "1 km / " & strVector_Grad
            Case Else
                ' Math.Round with default rounding sends halves to the even number: 1499 m gives 1
                ' km, 1500 m gives 2 km, 2500 m gives 2 km.
                Return Math.Round(Vector_Meter / 1000, 0) & " km  / " & strVector_Grad
        End Select
    End Function

    ''' <summary>
    ''' Delegates to the shared implementation, passing _App along.
    ''' </summary>
    Public Function GetKoordinatenText(xWGS84 As Double, yWGS84 As Double, Notation As Standard.GIS.clsFunctions.eNotationGeographischeKoordinaten, IsRoundSekunde As Boolean) As String
        Return _App.NetObjects.Functions.GetKoordinatenText(_App, xWGS84, yWGS84, Notation, IsRoundSekunde)
    End Function

    ''' <summary>
    ''' Reads ID_Personentyp and ID_Adressierung of the observer in two lookups and resolves the
    ''' addressee with them.
    ''' </summary>
    Public Function GetGUID_Beobachter_Adressat(GUID_Beobachter As String) As String
        Dim ID_Personentyp As ePersonentyp = _App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Personentyp", "tblBeobachter", "GUID_Beobachter=" & clsGlobalFunctions.FormatGUID(GUID_Beobachter, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
        Dim ID_Adressierung As eAdressierung = _App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Adressierung", "tblBeobachter", "GUID_Beobachter=" & clsGlobalFunctions.FormatGUID(GUID_Beobachter, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

        Return GetGUID_Beobachter_Adressat(GUID_Beobachter, ID_Personentyp, ID_Adressierung)
    End Function

    ''' <summary>
    ''' Returns the standard-format GUID that letters for this observer go to, or "" when no letter
    ''' is to be printed. A Zentrale observer is redirected to the GUID of its valid Zentrale,
    ''' Beobachter addressing returns the observer itself, and other addressings walk
    ''' GUID_VerweisBeobachter references through tblBeobachter.
    ''' </summary>
    Public Function GetGUID_Beobachter_Adressat(GUID_Beobachter As String, ID_Personentyp As ePersonentyp, ID_Adressierung As eAdressierung) As String
        Dim GUID_Beobachter_Adressat As String
        Dim strSQL As New System.Text.StringBuilder

        If ID_Adressierung = eAdressierung.KeinBriefdruck Then Return ""

        Select Case ID_Personentyp
            ' ZentraleByGUID finds the Zentrale of this GUID, Zentrale_Valid names the Zentrale in
            ' use, and its GUID_Zentrale becomes the addressee.
            Case ePersonentyp.BirdBase_Zentrale
                Dim strNewZentrale As String = _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Beobachter).Zentrale_Valid
                Dim strNewGUID_Beobachter As String = _App.NetObjects.BirdBaseZentralen(strNewZentrale).GUID_Zentrale

                Return clsGlobalFunctions.FormatGUID_Std(strNewGUID_Beobachter)
            Case Else
                If ID_Adressierung = eAdressierung.Beobachter Then
                    Return clsGlobalFunctions.FormatGUID_Std(GUID_Beobachter)
                Else
                    ' The passed addressing only chose this branch; from here on, each step
                    ' decides by the ID_Adressierung stored on the row just read.
                    GUID_Beobachter_Adressat = GUID_Beobachter

                    strSQL.Clear()
                    strSQL.Append("SELECT GUID_Beobachter AS GUID_Beobachter, GUID_VerweisBeobachter AS GUID_VerweisBeobachter, ID_Adressierung AS ID_Adressierung FROM tblBeobachter ")

                    ' Follows GUID_VerweisBeobachter from observer to observer. The walk ends
                    ' at a missing row (that GUID is returned), at KeinBriefdruck anywhere in
                    ' the chain (""), at an empty, self or already visited reference, or at
                    ' any addressing other than Verwendungsbeobachter.
                    Dim lstVisited As New List(Of String)
                    Do
                        ' The visited list stops reference cycles. Example: A refers to B and B
                        ' back to A, both with Beobachter addressing: A is read and left for B, B
                        ' is read and left for A, and A, already visited, is returned.
                        If lstVisited.Contains(clsGlobalFunctions.FormatGUID_Std(GUID_Beobachter_Adressat)) Then
                            Return clsGlobalFunctions.FormatGUID_Std(GUID_Beobachter_Adressat)
                        End If
                        lstVisited.Add(clsGlobalFunctions.FormatGUID_Std(GUID_Beobachter_Adressat))
                        Dim ds As DataSet = _App.Database.GetDataset(strSQL.ToString & "WHERE GUID_Beobachter=" & clsGlobalFunctions.FormatGUID(GUID_Beobachter_Adressat, _App.Database.OLEDBConnection, ",", True))

                        ' A GUID without a row in tblBeobachter is returned as it is, so a
                        ' reference to a missing observer still yields an addressee.
                        If ds.Tables(0).Rows.Count = 0 Then
                            Return clsGlobalFunctions.FormatGUID_Std(GUID_Beobachter_Adressat)
                        Else
                            Select Case CInt(clsGlobalFunctions.NZ(ds.Tables(0).Rows(0).Item("ID_Adressierung"), 0))
                                Case eAdressierung.KeinBriefdruck
                                    Return ""
                                ' The walk continues only from a row whose stored addressing is
                                ' Beobachter; its reference is then checked for empty and self
                                ' before it is followed.
                                Case eAdressierung.Beobachter
                                    If clsGlobalFunctions.NZ(ds.Tables(0).Rows(0).Item("GUID_VerweisBeobachter"), "").ToString.Trim() = "" Then
                                        Return clsGlobalFunctions.FormatGUID_Std(GUID_Beobachter_Adressat)
                                    End If

                                    If GUID_Equal(clsGlobalFunctions.NZ(ds.Tables(0).Rows(0).Item("GUID_Beobachter"), "").ToString.Trim(), clsGlobalFunctions.NZ(ds.Tables(0).Rows(0).Item("GUID_VerweisBeobachter"), "").ToString.Trim()) = True Then
                                        Return clsGlobalFunctions.FormatGUID_Std(GUID_Beobachter_Adressat)
                                    End If

                                    GUID_Beobachter_Adressat = clsGlobalFunctions.NZ(ds.Tables(0).Rows(0).Item("GUID_VerweisBeobachter"), "").ToString.Trim()
                                Case Else
                                    Return clsGlobalFunctions.FormatGUID_Std(GUID_Beobachter_Adressat)
                            End Select
                        End If
                    Loop
                End If
        End Select
    End Function

    ''' <summary>
    ''' Passes the observation's ring, date, coordinates, observer and find type to the full lookup.
    ''' </summary>
    Public Function GetAktenzeichenBeobachtung(oBeobachtung As clsBirdBaseBeobachtung, Optional SearchToleranz As Double = 0.0083333333333) As String
        Return GetAktenzeichenBeobachtung(oBeobachtung.Zentrale, oBeobachtung.Ringserie, oBeobachtung.Ringnummer, oBeobachtung.Datum, oBeobachtung.xWGS84, oBeobachtung.yWGS84, oBeobachtung.GUID_Beobachter, oBeobachtung.ID_FundTyp, SearchToleranz)
    End Function

    Public Function GetAktenzeichenBeringung(oBeobachtung As clsBirdBaseBeobachtung) As String
        Return GetAktenzeichenBeringung(oBeobachtung.Zentrale, oBeobachtung.Ringserie, oBeobachtung.Ringnummer)
    End Function

    ''' <summary>
    ''' Looks up the file number of the ringing or re-ringing record of a ring, matching the
    ''' Zentrale through all its alias codes and series and number case-insensitively. tblDaten is
    ''' searched first and tblTrash only when that gives nothing; the result is trimmed, "" when
    ''' neither has one.
    ''' </summary>
    Public Function GetAktenzeichenBeringung(Zentrale As String, Ringserie As String, Ringnummer As String) As String
        Dim strSQL As New System.Text.StringBuilder
        Dim ReturnValue As String = ""

        strSQL.Append("Zentrale IN (" & _App.NetObjects.BirdBaseZentralen(Zentrale).Zentrale_Alias_InSQL(True) & ") AND ")
        strSQL.Append("UPPER(Ringserie)='" & Ringserie.ToUpper.Replace("'", "''") & "' AND UPPER(Ringnummer)='" & Ringnummer.ToUpper.Replace("'", "''") & "' AND ID_Fundtyp IN (" & eFundTyp.Beringung & "," & eFundTyp.Umberingung & ")")
        ReturnValue = clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "tblDatenZusatz.Aktenzeichen", "tblDatenZusatz INNER JOIN tblDaten ON tblDatenZusatz.GUID_Daten = tblDaten.GUID_Daten", strSQL.ToString, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
        If ReturnValue.Trim() = "" Then
            ReturnValue = clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "tblDatenZusatz.Aktenzeichen", "tblDatenZusatz INNER JOIN tblTrash ON tblDatenZusatz.GUID_Daten = tblTrash.GUID_Daten", strSQL.ToString, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
        End If

        Return ReturnValue.Trim
    End Function

    ''' <summary>
    ''' Finds the file number of a record by its reference number, compared case-insensitively,
    ''' within one GUID_Datenbankherkunft, falling back to tblTrash like the other lookups.
    ''' </summary>
    Public Function GetAktenzeichenBeobachtung(ReferenzNummer As String, GUID_Datenbankherkunft As String) As String
        Dim strSQL As New System.Text.StringBuilder
        Dim ReturnValue As String = ""

        strSQL.Append("UPPER(ReferenzNr)='" & ReferenzNummer.ToUpper.Replace("'", "''") & "' AND ")
        strSQL.Append("GUID_Datenbankherkunft=" & clsGlobalFunctions.FormatGUID(GUID_Datenbankherkunft, _App.Database.OLEDBConnection, ",", True))
        ReturnValue = clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "tblDatenZusatz.Aktenzeichen", "tblDatenZusatz INNER JOIN tblDaten ON tblDatenZusatz.GUID_Daten = tblDaten.GUID_Daten", strSQL.ToString, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
        If ReturnValue.Trim() = "" Then
            ReturnValue = clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "tblDatenZusatz.Aktenzeichen", "tblDatenZusatz INNER JOIN tblTrash ON tblDatenZusatz.GUID_Daten = tblTrash.GUID_Daten", strSQL.ToString, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
        End If

        Return ReturnValue.Trim
    End Function

    ''' <summary>
    ''' Finds the file number of an observation by ring, observer, find type, optional date and a
    ''' coordinate box. Both axes match within ±SearchToleranz; with x 10.5 and the default
    ''' tolerance the filter reads about xWGS84 BETWEEN 10.4916666666667 AND 10.5083333333333.
    ''' </summary>
    Public Function GetAktenzeichenBeobachtung(Zentrale As String, Ringserie As String, Ringnummer As String, Datum As Nullable(Of Date), xWGS84 As Double, yWGS84 As Double, GUID_Beobachter As String, ID_Fundtyp As eFundTyp, Optional SearchToleranz As Double = 0.0083333333333) As String
        Dim strSQL As New System.Text.StringBuilder
        Dim ReturnValue As String = ""

        strSQL.Append("Zentrale IN (" & _App.NetObjects.BirdBaseZentralen(Zentrale).Zentrale_Alias_InSQL(True) & ") AND ")
        strSQL.Append("UPPER(Ringserie)='" & Ringserie.ToUpper.Replace("'", "''") & "' AND UPPER(Ringnummer)='" & Ringnummer.ToUpper.Replace("'", "''") & "' AND ")

        ' Without a date the date condition is dropped, so a record of any date matches.
        If Datum.HasValue = True Then
            strSQL.Append("Datum=" & clsGlobalFunctions.FormatDate(Datum.Value, _App.Database.OLEDBConnection, True) & " AND ")
        End If

        strSQL.Append("GUID_Beobachter=" & clsGlobalFunctions.FormatGUID(GUID_Beobachter, _App.Database.OLEDBConnection, ",", True) & " AND ID_Fundtyp=" & CInt(ID_Fundtyp) & " AND ")

        ' Replacing "," with "." keeps the SQL numbers valid when the current culture writes
        ' decimal commas.
        strSQL.Append("xWGS84 BETWEEN " & (xWGS84 - SearchToleranz).ToString.Replace(",", ".") & " AND " & (xWGS84 + SearchToleranz).ToString.Replace(",", ".") & " AND ")
        strSQL.Append("yWGS84 BETWEEN " & (yWGS84 - SearchToleranz).ToString.Replace(",", ".") & " AND " & (yWGS84 + SearchToleranz).ToString.Replace(",", "."))
        ReturnValue = clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "tblDatenZusatz.Aktenzeichen", "tblDatenZusatz INNER JOIN tblDaten ON tblDatenZusatz.GUID_Daten = tblDaten.GUID_Daten", strSQL.ToString, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
        If ReturnValue.Trim() = "" Then
            ReturnValue = clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "tblDatenZusatz.Aktenzeichen", "tblDatenZusatz INNER JOIN tblTrash ON tblDatenZusatz.GUID_Daten = tblTrash.GUID_Daten", strSQL.ToString, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
        End If

        Return ReturnValue.Trim
    End Function

    ''' <summary>
    ''' Returns Ortsbezeichnung, Land with LandKuerzel, Bundesland, and Kreis with Kreisschluessel
    ''' for a place, using FirstRegion_Datum for the given date or FirstRegion_Valid without one.
    ''' Results are cached in _OrtsRegionen until ClearOrtsRegionen, so later changes to places or
    ''' regions are not seen before the cache is cleared.
    ''' </summary>
    Public Function GetOrtsRegionen(ByVal GUID_Ort As String, ByVal Datum As Nullable(Of Date)) As udtOrtsRegionen
        Dim udtReturnValue As New udtOrtsRegionen
        Dim oOrt As clsOrt
        Dim oRegionMapping As clsRegionMappingDaten

        If Datum.HasValue = True Then
            ' The key holds the date only as dd.MM.yyyy, so calls for the same day at different
            ' times share one entry, while dated and undated lookups never share one.
            If _OrtsRegionen.ContainsKey(clsGlobalFunctions.FormatGUID_Std(GUID_Ort) & "-" & Datum.Value.ToString("dd.MM.yyyy")) = True Then
                Return _OrtsRegionen(clsGlobalFunctions.FormatGUID_Std(GUID_Ort) & "-" & Datum.Value.ToString("dd.MM.yyyy"))
            End If
        Else
            If _OrtsRegionen.ContainsKey(clsGlobalFunctions.FormatGUID_Std(GUID_Ort)) = True Then
                Return _OrtsRegionen(clsGlobalFunctions.FormatGUID_Std(GUID_Ort))
            End If
        End If

        ' All strings start empty, so a region type the place lacks comes back as "" rather than
        ' Nothing.
        udtReturnValue = New udtOrtsRegionen
        udtReturnValue.Ortsbezeichnung = ""
        udtReturnValue.Bundesland = ""
        udtReturnValue.LandKuerzel = ""
        udtReturnValue.Kreis = ""
        udtReturnValue.Land = ""
        udtReturnValue.Kreisschluessel = ""

        oOrt = New clsOrt(_App, GUID_Ort, False)

        udtReturnValue.Ortsbezeichnung = oOrt.Ortsbezeichnung

        If Datum.HasValue = True Then
            oRegionMapping = oOrt.FirstRegion_Datum(eRegionTyp.Land, Datum)
        Else
            oRegionMapping = oOrt.FirstRegion_Valid(eRegionTyp.Land)
        End If

        ' LandKuerzel and Kreisschluessel both come from the region's Kuerzel; Bundesland keeps
        ' only the name.
        If oRegionMapping IsNot Nothing Then
            udtReturnValue.Land = oRegionMapping.Region
            udtReturnValue.LandKuerzel = oRegionMapping.Kuerzel
        End If
        oRegionMapping = Nothing

        If Datum.HasValue = True Then
            oRegionMapping = oOrt.FirstRegion_Datum(eRegionTyp.Bundesland, Datum)
        Else
            oRegionMapping = oOrt.FirstRegion_Valid(eRegionTyp.Bundesland)
        End If
        If oRegionMapping IsNot Nothing Then udtReturnValue.Bundesland = oRegionMapping.Region
        oRegionMapping = Nothing

        If Datum.HasValue = True Then
            oRegionMapping = oOrt.FirstRegion_Datum(eRegionTyp.Kreis, Datum)
        Else
            oRegionMapping = oOrt.FirstRegion_Valid(eRegionTyp.Kreis)
        End If
        If oRegionMapping IsNot Nothing Then
            udtReturnValue.Kreis = oRegionMapping.Region
            udtReturnValue.Kreisschluessel = oRegionMapping.Kuerzel
        End If
        oRegionMapping = Nothing

        ' Dictionary.Add cannot collide here, because a key already present returned early through
        ' the identical key built above.
        If Datum.HasValue = True Then
            _OrtsRegionen.Add(clsGlobalFunctions.FormatGUID_Std(GUID_Ort) & "-" & Datum.Value.ToString("dd.MM.yyyy"), udtReturnValue)
        Else
            _OrtsRegionen.Add(clsGlobalFunctions.FormatGUID_Std(GUID_Ort), udtReturnValue)
        End If

        Return udtReturnValue
    End Function

    ''' <summary>
    ''' Moves an observation to another ring: validity flags are reset for all records sharing the
    ''' old ring text, the ring fields and RingnummerText are rewritten, flags are reset again for
    ''' records sharing the new text, and the record's aliases other than Sonderkennzeichen are
    ''' deleted. Returns True once all steps have run.
    ''' </summary>
    Public Function ChangeRingnummer(GUID_Daten As String, oRingnummer As clsBirdBaseRingnummer) As Boolean
        Dim strSQL As New System.Text.StringBuilder

        'Alten und neuen Ring invalidieren
        strSQL.Clear()
        ' The filter is a subquery on RingnummerText, so what it selects depends on when
        ' Reset_FlagValid evaluates it; called before the UPDATE, it reaches the records of the
        ' old ring.
        strSQL.Append("GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE RingnummerText IN (")
        strSQL.Append("SELECT RingnummerText FROM tblDaten WHERE GUID_Daten=" & clsGlobalFunctions.FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True) & "))")

        _App.NetObjects.Functions.Reset_FlagValid(_App, "", Nothing, "", "", "", strSQL.ToString, True, True, True, False)


        'Rignummer und Date_Changed updaten
        strSQL.Clear()
        strSQL.Append("UPDATE tblDaten SET Zentrale='" & Replace(oRingnummer.Zentrale, "'", "''") & "', Ringserie='" & Replace(oRingnummer.Ringserie, "'", "''") & "',")
        ' RingnummerText is set from the new ring object, so text-based matching such as the
        ' filter below finds the record under its new ring.
        strSQL.Append("Ringnummer='" & Replace(oRingnummer.Ringnummer, "'", "''") & "', RingnummerText='" & Replace(oRingnummer.RingnummerText(True, False), "'", "''") & "',")
        strSQL.Append("Date_Changed=" & clsGlobalFunctions.FormatDate(Now(), _App.Database.OLEDBConnection, False) & " ")
        strSQL.Append("WHERE GUID_Daten=" & clsGlobalFunctions.FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True))

        _App.Database.Execute(strSQL.ToString)


        'Alten und neuen Ring invalidieren
        strSQL.Clear()
        ' The same filter text again; evaluated after the UPDATE it reaches the records of the new
        ' ring, which now include this record.
        strSQL.Append("GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE RingnummerText IN (")
        strSQL.Append("SELECT RingnummerText FROM tblDaten WHERE GUID_Daten=" & clsGlobalFunctions.FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True) & "))")

        _App.NetObjects.Functions.Reset_FlagValid(_App, "", Nothing, "", "", "", strSQL.ToString, True, True, True, False)

        'Dupletten löschen
        strSQL.Clear()
        strSQL.Append("DELETE FROM tblRingnummerAlias ")
        strSQL.Append("WHERE GUID_Daten=" & clsGlobalFunctions.FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True) & " ")
        strSQL.Append("AND ID_AliasTyp <> " & eAliasTyp.Sonderkennzeichen)

        _App.Database.Execute(strSQL.ToString)

        Return True
    End Function

    ''' <summary>
    ''' Returns one more than the largest numeric Ringnummer stored in series "R.U." for the trimmed
    ''' Zentrale; non-numeric values are skipped and with none found the result is 1. Example: 3, 17
    ''' and X give 18.
    ''' </summary>
    Public Function GetNextRingnummerUnbekannt(Zentrale As String) As Integer
        Dim ods As DataSet
        Dim lngReturnValue As Integer = 0

        ods = _App.Database.GetDataset("SELECT Ringnummer AS Ringnummer FROM tblDaten WHERE Zentrale = '" & Zentrale.Trim.Replace("'", "''") & "' AND Ringserie='R.U.'")

        For Each drTemp As DataRow In ods.Tables(0).Rows
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(clsGlobalFunctions.NZ(drTemp("Ringnummer"), "")) = True Then
                ' Numbers are compared as integers, so 17 beats 9 even though "9" sorts higher as
                ' text.
                If CInt(NZ(drTemp("Ringnummer"), "")) > lngReturnValue Then lngReturnValue = NZ(drTemp("Ringnummer"), "")
            End If
        Next

        Return lngReturnValue + 1
    End Function

    ''' <summary>
    ''' Loads x, y, GUID and tolerance of every non-deleted place with Ortstyp 28, or 28 and 29,
    ''' into _DataTable_Orte_Points after releasing any previous table, and returns True.
    ''' </summary>
    Private Function GetNearGUID_Ort_Start(OnlyReferenzorte As Boolean) As Boolean
        Dim strSQL As New System.Text.StringBuilder

        GetNearGUID_Ort_Stop()

        strSQL.Clear()

        ' ISNULL turns a missing ID_Toleranz into 0, so the later DataTable filter "ID_Toleranz <>
        ' 1" keeps such places instead of dropping them on NULL.
        strSQL.Append("SELECT xWGS84 AS xWGS84, yWGS84 AS yWGS84, GUID_Ort AS GUID_Ort, ISNULL(ID_Toleranz,0) AS ID_Toleranz ")
        strSQL.Append("FROM tblGeometrie ")
        strSQL.Append("WHERE Flag_Deleted=0 AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (")
        If OnlyReferenzorte = True Then
            strSQL.Append("28")
        Else
            strSQL.Append("28,29")
        End If
        strSQL.Append(")) ")

        _DataTable_Orte_Points = Application.Database.GetDataset(strSQL.ToString).Tables(0)

        Return True
    End Function

    ''' <summary>
    ''' Releases the point table; the next GetNearGUID_Ort call reloads it, which is also the way to
    ''' apply a different OnlyReferenzorte.
    ''' </summary>
    Public Sub GetNearGUID_Ort_Stop()
        _DataTable_Orte_Points?.Dispose()
        _DataTable_Orte_Points = Nothing
    End Sub

    ''' <summary>
    ''' Returns the GUID of the loaded place nearest to the coordinate, preferring GUID_Ort when
    ''' that place is at least as near as any other, or "" when nothing lies within the largest box.
    ''' The search box starts at 0.1 degrees and widens by 0.2 per round (0.1, 0.3, ..., 9.9),
    ''' ending at the first round that finds a place.
    ''' </summary>
    Public Function GetNearGUID_Ort(xWGS84 As Double, yWGS84 As Double, GUID_Ort As String, OnlyReferenzorte As Boolean, ExcludeSekundengenau As Boolean) As String
        Dim strSearchText As New System.Text.StringBuilder
        Dim drResults() As DataRow
        Dim dblSearchToleranz As Double
        Dim dblMinDistance As Double
        Dim dblDistance As Double
        Dim strGUID_Ort As String = ""
        Dim dblDistancefromGUID_Ort As Double
        Dim dblxWGS84 As Double
        Dim dblyWGS84 As Double
        Dim dblDeltaX As Double
        Dim dblDeltaY As Double

        ' OnlyReferenzorte matters only when the table is loaded; later calls with a different
        ' value reuse the table until GetNearGUID_Ort_Stop.
        If _DataTable_Orte_Points Is Nothing Then GetNearGUID_Ort_Start(OnlyReferenzorte)

        dblSearchToleranz = 0.1
        Do
            dblMinDistance = -1
            dblDistancefromGUID_Ort = -1

            strSearchText.Clear()
            ' DataTable.Select expressions use "." as decimal separator regardless of culture,
            ' hence the replacement; the box bounds are strict.
            strSearchText.Append("xWGS84 > " & (xWGS84 - dblSearchToleranz).ToString.Replace(",", ".") & " AND xWGS84 < " & (xWGS84 + dblSearchToleranz).ToString.Replace(",", ".") & " ")
            strSearchText.Append("AND yWGS84 > " & (yWGS84 - dblSearchToleranz).ToString.Replace(",", ".") & " AND yWGS84 < " & (yWGS84 + dblSearchToleranz).ToString.Replace(",", "."))

            If ExcludeSekundengenau Then
                strSearchText.Append(" AND ID_Toleranz <> 1")
            End If

            drResults = _DataTable_Orte_Points.Select(strSearchText.ToString)

            For Each drOrt As DataRow In drResults
                dblxWGS84 = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NZ(drOrt("xWGS84"), 0))
                dblyWGS84 = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NZ(drOrt("yWGS84"), 0))

                If dblxWGS84 = 0 AndAlso dblyWGS84 = 0 Then Continue For

                dblDeltaX = xWGS84 - dblxWGS84
                dblDeltaY = yWGS84 - dblyWGS84

                ' The plain degree distance trims the square box to a circle of radius
                ' dblSearchToleranz; the ranking itself uses the distance from GetLengthFromWGS84.
                dblDistance = dblDeltaX * dblDeltaX + dblDeltaY * dblDeltaY
                dblDistance = Math.Sqrt(dblDistance)

                If dblDistance > dblSearchToleranz Then Continue For

                dblDistance = _App.NetObjects.GISFunctions.GetLengthFromWGS84(xWGS84, yWGS84, dblxWGS84, dblyWGS84)

                If dblMinDistance = -1 OrElse dblDistance < dblMinDistance Then
                    dblMinDistance = dblDistance
                    strGUID_Ort = NZ(drOrt("GUID_Ort"), "").ToString
                End If

                If GUID_Empty(GUID_Ort) = False Then
                    If GUID_Equal(NZ(drOrt("GUID_Ort"), "").ToString, GUID_Ort) = True Then
                        dblDistancefromGUID_Ort = dblDistance
                    End If
                End If
            Next

            If Not GUID_Empty(GUID_Ort) Then
                ' GUID_Ort wins when it was among the candidates and its distance equals the
                ' minimum, so a tie keeps the current place. Example: current place at 120 m and
                ' another at 120 m returns the current one; another at 80 m returns that other
                ' place.
                If dblDistancefromGUID_Ort <= dblMinDistance AndAlso dblMinDistance > -1 AndAlso dblDistancefromGUID_Ort > -1 Then
                    Return GUID_Ort
                End If
            End If

            If Not GUID_Empty(strGUID_Ort) Then
                Return strGUID_Ort
            End If

            ' Nothing found in this box: widen by 0.2 and retry; after 9.9 the next value exceeds
            ' 10 and the search ends with "".
            dblSearchToleranz = dblSearchToleranz + 0.2

            If dblSearchToleranz > 10 Then Exit Do
        Loop

        Return ""
    End Function

    ''' <summary>
    ''' Returns the RingnummerText of the record whose file number matches case-insensitively, or
    ''' "". The value is used as a LIKE pattern, so % and _ in it act as wildcards; timeout 0 and no
    ''' transaction are passed instead of the application's settings.
    ''' </summary>
    Public Function GetRingnummerTextFromAktenzeichen(Aktenzeichen As String) As String
        Dim objResult As Object

        objResult = _App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection,
                                                    "RingnummerText",
                                                    "tblDaten INNER JOIN tblDatenZusatz ON tblDaten.GUID_Daten=tblDatenZusatz.GUID_Daten",
                                                    "UPPER(tblDatenZusatz.Aktenzeichen) LIKE UPPER('" & Replace(Aktenzeichen, "'", "''") & "')",
                                                    0,
                                                    Nothing,
                                                    True)

        Return clsGlobalFunctions.NZ(objResult, "")
    End Function

    ''' <summary>
    ''' Left-fills the number with FillSign to eight characters for a one-character FillSign;
    ''' numbers of eight or more characters are returned unchanged. Example: 123 gives ".....123",
    ''' 1234567 gives ".1234567".
    ''' </summary>
    Public Function GetRingnummerText(Ringnummer As Integer, Optional FillSign As String = ".") As String
        'Control - Ringnummer fillNumber
        'The ringnumber is set up to 7 number chars. Are none set, the ringnumbers are filled with dots

        Select Case Ringnummer.ToString.Length
            Case 1
                Return FillSign & FillSign & FillSign & FillSign & FillSign & FillSign & FillSign & Ringnummer.ToString
            Case 2
                Return FillSign & FillSign & FillSign & FillSign & FillSign & FillSign & Ringnummer.ToString
            Case 3
                Return FillSign & FillSign & FillSign & FillSign & FillSign & Ringnummer.ToString
            Case 4
                Return FillSign & FillSign & FillSign & FillSign & Ringnummer.ToString
            Case 5
                Return FillSign & FillSign & FillSign & Ringnummer.ToString
            Case 6
                Return FillSign & FillSign & Ringnummer.ToString
            Case 7
                Return FillSign & Ringnummer.ToString
            Case Else
                Return Ringnummer.ToString
        End Select
    End Function

    ''' <summary>
    ''' Resolves IsHomeZentrale from the Zentrale and uses the application's connection, timeout and
    ''' transaction.
    ''' </summary>
    Public Function GetPraefix(Zentrale As String, ID_Fundtyp As eFundTyp) As String
        Return GetPraefix(_App.NetObjects.BirdBaseZentralen(Zentrale).IsHomeZentrale, ID_Fundtyp, _App.Database.OLEDBConnection, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
    End Function

    Public Function GetPraefix(Zentrale As String, ID_Fundtyp As eFundTyp, Connection As Object, CommandTimeOut As Integer, Transaction As Object) As String
        Return GetPraefix(_App.NetObjects.BirdBaseZentralen(Zentrale).IsHomeZentrale, ID_Fundtyp, Connection, CommandTimeOut, Transaction)
    End Function

    Public Function GetPraefix(IsHomeZentrale As Boolean, ID_Fundtyp As eFundTyp) As String
        Return GetPraefix(IsHomeZentrale, ID_Fundtyp, _App.Database.OLEDBConnection, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
    End Function

    ''' <summary>
    ''' Reads the file-number prefix from one of four parameters, chosen by home or foreign Zentrale
    ''' and by ringing versus any other find type; a blank parameter falls back to BH, BA, WH or WA.
    ''' </summary>
    Public Function GetPraefix(IsHomeZentrale As Boolean, ID_Fundtyp As eFundTyp, Connection As Object, CommandTimeOut As Integer, Transaction As Object) As String
        Dim strAktenzeichen As String

        Select Case ID_Fundtyp
            Case Is = eFundTyp.Beringung
                If IsHomeZentrale = True Then
                    strAktenzeichen = _App.NetObjects.Functions.GetParameter(Connection, Transaction, eParameter.BirdBasePraefixBeringungHome)
                    If strAktenzeichen.Trim = "" Then
                        strAktenzeichen = "BH"
                    End If
                Else
                    strAktenzeichen = _App.NetObjects.Functions.GetParameter(Connection, Transaction, eParameter.BirdBasePraefixBeringungNotHome)
                    If strAktenzeichen.Trim = "" Then
                        strAktenzeichen = "BA"
                    End If
                End If
            Case Else
                If IsHomeZentrale = True Then
                    strAktenzeichen = _App.NetObjects.Functions.GetParameter(Connection, Transaction, eParameter.BirdBasePraefixWiederfundHome)
                    If strAktenzeichen.Trim = "" Then
                        strAktenzeichen = "WH"
                    End If
                Else
                    strAktenzeichen = _App.NetObjects.Functions.GetParameter(Connection, Transaction, eParameter.BirdBasePraefixWiederfundNotHome)
                    If strAktenzeichen.Trim = "" Then
                        strAktenzeichen = "WA"
                    End If
                End If
        End Select

        Return strAktenzeichen
    End Function

    ''' <summary>
    ''' These overloads all end in the variant that takes IsHomeZentrale and connection details.
    ''' </summary>
    Public Function GetAktenzeichen(ID_Vorgang As Integer, IsHomeZentrale As Boolean, ID_Fundtyp As eFundTyp) As String
        Return GetAktenzeichen(ID_Vorgang, IsHomeZentrale, ID_Fundtyp, _App.Database.OLEDBConnection, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
    End Function

    Public Function GetAktenzeichen(ID_Vorgang As Integer, IsHomeZentrale As Boolean, ID_Fundtyp As eFundTyp, Connection As Object, CommandTimeOut As Integer, Transaction As Object) As String
        ' Joins prefix, number, "/" and the year at call time, not the record's year. Example:
        ' prefix WH and number 42 give "WH42/" followed by the current year.
        Return GetPraefix(IsHomeZentrale, ID_Fundtyp, Connection, CommandTimeOut, Transaction) & ID_Vorgang.ToString & "/" & Now.Year
    End Function

    Public Function GetAktenzeichen(ID_Vorgang As Integer, Zentrale As String, ID_Fundtyp As eFundTyp) As String
        Return GetAktenzeichen(ID_Vorgang, Zentrale, ID_Fundtyp, _App.Database.OLEDBConnection, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
    End Function

    Public Function GetAktenzeichen(ID_Vorgang As Integer, Zentrale As String, ID_Fundtyp As eFundTyp, Connection As Object, CommandTimeOut As Integer, Transaction As Object) As String
        Dim IsHomeZentrale As Boolean = _App.NetObjects.BirdBaseZentralen(Zentrale).IsHomeZentrale
        Return GetAktenzeichen(ID_Vorgang, IsHomeZentrale, ID_Fundtyp, Connection, CommandTimeOut, Transaction)
    End Function

    Public Function GetNextID_Vorgang(Zentrale As String, ID_Fundtyp As eFundTyp) As Integer
        Return GetNextID_Vorgang(Zentrale, ID_Fundtyp, _App.Database.OLEDBConnection, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
    End Function

    ''' <summary>
    ''' The Boolean result is compared with True and converted to Integer, so success returns -1
    ''' under VB conversion rules.
    ''' </summary>
    Public Function SetLastID_Vorgang(Zentrale As String, ID_Fundtyp As eFundTyp, ID_Vorgang As Integer) As Integer
        Return SetLastID_Vorgang(Zentrale, ID_Fundtyp, ID_Vorgang, _App.Database.OLEDBConnection, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) = True
    End Function

    ''' <summary>
    ''' Stores ID_Vorgang as the last used number in one of four parameters, chosen the same way as
    ''' the prefix in GetPraefix; GetNextID_Vorgang adds one to this value on its next call.
    ''' </summary>
    Public Function SetLastID_Vorgang(IsHomeZentrale As Boolean, ID_Fundtyp As eFundTyp, ID_Vorgang As Integer, Connection As Object, CommandTimeOut As Integer, Transaction As Object) As Boolean
        Select Case ID_Fundtyp
            Case Is = eFundTyp.Beringung
                If IsHomeZentrale = True Then
                    _App.NetObjects.Functions.SetParameter(Connection, Transaction, eParameter.BirdBaseIDVorgangBeringungHome, ID_Vorgang.ToString)
                Else
                    _App.NetObjects.Functions.SetParameter(Connection, Transaction, eParameter.BirdBaseIDVorgangBeringungNotHome, ID_Vorgang.ToString)
                End If
            Case Else
                If IsHomeZentrale = True Then
                    _App.NetObjects.Functions.SetParameter(Connection, Transaction, eParameter.BirdBaseIDVorgangWiederfundHome, ID_Vorgang.ToString)
                Else
                    _App.NetObjects.Functions.SetParameter(Connection, Transaction, eParameter.BirdBaseIDVorgangWiederfundNotHome, ID_Vorgang.ToString)
                End If
        End Select

        Return True
    End Function

    Public Function SetLastID_Vorgang(Zentrale As String, ID_Fundtyp As eFundTyp, ID_Vorgang As Integer, Connection As Object, CommandTimeOut As Integer, Transaction As Object) As Boolean
        Dim IsHomeZentrale As Boolean = _App.NetObjects.BirdBaseZentralen(Zentrale).IsHomeZentrale

        Return SetLastID_Vorgang(IsHomeZentrale, ID_Fundtyp, ID_Vorgang, Connection, CommandTimeOut, Transaction)
    End Function

    ''' <summary>
    ''' Resolves IsHomeZentrale and asks for the next number without forcing a rebuild.
    ''' </summary>
    Public Function GetNextID_Vorgang(Zentrale As String, ID_Fundtyp As eFundTyp, Connection As Object, CommandTimeOut As Integer, Transaction As Object) As Integer
        Dim IsHomeZentrale As Boolean = _App.NetObjects.BirdBaseZentralen(Zentrale).IsHomeZentrale

        Return GetNextID_Vorgang(IsHomeZentrale, ID_Fundtyp, Connection, CommandTimeOut, Transaction, False)
    End Function

    ''' <summary>
    ''' Proposes the next free file number for one of four counters (home or foreign Zentrale,
    ''' ringing or other find type). The counters are rebuilt from the data when the stored year is
    ''' missing, not numeric, not the current year, or ForceRenewData is set. The stored counter
    ''' plus one is then checked against existing file numbers; the proposed number is not stored,
    ''' so callers record it with SetLastID_Vorgang.
    ''' </summary>
    Public Function GetNextID_Vorgang(IsHomeZentrale As Boolean, ID_Fundtyp As eFundTyp, Connection As Object, CommandTimeOut As Integer, Transaction As Object, Optional ForceRenewData As Boolean = False) As Integer
        Dim strParamValue_Jahr As String
        Dim blnErrorRenewData As Boolean = False
        Dim strSQL As New System.Text.StringBuilder
        Dim strParamValue_IDVorgang As String
        Dim lngIDVorgang As Integer = 0
        Dim strTestAktenzeichen As String = ""

        ' The year parameter guards the counters: a new year forces a rebuild, which restarts
        ' numbering because only records created in the current year are counted.
        strParamValue_Jahr = _App.NetObjects.Functions.GetParameter(Connection, Transaction, eParameter.BirdBaseIDVorgangJahr)
        If ForceRenewData = True Then blnErrorRenewData = True
        If blnErrorRenewData = False Then
            If strParamValue_Jahr.Trim() = "" Then
                blnErrorRenewData = True
            End If
        End If

        If blnErrorRenewData = False Then
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(strParamValue_Jahr.Trim) = False Then
                blnErrorRenewData = True
            End If
        End If

        If blnErrorRenewData = False Then
            If CInt(strParamValue_Jahr.Trim) <> Now.Year Then
                blnErrorRenewData = True
            End If
        End If

        ' Each of the four passes takes MAX(ID_Vorgang) over this year's records whose file number
        ' starts with that counter's prefix and whose find type is or is not ringing; a counter
        ' without records becomes 0, so its next number is 1.
        If blnErrorRenewData = True Then
            'Renew IDVorgang Data
            For lngCounter As Integer = 1 To 4
                strSQL.Clear()
                strSQL.Append("SELECT MAX(tblDatenZusatz.ID_Vorgang) AS ID_Vorgang ")
                strSQL.Append("FROM tblDaten ")
                strSQL.Append("INNER JOIN tblDatenZusatz ON tblDaten.GUID_Daten=tblDatenZusatz.GUID_Daten ")
                strSQL.Append("WHERE ")
                ' PostgreSQL extracts the year with EXTRACT(YEAR FROM ...), the other systems with
                ' YEAR().
                strSQL.Append(If(Application.Database.DBMS = eDBMS.ePostGreSQL, "EXTRACT(YEAR FROM tblDaten.Date_Create)=", "YEAR(tblDaten.Date_Create)=") & Now.Year & " ")

                Select Case lngCounter
                    Case 1
                        'Beringung, Home
                        strTestAktenzeichen = GetPraefix(True, eFundTyp.Beringung, Connection, CommandTimeOut, Transaction)
                        strSQL.Append(" AND tblDaten.ID_Fundtyp=" & eFundTyp.Beringung & " ")
                        strSQL.Append("AND tblDatenZusatz.Aktenzeichen LIKE '" & strTestAktenzeichen.Replace("'", "''") & "%'")
                    Case 2
                        'Wiederfund, Home
                        strTestAktenzeichen = GetPraefix(True, eFundTyp.Wiederfund, Connection, CommandTimeOut, Transaction)
                        strSQL.Append(" AND tblDaten.ID_Fundtyp <> " & eFundTyp.Beringung & " ")
                        strSQL.Append("AND tblDatenZusatz.Aktenzeichen LIKE '" & strTestAktenzeichen.Replace("'", "''") & "%'")
                    Case 3
                        'Beringung, Not Home
                        strTestAktenzeichen = GetPraefix(False, eFundTyp.Beringung, Connection, CommandTimeOut, Transaction)
                        strSQL.Append(" AND tblDaten.ID_Fundtyp=" & eFundTyp.Beringung & " ")
                        strSQL.Append("AND tblDatenZusatz.Aktenzeichen LIKE '" & strTestAktenzeichen.Replace("'", "''") & "%'")
                    Case 4
                        'Wiederfund, Not Home
                        strTestAktenzeichen = GetPraefix(False, eFundTyp.Wiederfund, Connection, CommandTimeOut, Transaction)
                        strSQL.Append(" AND tblDaten.ID_Fundtyp <> " & eFundTyp.Beringung & " ")
                        strSQL.Append("AND tblDatenZusatz.Aktenzeichen LIKE '" & strTestAktenzeichen.Replace("'", "''") & "%'")
                End Select

                ' NZ maps a NULL maximum to 0, so the IsNumber check below passes and the counter
                ' is reset.
                strParamValue_IDVorgang = CStr(NZ(_App.NetObjects.Access.ExecuteScalar(Connection, strSQL.ToString, CommandTimeOut, Transaction, True), 0))

                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(strParamValue_IDVorgang) = True Then
                    Select Case lngCounter
                        Case 1
                            'Beringung, Home
                            _App.NetObjects.Functions.SetParameter(Connection, Transaction, eParameter.BirdBaseIDVorgangBeringungHome, CInt(strParamValue_IDVorgang).ToString)
                        Case 2
                            'Wiederfund, Home
                            _App.NetObjects.Functions.SetParameter(Connection, Transaction, eParameter.BirdBaseIDVorgangWiederfundHome, CInt(strParamValue_IDVorgang).ToString)
                        Case 3
                            'Beringung, Not Home
                            _App.NetObjects.Functions.SetParameter(Connection, Transaction, eParameter.BirdBaseIDVorgangBeringungNotHome, CInt(strParamValue_IDVorgang).ToString)
                        Case 4
                            'Wiederfund, Not Home
                            _App.NetObjects.Functions.SetParameter(Connection, Transaction, eParameter.BirdBaseIDVorgangWiederfundNotHome, CInt(strParamValue_IDVorgang).ToString)
                    End Select
                End If
            Next

            ' The year is written after the counters, marking them as current for this year.
            _App.NetObjects.Functions.SetParameter(Connection, Transaction, eParameter.BirdBaseIDVorgangJahr, CStr(Now.Year))
        End If

        strParamValue_IDVorgang = ""

        Select Case ID_Fundtyp
            Case Is = eFundTyp.Beringung
                If IsHomeZentrale = True Then
                    strParamValue_IDVorgang = _App.NetObjects.Functions.GetParameter(Connection, Transaction, eParameter.BirdBaseIDVorgangBeringungHome)
                Else
                    strParamValue_IDVorgang = _App.NetObjects.Functions.GetParameter(Connection, Transaction, eParameter.BirdBaseIDVorgangBeringungNotHome)
                End If
            Case Else
                If IsHomeZentrale = True Then
                    strParamValue_IDVorgang = _App.NetObjects.Functions.GetParameter(Connection, Transaction, eParameter.BirdBaseIDVorgangWiederfundHome)
                Else
                    strParamValue_IDVorgang = _App.NetObjects.Functions.GetParameter(Connection, Transaction, eParameter.BirdBaseIDVorgangWiederfundNotHome)
                End If
        End Select

        blnErrorRenewData = False
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(strParamValue_IDVorgang) = False Then
            blnErrorRenewData = True
        End If

        If blnErrorRenewData = False Then
            ' The next number is the stored counter plus one; the counter itself stays unchanged
            ' here.
            lngIDVorgang = CInt(strParamValue_IDVorgang) + 1
        End If

        If blnErrorRenewData = False Then
            'Test Aktenzeichen allready exists
            strTestAktenzeichen = GetAktenzeichen(lngIDVorgang, IsHomeZentrale, ID_Fundtyp, Connection, CommandTimeOut, Transaction)
            ' If that file number already exists, up to 20 following numbers are probed. Example:
            ' counter 41 with numbers 42 and 43 already used in file numbers and 44 free returns
            ' 44.
            If _App.NetObjects.Access.DCount(Connection, "*", "tblDatenZusatz", "Aktenzeichen='" & strTestAktenzeichen.Replace("'", "''") & "'", CommandTimeOut, Transaction, True) > 0 Then
                blnErrorRenewData = True

                For lngCounterIDVorgang As Integer = 1 To 20
                    strTestAktenzeichen = GetAktenzeichen(lngIDVorgang + lngCounterIDVorgang, IsHomeZentrale, ID_Fundtyp, Connection, CommandTimeOut, Transaction)
                    If _App.NetObjects.Access.DCount(Connection, "*", "tblDatenZusatz", "Aktenzeichen='" & strTestAktenzeichen.Replace("'", "''") & "'", CommandTimeOut, Transaction, True) = 0 Then
                        lngIDVorgang += lngCounterIDVorgang
                        blnErrorRenewData = False
                        Exit For
                    End If
                Next
            End If
        End If

        ' A failed attempt retries once with a forced rebuild; if that also fails, the error is
        ' logged and 0 is returned.
        If blnErrorRenewData = True Then
            If ForceRenewData = True Then
                _App.AddErrorLog("Es konnte keine gültige Vorgangsnummer ermittelt werden.", "NORNERIO.MultiBaseCS.BaseClasses", "clsBirdBaseFunctions", "GetNextID_Vorgang", 0, 0, "", False)
                lngIDVorgang = 0
            Else
                lngIDVorgang = GetNextID_Vorgang(IsHomeZentrale, ID_Fundtyp, Connection, CommandTimeOut, Transaction, True)
            End If
        End If

        Return lngIDVorgang
    End Function

    ''' <summary>
    ''' True when a ringing or re-ringing record with ID_AddIn 14 for this ring exists in tblDaten
    ''' or tblTrash, or a Historienummer or Neuberingung alias names the ring; an empty Zentrale,
    ''' series or number returns False without querying.
    ''' </summary>
    Public Function ExistBeringung(Zentrale As String, Ringserie As String, Ringnummer As String) As Boolean
        Dim strSQL As New System.Text.StringBuilder
        Dim strZentrale_Alias_InSQL As String

        If Zentrale.Trim() = "" Then Return False
        If Ringserie.Trim() = "" Then Return False
        If Ringnummer.Trim() = "" Then Return False

        strZentrale_Alias_InSQL = _App.NetObjects.BirdBaseZentralen(Zentrale).Zentrale_Alias_InSQL(True)

        strSQL.Append("UPPER(Zentrale) IN (" & strZentrale_Alias_InSQL.ToUpper & ") AND ")
        ' Series and number are compared with LIKE here, so % or _ in them act as wildcards, while
        ' the alias check below compares exactly.
        strSQL.Append("UPPER(Ringserie) LIKE UPPER('" & Ringserie.Replace("'", "''") & "') AND UPPER(Ringnummer) LIKE UPPER('" & Ringnummer.Replace("'", "''") & "') AND ")
        strSQL.Append("ID_AddIn=14 AND ")
        strSQL.Append("ID_Fundtyp IN (" & eFundTyp.Beringung & "," & eFundTyp.Umberingung & ")")
        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", strSQL.ToString, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then Return True
        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblTrash", strSQL.ToString, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then Return True

        'AliasRingnummern untersuchen - Ht und Beringer
        strSQL.Clear()
        strSQL.Append("UPPER(Alias_Zentrale) IN (" & strZentrale_Alias_InSQL.ToUpper & ") AND ")
        strSQL.Append("UPPER(Alias_Ringserie)='" & Ringserie.ToUpper.Replace("'", "''") & "' AND UPPER(Alias_Ringnummer)='" & Ringnummer.ToUpper.Replace("'", "''") & "' AND ")
        strSQL.Append("ID_AliasTyp IN (" & eAliasTyp.Historienummer & ", " & eAliasTyp.Neuberingung & ")")
        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblRingnummerAlias", strSQL.ToString, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then Return True

        Return False
    End Function

    ''' <summary>
    ''' Returns the observer of the ringing record belonging to the same ring as the record
    ''' GUID_Daten, searching tblDaten and then tblTrash, or "" when none is found.
    ''' </summary>
    Public Function GetGUID_BeobachterFromRing(GUID_Daten As String) As String
        Dim strSQL As New System.Text.StringBuilder
        Dim ReturnValue As String

        strSQL.Append("SELECT tblDaten.GUID_Beobachter FROM tblDaten ")
        ' The self-join on Zentrale, Ringserie and Ringnummer links the given record, whatever its
        ' find type, to the ringing record of its ring; values are compared exactly, without alias
        ' codes.
        strSQL.Append("INNER JOIN tblDaten A ON tblDaten.Zentrale=A.Zentrale AND tblDaten.Ringserie=A.Ringserie AND tblDaten.Ringnummer=A.Ringnummer ")
        strSQL.Append("WHERE A.GUID_Daten=" & clsGlobalFunctions.FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True) & " AND tblDaten.ID_FundTyp=" & eFundTyp.Beringung)

        ReturnValue = NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, strSQL.ToString, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
        If ReturnValue.Trim() = "" Then
            strSQL.Clear()
            strSQL.Append("SELECT tblTrash.GUID_Beobachter FROM tblTrash ")
            strSQL.Append("INNER JOIN tblDaten A ON tblTrash.Zentrale=A.Zentrale AND tblTrash.Ringserie=A.Ringserie AND tblTrash.Ringnummer=A.Ringnummer ")
            strSQL.Append("WHERE A.GUID_Daten=" & clsGlobalFunctions.FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True) & " AND tblTrash.ID_FundTyp=" & eFundTyp.Beringung)

            ReturnValue = NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, strSQL.ToString, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
        End If

        Return ReturnValue
    End Function

    ''' <summary>
    ''' Returns the observer the ring was issued to in tblRinge, matching series and number
    ''' case-insensitively and the Zentrale through its alias codes; "" for empty input, no ring or
    ''' a NULL observer.
    ''' </summary>
    Public Function GetGUID_BeobachterFromRing(Zentrale As String, Ringserie As String, Ringnummer As String) As String
        Dim strSQL As New System.Text.StringBuilder
        Dim strZentrale_Alias_InSQL As String
        Dim ReturnValue As String

        If Zentrale.Trim() = "" Then Return ""
        If Ringserie.Trim() = "" Then Return ""
        If Ringnummer.Trim() = "" Then Return ""

        strSQL.Append("SELECT GUID_Beobachter FROM tblRinge ")
        strSQL.Append("INNER JOIN tblRingserien ON tblRinge.GUID_Ringserie=tblRingserien.GUID_Ringserie ")
        strSQL.Append("WHERE UPPER(tblRinge.Ringnummer)='" & Ringnummer.ToUpper.Replace("'", "''") & "' AND ")
        strSQL.Append("UPPER(tblRingserien.Ringserie)='" & Ringserie.ToUpper.Replace("'", "''") & "' ")
        strSQL.Append("AND UPPER(tblRingserien.Zentrale) IN (" & _App.NetObjects.BirdBaseZentralen(Zentrale).Zentrale_Alias_InSQL(True).ToUpper & ")")

        ReturnValue = NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, strSQL.ToString, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString

        Return ReturnValue
    End Function

    ''' <summary>
    ''' Recomputes the usage of one ring: Verwendet when a ringing record exists in tblDaten or
    ''' tblTrash or a Historienummer or Neuberingung alias names it, otherwise 0. Each check runs
    ''' only while no earlier one has matched; unlike the list overload, a ring without such records
    ''' is set to 0 even when it was Verloren.
    ''' </summary>
    Public Sub CheckRingVerwendet(Zentrale As String, Ringserie As String, Ringnummer As String)
        Dim strSQL As New System.Text.StringBuilder
        Dim blnVerwendet As Boolean = False
        Dim strZentrale_Alias_InSQL As String


        If Zentrale.Trim() = "" Then Exit Sub
        If Ringserie.Trim() = "" Then Exit Sub
        If Ringnummer.Trim() = "" Then Exit Sub

        strZentrale_Alias_InSQL = _App.NetObjects.BirdBaseZentralen(Zentrale).Zentrale_Alias_InSQL(True)

        'Existiert Beobachtung oder InselSchlafplatzBeringungen?
        If blnVerwendet = False Then
            ' Only ID_Fundtyp Beringung counts here; re-ringing records do not mark the ring as
            ' used.
            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "UPPER(Zentrale) IN (" & strZentrale_Alias_InSQL.ToUpper & ") AND UPPER(Ringserie)='" & Ringserie.ToUpper.Replace("'", "''") & "' AND UPPER(Ringnummer)='" & Ringnummer.ToUpper.Replace("'", "''") & "' AND ID_Fundtyp IN (" & eFundTyp.Beringung & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then blnVerwendet = True
        End If

        If blnVerwendet = False Then
            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblTrash", "UPPER(Zentrale) IN (" & strZentrale_Alias_InSQL.ToUpper & ") AND UPPER(Ringserie)='" & Ringserie.ToUpper.Replace("'", "''") & "' AND UPPER(Ringnummer)='" & Ringnummer.ToUpper.Replace("'", "''") & "' AND ID_Fundtyp IN (" & eFundTyp.Beringung & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then blnVerwendet = True
        End If

        If blnVerwendet = False Then
            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblRingnummerAlias", "UPPER(Alias_Zentrale) IN (" & strZentrale_Alias_InSQL.ToUpper & ") AND UPPER(Alias_Ringserie)='" & Ringserie.ToUpper.Replace("'", "''") & "' AND UPPER(Alias_Ringnummer)='" & Ringnummer.ToUpper.Replace("'", "''") & "' AND ID_AliasTyp IN (" & eAliasTyp.Historienummer & ", " & eAliasTyp.Neuberingung & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then blnVerwendet = True
        End If

        If blnVerwendet = False Then
            SetRingVerwendet(Zentrale, Ringserie, Ringnummer, 0)
        Else
            SetRingVerwendet(Zentrale, Ringserie, Ringnummer, eRingverwendung.Verwendet)
        End If
    End Sub

    ''' <summary>
    ''' Sets ID_Ringverwendung and Date_Changed for the ring with this series and number under any
    ''' alias code of the Zentrale.
    ''' </summary>
    Public Sub SetRingVerwendet(Zentrale As String, Ringserie As String, Ringnummer As String, Optional ID_Ringverwendung As eRingverwendung = eRingverwendung.Verwendet)
        Dim strSQL As New System.Text.StringBuilder

        strSQL.Clear()
        strSQL.Append("UPDATE tblRinge SET " & _
            "ID_Ringverwendung=" & CInt(ID_Ringverwendung) & ", " & _
            "Date_Changed=" & clsGlobalFunctions.FormatDate(Now(), _App.Database.OLEDBConnection, False) & " ")
        strSQL.Append("WHERE ")
        ' Series and number pass through FormatValue with eAccess settings before upper-casing,
        ' and the series is resolved through tblRingserien so the ring row is found by
        ' GUID_Ringserie.
        strSQL.Append("GUID_Ringserie IN (SELECT GUID_Ringserie FROM tblRingserien WHERE UPPER(Ringserie)=" & clsGlobalFunctions.FormatValue(Ringserie, True, True, "", eDBMS.eAccess, False, False, False).ToUpper & " AND UPPER(Zentrale) IN (" & _App.NetObjects.BirdBaseZentralen(Zentrale).Zentrale_Alias_InSQL(True).ToUpper & ")) ")
        ' Rows already holding the target value are skipped, so Date_Changed changes only when the
        ' usage changes.
        strSQL.Append("AND UPPER(Ringnummer)=" & clsGlobalFunctions.FormatValue(Ringnummer, True, True, "", eDBMS.eAccess, False, False, False).ToUpper & " AND ID_Ringverwendung <> " & CInt(ID_Ringverwendung))
        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection,
                                                strSQL.ToString,
                                                _App.Database.CommandTimeOut,
                                                _App.Database.OLEDBTransaction,
                                                True)
    End Sub
End Class
