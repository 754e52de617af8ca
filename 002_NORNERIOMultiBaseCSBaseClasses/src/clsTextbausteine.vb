' Manages the ordered text blocks (rows of tblTextbausteine) for one letter type, ID_Brieftyp.
' Textbausteine loads the list lazily through FillBriefItems. FillBriefItems first inserts any
' missing default blocks for the type, then renumbers ID_Sort into a gap-free sequence starting at
' 0, and then builds clsTextbaustein objects. Changing ID_Brieftyp or App, and the move, add and
' delete methods, call ResetData, which drops the cached list so the next read of Textbausteine
' queries the database again. The edit methods return False without touching the table when
' CanAddItems is False.
Imports NORNERIO.Standard.Components

Public Class clsTextbausteine
#Region "Public properties"
    ''' <summary>
    ''' Maps a letter type to its e-mail counterpart, e.g. Beringerbrief gives EMailBeringerbrief.
    ''' Every other type, including the e-mail types themselves, gives KeinBrief.
    ''' </summary>
    Public ReadOnly Property ID_Brieftyp_EMail As clsEnums.eBrieftypen
        Get
            Select Case ID_Brieftyp
                Case clsEnums.eBrieftypen.AnforderungBeringer : Return clsEnums.eBrieftypen.EMailAnforderungBeringer
                Case clsEnums.eBrieftypen.AnforderungZentrale : Return clsEnums.eBrieftypen.EMailAnforderungZentrale
                Case clsEnums.eBrieftypen.Beringerbrief : Return clsEnums.eBrieftypen.EMailBeringerbrief
                Case clsEnums.eBrieftypen.Entschuldigungsschreiben : Return clsEnums.eBrieftypen.EMailEntschuldigungsschreiben
                Case clsEnums.eBrieftypen.Fundbestaetigung : Return clsEnums.eBrieftypen.EMailFundbestaetigung
                Case clsEnums.eBrieftypen.FundmeldungNotHomeZentraleByLocation : Return clsEnums.eBrieftypen.EMailFundmeldungNotHomeZentraleByLocation
                Case clsEnums.eBrieftypen.FundmeldungNotHomeZentraleByRing : Return clsEnums.eBrieftypen.EMailFundmeldungNotHomeZentraleByRing
                Case Else : Return clsEnums.eBrieftypen.KeinBrief
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The blocked types are exactly those for which FillBriefItems seeds fixed default blocks, so
    ''' their block set cannot be reordered, extended or shrunk through this class.
    ''' </summary>
    Public ReadOnly Property CanAddItems As Boolean
        Get
            Select Case ID_Brieftyp
                Case clsEnums.eBrieftypen.Ringbestandsmeldung, clsEnums.eBrieftypen.Kontrollliste,
                    clsEnums.eBrieftypen.EMailRingbestand, clsEnums.eBrieftypen.EMailImportMitRingbestand,
                    clsEnums.eBrieftypen.EMailEntschuldigungsschreiben, clsEnums.eBrieftypen.EMailFundmeldungNotHomeZentraleByRing, clsEnums.eBrieftypen.EMailFundmeldungNotHomeZentraleByLocation, clsEnums.eBrieftypen.EMailFundbestaetigung,
                    clsEnums.eBrieftypen.EMailAnforderungZentrale, clsEnums.eBrieftypen.EMailAnforderungBeringer, clsEnums.eBrieftypen.EMailBeringerbrief,
                    clsEnums.eBrieftypen.EMailImportOhneRingbestand
                    Return False
                Case Else : Return True
            End Select
        End Get
    End Property
    Public Property ID_Brieftyp As clsEnums.eBrieftypen
        Set(value As clsEnums.eBrieftypen)
            ' Assigning the current value keeps the cached list; only a real change discards it.
            If value = _ID_Brieftyp Then Exit Property
            _ID_Brieftyp = value
            ResetData()
        End Set
        Get
            Return _ID_Brieftyp
        End Get
    End Property
    Public Property App As clsApplication
        Set(value As clsApplication)
            ' Unlike ID_Brieftyp, this always discards the cache, even when the same instance is
            ' assigned again.
            _App = value
            ResetData()
        End Set
        Get
            Return _App
        End Get
    End Property
    ''' <summary>
    ''' Returns the same list instance until ResetData runs. ResetData clears that instance in
    ''' place, so a reference a caller kept from an earlier read becomes empty.
    ''' </summary>
    Public ReadOnly Property Textbausteine As List(Of clsTextbaustein)
        Get
            If _BriefItems Is Nothing Then FillBriefItems()
            Return _BriefItems
        End Get
    End Property
