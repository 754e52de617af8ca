' Builds, once at construction, a list of clsFFHArt entries for one place and one year, read from
' tblDaten joined with tblArten. The constructor stores the place, year and ID filters, then calls
' FillArten. FillArten widens the place to its descendants through GetOrtsFilter and AddChilds,
' and cleans every comma-separated ID string with ToIDList. It then runs two queries, species with
' an FFH value first and the rest second, and groups the sorted rows into one clsFFHArt per
' species with its years and observations. Callers read the result through Count and the
' zero-based default Item; setting properties later does not rebuild the list.
Imports NORNERIO.MultiBaseCS.BaseClasses

Namespace FFHReport
Class clsFFHArten
    Private _App As New clsApplication
    ''' <summary>
    ''' VB Collection, so positions are 1-based. Each entry is keyed by the count before it was
    ''' added ("0", "1", ...), so keys match the zero-based Item index. Only FillArten fills it.
    ''' </summary>
    Private _Arten As New Collection 'Collection(Of clsFFHArt)
    ''' <summary>
    ''' When this is empty or Nothing, FillArten stops before any query and the list stays empty.
    ''' </summary>
    Private _GUIDOrt As String = ""
    Private _Jahr As Integer
    Private _SummaryIDs As clsFFHSummaryIDs
    ''' <summary>
    ''' Comma-separated species IDs, like the other *ArtIDs and IDArt_* strings. Parts that are not
    ''' whole numbers are dropped by ToIDList before they reach the SQL.
    ''' </summary>
    Private _NeverVisibleArtIDs As String
    ''' <summary>
    ''' When True, GetOrtsFilter adds every descendant place of _GUIDOrt to the place filter.
    ''' </summary>
    Private _IsSearchInSubAreas As Boolean = True
    Private _AllwaysVisibleArtIDs As String
    Private _OnlyVisibleArtIDs As String
    Private _IDArt_SDB As String
    Private _IDArt_Altnachweis As String

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
        End Set
    End Property

    Public Property IDArt_Altnachweis() As String
        Get
            Return _IDArt_Altnachweis
        End Get
        Set(ByVal value As String)
            ' Trimming only affects the value read back. The list was built in the constructor and
            ' is not refilled.
            _IDArt_Altnachweis = value.Trim
        End Set
    End Property

    Public Property IDArt_SDB() As String
        Get
            Return _IDArt_SDB
        End Get
        Set(ByVal value As String)
            _IDArt_SDB = value.Trim
        End Set
    End Property

    Public Property OnlyVisibleArtIDs As String
        Get
            Return _OnlyVisibleArtIDs
        End Get
        Set(ByVal value As String)
            _OnlyVisibleArtIDs = value.Trim
        End Set
    End Property

    Public Property AllwaysVisibleArtIDs As String
        Get
            Return _AllwaysVisibleArtIDs
        End Get
        Set(ByVal value As String)
            _AllwaysVisibleArtIDs = value.Trim
        End Set
    End Property


    Public Property NeverVisibleArtIDs As String
        Get
            Return _NeverVisibleArtIDs
        End Get
        Set(ByVal value As String)
            _NeverVisibleArtIDs = value.Trim
        End Set
    End Property

    Public Property IsSearchInSubAreas As Boolean
        Get
            Return _IsSearchInSubAreas
        End Get
        Set(ByVal value As Boolean)
            _IsSearchInSubAreas = value
        End Set
    End Property

    ''' <summary>
    ''' IDArt_SDB and IDArt_Altnachweis may be Nothing. FillArten then treats them as empty
    ''' lists.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication, _
                   ByVal SummaryIDs As clsFFHSummaryIDs, _
                   ByVal GUID_Ort As String, _
                   ByVal Jahr As Integer, _
                   ByVal NeverVisibleArtIDs As String, _
                   ByVal IsSearchInSubAreas As Boolean, _
                   ByVal AllwaysVisibleArtIDs As String, _
                   ByVal IDArt_SDB As String, _
                   ByVal IDArt_Altnachweis As String, _
                   ByVal OnlyVisibleArtIDs As String)
        _App = Application
        _SummaryIDs = SummaryIDs
        _GUIDOrt = GUID_Ort
        _Jahr = Jahr
        _NeverVisibleArtIDs = NeverVisibleArtIDs
        _IsSearchInSubAreas = IsSearchInSubAreas
        _AllwaysVisibleArtIDs = AllwaysVisibleArtIDs
        _IDArt_SDB = IDArt_SDB
        _IDArt_Altnachweis = IDArt_Altnachweis
        _OnlyVisibleArtIDs = OnlyVisibleArtIDs
        ' FillArten is called only here, so the list reflects the values passed to the
        ' constructor.
        FillArten()
    End Sub

    Public Property SummaryIDs() As clsFFHSummaryIDs
        Get
            Return _SummaryIDs
        End Get
        Set(ByVal value As clsFFHSummaryIDs)
            _SummaryIDs = value
        End Set
    End Property

    Public Property Jahr() As Integer
        Get
            Return _Jahr
        End Get
        Set(ByVal value As Integer)
            _Jahr = value
        End Set
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return _Arten.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal Index As Integer) As clsFFHArt
        Get
            ' Callers use a zero-based Index and the Collection is 1-based, hence the +1. For
            ' example, with Count 3, Item(2) returns _Arten(3) and Item(3) returns Nothing.
            If Index < _Arten.Count Then
                Index += 1
                Return _Arten(Index)
            Else
                Return Nothing
            End If
        End Get
    End Property

#Region "Add"

    ''' <summary>
    ''' Appends the direct children of every place in GUIDs to GUIDs itself. Returns True only when
    ''' at least one new GUID was added, so each call goes one level deeper. Any error is passed on
    ''' to the caller.
    ''' </summary>
    Private Function AddChilds(ByRef GUIDs As String) As Boolean
        Try
            ' GUIDs must already be a list that fits inside IN (...), as built with FormatGUID in
            ' GetOrtsFilter. Only direct children of the listed places are returned.
            Dim sqlstr As String = "SELECT GUID_Ort FROM tblGeometrie WHERE GUID_Parent IN (" & GUIDs & ")"
            Dim DBResult As DataSet
            DBResult = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sqlstr, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)

            Dim i As Integer
            AddChilds = False

            If DBResult.Tables(0).Rows.Count > 0 Then
                For i = 0 To DBResult.Tables(0).Rows.Count - 1
                    ' Contains is a text search in the whole list string. A child already present
                    ' is not appended again, so repeated calls stop adding once no new place is
                    ' found.
                    If Not GUIDs.Contains(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(DBResult.Tables(0).Rows(i).Item("GUID_Ort").ToString, _App.Database.OLEDBConnection, ",", True)) Then
                        GUIDs = GUIDs & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(DBResult.Tables(0).Rows(i).Item("GUID_Ort").ToString, _App.Database.OLEDBConnection, ",", True)
                        AddChilds = True
                    End If
                Next
                Return AddChilds
            Else
                Return False
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Keeps only the parts that parse as whole numbers and joins them in invariant form. For
    ''' example, " 12, x,007" becomes "12,7". Nothing, or no valid part, gives "".
    ''' </summary>
    Private Function ToIDList(ByVal IDs As String) As String
        Dim result As New System.Collections.Generic.List(Of String)
        If IDs Is Nothing Then Return ""
        For Each part As String In IDs.Split(","c)
            Dim value As Long
            If Long.TryParse(part.Trim, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, value) Then
                result.Add(value.ToString(System.Globalization.CultureInfo.InvariantCulture))
            End If
        Next
        Return String.Join(",", result.ToArray)
    End Function

    ''' <summary>
    ''' True only if every comma-separated part parses as a GUID. An empty string splits into one
    ''' empty part, which fails.
    ''' </summary>
    Private Function IsGuidList(ByVal GUIDs As String) As Boolean
        For Each part As String In GUIDs.Split(","c)
            Dim value As Guid
            If Not Guid.TryParse(part.Trim, value) Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Returns the formatted start GUID, plus all its descendants when IsSearchInSubAreas is set.
    ''' Errors are passed on to the caller.
    ''' </summary>
    Private Function GetOrtsFilter(ByVal GUIDOrt As String) As String
        Try
            Dim retValue As String
            retValue = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUIDOrt, _App.Database.OLEDBConnection, ",", True)
            If IsSearchInSubAreas Then
                Dim foundChilds As Boolean
                ' Each AddChilds call adds one more level of the place tree. For a chain A→B→C,
                ' pass 1 adds B, pass 2 adds C and pass 3 adds nothing, which ends the loop.
                Do
                    foundChilds = AddChilds(retValue)
                Loop While foundChilds = True
            End If
            Return retValue
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Sub FillArten()
        Dim LastIDArt As Integer = 0
        Dim AktArt As clsFFHArt = Nothing
        ' A start year of 0, or a _Jahr below it, makes the check below return with an empty list.
        Dim Zeitraum_JahrStart As Integer = clsFFHPDFExport.GetZeitraumJahrStart(_Jahr)
        Dim Beobachtung As clsBeobachtung

        Dim dbResult As DataSet
        Dim sqlStr As String
        Dim NeverVisibleFilter As String = ""
        Dim OnlyVisibleFilter As String = ""
        Dim OrderByFilter As String = ""
        Dim OrtsFilter As String
        Dim NeverVisibleIDs As String
        Dim OnlyVisibleIDs As String
        Dim AllwaysVisibleIDs As String
        Dim SDBIDs As String
        Dim AltnachweisIDs As String

        ' Split strings, used only to set IsInSDB and HasAltNachweis. They pass through ToIDList
        ' like the SQL lists, so an entry with spaces, such as " 12", matches here too.
        Dim ID_Art_IsInSDB() As String = ToIDList(IDArt_SDB).Split(","c)
        Dim ID_Art_HasAltnachweis() As String = ToIDList(IDArt_Altnachweis).Split(","c)

        Dim y As Integer
        Dim i As Integer

        ' Any error ends filling and is passed on to the caller, so the constructor throws and no
        ' partial list is kept.
        Try
            'Liste der Arten neu aufbauen
            _Arten.Clear()
            'Wenn nicht alle Variablen gesetzt sind, hier verlassen
            If Me.Application.Database.OLEDBConnection Is Nothing Or _GUIDOrt = "" Or Zeitraum_JahrStart = 0 Or _Jahr = 0 Or _Jahr < Zeitraum_JahrStart Then
                Exit Sub
            End If

            ' A place string that is not a GUID list ends filling before any query runs.
            If Not IsGuidList(_GUIDOrt) Then
                Exit Sub
            End If

            OrtsFilter = GetOrtsFilter(_GUIDOrt)

            NeverVisibleIDs = ToIDList(_NeverVisibleArtIDs)
            OnlyVisibleIDs = ToIDList(_OnlyVisibleArtIDs)
            AllwaysVisibleIDs = ToIDList(_AllwaysVisibleArtIDs)
            SDBIDs = ToIDList(_IDArt_SDB)
            AltnachweisIDs = ToIDList(_IDArt_Altnachweis)

            'Bedingung bauen, bei der bestimmte Arten ausgefiltert werden
            'Arten, die immer ausgefiltert werden
            If NeverVisibleIDs <> "" Then
                ' Applied to data rows only. The UNION parts added below are not limited by this
                ' filter or by OnlyVisibleFilter.
                NeverVisibleFilter = " AND (tblArten.ID_Art NOT IN (" & NeverVisibleIDs & "))"
            End If
            'Nur diese Arten anzeigen
            If _OnlyVisibleArtIDs <> "" Then
                ' A restriction was given, but none of its parts is a valid ID. IN (NULL) keeps
                ' the restriction in force, so no data row matches, instead of dropping it.
                If OnlyVisibleIDs = "" Then
                    OnlyVisibleIDs = "NULL"
                End If
                OnlyVisibleFilter = " AND (tblArten.ID_Art IN (" & OnlyVisibleIDs & "))"
            End If

            'Erst alle Arten mit FFH-Eintrag, dann alle ohne
            For y = 0 To 1

                ' The two passes differ only in the FFH condition. Pass 0 takes species with a
                ' non-empty FFH, pass 1 those with an empty or NULL FFH, so every species with FFH
                ' comes before the others in _Arten.
                If y = 0 Then
                    sqlStr = "SELECT tblDaten.ID_Daten, tblDaten.GUID_Daten, tblDaten.Jahr, tblDaten.Monat, tblDaten.Datum, tblArten.ID_Art, tblArten.Art_Deutsch, tblArten.Art_Wissenschaftlich, tblArten.Autor, tblArten.FFH " & _
                             "FROM tblDaten RIGHT OUTER JOIN tblArten ON tblDaten.ID_Art=tblArten.ID_Art " & _
                             "WHERE (GUID_Ort IN (" & OrtsFilter & ") AND NOT tblDaten.ID_Art IN (10000001,10000002,10000003,10000004,10000005,10000006,9999991,9999992,9999993,9999994,9999995,9999996) " & NeverVisibleFilter & " " & OnlyVisibleFilter & ") AND NOT (FFH='' OR FFH IS NULL)"
                Else
                    sqlStr = "SELECT tblDaten.ID_Daten, tblDaten.GUID_Daten, tblDaten.Jahr, tblDaten.Monat, tblDaten.Datum, tblArten.ID_Art, tblArten.Art_Deutsch, tblArten.Art_Wissenschaftlich, tblArten.Autor, tblArten.FFH " & _
                             "FROM tblDaten RIGHT OUTER JOIN tblArten ON tblDaten.ID_Art=tblArten.ID_Art " & _
                             "WHERE (GUID_Ort IN (" & OrtsFilter & ") AND NOT tblDaten.ID_Art IN (10000001,10000002,10000003,10000004,10000005,10000006,9999991,9999992,9999993,9999994,9999995,9999996) " & NeverVisibleFilter & " " & OnlyVisibleFilter & ") AND (FFH='' OR FFH IS NULL)"
                End If

                'Arten hinzufügen, die permanent in der FFH-Liste aufgeführt werden sollen.
                If AllwaysVisibleIDs <> "" Then
                    If y = 0 Then
                        ' These rows put 0 in the data columns. Because Jahr is 0, no year is
                        ' added for them. They are not tied to the place, so the listed species
                        ' appear even without data there.
                        sqlStr &= " UNION SELECT 0, 0, 0, 0, 0, tblArten.ID_Art, tblArten.Art_Deutsch, tblArten.Art_Wissenschaftlich, tblArten.Autor, tblArten.FFH FROM tblArten WHERE ID_Art IN (" & AllwaysVisibleIDs & ") AND NOT (FFH='' OR FFH IS NULL)"
                    Else
                        sqlStr &= " UNION SELECT 0, 0, 0, 0, 0, tblArten.ID_Art, tblArten.Art_Deutsch, tblArten.Art_Wissenschaftlich, tblArten.Autor, tblArten.FFH FROM tblArten WHERE ID_Art IN (" & AllwaysVisibleIDs & ") AND (FFH='' OR FFH IS NULL)"
                    End If

                End If

                'Arten hinzufügen, die im SDB vorkommen.
                If SDBIDs <> "" Then
                    If y = 0 Then
                        ' Same shape as the always-visible part, for the SDB species list.
                        sqlStr &= " UNION SELECT 0, 0, 0, 0, 0, tblArten.ID_Art, tblArten.Art_Deutsch, tblArten.Art_Wissenschaftlich, tblArten.Autor, tblArten.FFH FROM tblArten WHERE ID_Art IN (" & SDBIDs & ") AND NOT (FFH='' OR FFH IS NULL)"
                    Else
                        sqlStr &= " UNION SELECT 0, 0, 0, 0, 0, tblArten.ID_Art, tblArten.Art_Deutsch, tblArten.Art_Wissenschaftlich, tblArten.Autor, tblArten.FFH FROM tblArten WHERE ID_Art IN (" & SDBIDs & ") AND (FFH='' OR FFH IS NULL)"
                    End If
                End If

                'Arten hinzufügen, die bereits früher nachgewiesen waren
                If AltnachweisIDs <> "" Then
                    If y = 0 Then
                        ' Jahr is 1900 here, so the grouping loop calls AddYear(1900) for these
                        ' species.
                        sqlStr &= " UNION SELECT 0, 0, 1900, 0, 0, tblArten.ID_Art, tblArten.Art_Deutsch, tblArten.Art_Wissenschaftlich, tblArten.Autor, tblArten.FFH FROM tblArten WHERE ID_Art IN (" & AltnachweisIDs & ") AND NOT (FFH='' OR FFH IS NULL)"
                    Else
                        sqlStr &= " UNION SELECT 0, 0, 1900, 0, 0, tblArten.ID_Art, tblArten.Art_Deutsch, tblArten.Art_Wissenschaftlich, tblArten.Autor, tblArten.FFH FROM tblArten WHERE ID_Art IN (" & AltnachweisIDs & ") AND (FFH='' OR FFH IS NULL)"
                    End If
                End If

                ' The grouping loop needs the rows of one species to be adjacent. Ordering by
                ' ID_Art after Art_Deutsch gives that even when species in the same pass share FFH
                ' value and German name. Years come in ascending order within a species.
                sqlStr = "SELECT * FROM (" & sqlStr & ") A ORDER BY A.FFH,A.Art_Deutsch,A.ID_Art,A.Jahr,A.Monat,A.Datum"

                ' The query runs on the application's shared connection and transaction.
                dbResult = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sqlStr, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)

                ' A Nothing or empty result adds no entries for this pass.
                If Not dbResult Is Nothing Then
                    If dbResult.Tables(0).Rows.Count > 0 Then

                        'Daten Art für Art sammeln und schreiben
                        For i = 0 To dbResult.Tables(0).Rows.Count - 1

                            ' LastIDArt = 0 means no species is open yet in this pass. The first
                            ' row opens one.
                            If LastIDArt = 0 Then
                                'Erste Art anlegen

                                LastIDArt = CInt(dbResult.Tables(0).Rows(i)("ID_Art"))

                                ' clsFFHArt gets the place, species and year. Its
                                ' Bewertungen.Gesamtbewertung is copied into Bemerkung and mapped
                                ' when the species is closed.
                                AktArt = New clsFFHArt(_App, _SummaryIDs, _GUIDOrt, LastIDArt, _Jahr)
                                With AktArt
                                    .IDArt = LastIDArt
                                    .Art_Deutsch = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dbResult.Tables(0).Rows(i)("Art_Deutsch"), ""))
                                    .Art_Wissenschaftlich = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dbResult.Tables(0).Rows(i)("Art_Wissenschaftlich"), ""))
                                    .Autor = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dbResult.Tables(0).Rows(i)("Autor"), ""))
                                    .FFH = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dbResult.Tables(0).Rows(i)("FFH"), "").ToString.Replace("FFH-", "")
                                    .Bemerkung = AktArt.Bewertungen.Gesamtbewertung
                                    ' Both arrays come from ToIDList and are compared with
                                    ' LastIDArt.ToString. For example, IDArt_SDB "5, 12" gives
                                    ' {"5","12"}, so species 12 is flagged.
                                    If Array.IndexOf(ID_Art_IsInSDB, LastIDArt.ToString) > -1 Then
                                        .IsInSDB = True
                                    End If
                                    If Array.IndexOf(ID_Art_HasAltnachweis, LastIDArt.ToString) > -1 Then
                                        .HasAltNachweis = True
                                    End If
                                End With
                            Else
                                'Wechsel zur nächsten Art
                                If LastIDArt <> dbResult.Tables(0).Rows(i)("ID_Art") Then
                                    'Summenzeile neue Logik
                                    Select Case AktArt.Bemerkung
                                        ' Before the finished species is stored, Bemerkung "0"
                                        ' becomes empty and "1", "2", "3" become "A", "B", "C".
                                        ' Any other value is kept. The same mapping runs for the
                                        ' last species after the loop.
                                        Case "0"
                                            AktArt.Bemerkung = ""
                                        Case "1"
                                            AktArt.Bemerkung = "A"
                                        Case "2"
                                            AktArt.Bemerkung = "B"
                                        Case "3"
                                            AktArt.Bemerkung = "C"
                                    End Select

                                    'Ausgabezeile anlegen
                                    _Arten.Add(AktArt, _Arten.Count.ToString)

                                    'Neue Art anlegen
                                    LastIDArt = CInt(dbResult.Tables(0).Rows(i)("ID_Art"))
                                    ' The new species is set up the same way as the first one of
                                    ' the pass.
                                    AktArt = New clsFFHArt(_App, _SummaryIDs, _GUIDOrt, LastIDArt, _Jahr)
                                    With AktArt
                                        .IDArt = LastIDArt
                                        .Art_Deutsch = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dbResult.Tables(0).Rows(i)("Art_Deutsch"), ""))
                                        .Art_Wissenschaftlich = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dbResult.Tables(0).Rows(i)("Art_Wissenschaftlich"), ""))
                                        .Autor = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dbResult.Tables(0).Rows(i)("Autor"), ""))
                                        .FFH = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dbResult.Tables(0).Rows(i)("FFH"), "").ToString.Replace("FFH-", "")
                                        .Bemerkung = AktArt.Bewertungen.Gesamtbewertung
                                        If Array.IndexOf(ID_Art_IsInSDB, LastIDArt.ToString) > -1 Then
                                            .IsInSDB = True
                                        End If
                                        If Array.IndexOf(ID_Art_HasAltnachweis, LastIDArt.ToString) > -1 Then
                                            .HasAltNachweis = True
                                        End If
                                    End With
                                End If

                            End If

                            'Daten wie Jahr und Beobachtungen zuweisen
                            With AktArt
                                ' Rows with Jahr NULL or 0 add no year. Data rows and the 1900
                                ' rows do.
                                If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dbResult.Tables(0).Rows(i)("Jahr"), 0) > 0 Then
                                    .AddYear(CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dbResult.Tables(0).Rows(i)("Jahr"), 0)))
                                End If

                                ' Every row, including the UNION rows, adds one Beobachtung built
                                ' from its GUID_Daten. NULL is turned into "".
                                Beobachtung = New clsBeobachtung(_App, NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dbResult.Tables(0).Rows(i)("GUID_Daten"), "").ToString)

                                .AddBeobachtung(Beobachtung)
                            End With

                        Next

                        'Letzten Datensatz zuweisen
                        If Not LastIDArt = 0 Then
                            ' No later row closes the last species of the pass, so it is mapped
                            ' and stored here.
                            With AktArt
                                Select Case .Bemerkung
                                    Case "0"
                                        .Bemerkung = ""
                                    Case "1"
                                        .Bemerkung = "A"
                                    Case "2"
                                        .Bemerkung = "B"
                                    Case "3"
                                        .Bemerkung = "C"
                                End Select
                            End With

                            _Arten.Add(AktArt, _Arten.Count.ToString)
                        End If

                        ' Reset so that the next pass opens its own first species instead of
                        ' adding rows to this one.
                        LastIDArt = 0

                    End If
                End If

            Next y

        Catch ex As Exception
            ' Rethrowing makes the constructor fail.
            Throw
        End Try
    End Sub

#End Region

End Class
End Namespace
