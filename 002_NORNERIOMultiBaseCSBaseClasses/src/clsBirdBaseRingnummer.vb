' Holds one ring identity as a Zentrale (centre), Ringserie and Ringnummer, filled either by
' parsing free text or by loading a row from tblRinge or tblDaten. ParseRingnummer splits the text
' and hands off to SetDataWithZentrale, which resolves the centre's GUID and calls SetData so that
' a stored ring record takes precedence over the parsed parts. Any setter that changes a part
' drops the cached list of equivalent ring texts. RingnummernText rebuilds that list lazily from
' centre aliases and the alias table, and RingnummernTextInSQL turns it into a quoted SQL value
' list. Every lookup goes through the clsApplication given to the constructor.
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports System.Text

Public Class clsBirdBaseRingnummer
    Private _App As clsApplication = Nothing
    Private _Zentrale As String = ""
    Private _Ringserie As String = ""
    Private _Ringnummer As String = ""
    ''' <summary>
    ''' Cache of equivalent "Zentrale Ringserie Ringnummer" texts; Nothing means not built yet, and
    ''' RingnummernText builds it on demand.
    ''' </summary>
    Private _Ringnummern As List(Of String) = Nothing
    Public ReadOnly Property IsHomeRingnummer() As Boolean
        Get
            Return _App.NetObjects.BirdBaseZentralen(Zentrale).IsHomeZentrale
        End Get
    End Property

    ''' <summary>
    ''' Builds display text from the three parts separated by spaces. For example, "ABC K.A. 123"
    ''' with ExcludeKA becomes "ABC 123", while Ringserie "R.U." with ExcludeRU drops both series
    ''' and number, leaving only the centre.
    ''' </summary>
    Default Public ReadOnly Property RingnummerText(ByVal ExcludeKA As Boolean, Optional ByVal ExcludeRU As Boolean = False, Optional ByVal ReplaceUnbekannteZentrale As String = "") As String
        Get
            Dim strNew As New StringBuilder
            Dim cExclude As Boolean = False
            ' Only the exact upper-case Zentrale "ZZZ" is swapped, and only when a non-blank
            ' replacement is given; the replacement is trimmed and upper-cased.
            If Zentrale = "ZZZ".Trim.ToUpper And ReplaceUnbekannteZentrale.Trim <> "" Then
                strNew.Append(ReplaceUnbekannteZentrale.Trim.ToUpper)
            Else
                strNew.Append(Zentrale)
            End If

            cExclude = False
            If Ringserie = "K.A." And ExcludeKA Then cExclude = True
            If Ringserie = "R.U." And ExcludeRU Then cExclude = True
            If Not cExclude Then
                strNew.Append(" " & Ringserie)
            End If

            cExclude = False
            If Ringserie = "R.U." And ExcludeRU Then cExclude = True
            If Not cExclude Then
                strNew.Append(" " & Ringnummer)
            End If
            ' Each pair of spaces becomes one in a single pass, e.g. an empty Ringserie turns "ABC
            ' 123" into "ABC 123".
            strNew.Replace("  ", " ")

            Return strNew.ToString
        End Get
    End Property

    Public ReadOnly Property ExistsBeringung() As Boolean
        Get
            ' True when at least one tblDaten row matches the WHERE clause that
            ' RingnummerInWhereClauseBirdBase builds for this ring.
            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", _App.NetObjects.Functions.RingnummerInWhereClauseBirdBase(Me, "tblDaten"), 0, Nothing, True) > 0 Then Return True Else Return False
        End Get
    End Property

    Public Property Zentrale() As String
        Get
            Return _Zentrale
        End Get
        Set(ByVal value As String)
            ' An unchanged value exits early so the cached alias list survives; any real change
            ' clears it, as the other two setters do.
            If Is_Equal(_Zentrale, value) Then Exit Property
            _Zentrale = value
            _Ringnummern = Nothing
        End Set
    End Property
    Public Property Ringserie() As String
        Get
            Return _Ringserie
        End Get
        Set(ByVal value As String)
            If Is_Equal(_Ringserie, value) Then Exit Property
            _Ringserie = value
            _Ringnummern = Nothing
        End Set
    End Property
    Public Property Ringnummer() As String
        Get
            Return _Ringnummer
        End Get
        Set(ByVal value As String)
            If Is_Equal(_Ringnummer, value) Then Exit Property
            _Ringnummer = value
            _Ringnummern = Nothing
        End Set
    End Property
    Public ReadOnly Property RingnummernText() As List(Of String)
        Get
            If _Ringnummern Is Nothing Then SetRingnummern()
            Return _Ringnummern
        End Get
    End Property
    ''' <summary>
    ''' Wraps each cached text in single quotes with embedded quotes doubled and joins them with
    ''' commas, e.g. 'ABC X 12','DEF X 12'; an empty list yields "".
    ''' </summary>
    Public ReadOnly Property RingnummernTextInSQL() As String
        Get
            Dim StrRingnummern As New StringBuilder
            Dim lstRN As List(Of String) = RingnummernText
            For Each strRN As String In lstRN
                If StrRingnummern.Length > 0 Then StrRingnummern.Append(",")
                StrRingnummern.Append("'" & strRN.Replace("'", "''") & "'")
            Next
            Return StrRingnummern.ToString
        End Get
    End Property

    Public Sub New(ByVal Application As clsApplication)
        _App = Application
        _Ringnummern = Nothing
    End Sub
    Public Sub ResetRingnummern()
        _Ringnummern = Nothing
    End Sub
    Private Sub ClearData()
        _Zentrale = ""
        _Ringnummer = ""
        _Ringserie = ""
        _Ringnummern = Nothing
    End Sub
    ''' <summary>
    ''' Removes spaces and hyphens and upper-cases the input before matching prefixes, so "ab-12 3"
    ''' is matched as "AB123".
    ''' </summary>
    Public Function ParseRingnummer(ByVal Ringnummer As String, Optional ByVal Zentrale As String = "") As Boolean
        Dim TypeIsHome As Boolean = True
        Dim ZentraleCode As String = _App.NetObjects.BirdBaseZentralen.HomeZentrale
        Dim ringserie As String = ""
        Dim strRingnummer As String

        Ringnummer = Ringnummer.Replace(" ", "").Trim.ToUpper
        Ringnummer = Ringnummer.Replace("-", "").Trim.ToUpper
        ' Foreign centre prefixes are tested first; the home-prefix loop then runs on whatever
        ' text remains, and a match there overrides the centre and clears the Zentrale argument.
        For Each NotHomeZentralenCode As String In _App.NetObjects.BirdBaseZentralen.NotHomeZentralenCodes
            If Ringnummer.StartsWith(NotHomeZentralenCode.Trim.ToUpper) Then
                ZentraleCode = NotHomeZentralenCode.Trim.ToUpper
                Ringnummer = Ringnummer.Substring(ZentraleCode.Length).Trim
                TypeIsHome = False
                Exit For
            End If
        Next
        For Each HomeZentralenCode As String In _App.NetObjects.BirdBaseZentralen.HomeZentralenCodes
            If Ringnummer.StartsWith(HomeZentralenCode.Trim.ToUpper) Then
                ZentraleCode = HomeZentralenCode.Trim.ToUpper
                Zentrale = ""
                Ringnummer = Ringnummer.Substring(ZentraleCode.Length).Trim
                TypeIsHome = True
                Exit For
            End If
        Next

        ' The explicit Zentrale applies only when no home prefix matched; that centre's own
        ' IsHomeZentrale then decides between the two branches below.
        If TypeIsHome And Zentrale.Trim <> "" Then
            ZentraleCode = Zentrale.Trim.ToUpper
            TypeIsHome = _App.NetObjects.BirdBaseZentralen(Zentrale).IsHomeZentrale
        End If

        ' With the option on, every foreign ring gets series "K.A." and the rest is kept as the
        ' number, so a remainder "K.A.4711" gives number "4711".
        If Not TypeIsHome And _App.Optionen.BirdBaseSettings.IsUseKARingserieForNotHomeZentralen Then
            Dim NummernNewUpdate As String
            If Ringnummer.Trim.ToLower.StartsWith("k.a.") Then
                NummernNewUpdate = Ringnummer.Trim.Substring(4).Trim
            Else
                NummernNewUpdate = Ringnummer
            End If
            ringserie = "K.A."
            Return SetDataWithZentrale(ZentraleCode, ringserie, NummernNewUpdate)
        Else

            ' Takes the first of the centre's series that prefixes the text, so list order decides
            ' when one series is itself a prefix of another.
            For Each RS As String In _App.NetObjects.BirdBaseZentralen(ZentraleCode).Ringserien
                If Ringnummer.StartsWith(RS.Trim.ToUpper) Then
                    ringserie = RS.Trim.ToUpper
                    Ringnummer = Ringnummer.Substring(ringserie.Length).Trim
                    Exit For
                End If
            Next

            ' Strips leading zeros, so "007" becomes "7" and "000" becomes "".
            Do While Ringnummer.StartsWith("0")
                Ringnummer = Ringnummer.Substring(1)
            Loop

            strRingnummer = Ringnummer

            Return SetDataWithZentrale(ZentraleCode, ringserie, strRingnummer)
        End If
    End Function
    ''' <summary>
    ''' Returns False for an empty GUID or when no ring row exists. Values go through the property
    ''' setters trimmed and upper-cased, with NULL read as "".
    ''' </summary>
    Public Function SetData(ByVal GUID_Ring As String) As Boolean
        If GUID_Empty(GUID_Ring) Then Return False
        Dim strSQL As String
        Dim ds As DataSet
        strSQL = _
            "SELECT Ringserie AS Ringserie,Ringnummer AS Ringnummer,Zentrale AS Zentrale " & _
            "FROM tblRinge INNER JOIN tblRingserien ON tblRinge.GUID_Ringserie=tblRingserien.GUID_Ringserie " & _
            "WHERE GUID_Ring=" & FormatGUID(GUID_Ring, _App.Database.OLEDBConnection, ",", True)
        ds = _App.Database.GetDataset(strSQL)
        If ds.Tables(0).Rows.Count = 0 Then Return False

        Zentrale = NZ(ds.Tables(0).Rows(0).Item("Zentrale"), "").ToString.Trim.ToUpper
        Ringserie = NZ(ds.Tables(0).Rows(0).Item("Ringserie"), "").ToString.Trim.ToUpper
        Ringnummer = NZ(ds.Tables(0).Rows(0).Item("Ringnummer"), "").ToString.Trim.ToUpper
        Return True
    End Function

    ''' <summary>
    ''' Clears all parts first. If the centre knows a matching ring GUID, the stored record wins;
    ''' otherwise the given parts are used with the centre name from the GUID. Every completed path
    ''' returns True.
    ''' </summary>
    Public Function SetData(ByVal GUID_Zentrale As String, ByVal Ringserie As String, ByVal Ringnummer As String) As Boolean
        ClearData()
        Dim GUID_Ring As String = _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).GetGUIDRing(Ringserie, Ringnummer)
        If SetData(GUID_Ring) Then Return True

        Zentrale = _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).Zentrale.Trim.ToUpper
        Me.Ringserie = Ringserie.Trim.ToUpper
        Me.Ringnummer = Ringnummer.Trim.ToUpper
        Return True
    End Function

    ''' <summary>
    ''' Same loading as SetData(GUID_Ring), but reads the ring parts stored on a tblDaten row.
    ''' </summary>
    Public Function SetDataFromGUID_Daten(ByVal GUID_Daten As String) As Boolean
        If GUID_Empty(GUID_Daten) Then Return False
        Dim strSQL As String
        Dim ds As DataSet
        strSQL = "SELECT Ringserie AS Ringserie, Ringnummer AS Ringnummer, Zentrale AS Zentrale FROM tblDaten WHERE GUID_Daten=" & FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True)
        ds = _App.Database.GetDataset(strSQL)
        If ds.Tables(0).Rows.Count = 0 Then Return False

        Zentrale = NZ(ds.Tables(0).Rows(0).Item("Zentrale"), "").ToString.Trim.ToUpper
        Ringserie = NZ(ds.Tables(0).Rows(0).Item("Ringserie"), "").ToString.Trim.ToUpper
        Ringnummer = NZ(ds.Tables(0).Rows(0).Item("Ringnummer"), "").ToString.Trim.ToUpper
        Return True
    End Function
    Public Function SetDataWithZentrale(ByVal Zentrale As String, ByVal Ringserie As String, ByVal Ringnummer As String) As Boolean
        Dim GuidZentrale As String = _App.NetObjects.BirdBaseZentralen(Zentrale).GUID_Zentrale
        Return SetData(GuidZentrale, Ringserie, Ringnummer)
    End Function

    ''' <summary>
    ''' Seeds the list with the current text, adds the same series and number under each alias of
    ''' the centre while skipping duplicates, then repeats alias-table passes until one adds
    ''' nothing, which collects every transitively linked ring text.
    ''' </summary>
    Private Sub SetRingnummern()
        _Ringnummern = New List(Of String)
        _Ringnummern.Add(Me.Zentrale.Trim.ToUpper & " " & Me.Ringserie.Trim.ToUpper & " " & Me.Ringnummer.Trim.ToUpper)
        For Each Zentrale_Alias As String In _App.NetObjects.BirdBaseZentralen(Me.Zentrale).Zentrale_Alias_List
            If _Ringnummern.Contains(Zentrale_Alias.Trim.ToUpper & " " & Me.Ringserie.Trim.ToUpper & " " & Me.Ringnummer.Trim.ToUpper) Then
            Else
                _Ringnummern.Add(Zentrale_Alias.Trim.ToUpper & " " & Me.Ringserie.Trim.ToUpper & " " & Me.Ringnummer.Trim.ToUpper)
            End If
        Next
        Do Until AddAliasRingnummern() = 0
        Loop
    End Sub

    ''' <summary>
    ''' Queries tblRingnummerAlias for rows whose RNText or ARNText is already in the list, limited
    ''' to the three listed ID_AliasTyp values. Both sides of each row, and their centre-alias
    ''' variants, are appended when new. Returns how many texts were added, so zero ends the loop in
    ''' SetRingnummern.
    ''' </summary>
    Private Function AddAliasRingnummern() As Integer
        Dim strRawRNList As New StringBuilder
        Dim strSQL As New StringBuilder
        Dim NewRN As String
        Dim intReturn As Integer = 0
        Dim ds As DataSet
        For Each strRawRN As String In _Ringnummern
            If strRawRNList.Length > 0 Then strRawRNList.Append(",")
            strRawRNList.Append("'" & strRawRN.Replace("'", "''") & "'")
        Next

        strSQL.Append("SELECT Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer,")
        strSQL.Append("Alias_Zentrale AS Alias_Zentrale,Alias_Ringserie AS Alias_Ringserie,Alias_Ringnummer AS Alias_Ringnummer ")
        strSQL.Append("FROM tblRingnummerAlias ")
        strSQL.Append("WHERE (RNText IN (" & strRawRNList.ToString & ") OR ARNText IN (" & strRawRNList.ToString & ")) ")
        strSQL.Append("AND ID_AliasTyp IN (" & 524 & "," & 525 & "," & 526 & ")")


        ds = _App.Database.GetDataset(strSQL.ToString)
        For Each dr As DataRow In ds.Tables(0).Rows
            ' Row values are added as stored, without trimming or upper-casing, and Contains
            ' compares case-sensitively.
            NewRN = NZ(dr.Item("Zentrale"), "") & " " & NZ(dr.Item("Ringserie"), "") & " " & NZ(dr.Item("Ringnummer"), "")
            If Not _Ringnummern.Contains(NewRN) Then
                intReturn += 1
                _Ringnummern.Add(NewRN)
            End If

            Dim Zentrale_Alias As String = CStr(NZ(dr.Item("Zentrale"), ""))

            For Each AliasZentrale As String In _App.NetObjects.BirdBaseZentralen(Zentrale_Alias).Zentrale_Alias_List
                NewRN = AliasZentrale & " " & NZ(dr.Item("Ringserie"), "") & " " & NZ(dr.Item("Ringnummer"), "")
                If Not _Ringnummern.Contains(NewRN) Then
                    intReturn += 1
                    _Ringnummern.Add(NewRN)
                End If
            Next

            NewRN = NZ(dr.Item("Alias_Zentrale"), "") & " " & NZ(dr.Item("Alias_Ringserie"), "") & " " & NZ(dr.Item("Alias_Ringnummer"), "")
            If Not _Ringnummern.Contains(NewRN) Then
                intReturn += 1
                _Ringnummern.Add(NewRN)
            End If

            Zentrale_Alias = CStr(NZ(dr.Item("Alias_Zentrale"), ""))

            For Each AliasZentrale As String In _App.NetObjects.BirdBaseZentralen(Zentrale_Alias).Zentrale_Alias_List
                NewRN = AliasZentrale & " " & NZ(dr.Item("Alias_Ringserie"), "") & " " & NZ(dr.Item("Alias_Ringnummer"), "")
                If Not _Ringnummern.Contains(NewRN) Then
                    intReturn += 1
                    _Ringnummern.Add(NewRN)
                End If
            Next
        Next
        Return intReturn
    End Function


End Class