#End Region
#Region "Private Methods, functions"
    Private _App As clsApplication
    ''' <summary>
    ''' A new instance lists Fundbestaetigung blocks until ID_Brieftyp is set.
    ''' </summary>
    Private _ID_Brieftyp As clsEnums.eBrieftypen = clsEnums.eBrieftypen.Fundbestaetigung
    Private _BriefItems As List(Of clsTextbaustein) = Nothing
    Sub New(Application As clsApplication)
        _App = Application
        ResetData()
    End Sub
    ''' <summary>
    ''' Does nothing when no list has been loaded yet.
    ''' </summary>
    Public Sub ResetData()
        If _BriefItems IsNot Nothing Then
            _BriefItems.Clear()
            _BriefItems = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Seeding, renumbering and loading run against the database on every first read after a reset,
    ''' so each step must stay safe to repeat.
    ''' </summary>
    Private Sub FillBriefItems()
        Dim ds As System.Data.DataSet
        Dim sort As Integer = 0
        Dim hasUpdates As Boolean = False

        _BriefItems = New List(Of clsTextbaustein)

        ' Each default block is inserted only when DCount finds no row with that Bezeichnung for
        ' this type. A block the user edited keeps its content, and a deleted default comes back
        ' on the next load. Types not listed here get no seeding.
        Select Case ID_Brieftyp
            Case clsEnums.eBrieftypen.EMailRingbestand, clsEnums.eBrieftypen.EMailImportMitRingbestand,
                    clsEnums.eBrieftypen.EMailEntschuldigungsschreiben, clsEnums.eBrieftypen.EMailFundmeldungNotHomeZentraleByRing, clsEnums.eBrieftypen.EMailFundmeldungNotHomeZentraleByLocation,
                    clsEnums.eBrieftypen.EMailFundbestaetigung,
                    clsEnums.eBrieftypen.EMailAnforderungZentrale, clsEnums.eBrieftypen.EMailAnforderungBeringer, clsEnums.eBrieftypen.EMailBeringerbrief,
                    clsEnums.eBrieftypen.EMailImportOhneRingbestand
                If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblTextbausteine", "Bezeichnung LIKE 'Betreff' AND ID_Brieftyp=" & ID_Brieftyp, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) = 0 Then
                    _App.Database.Execute("INSERT INTO tblTextbausteine (GUID_Textbaustein,Bezeichnung,ID_Brieftyp,ID_Sort,Flag_Visible) VALUES (" & clsGlobalFunctions.FormatGUID(System.Guid.NewGuid.ToString, _App.Database.OLEDBConnection, ",", True) & ",'Betreff'," & ID_Brieftyp & ",1," & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ")")
                End If
                If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblTextbausteine", "Bezeichnung LIKE 'Inhalt' AND ID_Brieftyp=" & ID_Brieftyp, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) = 0 Then
                    _App.Database.Execute("INSERT INTO tblTextbausteine (GUID_Textbaustein,Bezeichnung,ID_Brieftyp,ID_Sort,Flag_Visible) VALUES (" & clsGlobalFunctions.FormatGUID(System.Guid.NewGuid.ToString, _App.Database.OLEDBConnection, ",", True) & ",'Inhalt'," & ID_Brieftyp & ",2," & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ")")
                End If
            Case clsEnums.eBrieftypen.Ringbestandsmeldung
                If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblTextbausteine", "Bezeichnung LIKE 'Vor Ringliste' AND ID_Brieftyp=" & ID_Brieftyp, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) = 0 Then
                    _App.Database.Execute("INSERT INTO tblTextbausteine (GUID_Textbaustein,Bezeichnung,ID_Brieftyp,ID_Sort,Flag_Visible) VALUES (" & clsGlobalFunctions.FormatGUID(System.Guid.NewGuid.ToString, _App.Database.OLEDBConnection, ",", True) & ",'Vor Ringliste'," & ID_Brieftyp & ",1," & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ")")
                End If
                If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblTextbausteine", "Bezeichnung LIKE 'Vor Ringliste (Abgeschrieben)' AND ID_Brieftyp=" & ID_Brieftyp, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) = 0 Then
                    ' On a fresh type this gets ID_Sort 0, so the order is 'Vor Ringliste
                    ' (Abgeschrieben)', 'Vor Ringliste', 'Nach Ringliste' (0, 1, 2).
                    _App.Database.Execute("INSERT INTO tblTextbausteine (GUID_Textbaustein,Bezeichnung,ID_Brieftyp,ID_Sort,Flag_Visible) VALUES (" & clsGlobalFunctions.FormatGUID(System.Guid.NewGuid.ToString, _App.Database.OLEDBConnection, ",", True) & ",'Vor Ringliste (Abgeschrieben)'," & ID_Brieftyp & ",0," & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ")")
                End If
                If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblTextbausteine", "Bezeichnung LIKE 'Nach Ringliste' AND ID_Brieftyp=" & ID_Brieftyp, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) = 0 Then
                    _App.Database.Execute("INSERT INTO tblTextbausteine (GUID_Textbaustein,Bezeichnung,ID_Brieftyp,ID_Sort,Flag_Visible) VALUES (" & clsGlobalFunctions.FormatGUID(System.Guid.NewGuid.ToString, _App.Database.OLEDBConnection, ",", True) & ",'Nach Ringliste'," & ID_Brieftyp & ",2," & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ")")
                End If
            Case clsEnums.eBrieftypen.Kontrollliste
                If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblTextbausteine", "Bezeichnung LIKE 'Vor Kontrollliste' AND ID_Brieftyp=" & ID_Brieftyp, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) = 0 Then
                    _App.Database.Execute("INSERT INTO tblTextbausteine (GUID_Textbaustein,Bezeichnung,ID_Brieftyp,ID_Sort,Flag_Visible) VALUES (" & clsGlobalFunctions.FormatGUID(System.Guid.NewGuid.ToString, _App.Database.OLEDBConnection, ",", True) & ",'Vor Kontrollliste'," & ID_Brieftyp & ",1," & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ")")
                End If
                If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblTextbausteine", "Bezeichnung LIKE 'Nach Kontrollliste' AND ID_Brieftyp=" & ID_Brieftyp, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) = 0 Then
                    _App.Database.Execute("INSERT INTO tblTextbausteine (GUID_Textbaustein,Bezeichnung,ID_Brieftyp,ID_Sort,Flag_Visible) VALUES (" & clsGlobalFunctions.FormatGUID(System.Guid.NewGuid.ToString, _App.Database.OLEDBConnection, ",", True) & ",'Nach Kontrollliste'," & ID_Brieftyp & ",2," & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ")")
                End If
        End Select

        ' The secondary sort by Bezeichnung makes rows with equal ID_Sort come out in a fixed
        ' order, so the renumbering below assigns them stable positions.
        ds = _App.Database.GetDataset("SELECT * FROM tblTextbausteine WHERE ID_Brieftyp=" & _ID_Brieftyp & " ORDER BY ID_Sort, Bezeichnung")
        For Each R As DataRow In ds.Tables(0).Rows
            ' Renumbers by position. Stored values 1, 1, 5 become 0, 1, 2. Only the rows whose
            ' value differs get an UPDATE. A null ID_Sort counts as 0.
            If sort <> clsGlobalFunctions.NZ(R("ID_Sort"), 0) Then
                _App.Database.Execute("UPDATE tblTextbausteine SET ID_Sort=" & sort & " WHERE GUID_Textbaustein=" & clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(R("GUID_Textbaustein"), "").ToString, _App.Database.OLEDBConnection, ",", True))
                hasUpdates = True
            End If
            sort += 1
        Next
        ' Reloads only when something was renumbered. The values are then unique per type, so
        ' ordering by ID_Sort alone is enough.
        If hasUpdates Then
            ds = _App.Database.GetDataset("SELECT * FROM tblTextbausteine WHERE ID_Brieftyp=" & _ID_Brieftyp & " ORDER BY ID_Sort")
        End If
        ' Null columns fall back to defaults: empty strings for text, visible for Flag_Visible,
        ' and False for the bold, italic and underline flags.
        For Each R As DataRow In ds.Tables(0).Rows
            Dim tb As New clsTextbaustein(_App)
            tb.SetData(clsGlobalFunctions.NZ(R("GUID_Textbaustein"), "").ToString,
                       clsGlobalFunctions.NZ(R("Bezeichnung"), "").ToString,
                       CInt(clsGlobalFunctions.NZ(R("ID_Brieftyp"), 0)),
                       CInt(clsGlobalFunctions.NZ(R("ID_Sort"), 0)),
                       clsGlobalFunctions.NZ(R("Content_German"), "").ToString,
                       clsGlobalFunctions.NZ(R("Content_English"), "").ToString,
                       clsGlobalFunctions.NZ(R("Content_French"), "").ToString,
                       clsGlobalFunctions.NZ(R("Content_Spanish"), "").ToString,
                       CBool(clsGlobalFunctions.NZ(R("Flag_Visible"), 1)),
                       CBool(clsGlobalFunctions.NZ(R("Flag_Bold"), 0)),
                       CBool(clsGlobalFunctions.NZ(R("Flag_Italic"), 0)),
                       CBool(clsGlobalFunctions.NZ(R("Flag_Underline"), 0)))
            _BriefItems.Add(tb)
        Next
    End Sub

