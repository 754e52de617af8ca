' Loads every tblBeobachter row whose person type is BirdBase_Zentrale into a lazily filled cache
' of clsBirdBaseZentrale objects, keyed by the standardized GUID, and answers lookups by code,
' GUID and Euring from that cache. FillZentralen builds each entry and passes it to
' SetZentraleValid, which follows the reference or alias chain to a final code, and to
' SetZentralen, which widens the alias and reference lists across the whole table. The home and
' not-home properties turn the cached entries into code lists and SQL fragments, either quoted IN
' lists or OR chains on the Zentrale column, with single quotes doubled. Setting Application,
' Refresh and Dispose drop the cache, and the next lookup that checks for it reloads it.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Public Class clsBirdBaseZentralen
    Private _App As clsApplication
    ''' <summary>
    ''' Keyed by FormatGUID_Std of each entry's GUID. Nothing means not loaded, and ZentraleByCode,
    ''' ZentraleByGUID, ZentraleByEuring and HomeZentrale check for that before reading it.
    ''' </summary>
    Private _Zentralen As Dictionary(Of String, clsBirdBaseZentrale) = Nothing

    Public ReadOnly Property HomeZentraleInSQL As String
        Get
            ' Joins the home codes into comma-separated quoted literals for an SQL IN clause. For
            ' example, codes A and B give 'A','B', and a code O'X becomes 'O''X'. With no codes
            ' the result is empty.
            Dim sb As New System.Text.StringBuilder
            For Each strZentrale As String In HomeZentralenCodes
                If sb.Length > 0 Then
                    sb.Append(",")
                End If
                sb.Append("'" & strZentrale.Replace("'", "''") & "'")
            Next

            Return sb.ToString
        End Get
    End Property

    Public ReadOnly Property HomeZentralenCodes As List(Of String)
        Get
            ' The primary home code always comes first, even when empty. The aliases of the entry
            ' with that code follow. Repeats are dropped by an exact, case-sensitive comparison,
            ' and blank aliases are skipped.
            Dim lstHomeZentralen As New List(Of String)
            Dim strPrimaryHomeZentrale As String = ""

            strPrimaryHomeZentrale = HomeZentrale
            lstHomeZentralen.Add(strPrimaryHomeZentrale)

            For Each strZentrale As String In Me.ZentraleByCode(strPrimaryHomeZentrale).Zentrale_Alias_List
                If lstHomeZentralen.Contains(strZentrale) Then
                    Continue For
                End If

                If strZentrale.Trim = "" Then
                    Continue For
                End If

                lstHomeZentralen.Add(strZentrale)
            Next

            Return lstHomeZentralen
        End Get
    End Property


    Public ReadOnly Property HomeZentraleOrSQL As String
        Get
            ' Same codes as HomeZentraleInSQL, but as an OR chain. For example, A and B give
            ' Zentrale='A' OR Zentrale='B'.
            Dim sb As New System.Text.StringBuilder
            For Each strZentrale As String In HomeZentralenCodes
                If sb.Length > 0 Then
                    sb.Append(" OR ")
                End If
                sb.Append("Zentrale='" & strZentrale.Replace("'", "''") & "'")
            Next

            Return sb.ToString
        End Get
    End Property

    Public ReadOnly Property HomeZentrale As String
        Get
            ' Returns Zentrale_Valid rather than Zentrale of the first home-flagged entry in
            ' dictionary enumeration order, so a home entry with an alias or reference yields its
            ' resolved code. The result is empty when no entry is flagged.
            If _Zentralen Is Nothing Then
                Me.FillZentralen()
            End If

            For Each strZentrale As String In _Zentralen.Keys
                If _Zentralen(strZentrale).IsHomeZentrale Then
                    Return _Zentralen(strZentrale).Zentrale_Valid
                End If
            Next

            Return ""
        End Get
    End Property

    Public ReadOnly Property NotHomeZentraleInSQL As String
        Get
            Dim sb As New System.Text.StringBuilder
            ' Reads _Zentralen without loading it, so one of the loading lookups must have run
            ' first. Unlike NotHomeZentralenCodes, blank and repeated codes are kept here.
            For Each strZentrale As String In _Zentralen.Keys
                If Not _Zentralen(strZentrale).IsHomeZentrale Then
                    If sb.Length > 0 Then
                        sb.Append(",")
                    End If
                    sb.Append("'" & _Zentralen(strZentrale).Zentrale.Replace("'", "''") & "'")
                End If
            Next

            Return sb.ToString
        End Get
    End Property

    Public ReadOnly Property NotHomeZentralenGUIDs As List(Of String)
        Get
            Dim lstNotHomeZentralen As New List(Of String)
            ' Same precondition as NotHomeZentraleInSQL: the cache must already be filled.
            For Each strZentrale As String In _Zentralen.Keys
                If Not _Zentralen(strZentrale).IsHomeZentrale Then
                    ' Keys were standardized when added, so formatting them again keeps the same
                    ' form. The check only skips repeats.
                    If lstNotHomeZentralen.Contains(FormatGUID_Std(strZentrale)) Then
                        Continue For
                    End If
                    lstNotHomeZentralen.Add(FormatGUID_Std(strZentrale))
                End If
            Next

            Return lstNotHomeZentralen
        End Get
    End Property

    Public ReadOnly Property NotHomeZentralenCodes As List(Of String)
        Get
            Dim lstNotHomeZentralen As New List(Of String)
            ' Same precondition as NotHomeZentraleInSQL: the cache must already be filled.
            For Each strZentrale As String In _Zentralen.Keys
                If Not _Zentralen(strZentrale).IsHomeZentrale Then
                    If lstNotHomeZentralen.Contains(_Zentralen(strZentrale).Zentrale) Then
                        Continue For
                    End If
                    If _Zentralen(strZentrale).Zentrale.Trim = "" Then
                        Continue For
                    End If
                    lstNotHomeZentralen.Add(_Zentralen(strZentrale).Zentrale)
                End If
            Next

            Return lstNotHomeZentralen
        End Get
    End Property

    Public ReadOnly Property NotHomeZentraleOrSQL As String
        Get
            Dim sb As New System.Text.StringBuilder
            ' Built from NotHomeZentralenCodes, so blanks and repeats are already removed, unlike
            ' NotHomeZentraleInSQL.
            For Each strZentrale As String In NotHomeZentralenCodes
                If sb.Length > 0 Then
                    sb.Append(" OR ")
                End If
                sb.Append("Zentrale='" & strZentrale.Replace("'", "''") & "'")
            Next

            Return sb.ToString
        End Get
    End Property

    ''' <summary>
    ''' As the default property, instance("A") means ZentraleByCode("A"). It compares the trimmed,
    ''' upper-cased code with each entry's Zentrale, and the first match wins. A blank or unknown
    ''' code returns a new entry that is not stored in the cache, so callers get an object rather
    ''' than Nothing.
    ''' </summary>
    Default Public ReadOnly Property ZentraleByCode(ByVal Zentrale As String) As clsBirdBaseZentrale
        Get
            If _Zentralen Is Nothing Then
                Me.FillZentralen()
            End If

            If Zentrale.Trim = "" Then
                Return New clsBirdBaseZentrale(_App)
            Else
                For Each strZentrale As String In _Zentralen.Keys
                    If _Zentralen(strZentrale).Zentrale.Trim.ToUpper = Zentrale.Trim.ToUpper Then
                        Return _Zentralen(strZentrale)
                    End If
                Next

                Return New clsBirdBaseZentrale(_App)
            End If
        End Get
    End Property

    Public ReadOnly Property ZentraleByGUID(ByVal GUID_Zentrale As String) As clsBirdBaseZentrale
        Get
            If _Zentralen Is Nothing Then
                Me.FillZentralen()
            End If

            If GUID_Zentrale.Trim = "" Then
                Return New clsBirdBaseZentrale(_App)
            ElseIf Not _Zentralen.ContainsKey(FormatGUID_Std(GUID_Zentrale)) Then
                Return New clsBirdBaseZentrale(_App)
            Else
                Return _Zentralen(FormatGUID_Std(GUID_Zentrale))
            End If
        End Get
    End Property

    Public ReadOnly Property ZentraleByEuring(ByVal Euring As String) As clsBirdBaseZentrale
        Get
            Dim strReturn As String = ""

            If _Zentralen Is Nothing Then
                Me.FillZentralen()
            End If

            If Euring.Trim = "" Then
                Return New clsBirdBaseZentrale(_App)
            Else
                ' A current entry with a matching Euring code is returned at once. Otherwise the
                ' key of the last non-current match is kept in strReturn. Example: X (not current)
                ' and Y (current) both have Euring E, so Y is returned in either order. If only X
                ' matches, X is returned.
                For Each strZentrale As String In _Zentralen.Keys
                    If _Zentralen(strZentrale).Euring.Trim.ToUpper = Euring.Trim.ToUpper Then
                        If _Zentralen(strZentrale).IsAktuell = True Then
                            Return _Zentralen(strZentrale)
                        Else
                            strReturn = strZentrale
                        End If
                    End If
                Next

                If strReturn.Trim <> "" Then
                    Return _Zentralen(strReturn)
                Else
                    Return New clsBirdBaseZentrale(_App)
                End If
            End If
        End Get
    End Property

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' Replacing the application drops the cache, so the next lookup reloads through the
            ' new application's database. The constructor goes through this setter, so a new
            ' instance starts unloaded.
            _App = value
            Me.Refresh()
        End Set
    End Property

    Public Sub New(ByVal Application As clsApplication)
        Me.Application = Application
    End Sub

    Public Sub RefreshRingserien()
        ' Acts only on entries already loaded and does nothing when the cache is empty.
        If Not _Zentralen Is Nothing Then
            For Each strKey As String In _Zentralen.Keys
                _Zentralen(strKey).ResetRingserien()
            Next
        End If
    End Sub

    Public Sub Refresh()
        If Not _Zentralen Is Nothing Then
            Dim lstZentralen As New List(Of String)

            ' The keys are copied first so that the loop below can write to the dictionary while
            ' it enumerates a separate list.
            For Each strKey As String In _Zentralen.Keys
                lstZentralen.Add(strKey)
            Next

            For Each strKey As String In lstZentralen
                _Zentralen(strKey)?.Dispose()
                _Zentralen(strKey) = Nothing
            Next

            _Zentralen.Clear()
            ' Setting the field to Nothing is what makes the lookups reload on their next call.
            _Zentralen = Nothing
        End If
    End Sub

    Public Sub Dispose()
        ' Same as Refresh. The instance stays usable, because a later lookup reloads the cache.
        Me.Refresh()
    End Sub

    Private Function SetZentraleValid(ByVal Zentrale As clsBirdBaseZentrale, ByVal oDataset As DataSet) As Boolean
        ' An entry with neither alias nor reference resolves to its own code. Every path returns
        ' True.
        If Zentrale.Zentrale_Alias.Trim = "" And Zentrale.Zentrale_Verweis.Trim = "" Then
            Zentrale.Zentrale_Valid = Zentrale.Zentrale
            Return True
        Else
            Dim aryRows() As DataRow
            Dim strActualZentrale As String
            Dim lstVisited As New List(Of String)

            ' When both are set, the reference is followed, not the alias. The same precedence
            ' holds at every step of the chain.
            If Zentrale.Zentrale_Verweis.Trim <> "" Then
                strActualZentrale = Zentrale.Zentrale_Verweis
            Else
                strActualZentrale = Zentrale.Zentrale_Alias
            End If

            ' Follows the chain row by row. It stops when the code matches no row or several
            ' rows, when the matched row has no alias and no reference, when the row points
            ' to itself, or when the code was already reached earlier in the chain. Whichever
            ' code was reached at that point becomes Zentrale_Valid.
            ' Example: A refers to B, and B has neither, so A is valid as B.
            Do
                ' The entry's own code is never put into lstVisited, so a cycle is caught only
                ' when a chain code repeats. Example: the entry refers to B, B refers to A, and A
                ' refers to B. Visited holds B and then A, B comes back, and the entry is valid as
                ' B.
                If lstVisited.Contains(strActualZentrale.Trim.ToUpper) Then
                    Zentrale.Zentrale_Valid = strActualZentrale
                    Return True
                End If
                lstVisited.Add(strActualZentrale.Trim.ToUpper)
                aryRows = oDataset.Tables(0).Select("Zentrale='" & strActualZentrale.Trim.ToUpper.Replace("'", "''") & "'")
                ' Zero rows means the code is unknown and several rows make it ambiguous. Either
                ' way the chain ends at that code.
                If aryRows.Length <> 1 Then
                    Zentrale.Zentrale_Valid = strActualZentrale
                    Return True
                Else
                    If NZ(aryRows(0)("Alias_Zentrale"), "").ToString.Trim = "" And NZ(aryRows(0)("Verweis_Zentrale"), "").ToString.Trim = "" Then
                        Zentrale.Zentrale_Valid = strActualZentrale
                        Return True
                    Else
                        If NZ(aryRows(0)("Verweis_Zentrale"), "").ToString.Trim <> "" Then
                            ' From the second step on, strActualZentrale is already trimmed and
                            ' upper-cased, so it compares directly with the upper-cased row value.
                            If NZ(aryRows(0)("Verweis_Zentrale"), "").ToString.Trim.ToUpper = strActualZentrale Then
                                Zentrale.Zentrale_Valid = strActualZentrale
                                Return True
                            Else
                                strActualZentrale = NZ(aryRows(0)("Verweis_Zentrale"), "").ToString.Trim.ToUpper
                            End If
                        Else
                            If NZ(aryRows(0)("Alias_Zentrale"), "").ToString.Trim.ToUpper = strActualZentrale Then
                                Zentrale.Zentrale_Valid = strActualZentrale
                                Return True
                            Else
                                strActualZentrale = NZ(aryRows(0)("Alias_Zentrale"), "").ToString.Trim.ToUpper
                            End If
                        End If
                    End If
                End If
            Loop
        End If
    End Function

    ''' <summary>
    ''' Widens the alias list to every code linked through Zentrale or Alias_Zentrale across the
    ''' table, then widens the reference list the same way through Verweis_Zentrale. Each pass
    ''' builds an OR filter from the current list and feeds both columns of each matched row to the
    ''' Add method. It stops after a pass in which no call returns True. Example: starting from {A},
    ''' a row B with alias A adds B, and the next pass also searches for B. FillZentralen ignores
    ''' the return value.
    ''' </summary>
    Private Function SetZentralen(ByVal Zentrale As clsBirdBaseZentrale, ByVal oDataset As DataSet) As String
        Dim aryRows() As DataRow
        Dim sb As New System.Text.StringBuilder
        Dim blnRowsFound As Boolean

        Do
            sb.Clear()
            For Each strZentrale As String In Zentrale.Zentrale_Alias_List
                If sb.Length > 0 Then
                    sb.Append(" OR ")
                End If
                sb.Append("Zentrale='" & strZentrale.Trim.ToUpper.Replace("'", "''") & "' OR Alias_Zentrale='" & strZentrale.Trim.ToUpper.Replace("'", "''") & "'")
            Next
            aryRows = oDataset.Tables(0).Select(sb.ToString)

            blnRowsFound = False
            For Each oRow As DataRow In aryRows
                If Zentrale.AddZentraleAlias(NZ(oRow("Zentrale"), "")) = True Then
                    blnRowsFound = True
                End If
                If Zentrale.AddZentraleAlias(NZ(oRow("Alias_Zentrale"), "")) = True Then
                    blnRowsFound = True
                End If
            Next
            If Not blnRowsFound Then
                Exit Do
            End If
        Loop

        Do
            sb.Clear()
            For Each strZentrale As String In Zentrale.Zentrale_Verweis_List
                If sb.Length > 0 Then
                    sb.Append(" OR ")
                End If
                sb.Append("Zentrale='" & strZentrale.Trim.ToUpper.Replace("'", "''") & "' OR Verweis_Zentrale='" & strZentrale.Trim.ToUpper.Replace("'", "''") & "'")
            Next
            aryRows = oDataset.Tables(0).Select(sb.ToString)

            blnRowsFound = False
            For Each oRow As DataRow In aryRows
                If Zentrale.AddZentraleVerweis(NZ(oRow("Zentrale"), "")) = True Then
                    blnRowsFound = True
                End If
                If Zentrale.AddZentraleVerweis(NZ(oRow("Verweis_Zentrale"), "")) = True Then
                    blnRowsFound = True
                End If
            Next
            If Not blnRowsFound Then
                Exit Do
            End If
        Loop

        Return True
    End Function

    Public Sub FillZentralen()
        Dim oDataset As DataSet = Nothing
        Dim oZentrale As clsBirdBaseZentrale
        Dim sb As New System.Text.StringBuilder
        ' Disposes any earlier cache before loading again.
        Me.Refresh()

        ' Creates the ZZZ row before the query below when none exists, so it is then loaded along
        ' with the others.
        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblBeobachter", "ID_Personentyp=" & clsEnums.ePersonentyp.BirdBase_Zentrale & " AND Zentrale='ZZZ'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) = 0 Then
            With New clsBeobachter(_App)
                .ID_Personentyp = clsEnums.ePersonentyp.BirdBase_Zentrale
                .ID_Anrede = clsEnums.eAnrede.Keine_Anrede
                .ID_Sprache = clsEnums.eSprache.KeineAuswahl
                .GUID_Region = ""
                .Beobachter = "Unbekannte Zentrale"
                .Flag_Aktuell = True
                .Flag_HomeZentrale = False
                .Flag_Visible = True
                .Zentrale = "ZZZ"
                .Store(False, False)
            End With
        End If

        sb.Append("SELECT ")
        sb.Append("GUID_Beobachter AS GUID_Beobachter, Beobachter AS Beobachter, Euring AS Euring, Zentrale AS Zentrale, Flag_Aktuell AS Flag_Aktuell, ")
        sb.Append("Alias_Zentrale AS Alias_Zentrale, Verweis_Zentrale AS Verweis_Zentrale, Flag_HomeZentrale AS Flag_HomeZentrale ")
        sb.Append("FROM tblBeobachter WHERE ID_Personentyp=" & clsEnums.ePersonentyp.BirdBase_Zentrale)

        ' Both resolvers below search this whole dataset, not the dictionary, so an entry can
        ' resolve against rows that have not been added yet.
        oDataset = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sb.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
        _Zentralen = New Dictionary(Of String, clsBirdBaseZentrale)

        For Each oRow As DataRow In oDataset.Tables(0).Rows
            oZentrale = New clsBirdBaseZentrale(_App)
            With oZentrale
                .GUID_Zentrale = NZ(oRow("GUID_Beobachter"), "").ToString
                .Name = NZ(oRow("Beobachter"), "")
                .Euring = NZ(oRow("Euring"), "")
                .Zentrale = NZ(oRow("Zentrale"), "")
                .Zentrale_Alias = NZ(oRow("Alias_Zentrale"), "")
                .Zentrale_Verweis = NZ(oRow("Verweis_Zentrale"), "")
                ' A null flag counts as 0, which is False.
                .IsHomeZentrale = CBool(NZ(oRow("Flag_HomeZentrale"), 0))
                .IsAktuell = CBool(NZ(oRow("Flag_Aktuell"), 0))
            End With

            SetZentraleValid(oZentrale, oDataset)
            SetZentralen(oZentrale, oDataset)
            ' Dictionary.Add throws on a repeated key, so two rows whose GUIDs standardize to the
            ' same value stop the load partway.
            _Zentralen.Add(FormatGUID_Std(oZentrale.GUID_Zentrale), oZentrale)
        Next

        ' The dataset is needed only while the entries are built and is released once they are
        ' cached.
        If Not oDataset Is Nothing Then
            oDataset.Dispose()
        End If
        oDataset = Nothing
    End Sub
End Class
