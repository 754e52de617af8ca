' Loads and caches the rings of a ring series from tblRinge, groups them into ranges of
' consecutive numbers, and creates or deletes rings in batches. Each filter setter (mode,
' observer, series, add-in, lost state, free-text filter, row limit, application) calls Reset,
' which drops the cached ring table, range table and count. The next call to DataTable_Ringe or
' DataTable_Ringbereiche then rebuilds them through FillRinge. CreateRinge splits a number range
' into chunks for CreateRingeEx, which inserts only the numbers not yet present. Both write paths
' end with Reset so that later reads see the new database state.
Imports System.Windows.Forms
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums

''' <summary>
''' Works against the open OLEDB connection and transaction of the assigned clsApplication; every
''' query goes through _App, so Application must be set before any data is read.
''' </summary>
Public Class clsRinge
    Inherits Object

    ''' <summary>
    ''' Application object that supplies the connection, transaction, DBMS type, error log and
    ''' progress window owner; it is set by the constructor and by the Application setter.
    ''' </summary>
    Private _App As clsApplication
    ''' <summary>
    ''' Stored already normalised by FormatGUID_Std, so CreateRingeEx can embed it directly without
    ''' calling the property getter.
    ''' </summary>
    Private _GUID_Ringserie As String = ""
    Private _GUID_Beobachter As String = ""
    ''' <summary>
    ''' Cached result of FillRinge; Nothing means it must be reloaded on the next access.
    ''' </summary>
    Private _DataTable_Ringe As DataTable = Nothing
    ''' <summary>
    ''' Cached range table derived from _DataTable_Ringe; it is rebuilt only while Nothing.
    ''' </summary>
    Private _DataTable_Ringbereiche As DataTable = Nothing
    Private _Modus As eModus = eModus.Ringserie
    Private _ID_AddIn As clsEnums.eAddInType = clsEnums.eAddInType.Unbekannt
    ''' <summary>
    ''' A value of 0 means no row limit; FillRinge adds TOP, ROWNUM or LIMIT only when this is
    ''' greater than 0.
    ''' </summary>
    Private _MaxRows As Integer = 0
    ''' <summary>
    ''' Raw free-text WHERE fragment as set by the caller; the WhereClause getter and FillRinge
    ''' qualify its column names before use.
    ''' </summary>
    Private _FilterRingnummer As String = ""
    ''' <summary>
    ''' -1 marks the ring count as not yet loaded; Reset sets it back to -1.
    ''' </summary>
    Private _NumRinge As Integer = -1
    Private _Functions As clsBirdBaseFunctions = Nothing
    ''' <summary>
    ''' Funktionen für Ringe
    ''' </summary>
    Private ReadOnly Property Functions() As clsBirdBaseFunctions
        Get
            ' Created on first use with whatever _App holds at that moment; a later change of
            ' Application does not replace this instance.
            If _Functions Is Nothing Then _Functions = New clsBirdBaseFunctions(_App)
            Return _Functions
        End Get
    End Property
    Private _ModusVerloren As eModusVerloren = eModusVerloren.Alle

    ''' <summary>
    ''' Decides which conditions FillRinge adds: observer and series for BeringerRingserie, only
    ''' series for Ringserie, and unassigned rings plus series for ZentraleRingserie.
    ''' </summary>
    Enum eModus
        BeringerRingserie = 1  'Beringer mit Ringserien
        ZentraleRingserie = 2 'Zentrale Ringserie
        Ringserie = 3
    End Enum

    ''' <summary>
    ''' Maximal auszulesenden Zeilen
    ''' </summary>
    Public Property MaxRows() As Integer
        Get
            MaxRows = _MaxRows
        End Get
        Set(ByVal Value As Integer)
            ' Setting the current value again neither changes anything nor discards the cached
            ' tables.
            If Value = MaxRows Then Exit Property
            _MaxRows = Value
            Reset()
        End Set
    End Property
    ''' <summary>
    ''' Filter für die Ringnummer
    ''' </summary>
    Public Property WhereClause() As String
        Get
            Dim srt As String = _FilterRingnummer
            ' Only occurrences preceded by a space are qualified, e.g. "x AND Code_Beringer='A'"
            ' becomes "x AND tblBeobachter.Code_Beringer='A'". A fragment that starts directly
            ' with Code_Beringer stays unchanged.
            srt = srt.Replace(" Code_Beringer", " tblBeobachter.Code_Beringer")
            srt = srt.Replace(" Ort", " tblBeobachter.Ort")
            Return srt
        End Get
        Set(ByVal Value As String)
            ' The comparison is against the qualified getter text, trimmed and lower-cased, so a
            ' value differing only in case or outer spaces keeps the cache.
            If Value.Trim().ToLower() = WhereClause.Trim.ToLower Then Exit Property
            _FilterRingnummer = Value
            Reset()
        End Set
    End Property

    ''' <summary>
    ''' Welches AddIn ist betroffen
    ''' </summary>
    Public Property ID_AddIn() As clsEnums.eAddInType
        Get
            Return _ID_AddIn
        End Get
        Set(ByVal Value As clsEnums.eAddInType)
            ' Resets only on a real change, because FillRinge turns any value above 0 into a
            ' tblRingserien.ID_AddIn condition.
            If _ID_AddIn = Value Then Exit Property
            _ID_AddIn = Value
            Reset()
        End Set
    End Property


    ''' <summary>
    ''' Controls the ID_Ringverwendung condition in FillRinge; Alle adds none.
    ''' </summary>
    Enum eModusVerloren
        Alle = 1
        NurVerloren = 2
        NurNichtVerloren = 3
    End Enum
    ''' <summary>
    ''' Alle Ringe, nur verlorene, nur nicht verlorene
    ''' </summary>
    Public Property ModusVerloren() As eModusVerloren
        Get
            Return _ModusVerloren
        End Get
        Set(ByVal Value As eModusVerloren)
            If _ModusVerloren = Value Then Exit Property
            _ModusVerloren = Value
            Reset()
        End Set
    End Property
    ''' <summary>
    ''' Ermittelt, ob der Beringer die Ringe vergeben oder nur sehen kann
    ''' </summary>
    Public Property Modus() As eModus
        Get
            Return _Modus
        End Get
        Set(ByVal Value As eModus)
            If _Modus = Value Then Exit Property
            _Modus = Value
            Reset()
        End Set
    End Property
    ''' <summary>
    '''     Die ClientApplication in der das Objekt eingebunden ist
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            ' Unlike the other setters, assigning the application always resets, even when the
            ' same object is passed again.
            Application = _App
        End Get
        Set(ByVal Value As clsApplication)
            _App = Value
            Reset()
        End Set
    End Property
    ''' <summary>
    ''' Filtert die Ringliste auf die angegeben Ringserie
    ''' </summary>
    ''' <value>GUID der Ringserie</value>
    Public Property GUID_Ringserie() As String
        Get
            ' Returns the stored GUID in the standard format, so comparisons in the setter and in
            ' FillRinge use one form.
            GUID_Ringserie = Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Ringserie)
        End Get
        Set(ByVal Value As String)
            ' GUID_Equal is used instead of plain string comparison, so a differently formatted
            ' text of the same GUID does not trigger a reset.
            If Not Standard.Components.clsGlobalFunctions.GUID_Equal(Value, GUID_Ringserie) Then
                _GUID_Ringserie = Standard.Components.clsGlobalFunctions.FormatGUID_Std(Value)
                Call Reset()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Filtert die Ringtliste auf die angegebenen Beobachter und seine Ringe
    ''' </summary>
    ''' <value>GUID des Beobachters</value>
    Public Property GUID_Beobachter() As String
        Get
            GUID_Beobachter = Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Beobachter)
        End Get
        Set(ByVal Value As String)
            ' Same pattern as GUID_Ringserie: the value is normalised on storage and the cache is
            ' reset only on a real change.
            If Not Standard.Components.clsGlobalFunctions.GUID_Equal(Value, GUID_Beobachter) Then
                _GUID_Beobachter = Standard.Components.clsGlobalFunctions.FormatGUID_Std(Value)
                Call Reset()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Gibt die anzahl der Ringe zurück die der [GUID_Ringserie] zugeordnet sind
    ''' </summary>
    ''' <returns>Anzahl der Ringe</returns>
    Public ReadOnly Property NumRinge() As Integer
        Get
            ' Counts all rows of the series in tblRinge and ignores Modus, observer, MaxRows and
            ' the text filter. The result is cached until the next Reset.
            If _NumRinge = -1 Then _
            _NumRinge = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblRinge", "GUID_Ringserie=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ringserie, _App.Database.OLEDBConnection, ",", True), 0, _App.Database.OLEDBTransaction, True)
            Return _NumRinge
        End Get
    End Property
    ''' <summary>
    ''' Neues Ringe-Objekt welches die Ringliste eines Beobachters angibt
    ''' </summary>
    ''' <param name="Application">Applikationsobjekt</param>
    Public Sub New(ByVal Application As clsApplication)
        ' Reset here leaves all caches empty, so the first data access always queries the
        ' database.
        Call MyBase.New()
        _App = Application
        Call Reset()
    End Sub
    ''' <summary>
    ''' Ringtliste aktualisieren
    ''' </summary>
    Public Sub Reset()
        ' Tables handed out earlier are disposed together with the cache, so callers should fetch
        ' them again after a property change.
        _DataTable_Ringe?.Dispose()
        _DataTable_Ringe = Nothing
        _DataTable_Ringbereiche?.Dispose()
        _DataTable_Ringbereiche = Nothing
        _NumRinge = -1
    End Sub
    ''' <summary>
    ''' DataTable der Ringe
    ''' </summary>
    Public Function DataTable_Ringe() As DataTable
        ' Loads lazily; repeated calls return the same DataTable instance until Reset runs.
        If _DataTable_Ringe Is Nothing Then
            Call FillRinge()
        End If
        DataTable_Ringe = _DataTable_Ringe
    End Function

    ''' <summary>
    ''' Collapses the ring table into ranges of consecutive RingnummerZahl values. It relies on
    ''' FillRinge ordering rows by RingnummerZahl. The result is limited by MaxRows and all filters,
    ''' because it is built only from _DataTable_Ringe.
    ''' </summary>
    Public Function DataTable_Ringbereiche() As DataTable
        Dim newRow As DataRow
        Dim _RingserieString As String = ""
        Dim _RingStart As Integer = 0
        Dim _RingZahl As Integer = 0
        ' Starts at -1 so that the first increment gives 0; any first ring number above 0 then
        ' opens a range.
        Dim _RingZahlAlt As Integer = -1
        Dim _RingAnzahl As Integer = 0
        Dim _NewBereich As Boolean
        '
        If _DataTable_Ringbereiche Is Nothing Then
            If _DataTable_Ringe Is Nothing Then Call FillRinge()
            ' If the ring table could not be loaded, the function returns Nothing and no range
            ' table is cached.
            If _DataTable_Ringe Is Nothing Then Exit Function
            '
            _DataTable_Ringbereiche = New System.Data.DataTable
            '
            _DataTable_Ringbereiche.Columns.Add("Ringbereich", System.Type.GetType("System.String"))
            _DataTable_Ringbereiche.Columns.Add("Ringserie", System.Type.GetType("System.String"))
            _DataTable_Ringbereiche.Columns.Add("RingnummerStart", System.Type.GetType("System.Int32"))
            _DataTable_Ringbereiche.Columns.Add("RingnummerEnde", System.Type.GetType("System.Int32"))
            _DataTable_Ringbereiche.Columns.Add("Anzahl", System.Type.GetType("System.Int32"))
            '
            For Each oRow As DataRow In _DataTable_Ringe.Rows
                _NewBereich = False
                _RingZahlAlt += 1
                ' Opens a new range when the number is larger than the expected next value. For
                ' the numbers 5,6,7,10: 5 opens a range, 6 and 7 match the expected 6 and 7, and
                ' 10 exceeds the expected 8. The range 5-7 with Anzahl 3 is closed and a new one
                ' starts at 10.
                If CInt(Standard.Components.clsGlobalFunctions.NZ(oRow("RingnummerZahl"), 0)) > _RingZahlAlt Then
                    _NewBereich = True
                End If
                If _NewBereich Then
                    ' _RingStart is 0 before the first range opens, so nothing is written for the
                    ' opening row. Rows with number 0 or NULL that come before it never end up in
                    ' an emitted range.
                    If _RingStart > 0 Then
                        newRow = _DataTable_Ringbereiche.NewRow
                        With newRow
                            ' The display text repeats the series for both ends, e.g. series S, 5
                            ' and 7 give "S <text of 5> - S <text of 7>", with GetRingnummerText
                            ' formatting each number.
                            .Item("Ringbereich") = _RingserieString & " " & Functions.GetRingnummerText(_RingStart, "") & " - " & _RingserieString & " " & Functions.GetRingnummerText(_RingZahl, "")
                            .Item("Ringserie") = _RingserieString
                            .Item("RingnummerStart") = _RingStart
                            .Item("RingnummerEnde") = _RingZahl
                            .Item("Anzahl") = _RingAnzahl
                        End With
                        _DataTable_Ringbereiche.Rows.Add(newRow)
                    End If
                    ' A new range takes the series name of its first row; ranges are split only by
                    ' gaps in the numbers, not by a change of series.
                    _RingserieString = CStr(Standard.Components.clsGlobalFunctions.NZ(oRow("Ringserie"), ""))
                    _RingStart = CInt(Standard.Components.clsGlobalFunctions.NZ(oRow("RingnummerZahl"), 0))
                    _RingZahlAlt = _RingStart
                    _RingZahl = _RingStart
                    _RingAnzahl = 1
                Else
                    _RingZahl = CInt(Standard.Components.clsGlobalFunctions.NZ(oRow("RingnummerZahl"), 0))
                    _RingAnzahl += 1
                End If
            Next
            ' Writes the range still open after the loop, e.g. the single-ring range 10-10 with
            ' Anzahl 1 from the example above.
            If _RingStart > 0 Then
                newRow = _DataTable_Ringbereiche.NewRow
                With newRow
                    .Item("Ringbereich") = _RingserieString & " " & Functions.GetRingnummerText(_RingStart, "") & " - " & _RingserieString & " " & Functions.GetRingnummerText(_RingZahl, "")
                    .Item("Ringserie") = _RingserieString
                    .Item("RingnummerStart") = _RingStart
                    .Item("RingnummerEnde") = _RingZahl
                    .Item("Anzahl") = _RingAnzahl
                End With
                _DataTable_Ringbereiche.Rows.Add(newRow)
            End If
        End If
        '
        Return _DataTable_Ringbereiche
    End Function

    ''' <summary>
    ''' Erstellt Ringe für die ausgewählte Ringserie (GUID_Ringserie)
    ''' </summary>
    ''' <param name="MinRingnummer">Ringnummer ab der Ringe erstellt werden sollen</param>
    ''' <param name="MaxRingnummer">Ringnummer bis zu der Ringe erstellt werden sollen</param>
    ''' <param name="ID_Ringmaterial">ID des Ringmaterials</param>
    ''' <param name="New_GUID_Beobachter">Beobachter der die Ringe neu generiert</param>
    Public Function CreateRinge(ByVal MinRingnummer As Integer, ByVal MaxRingnummer As Integer, ByVal ID_Ringmaterial As Integer, ByVal New_GUID_Beobachter As String, ByRef oFormOwner As System.Windows.Forms.IWin32Window) As Integer
        ' Returns the number of inserted rings. It returns 0 (Nothing for Integer) when no series
        ' is selected, when the series is the empty GUID, or when an exception is logged.
        Dim oProgress As Standard.Components.Forms.frmProgress = Nothing
        Dim iCount As Integer = 0
        Dim iCreated As Integer = 0

        Dim iMinRingnummer As Integer = 0
        ' Records how far the method got, so the error log entry in the Catch block names the
        ' stage that failed.
        Dim Step1 As String = ""
        Try
            If GUID_Ringserie.Trim = "" Then Return Nothing
            If Standard.Components.clsGlobalFunctions.GUID_Equal(GUID_Ringserie, Guid.Empty.ToString) Then Return Nothing

            Step1 = "1 vor ProgressBar"
            ' The progress window is shown only for spans above 500. Its maximum is Max - Min, and
            ' CreateRingeEx advances it once per number.
            If MaxRingnummer - MinRingnummer > 500 Then
                oProgress = New Standard.Components.Forms.frmProgress(False)
                With oProgress
                    .MinValue = 0
                    .MaxValue = MaxRingnummer - MinRingnummer
                    .Value = 0
                    .Increment = 1
                    .Title = _App.Version.AppTitle
                    .InfoText = "Ringe werden erzeugt... Bitte warten..."
                    .Show(oFormOwner)
                End With
            End If

            iMinRingnummer = MinRingnummer
            Step1 = "2 vor Schleife"
            For i As Integer = MinRingnummer To MaxRingnummer
                iCount += 1
                ' Flushes every 201 numbers. For 1 to 500 the chunks are 1-201 and 202-402, and
                ' the call after the loop handles 403-500. This keeps each INSERT statement
                ' bounded.
                If iCount > 200 Then
                    iCreated += CreateRingeEx(iMinRingnummer, i, ID_Ringmaterial, New_GUID_Beobachter, oProgress)
                    ' CreateRingeEx clears IsCancelClicked when the user declines to cancel. Once
                    ' the user confirms, the flag stays set and this check stops further chunks.
                    If Not oProgress Is Nothing AndAlso oProgress.IsCancelClicked Then
                        Reset()
                        Return iCreated
                    Else
                        iCount = 0
                        iMinRingnummer = i + 1
                    End If
                End If
            Next i
            Step1 = "3 nach Schleife"
            ' Inserts the remaining numbers after the last full chunk, or the whole range if it
            ' never exceeded 200 numbers.
            iCreated += CreateRingeEx(iMinRingnummer, MaxRingnummer, ID_Ringmaterial, New_GUID_Beobachter, oProgress)
            Step1 = "4 vor Reset"
            Reset()

            Return iCreated

        Catch ex As Exception
            _App.AddErrorLog(ex.Message, GetType(clsRinge).Namespace, GetType(clsRinge).Name, "CreateRinge", , , Step1)
            Return Nothing
        Finally
            ' Runs on success, early return and exception alike, so the progress window is always
            ' closed.
            oProgress?.CloseProgress()
            oProgress = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Erstellt Ringe für die ausgewählte Ringserie (GUID_Ringserie)
    ''' </summary>
    ''' <param name="MinRingnummer">Ringnummer ab der Ringe erstellt werden sollen</param>
    ''' <param name="MaxRingnummer">Ringnummer bis zu der Ringe erstellt werden sollen</param>
    ''' <param name="ID_Ringmaterial">ID des Ringmaterials</param>
    ''' <param name="New_GUID_Beobachter">Beobachter der die Ringe neu generiert</param>
    Private Function CreateRingeEx(ByVal MinRingnummer As Integer, ByVal MaxRingnummer As Integer,
                ByVal ID_Ringmaterial As Integer, ByVal New_GUID_Beobachter As String, ByRef oProgress As Standard.Components.Forms.frmProgress) As Integer

        Dim sSQL As New System.Text.StringBuilder
        Dim sValues As New System.Text.StringBuilder
        Dim ListOfRings As System.Data.DataSet
        Dim ic As Integer = 0
        Dim Today As String

        ' Reads the numbers of the series that already exist in this span, so the loop below can
        ' skip them and no number is inserted twice for the series.
        ListOfRings = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT" & _
            " tblRinge.RingnummerZahl AS RingnummerZahl" & _
            " FROM tblRinge" & _
            " WHERE GUID_Ringserie=" & Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Ringserie, _App.Database.OLEDBConnection, ",", True) & _
            " AND tblRinge.RingnummerZahl >= " & MinRingnummer & _
            " AND tblRinge.RingnummerZahl <= " & MaxRingnummer, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

        sSQL.Append("INSERT INTO tblRinge (")
        sSQL.Append("GUID_Ring,GUID_Ringserie,GUID_Beobachter,Ringnummer,RingnummerZahl,ID_Ringmaterial,Date_Create,Date_Insert,Date_Changed,Date_Ausgabe,ID_Ringverwendung")
        sSQL.Append(") VALUES ")
        ic = 0
        ' One timestamp is formatted for the whole batch, so all rows of a chunk share the same
        ' create, insert and change date.
        Today = Standard.Components.clsGlobalFunctions.FormatDate(Now(), _App.Database.OLEDBConnection, False)
        For i As Integer = MinRingnummer To MaxRingnummer
            If Not oProgress Is Nothing Then
                oProgress.PerformStep()
                If oProgress.IsCancelClicked Then
                    If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                        ' Leaves the loop but keeps the values built so far, so the rings
                        ' collected up to this point are still inserted below.
                        Exit For
                    Else
                        'ProgressBar wieder einschalten
                        oProgress.IsCancelClicked = False
                    End If
                End If
            End If
            ' DataTable.Select on the preloaded rows decides per number whether the ring already
            ' exists; only missing numbers are added to the VALUES list.
            If ListOfRings.Tables(0).Select("RingnummerZahl=" & i).Length = 0 Then
                If sValues.Length > 0 Then sValues.Append(",")
                sValues.Append("(")
                sValues.Append(Standard.Components.clsGlobalFunctions.FormatGUID(Guid.NewGuid.ToString, _App.Database.OLEDBConnection, ",", True) & ",")
                sValues.Append(Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Ringserie, _App.Database.OLEDBConnection, ",", True) & ",")
                '
                If Standard.Components.clsGlobalFunctions.GUID_Empty(New_GUID_Beobachter) Then
                    sValues.Append("NULL,")
                Else
                    sValues.Append(Standard.Components.clsGlobalFunctions.FormatGUID(New_GUID_Beobachter, _App.Database.OLEDBConnection, ",", True) & ",")
                End If
                ' Ringnummer receives the number as quoted text and RingnummerZahl the same number
                ' as a numeric value, e.g. 1234 gives '1234',1234.
                sValues.Append("'" & i.ToString.Trim & "'," & i.ToString.Trim & ",")
                sValues.Append(Standard.Components.clsGlobalFunctions.FormatValue(ID_Ringmaterial) & ",")
                sValues.Append(Today & ",")
                sValues.Append(Today & ",")
                sValues.Append(Today & ",")
                If Standard.Components.clsGlobalFunctions.GUID_Empty(New_GUID_Beobachter) Then
                    sValues.Append("NULL,")
                Else
                    sValues.Append(Today & ",")
                End If
                ' ID_Ringverwendung starts at 0, which DeleteRinge and the NurNichtVerloren filter
                ' both accept.
                sValues.Append("0)")
                ic += 1
            End If
        Next i
        ' All new rows of the chunk go into a single multi-row INSERT; if every number already
        ' existed, no statement is executed.
        If sValues.Length > 0 Then _
            _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, sSQL.ToString & sValues.ToString, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

        ListOfRings?.Dispose()

        ' Returns the number of rows placed into the INSERT, not a count reported by the database.
        Return ic
    End Function
    ''' <summary>
    ''' Löscht die gegebenen Ringe aus der Datenbank
    ''' </summary>
    ''' <param name="GUIDs_Ring">Liste der in der Datenbank zu löschenden GUIDs der Ringe</param>
    ''' <returns>Anzahl der gelöschten Datensätze</returns>
    Public Function DeleteRinge(ByVal GUIDs_Ring As List(Of String)) As Integer
        ' GUIDs are sent in batches; a batch is flushed once its IN list exceeds MaxQueryLength or
        ' when the last GUID is reached. Because the check runs after appending, a batch can
        ' exceed the limit by one GUID. An empty list deletes nothing and returns 0.
        Dim SQL As New Text.StringBuilder
        Dim SQL2 As String = ""
        Dim oTmpDs As DataSet
        Dim numrowsaffected As Integer = 0
        Dim oProgress As New Standard.Components.Forms.frmProgress(False)
        With oProgress
            .Title = _App.Version.AppTitle
            .AllowCancel = True
            .InfoText = "Ringe werden gelöscht... Bitte warten..."
            .MinValue = 0
            .MaxValue = GUIDs_Ring.Count
            .Increment = 1
            .IsShowMarquee = False
            .Show(_App.System.MainWindow)
        End With

        For i As Integer = 0 To GUIDs_Ring.Count - 1
            If SQL.Length > 0 Then SQL.Append(",")
            SQL.Append(Standard.Components.clsGlobalFunctions.FormatGUID(GUIDs_Ring.Item(i), _App.Database.OLEDBConnection, ",", True))

            If SQL.Length > _App.Database.MaxQueryLength Or i = GUIDs_Ring.Count - 1 Then
                'seit den letzten Änderungen wird hier bei löschen der GUIDs den Datasatz temporär speichern
                oTmpDs = _App.Database.GetDataset($"SELECT GUID_Ring AS GUID_Ring FROM tblRinge WHERE GUID_Ring IN ({SQL.ToString}) AND GUID_Beobachter IS NULL AND GUID_Beobachter_Alt IS NULL AND (ID_Ringverwendung IS NULL OR ID_Ringverwendung=0)")
                clsGlobalFunctions.InsertToDeletedRecordsDataset(_App, oTmpDs, "GUID_Ring")

                ' Only rings without a current or former observer and with ID_Ringverwendung NULL
                ' or 0 are deleted; other GUIDs in the list are silently kept.
                SQL2 = "DELETE FROM tblRinge WHERE GUID_Ring IN (" & SQL.ToString & ")" &
                    " AND GUID_Beobachter IS NULL AND GUID_Beobachter_Alt IS NULL AND (ID_Ringverwendung IS NULL OR ID_Ringverwendung=0)"
                ' Clears the builder so the next batch starts a fresh IN list; SQL2 already holds
                ' the text.
                SQL.Clear()
                numrowsaffected += _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQL2, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
            End If

            If Not oProgress Is Nothing Then
                oProgress.PerformStep()
                If oProgress.IsCancelClicked Then
                    If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                        ' Leaves the loop immediately, so GUIDs appended since the last flushed
                        ' batch are not deleted.
                        Exit For
                    Else
                        'ProgressBar wieder einschalten
                        oProgress.IsCancelClicked = False
                    End If
                End If
            End If
        Next

        ' Drops the caches so that the next read reflects the deleted rows.
        Call Reset()

        oProgress?.CloseProgress()
        oProgress = Nothing

        Return numrowsaffected
    End Function
    ''' <summary>
    ''' DataTable der Ringe erstellen
    ''' </summary>
    Private Sub FillRinge(Optional ByVal AddEmptyRow As Boolean = False)
        ' Builds one SELECT from Modus, ID_AddIn, observer, series, ModusVerloren, WhereClause and
        ' MaxRows, and stores the first table of the result in _DataTable_Ringe.
        Dim SQL As New Text.StringBuilder
        Dim Where As New Text.StringBuilder
        Dim newRow As DataRow
        Dim sWhere As String = ""
        '

        Select Case Modus
            Case eModus.BeringerRingserie, eModus.Ringserie, eModus.ZentraleRingserie
                SQL.Append("SELECT ")
                ' Maximalen Zeilen einschränken
                If MaxRows > 0 Then
                    Select Case _App.Database.DBMS
                        Case CType(1, eDBMS), CType(2, eDBMS), CType(7, eDBMS)
                            SQL.Append(" TOP " & MaxRows & " ")
                    End Select
                End If
                ' Benötigte Felder
                SQL.Append("tblRinge.GUID_Ring AS 'GUID_Ring',tblRinge.GUID_Beobachter AS 'GUID_Beobachter',")
                SQL.Append("tblRinge.GUID_Beobachter_Alt AS 'GUID_Beobachter_Alt',tblRinge.Date_Ausgabe AS 'Ausgabedatum',")
                SQL.Append("tblRinge.Ringpraegung AS 'Ringprägung',tblRinge.Bemerkung AS 'Bemerkung',tblRinge.Ringnummer AS 'Ringnummer',tblRinge.RingnummerZahl AS 'RingnummerZahl'")
                Select Case _App.Database.DBMS
                    ' The display columns from joined tables are selected only for DBMS value 2,
                    ' Oracle and value 7; for other systems the table has only the tblRinge
                    ' columns.
                    Case CType(2, eDBMS), eDBMS.eOracle, CType(7, eDBMS)
                        SQL.Append(",tblRingserien.Zentrale + ' ' + tblRingserien.Ringserie AS 'Ringserie'")
                        SQL.Append(",tblRingmaterial.ItemValue AS 'Ringmaterial',tblBeobachter.Beobachter AS 'Beobachter',tblBeobachterAlt.Beobachter AS 'Beobachter_Alt',tblBeobachter.Code_Beringer AS 'Code_Beringer',tblBeobachter.Ort AS 'Ort' ")
                        SQL.Append(",tblRingverwendung.ItemValue AS 'Ringverwendung'")
                End Select
                SQL.Append(" FROM tblRinge")
                ' Welche Tabellen
                Select Case _App.Database.DBMS
                    ' The joins are LEFT OUTER, so rings without an observer, series or reference
                    ' entry are still returned.
                    Case CType(2, eDBMS), eDBMS.eOracle, CType(7, eDBMS), eDBMS.ePostGreSQL
                        SQL.Append(" LEFT OUTER JOIN tblBeobachter ON tblRinge.GUID_Beobachter=tblBeobachter.GUID_Beobachter")
                        SQL.Append(" LEFT OUTER JOIN tblBeobachter tblBeobachterAlt ON tblRinge.GUID_Beobachter_Alt=tblBeobachterAlt.GUID_Beobachter")
                        SQL.Append(" LEFT OUTER JOIN tblRingserien ON tblRinge.GUID_Ringserie=tblRingserien.GUID_Ringserie")
                        SQL.Append(" LEFT OUTER JOIN tblUserRefList tblRingmaterial ON tblRinge.ID_Ringmaterial=tblRingmaterial.ID_URef")
                        SQL.Append(" LEFT OUTER JOIN tblUserRefList tblRingverwendung ON tblRinge.ID_Ringverwendung=tblRingverwendung.ID_URef")
                End Select
        End Select
        '
        ' AddIn - Filter
        If CInt(ID_AddIn) > 0 Then Where.Append("tblRingserien.ID_AddIn=" & CInt(ID_AddIn))
        '
        ' In Abhängigkeit des Beobachters müssen entsprechende Ringe mit der GUID_Beobachter vorhanden sein
        Select Case Modus
            Case eModus.BeringerRingserie
                ' Beobachter
                If Not Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Beobachter) Then
                    If Not Where.Length = 0 Then Where.Append(" AND ")
                    Where.Append("tblRinge.GUID_Beobachter=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Beobachter, _App.Database.OLEDBConnection, ",", True))
                End If
                ' Ringserie
                If Not Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ringserie) Then
                    If Not Where.Length = 0 Then Where.Append(" AND ")
                    Where.Append("tblRinge.GUID_Ringserie=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ringserie, _App.Database.OLEDBConnection, ",", True))
                End If
            Case eModus.Ringserie
                ' Ringserie
                If Not Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ringserie) Then
                    If Not Where.Length = 0 Then Where.Append(" AND ")
                    Where.Append("tblRinge.GUID_Ringserie=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ringserie, _App.Database.OLEDBConnection, ",", True))
                End If
            Case eModus.ZentraleRingserie
                ' Der Beobachter ist die Beringungszentrale, muss also leer sein
                If Not Where.Length = 0 Then Where.Append(" AND ")
                Where.Append("tblRinge.GUID_Beobachter IS NULL")      'ist nachher leer
                ' Ringserie
                If Not Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ringserie) Then
                    If Not Where.Length = 0 Then Where.Append(" AND ")
                    Where.Append("tblRinge.GUID_Ringserie=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ringserie, _App.Database.OLEDBConnection, ",", True))
                End If
        End Select
        '
        Select Case Me.ModusVerloren
            ' Restricts by ID_Ringverwendung: NurNichtVerloren accepts 522, 0 or NULL, and
            ' NurVerloren accepts only 521.
            Case eModusVerloren.NurNichtVerloren
                If Not Where.Length = 0 Then Where.Append(" AND ")
                Where.Append("(tblRinge.ID_Ringverwendung IN (" & 522 & ",0) OR tblRinge.ID_Ringverwendung IS NULL)")
            Case eModusVerloren.NurVerloren
                If Not Where.Length = 0 Then Where.Append(" AND ")
                Where.Append("tblRinge.ID_Ringverwendung IN (" & 521 & ")")
        End Select
        '
        ' Wenn der Filter gesetzt war
        If Not WhereClause.Trim = "" Then
            sWhere = WhereClause
            ' Maps the display column names used in the text filter to real columns, e.g.
            ' "Ringprägung LIKE 'A%'" becomes "tblRinge.Ringpraegung LIKE 'A%'". Only names
            ' followed by " LIKE " are rewritten.
            sWhere = sWhere.Replace("Ringprägung LIKE ", "tblRinge.Ringpraegung LIKE ")
            sWhere = sWhere.Replace("Bemerkung LIKE ", "tblRinge.Bemerkung LIKE ")
            sWhere = sWhere.Replace("Ringmaterial LIKE ", "tblRingmaterial.ItemValue LIKE ")
            sWhere = sWhere.Replace("Beobachter LIKE ", "tblBeobachter.Beobachter LIKE ")
            sWhere = sWhere.Replace("Beobachter_Alt LIKE ", "tblBeobachterAlt.Beobachter LIKE ")
            sWhere = sWhere.Replace("Ringverwendung LIKE ", "tblRingverwendung.ItemValue LIKE ")
            '
            If Not Where.Length = 0 Then Where.Append(" AND ")
            ' The caller's filter is wrapped in parentheses, so any OR inside it cannot escape the
            ' conditions already collected.
            Where.Append("(" & sWhere & ")")
        End If
        '
        ' Maximalen Zeilen einschränken
        If MaxRows > 0 Then
            Select Case _App.Database.DBMS
                Case eDBMS.eOracle
                    If Not Where.Length = 0 Then Where.Append(" AND ")
                    ' ROWNUM < MaxRows + 1 keeps at most MaxRows rows, e.g. MaxRows 100 gives
                    ' ROWNUM < 101.
                    Where.Append("ROWNUM < " & MaxRows + 1)
            End Select
        End If
        '            
        If Where.Length > 0 Then SQL.Append(" WHERE " & Where.ToString)
        Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, _App.Database.OLEDBConnection)
        ' Sorting by RingnummerZahl is required by DataTable_Ringbereiche, which detects range
        ' gaps only in ascending order.
        SQL.Append(" ORDER BY tblRinge.RingnummerZahl,Ringnummer")
        ' Maximalen Zeilen einschränken
        If MaxRows > 0 Then
            Select Case _App.Database.DBMS
                Case eDBMS.ePostGreSQL
                    SQL.Append(" LIMIT " & MaxRows)
            End Select
        End If
        '
        _DataTable_Ringe = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQL.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0).Tables(0)
        ' Inserts a placeholder row at position 0 with the empty GUID and the text "- keine
        ' Auswahl -", ahead of all loaded rings.
        If AddEmptyRow Then
            newRow = _DataTable_Ringe.NewRow
            With newRow
                .Item("GUID_Ring") = Guid.Empty.ToString
                .Item("RingnummerText") = "- keine Auswahl -"
            End With
            _DataTable_Ringe.Rows.InsertAt(newRow, 0)
        End If
    End Sub

End Class
