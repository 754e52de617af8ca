' Builds in-memory lookups that turn species names, abbreviations and synonyms into an ID_Art, and
' species names into a category ID, from the Arten tables. Load clears every table, opens the
' shared OLEDB connection if it is closed, and fills the tables from the database; FindID_Art,
' ContainsID_Art and GetID_KategorieFromName read them afterwards and return 0 or False until Load
' has finished. The same specifier rewriting (spec./sp., subsp./ssp., indet./ind.) runs when keys
' are stored (AddNameKeys) and when they are searched (FindID_Art). Because of that, differently
' written names meet on a shared lowercase key.
Imports System.Text
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Public Class clsArtStringLookup

    Private _App As clsApplication

    ''' <summary>
    ''' Lowercase name key to ID_Art across all categories; when two species produce the same key,
    ''' the first one loaded keeps it.
    ''' </summary>
    Private _LookupAll As New Dictionary(Of String, Integer)
    ''' <summary>
    ''' Per-category copy of _LookupAll, keyed by category ID, so a search limited to one category
    ''' cannot hit a species of another.
    ''' </summary>
    Private _LookupByKategorie As New Dictionary(Of Integer, Dictionary(Of String, Integer))
    ''' <summary>
    ''' ID_Art to ID_Kategorie for every loaded species; it is used for existence checks and to
    ''' filter synonym hits by category.
    ''' </summary>
    Private _KategorieByID As New Dictionary(Of Integer, Integer)

    ''' <summary>
    ''' Bat-Base abbreviations (lowercase, containing a dot) to ID_Art; filled only when Load is
    ''' called with LoadBatBase.
    ''' </summary>
    Private _BatBaseLookup As New Dictionary(Of String, Integer)
    ''' <summary>
    ''' Raw synonym memo texts in load order; filled only when Load is called with LoadSynonyme,
    ''' otherwise the synonym step of FindID_Art is skipped.
    ''' </summary>
    Private _Synonyme As New List(Of udtSynonymEntry)
    ''' <summary>
    ''' Lowercase scientific name to ID_Kategorie, used only by GetID_KategorieFromName.
    ''' </summary>
    Private _ArtWissKategorieLookup As New Dictionary(Of String, Integer)

    Private _IsLoaded As Boolean = False

#Region "Get/Set"

    Private Structure udtSynonymEntry
        Dim ID_Art As Integer
        Dim SynonymText As String
    End Structure

    Public ReadOnly Property IsLoaded As Boolean
        Get
            Return _IsLoaded
        End Get
    End Property

#End Region

#Region "Konstruktor"

    ''' <summary>
    ''' Konstruktor
    ''' </summary>
    ''' <param name="Application">Zeiger auf das Anwendungsobjekt</param>
    Public Sub New(Application As clsApplication)
        _App = Application
    End Sub

#End Region

#Region "Methoden"

    ''' <summary>
    ''' LoadArten runs first because the category filter in the synonym search depends on
    ''' _KategorieByID. The connection is opened here when closed, but it is not closed again.
    ''' </summary>
    Public Sub Load(Optional LoadBatBase As Boolean = True,
                    Optional LoadSynonyme As Boolean = False)
        ' Clearing first means a reload never mixes old and new keys, and an early return below
        ' leaves IsLoaded False with empty tables.
        Me.Clear()

        If _App Is Nothing Then Return
        If _App.Database.OLEDBConnection Is Nothing Then Return

        If _App.Database.OLEDBConnection.State = ConnectionState.Closed Then
            _App.Database.OLEDBConnection.Open()
        End If

        Call LoadArten()
        If LoadBatBase Then Call LoadBatBaseKuerzel()
        If LoadSynonyme Then Call LoadArtenMemos()

        _IsLoaded = True

    End Sub

    Public Sub Clear()

        _LookupAll.Clear()
        _LookupByKategorie.Clear()
        _KategorieByID.Clear()
        _BatBaseLookup.Clear()
        _Synonyme.Clear()
        _ArtWissKategorieLookup.Clear()
        _IsLoaded = False

    End Sub

    ''' <summary>
    ''' True for any ID_Art read from tblArten, because LoadArten enters every such row in
    ''' _KategorieByID, whether or not it has names.
    ''' </summary>
    Public Function ContainsID_Art(nID_Art As Integer) As Boolean
        If _IsLoaded = False Then Return False
        Return _KategorieByID.ContainsKey(nID_Art)
    End Function

    ''' <summary>
    ''' Tries progressively looser keys and returns the first hit, or 0 if none matches. The order
    ''' is: name without specifier, name with normalised short specifier, the long specifier forms,
    ''' the punctuation-free key, a Bat-Base abbreviation, and finally substring search in synonyms.
    ''' For example, "Genus spec." becomes "Genus sp." and "Genus", and "genus" is searched first.
    ''' </summary>
    Public Function FindID_Art(Artbezeichnung As String,
                               Optional IDKategorie As clsEnums.eKategorie = clsEnums.eKategorie.Alle,
                               Optional IsSearchAndereSchreibweise As Boolean = False) As Integer

        If _IsLoaded = False Then Return 0
        If Artbezeichnung Is Nothing Then Return 0
        If Artbezeichnung.Trim = "" Then Return 0

        ' The trailing space lets a specifier at the end of the name match the space-delimited
        ' patterns; Trim removes it again.
        Dim StringForLookup As String = (Artbezeichnung & " ") _
                      .Replace(" spec. ", " sp. ") _
                      .Replace(" spec ", " sp. ") _
                      .Replace(" subsp. ", " ssp. ") _
                      .Replace(" subsp ", " ssp. ") _
                      .Replace(" indet. ", " ind. ") _
                      .Replace(" indet ", " ind. ") _
                      .Trim()

        Dim StringForLookupWithoutSpecifier As String = (Artbezeichnung & " ") _
                      .Replace(" sp. ", " ") _
                      .Replace(" spec. ", " ") _
                      .Replace(" subsp. ", " ") _
                      .Replace(" spec ", " ") _
                      .Replace(" subsp ", " ") _
                      .Replace(" indet. ", " ") _
                      .Replace(" indet ", " ") _
                      .Trim()


        'Suche zuerst nach dem String ohne Specifier, nur die Wissenschaftliche
        ' Bezeichnung, also ohne sp., spec., subsp. etc.
        Dim nID_Art As Integer = Lookup(StringForLookupWithoutSpecifier.ToLower(), IDKategorie)
        If nID_Art <> 0 Then Return nID_Art

        'Wenn nicht gefunden, und der String mit Specifier anders ist als ohne,
        ' auch nach diesem String suchen
        If StringForLookup <> StringForLookupWithoutSpecifier Then
            nID_Art = Lookup(StringForLookup.ToLower(), IDKategorie)
            If nID_Art <> 0 Then Return nID_Art
        End If

        'Und noch nach anderen Varianten der Schreibweise von sp., spec., subsp. etc. suchen
        If StringForLookup.Contains(" sp.") Then
            ' Stored keys also keep the original spelling, so a name saved with the long form
            ' "spec." is found by trying it here.
            nID_Art = Lookup(StringForLookup.Replace(" sp.", " spec.").ToLower(), IDKategorie)
            If nID_Art <> 0 Then Return nID_Art
        End If
        If StringForLookup.Contains(" ssp.") Then
            nID_Art = Lookup(StringForLookup.Replace(" ssp.", " subsp.").ToLower(), IDKategorie)
            If nID_Art <> 0 Then Return nID_Art
        End If
        If StringForLookup.Contains(" ind.") Then
            nID_Art = Lookup(StringForLookup.Replace(" ind.", " indet.").ToLower(), IDKategorie)
            If nID_Art <> 0 Then Return nID_Art
        End If

        'Jetzt schließlich noch als Notlösung: Alle möglicherweise problematischen Zeichen entfernen
        Dim Key_OnlyAlphaNum As String = StringForLookupWithoutSpecifier _
                                .Replace("(", "") _
                                .Replace(")", "") _
                                .Replace(",", "") _
                                .Replace(" ", "") _
                                .Replace("Linné", "Linnaeus") _
                                .Replace("é", "e") _
                                .ToLower()
        ' Matches the key built in LoadArten from scientific name plus author. For example, "Genus
        ' species (Author, 1900)" becomes "genusspeciesauthor1900" on both sides.
        nID_Art = Lookup(Key_OnlyAlphaNum, IDKategorie)
        If nID_Art <> 0 Then Return nID_Art

        'Suche nach Bat-Base Kürzel
        If StringForLookupWithoutSpecifier.Length < 6 AndAlso
           StringForLookupWithoutSpecifier.Length > 1 AndAlso
           StringForLookupWithoutSpecifier.Substring(1, 1) = "." Then

            If _BatBaseLookup.ContainsKey(StringForLookupWithoutSpecifier.ToLower()) Then
                Return _BatBaseLookup(StringForLookupWithoutSpecifier.ToLower())
            End If
        End If

        If IsSearchAndereSchreibweise AndAlso _Synonyme.Count > 0 Then

            Dim key As String = StringForLookupWithoutSpecifier.ToLower
            Dim iKategorieKey As Integer = CInt(IDKategorie)
            ' Matching is a case-insensitive substring test on the whole memo text, so the first
            ' memo in load order that contains the key wins, even if it only contains it inside a
            ' longer word.
            For Each entry As udtSynonymEntry In _Synonyme
                If Not entry.SynonymText.ToLower.Contains(key) Then Continue For
                ' With category Alle any hit is returned; otherwise a hit is returned only if its
                ' species is known with exactly that category.
                If IDKategorie = clsEnums.eKategorie.Alle Then Return entry.ID_Art
                If _KategorieByID.ContainsKey(entry.ID_Art) Then
                    If _KategorieByID(entry.ID_Art) = iKategorieKey Then Return entry.ID_Art
                End If
            Next

        End If

        Return 0

    End Function

    ''' <summary>
    ''' Shortens the name word by word from the end until some scientific name matches. For "Genus
    ''' species var" it tries an exact match on "genus species var", then an exact and then a prefix
    ''' match on "genus species", then on "genus", and stops when no space is left.
    ''' </summary>
    Public Function GetID_KategorieFromName(Name As String) As Integer

        If _IsLoaded = False Then Return 0
        Name = Name.Trim
        If Name = "" Then Return 0

        Dim strName As String = Name
        Dim iResult As Integer
        Do

            If _ArtWissKategorieLookup.TryGetValue(strName.ToLower, iResult) Then
                Return iResult
            End If

            ' The prefix scan runs only on shortened names, so a full name never matches a longer
            ' key. The value comes from the first matching key in dictionary enumeration order.
            If strName.Length < Name.Length Then
                For Each kvp As KeyValuePair(Of String, Integer) In _ArtWissKategorieLookup
                    If kvp.Key.StartsWith(strName.ToLower) Then
                        Return kvp.Value
                    End If
                Next
            End If

            Dim nPosLastSpace As Integer = strName.LastIndexOf(" ")
            ' A space at position 0 or no space at all ends the search, because no shorter word
            ' prefix remains.
            If nPosLastSpace <= 0 Then Exit Do
            strName = strName.Substring(0, nPosLastSpace).Trim

        Loop While strName.Length > 0

        Return 0

    End Function

    ''' <summary>
    ''' Exact match on an already lowercased key. The result is 0 when the key is missing or the
    ''' requested category has no keys at all, so ID_Art 0 cannot be told apart from "not found".
    ''' </summary>
    Private Function Lookup(key As String, IDKategorie As clsEnums.eKategorie) As Integer

        If IDKategorie = clsEnums.eKategorie.Alle Then

            Dim iResult As Integer
            If _LookupAll.TryGetValue(key, iResult) Then Return iResult

        Else

            Dim IDKategorieKey As Integer = CInt(IDKategorie)
            Dim dicLookupKat As Dictionary(Of String, Integer) = Nothing
            If _LookupByKategorie.TryGetValue(IDKategorieKey, dicLookupKat) Then

                Dim iResult As Integer
                If dicLookupKat.TryGetValue(key, iResult) Then Return iResult

            End If

        End If

        Return 0

    End Function

    ''' <summary>
    ''' Every key is trimmed and lowercased before it is stored, which is why callers must lowercase
    ''' their search strings. An existing key is never overwritten.
    ''' </summary>
    Private Sub AddKey(key As String, ID_Art As Integer, ID_Kategorie As Integer)

        key = key.Trim.ToLower
        If key = "" Then Return

        If Not _LookupAll.ContainsKey(key) Then _LookupAll.Add(key, ID_Art)
        If Not _LookupByKategorie.ContainsKey(ID_Kategorie) Then _LookupByKategorie.Add(ID_Kategorie, New Dictionary(Of String, Integer))
        If Not _LookupByKategorie(ID_Kategorie).ContainsKey(key) Then _LookupByKategorie(ID_Kategorie).Add(key, ID_Art)

    End Sub

    ''' <summary>
    ''' Stores up to three keys per name: the name as given, the name with the short specifier form,
    ''' and the name without any specifier. For example, "Genus spec." yields "genus spec.", "genus
    ''' sp." and "genus"; variants equal to an earlier one are skipped.
    ''' </summary>
    Private Sub AddNameKeys(sName As String, ID_Art As Integer, ID_Kategorie As Integer)

        If sName.Trim() = "" Then Return

        Dim StringForLookup As String = sName.Trim()
        AddKey(StringForLookup, ID_Art, ID_Kategorie)

        Dim StringForLookupWithSpecifier As String = (StringForLookup & " ") _
                      .Replace(" spec. ", " sp. ") _
                      .Replace(" spec ", " sp. ") _
                      .Replace(" subsp. ", " ssp. ") _
                      .Replace(" subsp ", " ssp. ") _
                      .Replace(" indet. ", " ind. ") _
                      .Replace(" indet ", " ind. ") _
                      .Trim()

        ' Only added when it differs from the original, although AddKey would ignore a duplicate
        ' anyway.
        If StringForLookupWithSpecifier <> StringForLookup Then AddKey(StringForLookupWithSpecifier, ID_Art, ID_Kategorie)

        Dim StringForLookupWithoutSpecifier As String = (StringForLookup & " ") _
                      .Replace(" sp. ", " ") _
                      .Replace(" spec. ", " ") _
                      .Replace(" subsp. ", " ") _
                      .Replace(" spec ", " ") _
                      .Replace(" subsp ", " ") _
                      .Replace(" indet. ", " ") _
                      .Replace(" indet ", " ") _
                      .Trim()

        If StringForLookupWithoutSpecifier <> StringForLookup AndAlso
           StringForLookupWithoutSpecifier <> StringForLookupWithSpecifier _
            Then AddKey(StringForLookupWithoutSpecifier, ID_Art, ID_Kategorie)

    End Sub


    ''' <summary>
    ''' Reads every species row and registers all of its name fields, its abbreviation and its
    ''' author-based keys in the lookup tables, and also fills the category maps.
    ''' </summary>
    Private Sub LoadArten()

        Dim sbSQL As New StringBuilder
        sbSQL.Append("SELECT ID_Art, ID_Kategorie, Autor, ")
        sbSQL.Append("Art_Wissenschaftlich, Art_Subgenus, Art_Deutsch, ")
        sbSQL.Append("Art_German, Art_English, Art_French, Art_Spanish, ")
        sbSQL.Append("Art_User, Art_BirdBase, Art_Kuerzel_BirdBase, Art_Kuerzel ")
        sbSQL.Append("FROM tblArten")

        Dim dt As DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                              sbSQL.ToString(),
                                                              _App.Database.CommandTimeOut,
                                                              False,
                                                              _App.Database.OLEDBTransaction,
                                                              True,
                                                              0)
        If dt Is Nothing Then Return

        Dim ID_Art As Integer
        Dim ID_Kategorie As Integer
        Dim sAutor As String
        Dim sArtName_Wiss As String
        Dim sSubgenus As String

        For Each dr As DataRow In dt.Tables(0).Rows

            ID_Art = NZ(dr("ID_Art"), 0)
            ' Comparing an Integer with Nothing tests for 0, so rows without a usable ID_Art are
            ' skipped.
            If ID_Art = Nothing Then Continue For
            ID_Kategorie = NZ(dr("ID_Kategorie"), 0)

            sAutor = NZ(dr("Autor"), "").ToString.Trim
            sArtName_Wiss = NZ(dr("Art_Wissenschaftlich"), "").ToString.Trim
            sSubgenus = NZ(dr("Art_Subgenus"), "").ToString.Trim

            If sArtName_Wiss <> "" Then
                ' Scientific names are unique here; for a repeated name the first row's category
                ' is kept.
                If Not _ArtWissKategorieLookup.ContainsKey(sArtName_Wiss.ToLower) Then _ArtWissKategorieLookup.Add(sArtName_Wiss.ToLower, ID_Kategorie)
            End If

            If Not _KategorieByID.ContainsKey(ID_Art) Then _KategorieByID.Add(ID_Art, ID_Kategorie)

            ' Fields are added in this order, so when two fields of different species share a key,
            ' the species and field loaded first keep it.
            For Each sFeldName As String In {"Art_Wissenschaftlich", "Art_Subgenus", "Art_Deutsch", "Art_German", "Art_English", "Art_French", "Art_Spanish", "Art_User", "Art_BirdBase", "Art_Kuerzel_BirdBase"}
                AddNameKeys(NZ(dr(sFeldName), "").ToString, ID_Art, ID_Kategorie)
            Next

            Dim sKuerzel As String = NZ(dr("Art_Kuerzel"), "").ToString.Trim
            ' Own abbreviations are accepted only with a length from 2 to 9 characters, and
            ' without specifier variants.
            If sKuerzel.Length < 10 AndAlso
               sKuerzel.Length > 1 Then

                AddKey(sKuerzel, ID_Art, ID_Kategorie)
            End If

            If sAutor.Trim <> "" Then

                ' Removes brackets, commas and spaces and spells out Linné so that author
                ' citations match regardless of formatting. FindID_Art builds the same form from
                ' the search string.
                Dim Key_OnlyAlphaNum As String = (sArtName_Wiss & sAutor) _
                        .Replace("(", "") _
                        .Replace(")", "") _
                        .Replace(",", "") _
                        .Replace(" ", "") _
                        .Replace("Linné", "Linnaeus") _
                        .Replace("é", "e")
                If Key_OnlyAlphaNum.Trim <> "" Then
                    AddKey(Key_OnlyAlphaNum, ID_Art, ID_Kategorie)
                End If

                ' A second author key is built from the subgenus name, but only when it differs
                ' from the scientific name.
                If sSubgenus.Trim <> "" AndAlso sSubgenus <> sArtName_Wiss Then


                    Dim Key_OnlyAlphaNum_WithSubgenus As String = (sSubgenus & sAutor) _
                                .Replace("(", "") _
                                .Replace(")", "") _
                                .Replace(",", "") _
                                .Replace(" ", "") _
                                .Replace("Linné", "Linnaeus") _
                                .Replace("é", "e")
                    If Key_OnlyAlphaNum_WithSubgenus.Trim <> "" Then
                        AddKey(Key_OnlyAlphaNum_WithSubgenus, ID_Art, ID_Kategorie)
                    End If

                End If

            End If

        Next

        dt.Dispose()
        dt = Nothing

    End Sub

    ''' <summary>
    ''' Reads Bat-Base abbreviation lists from tblArtenDetails for the reference value in the query
    ''' and excludes deleted rows.
    ''' </summary>
    Private Sub LoadBatBaseKuerzel()

        Dim dt As DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                              "SELECT ID_Art, Wert_String FROM tblArtenDetails WHERE ID_Referenz=64 AND Flag_Deleted=0",
                                                              _App.Database.CommandTimeOut,
                                                              False,
                                                              _App.Database.OLEDBTransaction,
                                                              True,
                                                              0)
        If dt Is Nothing Then Return

        Dim ID_Art As Integer
        Dim sWert As String
        Dim sKuerzelArray As String()
        Dim sKuerzel As String

        For Each dr As DataRow In dt.Tables(0).Rows

            ID_Art = NZ(dr("ID_Art"), 0)
            If ID_Art = Nothing Then Continue For
            sWert = NZ(dr("Wert_String"), "").ToString.Trim
            If sWert.Trim = "" Then Continue For

            ' One value may hold several abbreviations separated by comma, semicolon or space.
            sKuerzelArray = sWert.Split(","c, ";"c, " "c)
            For Each sKuerzelEntryDirty As String In sKuerzelArray

                sKuerzel = sKuerzelEntryDirty.Trim.ToLower
                ' The length range 2 to 5 matches the length test in FindID_Art; entries without a
                ' dot are dropped.
                If sKuerzel.Length < 2 OrElse
                   sKuerzel.Length >= 6 Then Continue For

                If sKuerzel.Contains(".") Then
                    If Not _BatBaseLookup.ContainsKey(sKuerzel) Then _BatBaseLookup.Add(sKuerzel, ID_Art)
                End If

            Next

        Next

        dt.Dispose()
        dt = Nothing

    End Sub

    ''' <summary>
    ''' Reads only non-empty synonym memos; each memo is kept as one text, not split into single
    ''' synonyms.
    ''' </summary>
    Private Sub LoadArtenMemos()

        Dim dt As DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                              "SELECT ID_Art, Synonyme FROM tblArtenMemos WHERE Synonyme IS NOT NULL AND Synonyme <> ''",
                                                              _App.Database.CommandTimeOut,
                                                              False,
                                                              _App.Database.OLEDBTransaction,
                                                              True,
                                                              0)
        If dt Is Nothing Then Return

        Dim ID_Art As Integer
        Dim sSynonym As String
        Dim udtSynonym As udtSynonymEntry
        For Each dr As DataRow In dt.Tables(0).Rows

            ID_Art = NZ(dr("ID_Art"), 0)
            If ID_Art = Nothing Then Continue For
            sSynonym = NZ(dr("Synonyme"), "").ToString.Trim
            If sSynonym.Trim = "" Then Continue For

            udtSynonym = New udtSynonymEntry()
            udtSynonym.ID_Art = ID_Art
            udtSynonym.SynonymText = sSynonym
            _Synonyme.Add(udtSynonym)

        Next

        dt.Dispose()
        dt = Nothing

    End Sub

#End Region

End Class