#End Region

    ''' <summary>
    ''' Reading Textbausteine here may trigger FillBriefItems, which makes ID_Sort contiguous. The
    ''' swap below relies on the neighbour sitting at exactly ID_Sort - 1. The method returns True
    ''' even when the GUID is not found or the block is already first.
    ''' </summary>
    Public Function MoveItemUp(GUID_Textbaustein As String) As Boolean
        If Not Me.CanAddItems Then Return False
        For Each T As clsTextbaustein In Textbausteine
            If clsGlobalFunctions.GUID_Equal(T.GUID_Textbaustein, GUID_Textbaustein) Then
                If T.ID_Sort > 0 Then
                    ' Order matters. For a block at 3, the block at 2 moves to 3 first, then the
                    ' target is set to 2. Reversed, the first UPDATE would catch the target at 2
                    ' and push it back to 3.
                    _App.Database.Execute("UPDATE tblTextbausteine SET ID_Sort=ID_Sort+1 WHERE ID_Sort=" & (T.ID_Sort - 1) & " AND ID_Brieftyp=" & T.ID_Brieftyp)
                    _App.Database.Execute("UPDATE tblTextbausteine SET ID_Sort=" & (T.ID_Sort - 1) & " WHERE GUID_Textbaustein=" & clsGlobalFunctions.FormatGUID(GUID_Textbaustein, _App.Database.OLEDBConnection, ",", True))
                    Exit For
                End If
            End If
        Next
        ResetData()
        Return True
    End Function

    ''' <summary>
    ''' Mirror of MoveItemUp. The last position is read from the table with DMax instead of the
    ''' cached list.
    ''' </summary>
    Public Function MoveItemDown(GUID_Textbaustein As String) As Boolean
        If Not Me.CanAddItems Then Return False
        For Each T As clsTextbaustein In Textbausteine
            If clsGlobalFunctions.GUID_Equal(T.GUID_Textbaustein, GUID_Textbaustein) Then
                ' With a highest ID_Sort of 4, a block at 4 stays put and the method still returns
                ' True.
                If T.ID_Sort < _App.NetObjects.Access.DMax(_App.Database.OLEDBConnection, "ID_Sort", "tblTextbausteine", "ID_Brieftyp=" & T.ID_Brieftyp, 0, Nothing, True) Then
                    ' As in MoveItemUp, the neighbour at ID_Sort + 1 is shifted down before the
                    ' target takes its place, so the target is not caught by the first UPDATE.
                    _App.Database.Execute("UPDATE tblTextbausteine SET ID_Sort=ID_Sort-1 WHERE ID_Sort=" & (T.ID_Sort + 1) & " AND ID_Brieftyp=" & T.ID_Brieftyp)
                    _App.Database.Execute("UPDATE tblTextbausteine SET ID_Sort=" & (T.ID_Sort + 1) & " WHERE GUID_Textbaustein=" & clsGlobalFunctions.FormatGUID(GUID_Textbaustein, _App.Database.OLEDBConnection, ",", True))
                    Exit For
                End If
            End If
        Next
        ResetData()
        Return True
    End Function

    ''' <summary>
    ''' The new block starts hidden and is appended after the current highest ID_Sort of this type.
    ''' The cache is discarded only if Store reports success, and that result is returned.
    ''' </summary>
    Public Function AddTextbaustein(Bezeichnung As String) As Boolean
        Dim mTb As New clsTextbaustein(_App)
        If Not Me.CanAddItems Then Return False
        Dim stored As Boolean
        With mTb
            .Bezeichnung = Bezeichnung
            .Flag_Visible = False
            .ID_Brieftyp = CInt(Me.ID_Brieftyp)
            ' If the highest ID_Sort for the type is 3, the new block gets 4.
            .ID_Sort = CInt(App.NetObjects.Access.DMax(_App.Database.OLEDBConnection, "ID_Sort", "tblTextbausteine", "ID_Brieftyp=" & ID_Brieftyp, 0, Nothing, True) + 1)
            stored = .Store
        End With
        If stored Then ResetData()
        Return stored
    End Function

    ''' <summary>
    ''' Deleting leaves a gap in ID_Sort, e.g. 0, 1, 2 minus the block at 1 leaves 0, 2. The next
    ''' read of Textbausteine renumbers this to 0, 1. Returns True whether or not a row matched.
    ''' </summary>
    Public Function DeleteTextbaustein(GUID_Textbaustein As String) As Boolean
        If Not Me.CanAddItems Then Return False
        _App.Database.Execute("DELETE FROM tblTextbausteine WHERE GUID_Textbaustein=" & clsGlobalFunctions.FormatGUID(GUID_Textbaustein, _App.Database.OLEDBConnection, ",", True))
        ResetData()
        Return True
    End Function

End Class
