' Builds the lists behind a site report. clsFFHBegehungen reads a site's visits (a date or a month
' and year, with an observer) from the database, optionally including all nested sub-sites, and
' keeps one entry per visit. clsFFHArt collects one species' observations and years for a site and
' year, and creates its assessment lists only when they are first read. clsFFHOrtsDetail holds one
' trimmed category, criterion, value and info entry. Everything clsFFHBegehungen holds is loaded
' in its constructor from the values passed in.
Option Strict Off
Option Explicit On

Namespace FFHReport
''' <summary>
''' Holds visits in a VB Collection whose keys are either date-plus-observer (dated visits) or
''' month-year-observer (undated visits); see InsertBegehung for how the two kinds replace each
''' other.
''' </summary>
Friend Class clsFFHBegehungen

    ''' <summary>
    ''' The New instance is replaced by the constructor's argument before any query runs.
    ''' </summary>
    Private _App As New BaseClasses.clsApplication
    Private _Begehnungen As New Collection
    Private _GUIDOrt As String = ""
    Private _Jahr As Integer
    Private _NeverVisibleArtIDs As String
    Private _IsSearchInSubAreas As Boolean = True
    Private _IsForPeriod As Boolean = False

    ''' <summary>
    ''' All fields must be set before FillBegehungen runs, because it reads the year, site, period
    ''' flag and sub-area flag; changing these properties later does not reload the list.
    ''' </summary>
    Public Sub New(ByVal Application As BaseClasses.clsApplication, ByVal GUID_Ort As String, ByVal Jahr As Integer, ByVal NeverVisibleArtIDs As String, ByVal IsSearchInAubAreas As Boolean, ByVal IsForPeriod As Boolean)
        _App = Application
        _GUIDOrt = GUID_Ort
        _Jahr = Jahr
        _IsSearchInSubAreas = IsSearchInAubAreas
        _NeverVisibleArtIDs = NeverVisibleArtIDs
        _IsForPeriod = IsForPeriod
        FillBegehungen()
    End Sub

    Public Property Application() As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As BaseClasses.clsApplication)
            _App = Value
        End Set
    End Property

    Public Property NeverVisibleArtIDs() As String
        Get
            Return _NeverVisibleArtIDs
        End Get
        Set(ByVal Value As String)
            _NeverVisibleArtIDs = Value.Trim
        End Set
    End Property

    Public Property IsForPeriod() As Boolean
        Get
            Return _IsForPeriod
        End Get
        Set(value As Boolean)
            _IsForPeriod = value
        End Set
    End Property

    Public Property IsSearchInSubAreas() As Boolean
        Get
            Return _IsSearchInSubAreas
        End Get
        Set(ByVal Value As Boolean)
            _IsSearchInSubAreas = Value
        End Set
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Count = _Begehnungen.Count
        End Get
    End Property

    ''' <summary>
    ''' Takes a zero-based index and shifts it to the one-based Collection, so Item(0) is the first
    ''' visit; an index equal to or above Count returns Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal Index As Integer) As clsFFHBegehung
        Get
            If Index < _Begehnungen.Count Then
                Index += 1
                Return _Begehnungen(Index)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Adds one level of the site tree per call: it looks up the children of every GUID already in
    ''' the comma-separated list and appends each child not yet present. It returns True only if
    ''' something was appended, and False on no rows or on any exception.
    ''' </summary>
    Private Function AddChilds(ByRef GUIDs As String) As Boolean
        Dim ds As DataSet
        Dim sSql As String
        Dim i As Integer

        Try
            'Childs in der Struktur finden
            sSql = "SELECT GUID_Ort FROM tblGeometrie WHERE GUID_Parent IN (" & GUIDs & ")"
            ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sSql, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)

            AddChilds = False
            If ds.Tables(0).Rows.Count > 0 Then
                For i = 0 To ds.Tables(0).Rows.Count - 1
                    ' The child GUID goes through FormatGUID with the same arguments as the
                    ' starting GUID, so the Contains check compares values in the same format.
                    If Not GUIDs.Contains(Standard.Components.clsGlobalFunctions.FormatGUID(ds.Tables(0).Rows(i).Item("GUID_Ort").ToString, _App.Database.OLEDBConnection, ",", True)) Then
                        GUIDs &= "," & Standard.Components.clsGlobalFunctions.FormatGUID(ds.Tables(0).Rows(i).Item("GUID_Ort").ToString, _App.Database.OLEDBConnection, ",", True)
                        AddChilds = True
                    End If
                Next i
            Else
                AddChilds = False
            End If
        Catch ex As Exception
            AddChilds = False
        End Try

    End Function

    ''' <summary>
    ''' With sub-area search on, AddChilds is repeated until a pass adds nothing. For example, if A
    ''' has child B and B has child C, pass one adds B, pass two adds C, and pass three finds only
    ''' known GUIDs and ends the loop. The result goes straight into an SQL IN list. If formatting
    ''' fails, the raw GUID is returned.
    ''' </summary>
    Private Function GetOrtsFilter(ByVal GUIDOrt As String) As String

        Try
            Dim sGUIDs As String
            Dim bFound As Boolean

            sGUIDs = Standard.Components.clsGlobalFunctions.FormatGUID(GUIDOrt, _App.Database.OLEDBConnection, ",", True)

            If Me.IsSearchInSubAreas Then
                Do
                    bFound = AddChilds(sGUIDs)
                Loop While bFound
            End If

            Return sGUIDs

        Catch ex As Exception
            Return GUIDOrt
        End Try

    End Function

    ''' <summary>
    ''' Loads the visits into an emptied collection. Any exception ends the load silently, which
    ''' keeps the entries added up to that point.
    ''' </summary>
    Private Sub FillBegehungen()

        Dim ds As DataSet
        Dim sSql As String
        Dim objBegehung As clsFFHBegehung = Nothing
        Dim sOrt As String
        Dim dtDatum As Date
        Dim iYear As Integer
        Dim iMonth As Integer
        Dim iStartYear, iEndYear As Integer
        Dim sIDs As String
        Dim i As Integer

        Try

            _Begehnungen.Clear()

            'Check Startyear...
            If _IsForPeriod Then
                iStartYear = clsFFHPDFExport.GetZeitraumJahrStart(_Jahr)
                iEndYear = clsFFHPDFExport.GetZeitraumJahrEnde(_Jahr)
            Else
                iStartYear = _Jahr
                iEndYear = _Jahr
            End If

            ' Leaves the collection empty if there is no connection, no site, or a zero or
            ' inconsistent year.
            If _App.Database.OLEDBConnection Is Nothing Or _GUIDOrt = "" Or iStartYear = 0 Or _Jahr = 0 Or _Jahr < iStartYear Then Exit Sub

            sIDs = GetOrtsFilter(_GUIDOrt)

            ' DISTINCT over date, month, year and observer removes repeated observation rows
            ' before the visits are built; the outer join keeps rows without an observer.
            sSql = "SELECT DISTINCT Datum, Monat, Jahr, Beobachter FROM tblDaten LEFT OUTER JOIN tblBeobachter ON tblDaten.GUID_Beobachter=tblBeobachter.GUID_Beobachter" _
                    & " WHERE Jahr >= " & iStartYear _
                    & " AND Jahr <= " & iEndYear _
                    & " AND GUID_Ort IN (" & sIDs & ")"

            ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sSql, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)

            If Not ds Is Nothing Then
                If ds.Tables(0).Rows.Count > 0 Then
                    For i = 0 To ds.Tables(0).Rows.Count - 1

                        ' NZ replaces database nulls with the given default: zero for month and
                        ' year, and 1900-01-01 for the date, which the checks below treat as no
                        ' date.
                        iMonth = Standard.Components.clsGlobalFunctions.NZ(ds.Tables(0).Rows(i).Item("Monat"), 0)
                        iYear = Standard.Components.clsGlobalFunctions.NZ(ds.Tables(0).Rows(i).Item("Jahr"), 0)
                        dtDatum = Standard.Components.clsGlobalFunctions.NZ(ds.Tables(0).Rows(i).Item("Datum"), #1/1/1900#)
                        ' sOrt holds the observer name; visits without an observer are grouped
                        ' under "unbekannt".
                        sOrt = Standard.Components.clsGlobalFunctions.NZ(ds.Tables(0).Rows(i).Item("Beobachter"), "")

                        If sOrt = "" Then
                            sOrt = "unbekannt"
                        End If

                        ' A real date fills in a missing month or year, so a row with only Datum =
                        ' 12.05.2020 becomes month 5 and year 2020.
                        If dtDatum > #1/1/1900# Then
                            If iMonth = 0 Then
                                iMonth = Month(dtDatum)
                            End If
                            If iYear = 0 Then
                                iYear = Year(dtDatum)
                            End If
                        End If


                        ' Rows that still lack a month or a year are dropped. Dated rows become
                        ' dated visits, and the rest become month-and-year visits.
                        If iMonth > 0 And iYear > 0 Then
                            If dtDatum > #1/1/1900# Then
                                objBegehung = New clsFFHBegehung(dtDatum, sOrt)
                                Call InsertBegehung(objBegehung)
                            Else
                                objBegehung = New clsFFHBegehung(iMonth, iYear, sOrt)
                                Call InsertBegehung(objBegehung)
                            End If
                        End If

                    Next i
                End If
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Keeps at most one entry per visit. A dated visit removes an undated entry with the same
    ''' month, year and observer, then adds itself under its date key. For example, an undated
    ''' "5-2020-N" is replaced when a visit on 12.05.2020 by N arrives. A second visit with an
    ''' identical date key makes Collection.Add throw, and the catch drops it.
    ''' </summary>
    Private Sub InsertBegehung(ByVal Begehung As clsFFHBegehung)

        Dim sKey As String
        Dim sSearchKey As String

        Try
            'Nur Key nach Datum...
            sKey = Begehung.Datum.ToString & "-" & Begehung.Beobachter

            sSearchKey = Begehung.Monat.ToString & "-" & Begehung.Jahr.ToString & "-" & Begehung.Beobachter

            ' Visits built from month and year keep the default Date, which is not after
            ' 1900-01-01, so they take the undated branch.
            If Begehung.Datum > #1/1/1900# Then
                If _Begehnungen.Contains(sSearchKey) Then
                    _Begehnungen.Remove(sSearchKey)
                End If
                _Begehnungen.Add(Begehung, sKey)
            Else
                ' An undated visit is checked against undated keys and dated entries, so repeats of
                ' one month-year-observer collapse to one entry.
                If Not _Begehnungen.Contains(sSearchKey) And Not HasDatedBegehung(Begehung) Then
                    _Begehnungen.Add(Begehung, sSearchKey)
                End If
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Scans every entry linearly, because dated entries are keyed by date and cannot be found by
    ''' the month-year-observer key.
    ''' </summary>
    Private Function HasDatedBegehung(ByVal Begehung As clsFFHBegehung) As Boolean
        For Each objItem As clsFFHBegehung In _Begehnungen
            If objItem.Datum > #1/1/1900# And objItem.Monat = Begehung.Monat And objItem.Jahr = Begehung.Jahr And objItem.Beobachter = Begehung.Beobachter Then
                Return True
            End If
        Next
        Return False
    End Function

End Class

Partial Friend Class clsFFHBegehung

    ''' <summary>
    ''' A visit stores either a full date with its derived month and year, or only a month and year
    ''' with Datum left at the Date default.
    ''' </summary>
    Private _Datum As Date
    Private _Jahr As Integer
    Private _Monat As Integer
    Private _Beobachter As String

    ''' <summary>
    ''' Year and month are taken from the date, so the two stay consistent with Datum.
    ''' </summary>
    Public Sub New(ByVal Datum As Date, ByVal Beobachter As String)
        _Datum = Datum
        _Jahr = Year(_Datum)
        _Monat = Month(_Datum)
        _Beobachter = Beobachter
    End Sub

    ''' <summary>
    ''' Datum stays at the Date default, which InsertBegehung and FillBegehungen treat as undated;
    ''' the range checks of the Jahr and Monat setters are not applied here.
    ''' </summary>
    Public Sub New(ByVal Monat As Integer, ByVal Jahr As Integer, ByVal Beobachter As String)
        _Monat = Monat
        _Jahr = Jahr
        _Beobachter = Beobachter
    End Sub

    Public Property Datum() As Date
        Get
            Return _Datum
        End Get
        Set(ByVal Value As Date)
            _Datum = Value
            _Jahr = Year(_Datum)
            _Monat = Month(_Datum)
        End Set
    End Property

    Public Property Jahr() As Integer
        Get
            Return _Jahr
        End Get
        Set(ByVal Value As Integer)
            ' Years outside 1901 to 2099 are ignored silently, and the previous value is kept.
            If Value > 1900 And Value < 2100 Then
                _Jahr = Value
            End If
        End Set
    End Property

    Public Property Monat() As Integer
        Get
            Return _Monat
        End Get
        Set(ByVal Value As Integer)
            ' Months outside 1 to 12 are ignored silently.
            If Value > 0 And Value < 13 Then
                _Monat = Value
            End If
        End Set
    End Property

    Public Property Beobachter() As String
        Get
            Return _Beobachter
        End Get
        Set(value As String)
            _Beobachter = value.Trim
        End Set
    End Property

End Class

''' <summary>
''' Species entry for one site and one year. Observations and found years are added from outside and
''' are independent of each other. The assessment lists are built from the values held when they are
''' first read.
''' </summary>
Friend Class clsFFHArt

    Private _IDArt As Integer
    Private _FFHStatus As String
    Private _GUID_Ort As String
    Private _Jahr As Integer
    Private _Beobachtungen As Collection
    Private _Jahre As Collection
    Private _ArtDeutsch, _ArtWissenschaftlich As String
    Private _Autor, _Bemerkung As String
    Private _SummaryIDs As clsFFHSummaryIDs
    Private _IsSDB As Boolean = False
    Private _HasAltnachweis As Boolean = False
    Private _Bewertungen As clsFFHBewertungen
    Private _BewertungenPeriod As clsFFHBewertungen
    Private _DisplayText As String

    Private _App As New BaseClasses.clsApplication

    Public Property Application() As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As BaseClasses.clsApplication)
            _App = Value
        End Set
    End Property

    Public Property HasAltNachweis() As Boolean
        Get
            Return _HasAltnachweis
        End Get
        Set(value As Boolean)
            _HasAltnachweis = value
        End Set
    End Property

    ''' <summary>
    ''' Default property: True if any added observation is from a year before Year. With
    ''' observations from 2015 and 2021, HasNachweisBefore(2018) is True and HasNachweisBefore(2015)
    ''' is False.
    ''' </summary>
    Default Public ReadOnly Property HasNachweisBefore(Year As Integer) As Boolean
        Get
            If _Beobachtungen.Count = 0 Then
                HasNachweisBefore = False
                Exit Property
            End If

            Dim iCount As Integer = 0
            For Each objBeob As BaseClasses.clsBeobachtung In _Beobachtungen
                If objBeob.Jahr < Year Then
                    Return True
                End If
            Next

            Return False

        End Get
    End Property

    Public Property IsInSDB() As Boolean
        Get
            Return _IsSDB
        End Get
        Set(value As Boolean)
            _IsSDB = value
        End Set
    End Property

    ''' <summary>
    ''' True if any observation is from Year or later.
    ''' </summary>
    Public ReadOnly Property HasNachweisFrom(Year As Integer) As Boolean
        Get
            If _Beobachtungen.Count = 0 Then
                HasNachweisFrom = False
                Exit Property
            End If

            Dim iCount As Integer = 0
            For Each objBeob As BaseClasses.clsBeobachtung In _Beobachtungen
                If objBeob.Jahr >= Year Then
                    Return True
                End If
            Next

            Return False

        End Get
    End Property

    ''' <summary>
    ''' True only if an observation is from exactly Year.
    ''' </summary>
    Public ReadOnly Property HasNachweisIn(Year As Integer) As Boolean
        Get
            If _Beobachtungen.Count = 0 Then
                HasNachweisIn = False
                Exit Property
            End If

            Dim iCount As Integer = 0
            For Each objBeob As BaseClasses.clsBeobachtung In _Beobachtungen
                If objBeob.Jahr = Year Then
                    Return True
                End If
            Next

            Return False

        End Get
    End Property

    Public Property SummaryIDs() As clsFFHSummaryIDs
        Get
            Return _SummaryIDs
        End Get
        Set(ByVal Value As clsFFHSummaryIDs)
            _SummaryIDs = Value
        End Set
    End Property

    ''' <summary>
    ''' Empty and Nothing (Nothing equals "" in VB) are stored as a single space, so this getter and
    ''' the other text getters below never return an empty string.
    ''' </summary>
    Public Property Bemerkung() As String
        Get
            If _Bemerkung = "" Then
                _Bemerkung = " "
            End If
            Return _Bemerkung
        End Get
        Set(ByVal Value As String)
            _Bemerkung = Value
            If _Bemerkung = "" Then
                _Bemerkung = " "
            End If
        End Set
    End Property

    Public Property Art_Wissenschaftlich() As String
        Get
            If _ArtWissenschaftlich = "" Then
                _ArtWissenschaftlich = " "
            End If
            Return _ArtWissenschaftlich
        End Get
        Set(ByVal Value As String)
            _ArtWissenschaftlich = Value
            If _ArtWissenschaftlich = "" Then
                _ArtWissenschaftlich = " "
            End If
        End Set
    End Property

    Public Property Art_Deutsch() As String
        Get
            If _ArtDeutsch = "" Then
                _ArtDeutsch = " "
            End If
            Return _ArtDeutsch
        End Get
        Set(ByVal Value As String)
            _ArtDeutsch = Value
            If _ArtDeutsch = "" Then
                _ArtDeutsch = " "
            End If
        End Set
    End Property

    Public Property Autor() As String
        Get
            If _Autor = "" Then
                _Autor = " "
            End If
            Return _Autor
        End Get
        Set(ByVal Value As String)
            _Autor = Value
            If _Autor = "" Then
                _Autor = " "
            End If
        End Set
    End Property

    ''' <summary>
    ''' Builds "scientific author - German" from trimmed parts. Fields that hold only the
    ''' placeholder space trim to empty and drop out. The author is added only after a scientific
    ''' name, and the German name is added only when it differs from the scientific one. For
    ''' example, scientific "A b", author "X" and German "C" give "A b X - C", and a German name
    ''' alone gives just "C".
    ''' </summary>
    Public ReadOnly Property DisplayText() As String
        Get
            Dim sDisplayTExt = ""

            If Me.Art_Wissenschaftlich.Trim <> "" Then
                sDisplayTExt = Me.Art_Wissenschaftlich.Trim
            End If
            If Me.Autor.Trim <> "" Then
                If sDisplayTExt.Trim <> "" Then
                    sDisplayTExt &= " " & Me.Autor.Trim
                End If
            End If
            If Me.Art_Deutsch.Trim <> "" And Me.Art_Deutsch.Trim <> Me.Art_Wissenschaftlich.Trim Then
                If sDisplayTExt.Trim = "" Then
                    sDisplayTExt = Me.Art_Deutsch.Trim
                Else
                    sDisplayTExt &= " - " & Me.Art_Deutsch.Trim
                End If
            End If

            Return sDisplayTExt
        End Get

    End Property

    Public Property FFH() As String
        Get
            If _FFHStatus = "" Then
                _FFHStatus = " "
            End If
            Return _FFHStatus
        End Get
        Set(ByVal Value As String)
            _FFHStatus = Value
            If _FFHStatus = "" Then
                _FFHStatus = " "
            End If
        End Set
    End Property

    Public Property IDArt() As Integer
        Get
            Return _IDArt
        End Get
        Set(ByVal Value As Integer)
            _IDArt = Value
        End Set
    End Property

    'Bewertungen bei Bedarf aufrufen...
    'BewertungenPeriod = Bewertungen für einen Berichtperiode (mehrere Jahre)
    'Bewertungen = Bewertungen für ein einzelnes Jahr (Jahresheft)
    Public ReadOnly Property Bewertungen() As clsFFHBewertungen
        Get
            ' Created on first read with the current summary IDs, species, site and year, then
            ' cached; later changes to SummaryIDs do not reach this instance.
            If _Bewertungen Is Nothing Then
                _Bewertungen = New clsFFHBewertungen(_App, _SummaryIDs, _IDArt, _GUID_Ort, _Jahr, False)
            End If
            Return _Bewertungen
        End Get
    End Property

    Public ReadOnly Property BewertungenPeriod() As clsFFHBewertungen
        Get
            If _BewertungenPeriod Is Nothing Then
                ' Same as Bewertungen, but with the period flag set, so it is a separate cached
                ' instance.
                _BewertungenPeriod = New clsFFHBewertungen(_App, _SummaryIDs, _IDArt, _GUID_Ort, _Jahr, True)
            End If
            Return _BewertungenPeriod
        End Get
    End Property

    Public ReadOnly Property Beobachtungen() As Integer
        Get
            If _Beobachtungen.Count = 0 Then
                Beobachtungen = 0
            Else
                Beobachtungen = _Beobachtungen.Count
            End If
        End Get
    End Property

    Public ReadOnly Property Beobachtungen_Jahr(ByVal Jahr As Integer) As Integer
        Get
            If _Beobachtungen.Count = 0 Then
                Beobachtungen_Jahr = 0
                Exit Property
            End If

            Dim iCount As Integer = 0
            For Each objBeob As BaseClasses.clsBeobachtung In _Beobachtungen
                If objBeob.Jahr = Jahr Then
                    iCount += 1
                End If
            Next

            Return iCount

        End Get
    End Property

    ''' <summary>
    ''' Counts observations whose year lies inside the report period that contains Jahr, with both
    ''' ends included, using the same period bounds as clsFFHBegehungen.
    ''' </summary>
    Public ReadOnly Property Beobachtungen_Period(ByVal Jahr As Integer) As Integer
        Get
            Dim iYearStart, iYearEnd As Integer

            If _Beobachtungen.Count = 0 Then
                Beobachtungen_Period = 0
                Exit Property
            End If

            iYearStart = clsFFHPDFExport.GetZeitraumJahrStart(Jahr)
            iYearEnd = clsFFHPDFExport.GetZeitraumJahrEnde(Jahr)
            Dim iCount As Integer = 0

            For Each objBeob As BaseClasses.clsBeobachtung In _Beobachtungen
                If objBeob.Jahr >= iYearStart And objBeob.Jahr <= iYearEnd Then
                    iCount += 1
                End If
            Next

            Return iCount

        End Get
    End Property

    ''' <summary>
    ''' One-based like the underlying Collection; indexes outside 1 to Count give Nothing.
    ''' </summary>
    Public ReadOnly Property Beobachtung(ByVal Index As Integer) As BaseClasses.clsBeobachtung
        Get
            If _Beobachtungen.Count = 0 Then
                Beobachtung = Nothing
                Exit Property
            End If

            If Index < 1 Or Index > _Beobachtungen.Count Then
                Beobachtung = Nothing
                Exit Property
            End If

            Return _Beobachtungen(Index)

        End Get
    End Property

    ''' <summary>
    ''' Both collections are created here; the Count-based properties above depend on them existing.
    ''' </summary>
    Public Sub New(ByVal Application As BaseClasses.clsApplication, ByVal SummaryIDs As clsFFHSummaryIDs, ByVal GUID_Ort As String, ByVal ID_Art As Integer, ByVal Jahr As Integer)
        _App = Application
        _GUID_Ort = GUID_Ort
        _IDArt = ID_Art
        _SummaryIDs = SummaryIDs
        _Jahr = Jahr
        _Jahre = New Collection
        _Beobachtungen = New Collection
        _Bewertungen = Nothing
    End Sub

    ''' <summary>
    ''' No duplicate check, so adding the same observation twice counts it twice in the counts
    ''' above.
    ''' </summary>
    Public Sub AddBeobachtung(ByVal Beobachtung As BaseClasses.clsBeobachtung)
        _Beobachtungen.Add(Beobachtung)
    End Sub

    ''' <summary>
    ''' Years are keyed by their string form, so adding a year again is ignored.
    ''' </summary>
    Public Sub AddYear(ByVal Jahr As Integer)
        If Not _Jahre.Contains(Jahr.ToString) Then
            _Jahre.Add(Jahr, Jahr.ToString)
        End If
    End Sub

    ''' <summary>
    ''' Reads only the years given to AddYear, not the years of the added observations.
    ''' </summary>
    Public Function IsFoundInYear(ByVal Jahr As Integer) As Boolean

        IsFoundInYear = _Jahre.Contains(Jahr.ToString)

    End Function

