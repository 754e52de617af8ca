' Builds the list of rating criteria for one species, locality and year (or period) when the
' object is constructed, and lets callers read it back by criterion group. FillBewertungen reads
' the criteria definitions from tblFFHKBS that are enabled for the configured state and visible.
' It then attaches each criterion's stored score from tblFFHBewertung and keeps everything in one
' Collection keyed by ID_KBS. Per-species detail rows are added first, followed by the overall
' rows (ID_Art=0) for each entry of SummaryIDs. Count and Item filter that Collection by group and
' summary flag, while Gesamtbewertung queries the overall score afresh on every read.
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Namespace FFHReport


Friend Class clsFFHBewertungen
    ''' <summary>
    ''' Replaced by the constructor argument before any database access, so the instance created
    ''' here is only a placeholder default.
    ''' </summary>
    Private _App As New BaseClasses.clsApplication
    ''' <summary>
    ''' Holds detail entries first and then summary entries, each keyed by its ID_KBS as text; a
    ''' duplicate key makes Add throw.
    ''' </summary>
    Private _Bewertungen As New Collection
    Private _GUIDOrt As String = ""
    ''' <summary>
    ''' After construction this is the year that every filter and lookup uses, which for a period is
    ''' the period's end year rather than the year passed in.
    ''' </summary>
    Private _Jahr As Integer = 0
    Private _IDArt As Integer = 0
    Private _SummaryIDs As clsFFHSummaryIDs
    Private _IsForPeriod As Boolean = False

    ''' <summary>
    ''' The whole list is loaded here, so later changes to Application or SummaryIDs through the
    ''' properties do not refill it.
    ''' </summary>
    Public Sub New(ByVal Application As BaseClasses.clsApplication, SummaryIDs As clsFFHSummaryIDs, ByVal ID_Art As Integer, ByVal GUID_Ort As String, ByVal Jahr As Integer, IsForPeriod As Boolean)
        _App = Application
        _GUIDOrt = GUID_Ort
        _IDArt = ID_Art
        _Jahr = Jahr
        _SummaryIDs = SummaryIDs
        _IsForPeriod = IsForPeriod
        If IsForPeriod Then
            ' Only the end year of the period is stored, so both the JahrVon/JahrBis window checks
            ' and the tblFFHBewertung lookups run against that single year.
            _Jahr = clsFFHPDFExport.GetZeitraumJahrEnde(_Jahr)
        End If
        ' Any database error inside the fill is swallowed there, so construction never fails; the
        ' list may just be empty or partly filled.
        FillBewertungen()
    End Sub

    Public Property Application() As BaseClasses.clsApplication
        Get
            Return _App

        End Get
        Set(ByVal value As BaseClasses.clsApplication)
            _App = value
        End Set
    End Property

    Public Property SummaryIDs() As clsFFHSummaryIDs
        Get
            Return _SummaryIDs

        End Get
        Set(ByVal value As clsFFHSummaryIDs)
            _SummaryIDs = value
        End Set
    End Property

    Public ReadOnly Property HasItems() As Boolean
        Get
            If _Bewertungen.Count > 0 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Counts as having values as soon as one entry, detail or summary, has a stored score above 0.
    ''' </summary>
    Public ReadOnly Property HasItemsWithValues() As Boolean
        Get
            If Not HasItems Then
                Return False
            End If

            For i = 1 To _Bewertungen.Count
                If CType(_Bewertungen.Item(i), clsFFHBewertung).Bewertung > 0 Then
                    Return True
                End If
            Next

            Return False
        End Get
    End Property


    ''' <summary>
    ''' As the Default property, obj(5) means Count(5) and gives the number of detail entries in
    ''' group 5; pass True as the second argument to count summary entries instead.
    ''' </summary>
    Default Public ReadOnly Property Count(ByVal ID_KBSGruppe As Integer, Optional ByVal Gesamtbewertung As Boolean = False) As Integer
        Get
            Dim Anzahl As Integer = 0
            Dim Bewertung As clsFFHBewertung

            If Gesamtbewertung Then
                For i = 1 To _Bewertungen.Count
                    Bewertung = _Bewertungen.Item(i)
                    If Bewertung.IsSummary And Bewertung.ID_KBSGruppe = ID_KBSGruppe Then
                        Anzahl += 1
                    End If
                Next
            Else
                For i = 1 To _Bewertungen.Count
                    Bewertung = _Bewertungen.Item(i)
                    If Bewertung.IsSummary = False And Bewertung.ID_KBSGruppe = ID_KBSGruppe Then
                        Anzahl += 1
                    End If
                Next
            End If

            Count = Anzahl
        End Get
    End Property

    ''' <summary>
    ''' Index is zero-based among the entries that match the group and summary flag, unlike the
    ''' one-based underlying Collection. For example, Index 1 returns the second matching entry, and
    ''' an Index at or beyond Count returns a new blank clsFFHBewertung rather than Nothing.
    ''' </summary>
    Public ReadOnly Property Item(ByVal ID_KBSGruppe As Integer, ByVal Index As Integer, Optional ByVal Gesamtbewertung As Boolean = False) As clsFFHBewertung
        Get
            Dim Anzahl As Integer = 0
            Dim Bewertung As clsFFHBewertung

            If Gesamtbewertung Then
                ' The scan runs in insertion order, which follows ID_SORT within each query, so
                ' the index lines up with the order the criteria were read.
                For i = 1 To _Bewertungen.Count
                    Bewertung = _Bewertungen.Item(i)
                    If Bewertung.IsSummary And Bewertung.ID_KBSGruppe = ID_KBSGruppe Then
                        If Anzahl = Index Then
                            Return Bewertung
                        End If
                        Anzahl += 1
                    End If
                Next
            Else
                For i = 1 To _Bewertungen.Count
                    Bewertung = _Bewertungen.Item(i)
                    If Bewertung.IsSummary = False And Bewertung.ID_KBSGruppe = ID_KBSGruppe Then
                        If Anzahl = Index Then
                            Return Bewertung
                        End If
                        Anzahl += 1
                    End If
                Next
            End If

            Return New clsFFHBewertung
        End Get
    End Property

    Public ReadOnly Property Gesamtbewertung() As Integer
        Get
            Try
                ' This reads the overall rating filtered by Flag_Zeitraum for a period or a single
                ' year. A missing row or a lookup error gives 0.
                Gesamtbewertung = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Bewertung", "tblFFHBewertung", "GUID_Ort=" & FormatGUID(_GUIDOrt, _App.Database.OLEDBConnection, ",", True) & "  AND Jahr=" & _Jahr & " AND " & If(_IsForPeriod, "(Flag_Zeitraum=1 OR Flag_Zeitraum=-1)", "(Flag_Zeitraum=0)") & " AND ID_Art=" & _IDArt & " AND ID_KBS=" & _SummaryIDs.ID_KBS_Gesamtbewertung, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), 0)

            Catch ex As Exception
                Gesamtbewertung = 0

            End Try
        End Get
    End Property

    ''' <summary>
    ''' Rewrites comparison operators as words for display. For example, "&lt;= 5" becomes "bis zu
    ''' 5" and "&gt;=10" becomes "ab10"; the text is otherwise unchanged, and the input is returned
    ''' as is if anything fails.
    ''' </summary>
    Private Function ReplaceTextItems(ByVal Wert As String) As String
        Dim S As Text.StringBuilder = New Text.StringBuilder

        Try
            S.Append(Wert)

            S.Replace("<=", "bis zu")
            S.Replace(">=", "ab")

            ReplaceTextItems = S.ToString
        Catch ex As Exception
            ReplaceTextItems = Wert

        End Try
    End Function

    Private Sub FillBewertungen()
        Dim sSplit() As String
        Dim Bewertung As clsFFHBewertung = Nothing
        Dim JahrVon As Integer = 0
        Dim JahrBis As Integer = 0
        Dim ID_KBSGruppe As Integer = 0
        Dim Kriterium As String = ""
        Dim DS As DataSet
        Dim SQL As String
        Dim KriteriumZFlaeche As String = ""
        Dim BewertungZeitraum As Integer = 0
        Dim BewertungZeitraumGAcView As Integer = 0

        Try
            ' Clearing first means a call on an empty connection or blank locality leaves no stale
            ' entries.
            _Bewertungen.Clear()
            If _App.Database.OLEDBConnection Is Nothing Or _GUIDOrt = "" Then Exit Sub

            ' The flag column name is built from the configured state, and both 1 and -1 count as
            ' set. Only criteria of the current species are read, in ID_SORT order.
            SQL = "SELECT * FROM tblFFHKBS WHERE ID_Art=" & _IDArt & " AND Flag_" & _App.System.Bundesland & " IN (1,-1) AND Flag_Visible IN (1,-1) ORDER BY ID_SORT"
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)
            If Not DS Is Nothing Then
                If DS.Tables(0).Rows.Count > 0 Then
                    For i = 0 To DS.Tables(0).Rows.Count - 1
                        JahrVon = NZ(DS.Tables(0).Rows(i).Item("JahrVon"), 0)
                        JahrBis = NZ(DS.Tables(0).Rows(i).Item("JahrBis"), 0)
                        KriteriumZFlaeche = NZ(DS.Tables(0).Rows(i).Item("Kriterium"), "")
                        ' Rows with a group of 0 or no group are skipped below, so they never
                        ' appear in Count or Item.
                        ID_KBSGruppe = NZ(DS.Tables(0).Rows(i).Item("ID_KBSGruppe"), 0)

                        If ID_KBSGruppe > 0 Then
                            ' The row applies when the year falls inside its window, where 0 means
                            ' open-ended. With _Jahr = 2015, JahrVon 2010 and JahrBis 0 passes,
                            ' JahrVon 2010 and JahrBis 2020 passes, and JahrVon 2010 and JahrBis
                            ' 2012 fails.
                            If (JahrVon = 0 And JahrBis = 0) Or (JahrVon <= _Jahr And JahrBis = 0) Or (JahrVon <= _Jahr And JahrBis >= _Jahr) Or (JahrVon = 0 And JahrBis >= _Jahr) Then
                                ' Only the text after the first colon is kept. "Teil: Kriterium"
                                ' gives "Kriterium", "X: Y: Z" gives "Y", and text without a colon
                                ' is kept whole, trimmed.
                                sSplit = KriteriumZFlaeche.Split(":")
                                If sSplit.Length > 1 Then
                                    Kriterium = sSplit(1).Trim
                                ElseIf sSplit.Length = 1 Then
                                    Kriterium = sSplit(0).Trim
                                Else
                                    Kriterium = ""
                                End If

                                ' A detail row is added only when the default indexer of
                                ' _SummaryIDs, called with the group number as text, is true.
                                If _SummaryIDs(CStr(ID_KBSGruppe)) Then
                                    Bewertung = New clsFFHBewertung
                                    With Bewertung
                                        .IsSummary = False
                                        .Kriterium = Kriterium
                                        .ID_KBSGruppe = NZ(DS.Tables(0).Rows(i).Item("ID_KBSGruppe"), 0)
                                        .Kriterium_Info = NZ(DS.Tables(0).Rows(i).Item("Kriterium_Info"), "")
                                        .BedeutungA = NZ(DS.Tables(0).Rows(i).Item("A_Bedeutung"), "")
                                        .BedeutungB = NZ(DS.Tables(0).Rows(i).Item("B_Bedeutung"), "")
                                        .BedeutungC = NZ(DS.Tables(0).Rows(i).Item("C_Bedeutung"), "")
                                        ' Only detail rows pass their A/B/C thresholds through
                                        ' ReplaceTextItems; the summary rows below keep the raw
                                        ' text.
                                        .WertA = ReplaceTextItems(NZ(DS.Tables(0).Rows(i).Item("A"), ""))
                                        .WertB = ReplaceTextItems(NZ(DS.Tables(0).Rows(i).Item("B"), ""))
                                        .WertC = ReplaceTextItems(NZ(DS.Tables(0).Rows(i).Item("C"), ""))
                                        .ID_KBS = NZ(DS.Tables(0).Rows(i).Item("ID_KBS"), 0)

                                        If _IsForPeriod Then
                                            ' Both lookups filter on the same locality, species,
                                            ' year and criterion, and differ only in the column
                                            ' read.
                                            BewertungZeitraum = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Bewertung", "tblFFHBewertung", "ID_KBS=" & Bewertung.ID_KBS & " AND Jahr=" & _Jahr & " AND (Flag_Zeitraum=1 OR Flag_Zeitraum=-1) AND ID_Art=" & _IDArt & " AND GUID_Ort=" & FormatGUID(_GUIDOrt, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), 0)
                                            BewertungZeitraumGAcView = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Bewertung_Gutachterlich", "tblFFHBewertung", "ID_KBS=" & Bewertung.ID_KBS & " AND Jahr=" & _Jahr & " AND (Flag_Zeitraum=1 OR Flag_Zeitraum=-1) AND ID_Art=" & _IDArt & " AND GUID_Ort=" & FormatGUID(_GUIDOrt, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), 0)
                                            ' An expert rating above 0 overrides the regular
                                            ' rating; otherwise the regular one is used, which is
                                            ' 0 when no row exists.
                                            If BewertungZeitraumGAcView > 0 Then
                                                .Bewertung = BewertungZeitraumGAcView
                                            Else
                                                .Bewertung = BewertungZeitraum
                                            End If

                                        Else
                                            ' For a single year only rows with Flag_Zeitraum = 0
                                            ' are considered, so period ratings stored for the
                                            ' same year are ignored.
                                            BewertungZeitraum = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Bewertung", "tblFFHBewertung", "ID_KBS=" & Bewertung.ID_KBS & " AND Jahr=" & _Jahr & " AND (Flag_Zeitraum=0) AND ID_Art=" & _IDArt & " AND GUID_Ort=" & FormatGUID(_GUIDOrt, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), 0)
                                            BewertungZeitraumGAcView = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Bewertung_Gutachterlich", "tblFFHBewertung", "ID_KBS=" & Bewertung.ID_KBS & " AND Jahr=" & _Jahr & " AND (Flag_Zeitraum=0) AND ID_Art=" & _IDArt & " AND GUID_Ort=" & FormatGUID(_GUIDOrt, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), 0)
                                            If BewertungZeitraumGAcView > 0 Then
                                                .Bewertung = BewertungZeitraumGAcView
                                            Else
                                                .Bewertung = BewertungZeitraum
                                            End If
                                        End If

                                        ' When only A and C are numeric and B is blank, B is
                                        ' derived as the range between them and A and C become
                                        ' open bounds. For example, A = 10 and C = 5 gives B "5 -
                                        ' 10", A "> 10" and C "< 5", while A = 5 and C = 10 gives
                                        ' B "5 - 10", A "< 5" and C "> 10".
                                        If IsNumeric(.WertA) And IsNumeric(.WertC) And .WertB.Trim = "" Then
                                            If CInt(.WertA) > CInt(.WertC) Then
                                                .WertB = .WertC & " - " & .WertA
                                                .WertA = "> " & .WertA
                                                .WertC = "< " & .WertC
                                            Else
                                                .WertB = .WertA & " - " & .WertC
                                                .WertA = "< " & .WertA
                                                .WertC = "> " & .WertC
                                            End If
                                        End If
                                    End With

                                    ' If an ID_KBS is already present, Add throws and the outer
                                    ' Catch ends the whole fill, keeping only the entries added
                                    ' before it.
                                    _Bewertungen.Add(Bewertung, Bewertung.ID_KBS.ToString)
                                End If
                            End If
                        End If
                    Next
                End If
            End If
            ' Summary rows are loaded only when at least one detail criterion qualified, so a
            ' species without detail criteria ends up with an empty list.
            If _Bewertungen.Count = 0 Then Exit Sub

            For i = 0 To _SummaryIDs.Count - 1
                ' Summary criteria are shared rows stored under ID_Art = 0, read once for each ID
                ' in _SummaryIDs. The same state and visibility flags apply, but the group indexer
                ' check used for detail rows does not.
                SQL = "SELECT * FROM tblFFHKBS WHERE ID_KBS=" & _SummaryIDs.Item(i).ID_KBS & " AND ID_Art=0 AND (Flag_" & _App.System.Bundesland & "=1 OR Flag_" & _App.System.Bundesland & "=-1) AND (Flag_Visible=1 OR Flag_Visible=-1) ORDER BY ID_SORT"
                DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)
                If Not DS Is Nothing Then
                    If DS.Tables(0).Rows.Count > 0 Then
                        For Zaehler = 0 To DS.Tables(0).Rows.Count - 1

                            JahrVon = NZ(DS.Tables(0).Rows(Zaehler).Item("JahrVon"), 0)
                            JahrBis = NZ(DS.Tables(0).Rows(Zaehler).Item("JahrBis"), 0)
                            Kriterium = NZ(DS.Tables(0).Rows(Zaehler).Item("Kriterium"), "")
                            ID_KBSGruppe = NZ(DS.Tables(0).Rows(Zaehler).Item("ID_KBSGruppe"), 0)
                            ' This uses the same group and year-window rule as the detail rows,
                            ' combined into one condition.
                            If ID_KBSGruppe > 0 And ((JahrVon = 0 And JahrBis = 0) Or (JahrVon <= _Jahr And JahrBis = 0) Or (JahrVon <= _Jahr And JahrBis >= _Jahr) Or (JahrVon = 0 And JahrBis >= _Jahr)) Then

                                Bewertung = New clsFFHBewertung

                                With Bewertung
                                    .IsSummary = True
                                    .Kriterium = Kriterium
                                    .ID_KBSGruppe = NZ(DS.Tables(0).Rows(Zaehler).Item("ID_KBSGruppe"), 0)
                                    .Kriterium_Info = NZ(DS.Tables(0).Rows(Zaehler).Item("Kriterium_Info"), "")
                                    .BedeutungA = NZ(DS.Tables(0).Rows(Zaehler).Item("A_Bedeutung"), "")
                                    .BedeutungB = NZ(DS.Tables(0).Rows(Zaehler).Item("B_Bedeutung"), "")
                                    .BedeutungC = NZ(DS.Tables(0).Rows(Zaehler).Item("C_Bedeutung"), "")
                                    .WertA = NZ(DS.Tables(0).Rows(Zaehler).Item("A"), "")
                                    .WertB = NZ(DS.Tables(0).Rows(Zaehler).Item("B"), "")
                                    .WertC = NZ(DS.Tables(0).Rows(Zaehler).Item("C"), "")
                                    .ID_KBS = NZ(DS.Tables(0).Rows(Zaehler).Item("ID_KBS"), 0)

                                    If _IsForPeriod Then
                                        ' Summary entries take only the regular Bewertung column;
                                        ' no expert override is applied to them.
                                        .Bewertung = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Bewertung", "tblFFHBewertung", "ID_KBS=" & Bewertung.ID_KBS & " AND Jahr=" & _Jahr & " AND (Flag_Zeitraum=1 OR Flag_Zeitraum=-1) AND ID_Art=" & _IDArt & " AND GUID_Ort=" & FormatGUID(_GUIDOrt, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), 0)
                                    Else
                                        .Bewertung = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Bewertung", "tblFFHBewertung", "ID_KBS=" & Bewertung.ID_KBS & " AND Jahr=" & _Jahr & " AND (Flag_Zeitraum=0) AND ID_Art=" & _IDArt & " AND GUID_Ort=" & FormatGUID(_GUIDOrt, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), 0)
                                    End If
                                    ' This uses the same range derivation as for detail rows.
                                    ' Because these values skipped ReplaceTextItems, a threshold
                                    ' such as "<=5" is not numeric and stays untouched.
                                    If IsNumeric(.WertA) And IsNumeric(.WertC) And .WertB.Trim = "" Then
                                        If CInt(.WertA) > CInt(.WertC) Then
                                            .WertB = .WertC & " - " & .WertA
                                            .WertA = "> " & .WertA
                                            .WertC = "< " & .WertC
                                        Else
                                            .WertB = .WertA & " - " & .WertC
                                            .WertA = "< " & .WertA
                                            .WertC = "> " & .WertC
                                        End If
                                    End If
                                End With

                                ' A summary ID_KBS that matches a detail entry already in the
                                ' Collection would throw here and stop the loop through the
                                ' remaining summary IDs.
                                _Bewertungen.Add(Bewertung, Bewertung.ID_KBS.ToString)
                            End If
                        Next
                    End If
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

End Class
End Namespace