End Class

''' <summary>
''' Every text setter trims its value, and unset text properties return the empty string.
''' </summary>
Friend Class clsFFHOrtsDetail

    Private _Kategorie As String = ""
    Private _Kriterium As String = ""
    Private _Wert As String = ""
    Private _KriteriumInfo As String = ""
    Private _IDDatentyp As Integer = 0

    Public Sub New()

    End Sub

    Public Property Kriterium() As String
        Get
            Return _Kriterium
        End Get
        Set(ByVal Value As String)
            _Kriterium = Value.Trim
        End Set
    End Property

    Public Property ID_Datentyp() As Integer
        Get
            Return _IDDatentyp
        End Get
        Set(ByVal Value As Integer)
            _IDDatentyp = Value
        End Set
    End Property

    Public Property Wert() As String
        Get
            Return _Wert
        End Get
        Set(ByVal Value As String)
            _Wert = Value.Trim
        End Set
    End Property

    Public Property Kriterium_Info() As String
        Get
            Return _KriteriumInfo
        End Get
        Set(ByVal Value As String)
            _KriteriumInfo = Value.Trim
        End Set
    End Property

    Public Property Kategorie() As String
        Get
            Return _Kategorie
        End Get
        Set(ByVal Value As String)
            _Kategorie = Value.Trim
        End Set
    End Property

End Class
End Namespace
