Imports System.Text
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

Partial Public Class clsBirdBaseBeobachtung

    ''' <summary>
    ''' Adds a new ring number of the observation
    ''' </summary>
    ''' <param name="oRingnummer">The new ring number</param>
    ''' <returns>The GUID of the new ring number list entry</returns>
    ''' <remarks></remarks>
    Public Function AddAlias(ByVal oRingnummer As clsBirdBaseRingnummer, ByVal ID_AliasTyp As eAliasTyp) As String
        Dim oItem As clsRingnummerAlias
        Dim sGUID As String

        sGUID = ""
        If oRingnummer Is Nothing = True Then Return sGUID

        'Check if the ring number is already inserted
        If Me.CanAddAlias(oRingnummer) = False Then Return sGUID

        ' The alias entry holds the owning observation's ring number and the alternative ring
        ' number side by side.
        oItem = New clsRingnummerAlias(_App, "")
        With oItem
            .ID_AliasTyp = ID_AliasTyp
            .Zentrale = Me.Zentrale
            .Ringserie = Me.Ringserie
            .Ringnummer = Me.Ringnummer
            .Alias_Zentrale = oRingnummer.Zentrale
            .Alias_Ringserie = oRingnummer.Ringserie
            .Alias_Ringnummer = oRingnummer.Ringnummer
        End With

        sGUID = FormatGUID_Std(System.Guid.NewGuid.ToString)
        ' The key is a fresh GUID, so an empty string is returned only when the ring number is
        ' missing or rejected.
        Me.ListAlias.Add(sGUID, oItem)

        _HasChanges = True

        Return sGUID
    End Function

    ''' <summary>
    ''' Returns the information if a verweis could be added to the list of verweises
    ''' </summary>
    ''' <param name="oRingnummer">The new ring number if the ring number should be added automatically</param>
    ''' <returns>True if the verweis could be added, otherwise False</returns>
    ''' <remarks></remarks>
    Public Function CanAddVerweis(ByVal oRingnummer As clsBirdBaseRingnummer) As Boolean
        If oRingnummer Is Nothing = True Then Return False

        For Each oItem As KeyValuePair(Of String, clsNestVerweis) In Me.ListVerweise
            'Test only necessary if the ring number will be changed
            If _DeleteVerweise.Contains(FormatGUID_Std(oItem.Key)) = True Then Continue For

            ' The comparison is trimmed and case-insensitive, so the same ring number in
            ' different spelling is rejected.
            If oItem.Value.Zentrale.Trim.ToUpper = oRingnummer.Zentrale.Trim.ToUpper And oItem.Value.Ringserie.Trim.ToUpper = oRingnummer.Ringserie.Trim.ToUpper And oItem.Value.Ringnummer.Trim.ToUpper = oRingnummer.Ringnummer.Trim.ToUpper Then
                Return False
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' Returns the information if an alias could be added to the list of aliases
    ''' </summary>
    ''' <param name="oRingnummer">The new ring number if the ring number should be added automatically</param>
    ''' <returns>True if the alias could be added, otherwise False</returns>
    ''' <remarks></remarks>
    Public Function CanAddAlias(ByVal oRingnummer As clsBirdBaseRingnummer) As Boolean
        ' oRingnummer must not be Nothing; AddAlias checks this before calling. The
        ' observation's own ring number, compared as text without case, can never be its
        ' alias.
        If Me.RingnummerText(False, False, "").Trim.ToLower = oRingnummer.RingnummerText(False, False, "").Trim.ToLower Then Return False

        For Each oItem As KeyValuePair(Of String, clsRingnummerAlias) In Me.ListAlias
            'Test only necessary if the ring number will be changed
            If _DeleteAlias.Contains(FormatGUID_Std(oItem.Key)) = True Then Continue For

            If oItem.Value.Alias_Zentrale = oRingnummer.Zentrale And oItem.Value.Alias_Ringserie = oRingnummer.Ringserie And oItem.Value.Alias_Ringnummer = oRingnummer.Ringnummer Then
                Return False
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' Updates the Fundtyp of a specified verweis
    ''' </summary>
    Public Function SetVerweisFundtyp(ByVal oRingnummer As clsBirdBaseRingnummer, ByVal ID_Fundtyp As eFundTyp) As Boolean
        If oRingnummer Is Nothing = True Then Return False

        ' All entries matching exactly, case-sensitively, are updated, whereas CanAddVerweis
        ' compares trimmed and upper-cased values. The result is True even when nothing
        ' matched; False only for a missing ring number.
        For Each oItem As KeyValuePair(Of String, clsNestVerweis) In Me.ListVerweise
            If Not oRingnummer.Zentrale = oItem.Value.Zentrale Then Continue For
            If Not oRingnummer.Ringserie = oItem.Value.Ringserie Then Continue For
            If Not oRingnummer.Ringnummer = oItem.Value.Ringnummer Then Continue For

            'Changes must not be done if no beobachtungdaten exists
            If oItem.Value.GUID_Daten.Trim = "" Then Continue For

            'Check if a change has to be done
            If oItem.Value.ID_Fundtyp = ID_Fundtyp Then Continue For

            oItem.Value.ID_Fundtyp = ID_Fundtyp

            _HasChanges = True
        Next

        Return True
    End Function

    ''' <summary>
    ''' Updates the Geschlecht of a specified verweis
    ''' </summary>
    Public Function SetVerweisGeschlecht(ByVal oRingnummer As clsBirdBaseRingnummer, ByVal ID_Geschlecht As eGeschlecht) As Boolean
        If oRingnummer Is Nothing = True Then Return False

        ' All entries matching exactly, case-sensitively, are updated. The result is True even
        ' when nothing matched; False only for a missing ring number.
        For Each oItem As KeyValuePair(Of String, clsNestVerweis) In Me.ListVerweise
            If Not oRingnummer.Zentrale = oItem.Value.Zentrale Then Continue For
            If Not oRingnummer.Ringserie = oItem.Value.Ringserie Then Continue For
            If Not oRingnummer.Ringnummer = oItem.Value.Ringnummer Then Continue For

            'Changes must not be done if no beobachtungdaten exists
            If oItem.Value.GUID_Daten.Trim = "" Then Continue For

            'Check if a change has to be done
            If oItem.Value.ID_Geschlecht = ID_Geschlecht Then Continue For

            oItem.Value.ID_Geschlecht = ID_Geschlecht

            _HasChanges = True
        Next

        Return True
    End Function

    ''' <summary>
    ''' Updates the Alter of a specified verweis
    ''' </summary>
    Public Function SetVerweisAlter(ByVal oRingnummer As clsBirdBaseRingnummer, ByVal ID_Alter As Integer) As Boolean
        If oRingnummer Is Nothing = True Then Return False

        ' All entries matching exactly, case-sensitively, are updated. The result is True even
        ' when nothing matched; False only for a missing ring number.
        For Each oItem As KeyValuePair(Of String, clsNestVerweis) In Me.ListVerweise
            If Not oRingnummer.Zentrale = oItem.Value.Zentrale Then Continue For
            If Not oRingnummer.Ringserie = oItem.Value.Ringserie Then Continue For
            If Not oRingnummer.Ringnummer = oItem.Value.Ringnummer Then Continue For

            'Changes must not be done if no beobachtungdaten exists
            If oItem.Value.GUID_Daten.Trim = "" Then Continue For

            'Check if a change has to be done
            If oItem.Value.ID_Alter = ID_Alter Then Continue For

            oItem.Value.ID_Alter = ID_Alter

            _HasChanges = True
        Next

        Return True
    End Function

    ''' <summary>
    ''' Adds a new verweis
    ''' </summary>
    ''' <param name="oRingnummer">The new ring number if the ring number should be added automatically</param>
    ''' <returns>The GUID of the new verweis</returns>
    Public Function AddVerweis(ByVal oRingnummer As clsBirdBaseRingnummer, ByVal ID_Verweistyp As eVerweisTyp, Optional ByVal IsWithoutBeobachtung As Boolean = False) As String
        Dim oItem As clsNestVerweis
        Dim sGUID As String

        sGUID = ""
        If oRingnummer Is Nothing = True Then Return sGUID

        'Check if the ring number is already inserted
        If Me.CanAddVerweis(oRingnummer) = False Then Return sGUID

        oItem = New clsNestVerweis(_App, "")
        With oItem
            .ID_VerweisTyp = ID_Verweistyp
            .Zentrale = oRingnummer.Zentrale
            .Ringserie = oRingnummer.Ringserie
            .Ringnummer = oRingnummer.Ringnummer
            ' A blank GUID_Daten marks a link without an observation; the SetVerweis methods
            ' skip such entries, and with Fundtyp 0 it is stored as a bare ring number
            ' reference.
            If IsWithoutBeobachtung = True Then
                .GUID_Daten = ""
                .ID_Fundtyp = 0
            Else
                ' This branch takes over this observation's Fundtyp, so when the link is
                ' stored with a Fundtyp above 0 a new observation is created for the ring
                ' number.
                .GUID_Daten = FormatGUID_Std(System.Guid.Empty.ToString)
                .ID_Fundtyp = Me.ID_FundTyp
            End If

        End With

        sGUID = FormatGUID_Std(System.Guid.NewGuid.ToString)
        Me.ListVerweise.Add(sGUID, oItem)

        _HasChanges = True

        Return sGUID
    End Function

    ''' <summary>
    ''' Adds a new verweis
    ''' </summary>
    ''' <param name="GUID_Daten">The GUID of the beobachtung</param>
    ''' <returns>The GUID of the new verweis</returns>
    Public Function AddVerweis(ByVal GUID_Daten As String, ByVal ID_Verweistyp As eVerweisTyp) As String
        Dim oItem As clsNestVerweis = Nothing
        Dim sReturn As String = ""
        Dim oDataSet As DataSet
        Dim dbRow As DataRow
        Dim oRingnummer As clsBirdBaseRingnummer

        ' An empty GUID returns an empty string without a database query.
        If GUID_Empty(GUID_Daten) = True Then Return ""

        oDataSet = _App.Database.GetDataset("SELECT tblDaten.GUID_Daten AS GUID_Daten, Zentrale AS Zentrale, Ringserie AS Ringserie, Ringnummer AS Ringnummer, ID_Alter AS ID_Alter, ID_Geschlecht AS ID_Geschlecht, ID_Fundtyp AS ID_Fundtyp " &
                        "FROM tblDaten LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten=tblDatenZusatz.GUID_Daten " &
                        "WHERE tblDaten.GUID_Daten=" & FormatGUID(GUID_Daten, Me._App.Database.OLEDBConnection, ",", True))
        ' Exactly one observation row is required; no row or several rows return an empty
        ' string.
        If Not (oDataSet.Tables(0).Rows.Count = 1) Then Return ""

        dbRow = oDataSet.Tables(0).Rows(0)
        'Create the ring information
        oRingnummer = New clsBirdBaseRingnummer(_App)
        oRingnummer.SetDataWithZentrale(NZ(dbRow.Item("Zentrale"), ""), NZ(dbRow.Item("Ringserie"), ""), NZ(dbRow.Item("Ringnummer"), ""))

        ' An existing entry is matched first by its observation GUID, then by trimmed,
        ' case-insensitive ring number, and reused so that a stored GUID_Verweis survives and
        ' the link is updated rather than inserted twice.
        For Each oVerweis As KeyValuePair(Of String, clsNestVerweis) In Me.ListVerweise
            'Test only necessary if the ring number will be changed
            If _DeleteVerweise.Contains(FormatGUID_Std(oVerweis.Value.GUID_Verweis)) Then Continue For

            If GUID_Equal(oVerweis.Value.GUID_Daten, GUID_Daten) Then
                oItem = oVerweis.Value
                ' Removing from the list ends this enumeration, so Exit For must follow each
                ' Remove directly; only the first matching entry is taken over.
                ListVerweise.Remove(oVerweis.Key)
                Exit For
            ElseIf oVerweis.Value.Ringnummer.Trim.ToUpper = oRingnummer.Ringnummer.Trim.ToUpper And oVerweis.Value.Ringserie.Trim.ToUpper = oRingnummer.Ringserie.Trim.ToUpper And oVerweis.Value.Zentrale.Trim.ToUpper = oRingnummer.Zentrale.Trim.ToUpper Then
                oItem = oVerweis.Value
                ListVerweise.Remove(oVerweis.Key)
                Exit For
            End If
        Next

        If oItem Is Nothing Then
            oItem = New clsNestVerweis(_App, "")
        End If
        With oItem
            .ID_VerweisTyp = ID_Verweistyp
            .GUID_Daten = GUID_Daten
            .GUID_Nest = Me.GUID_Nest
            .Zentrale = oRingnummer.Zentrale
            .Ringserie = oRingnummer.Ringserie
            .Ringnummer = oRingnummer.Ringnummer
            .GUID_Daten = GUID_Daten
            ' The left join leaves these columns NULL when there is no tblDatenZusatz row, and
            ' they then become 0.
            .ID_Alter = NZ(dbRow.Item("ID_Alter"), 0)
            .ID_Geschlecht = NZ(dbRow.Item("ID_Geschlecht"), 0)
            .ID_Fundtyp = NZ(dbRow.Item("ID_Fundtyp"), 0)
        End With

        If GUID_Empty(oItem.GUID_Verweis) Then
            sReturn = FormatGUID_Std(System.Guid.NewGuid.ToString)
        Else
            sReturn = FormatGUID_Std(oItem.GUID_Verweis)
        End If

        ' SortedList.Add throws on a duplicate key, so any entry already under this key is
        ' dropped before the reused or new entry is added.
        If Me.ListVerweise.ContainsKey(sReturn) = True Then Me.ListVerweise.Remove(sReturn)
        Me.ListVerweise.Add(sReturn, oItem)

        _HasChanges = True

        Return sReturn
    End Function

    ''' <summary>
    ''' Deletes the specified verweis is was not deleted before
    ''' </summary>
    ''' <param name="sGUID_Verweis">The GUID of the original verweis (only for existing stored data)</param>
    ''' <param name="Zentrale">The zentrale of the verweis</param>
    ''' <param name="Ringserie">The ringserie of the verweis</param>
    ''' <param name="Ringnummer">The ringnummer of the verweis</param>
    ''' <returns>True/False if the deletion was successfully</returns>
    Public Function DeleteVerweis(ByVal sGUID_Verweis As String, ByVal Zentrale As String, ByVal Ringserie As String, ByVal Ringnummer As String) As Boolean
        ' A link already queued for deletion is reported as deleted without further changes.
        If _DeleteVerweise.Contains(FormatGUID_Std(sGUID_Verweis)) = True Then Return True

        ' A link without a stored GUID was never saved, so it is removed from the list at
        ' once; only the first matching entry goes, and Exit For ends the enumeration after
        ' the change.
        If GUID_Empty(sGUID_Verweis) Then
            For Each oItem As KeyValuePair(Of String, clsNestVerweis) In ListVerweise
                If oItem.Value.Zentrale = Zentrale And oItem.Value.Ringserie = Ringserie And oItem.Value.Ringnummer = Ringnummer Then
                    ListVerweise.Remove(oItem.Key)
                    Exit For
                End If
            Next
        Else
            ' Stored links stay in the list and are only queued, so they can be deleted from
            ' the database when changes are saved.
            _DeleteVerweise.Add(FormatGUID_Std(sGUID_Verweis))
        End If

        'Da der ID_VerweisTyp bzw. die GUIDs im Kopfsatz redundant in der Tabelle tblNestverweise gespeichert werden,
        'muss dieser gelöscht werden, sobald die Zuordnung gelöscht ist.
        If Me.CountKinder + Me.CountNestgeschwister + Me.CountPartner = 0 Then Me.ID_Verweistyp = 0

        _HasChanges = True

        Return True
    End Function

    ''' <summary>
    ''' Deletes the specified alias is was not deleted before
    ''' </summary>
    ''' <param name="sGUID_Alias">The GUID of the original alias (only for existing stored data)</param>
    ''' <param name="Zentrale">The zentrale of the alias</param>
    ''' <param name="Ringserie">The ringserie of the alias</param>
    ''' <param name="Ringnummer">The ringnummer of the alias</param>
    ''' <returns>True/False if the deletion was successfully</returns>
    Public Function DeleteAlias(ByVal sGUID_Alias As String, ByVal Zentrale As String, ByVal Ringserie As String, ByVal Ringnummer As String) As Boolean
        ' An alias already queued for deletion is reported as deleted without further changes.
        If _DeleteAlias.Contains(FormatGUID_Std(sGUID_Alias)) = True Then Return True

        ' An unsaved alias is removed from the list directly and only its first match goes; a
        ' stored alias is queued for deletion on save.
        If GUID_Empty(sGUID_Alias) Then
            For Each oItem As KeyValuePair(Of String, clsRingnummerAlias) In ListAlias
                If oItem.Value.Alias_Zentrale = Zentrale And oItem.Value.Alias_Ringserie = Ringserie And oItem.Value.Alias_Ringnummer = Ringnummer Then
                    _ListAlias.Remove(oItem.Key)
                    Exit For
                End If
            Next
        Else
            _DeleteAlias.Add(FormatGUID_Std(sGUID_Alias))
        End If

        _HasChanges = True

        Return True
    End Function
    Private Function UpdateNestVerweis(ByVal oNestverweis As clsNestVerweis) As Boolean
        Dim strSQL As New StringBuilder

        ' Unchanged links count as success without any database access.
        If oNestverweis.HasChanges = False Then Return True

        ' Both the owning observation and the nest must already have GUIDs, otherwise nothing
        ' is written and False is returned.
        If GUID_Empty(Me.GUID_Daten) = True Then Return False
        If GUID_Empty(Me.GUID_Nest) = True Then Return False

        strSQL.Clear()
        strSQL.Append("UPDATE tblNestverweise SET GUID_Daten=" & FormatGUID(oNestverweis.GUID_Daten, Me._App.Database.OLEDBConnection, ",", True) & ",")
        strSQL.Append("ID_VerweisTyp=" & FormatValue(CInt(oNestverweis.ID_VerweisTyp), False, False, , , , , False) & ",")
        ' Same rule as in AddNestVerweis: ring columns are filled only for a link without an
        ' observation and with Fundtyp 0, and are cleared otherwise.
        If GUID_Empty(oNestverweis.GUID_Daten) = True And oNestverweis.ID_Fundtyp = 0 Then
            'Wenn gerade eine Ringnummer referenziert aber noch nicht bebrütet wurde (also Fundtyp = 0) 
            'soll auch im Kopfsatz die Ringnummer der Referenzierung befüllt sein 
            strSQL.Append("Zentrale=" & FormatValue(oNestverweis.Zentrale, True, True, "", , , , False) & ",Ringserie=" & FormatValue(oNestverweis.Ringserie, True, True, "", , , , False) & ",Ringnummer=" & FormatValue(oNestverweis.Ringnummer, True, True, "", , , , False) & ",RingnummerText=" & FormatValue((oNestverweis.Zentrale & " " & oNestverweis.Ringserie & " " & oNestverweis.Ringnummer).Trim, True, True, "", , , , False) & " ")
        Else
            strSQL.Append("Zentrale=NULL,Ringserie=NULL,Ringnummer=NULL,RingnummerText=NULL ")
        End If
        strSQL.Append("WHERE GUID_Verweis=" & FormatGUID(oNestverweis.GUID_Verweis, Me._App.Database.OLEDBConnection, ",", True))

        ' Zero affected rows means no row with this GUID_Verweis exists, and that is reported
        ' as failure.
        If _App.Database.Execute(strSQL.ToString) = 0 Then Return False

        Return True
    End Function
    Private Function AddNestVerweis(ByVal oNestverweis As clsNestVerweis) As Boolean
        Dim strSQL As New StringBuilder
        Dim oLeereBeobachtung As clsBirdBaseBeobachtung
        Dim bIstEingetragen As Boolean

        bIstEingetragen = False

        If GUID_Empty(Me.GUID_Daten) = True Then Return False
        If GUID_Empty(Me.GUID_Nest) = True Then Return False

        ' A link that has no observation yet but a Fundtyp above 0 gets a new observation
        ' created from a copy of this one, carrying only the new ring number and the link's
        ' sex, age and Fundtyp.
        If GUID_Empty(oNestverweis.GUID_Daten) = True And oNestverweis.ID_Fundtyp > 0 Then 'Wenn die Ringnummer erst im Nest eingegeben wird, wird die Ringnummer komplett angelegt.
            'Kopfsatz Beobachtung intialsisieren
            oLeereBeobachtung = Me.Copy

            With oLeereBeobachtung
                'Eintragen der neuen Ringnummer
                .Zentrale = oNestverweis.Zentrale
                .Ringserie = oNestverweis.Ringserie
                .Ringnummer = oNestverweis.Ringnummer

                'setze leere Werte im Kopfsatz. Es ist unbedingt notwendig, dass alle relevanen Felder im Kopfsatz intialisiert werden.
                .ID_InhaltSonderkennzeichen = 0
                .ID_ArtSonderkennzeichen = 0
                .Sonderkennzeichen = ""
                .ID_Geschlecht = oNestverweis.ID_Geschlecht
                .ID_Alter = oNestverweis.ID_Alter
                .ID_FundTyp = oNestverweis.ID_Fundtyp
                .Fluegellaenge = Nothing
                .Teilfederlaenge = Nothing
                .Gewicht = Nothing
                .Brutnummer = Nothing
                .AnzahlUnberingt = Nothing
            End With


            ' The status fields are cleared only when one side is a ringing and the other is
            ' not. For example, a ringing linking a young bird that is also a ringing keeps
            ' the copied values, while a ringing linking a young bird with a non-ringing
            ' Fundtyp resets them.
            Select Case oLeereBeobachtung.ID_FundTyp
                Case eFundTyp.Beringung
                    If Not (Me.ID_FundTyp = eFundTyp.Beringung) Then bIstEingetragen = True
                Case Else
                    If Me.ID_FundTyp = eFundTyp.Beringung Then bIstEingetragen = True
            End Select

            If bIstEingetragen Then
                'Kopfsatz Beobachtung initialisieren
                With oLeereBeobachtung
                    'setze leere Werte im Kopfsatz. Es ist unbedingt notwendig, dass alle relevanen Felder im Kopfsatz intialisiert werden.
                    .ID_BStatus_1 = 0
                    .ID_BStatus_2 = 0
                    .ID_BStatus_3 = 0
                    .ID_BStatus_4 = 0
                    .ID_Fundursache = 0
                    .ID_Fundstatus = 0
                    .ID_Fundzustand = 0
                End With
            End If
            'Speichern, damit die GUID_Daten-Beobachtung korrekt eingetragen wird
            If oLeereBeobachtung.Store(True, False, False) = False Then
                Return False
            End If
            oNestverweis.GUID_Daten = oLeereBeobachtung.GUID_Daten
        End If
        strSQL.Clear()
        strSQL.Append("INSERT INTO tblNestverweise (")
        strSQL.Append("GUID_Verweis,GUID_Nest,GUID_Daten,")
        strSQL.Append("ID_VerweisTyp,Zentrale,Ringserie,Ringnummer,RingnummerText")
        strSQL.Append(") VALUES (")
        ' The GUID_Verweis for the new row is generated here and is not written back to
        ' oNestverweis.
        strSQL.Append(FormatGUID(System.Guid.NewGuid.ToString, Me._App.Database.OLEDBConnection, ",", True) & "," & FormatGUID(Me.GUID_Nest, Me._App.Database.OLEDBConnection, ",", True) & "," & FormatGUID(oNestverweis.GUID_Daten, Me._App.Database.OLEDBConnection, ",", True) & ",")

        strSQL.Append(FormatValue(CInt(oNestverweis.ID_VerweisTyp), False, False, , , , , False) & ",")
        ' Ring number columns are filled only for a bare reference with no observation and
        ' Fundtyp 0; otherwise they are NULL and the ring number comes from the linked
        ' observation.
        If GUID_Empty(oNestverweis.GUID_Daten) = True And oNestverweis.ID_Fundtyp = 0 Then
            'Wenn gerade eine Ringnummer referenziert aber noch nicht bebrütet wurde (also Fundtyp = 0) 
            'soll auch im Kopfsatz die Ringnummer der Referenzierung befüllt sein 
            strSQL.Append(FormatValue(oNestverweis.Zentrale, True, True, "", , , , False) & "," & FormatValue(oNestverweis.Ringserie, True, True, "", , , , False) & "," & FormatValue(oNestverweis.Ringnummer, True, True, "", , , , False) & "," & FormatValue((oNestverweis.Zentrale & " " & oNestverweis.Ringserie & " " & oNestverweis.Ringnummer).Trim, True, True, "", , , , False))
        Else
            strSQL.Append("NULL,NULL,NULL,NULL")
        End If
        strSQL.Append(")")

        If _App.Database.Execute(strSQL.ToString) = 0 Then Return False

        Return True
    End Function
    ''' <summary>
    ''' Updates the ID_BStatus_2 and the anzahl unberingter vögel-field of the records of the nest linked with ID_Verweistyp 517.
    ''' </summary>
    ''' <param name="AnzahlUnberingt">The number of booked offsprings</param>
    Private Sub UpdateNestBStatus2(ByVal AnzahlUnberingt As Integer?)
        Dim sGUIDCollection As clsGUIDCollection
        Dim oDataSet As DataSet
        Dim strSQL As New StringBuilder
        Dim ID_BStatus2 As Integer

        sGUIDCollection = New clsGUIDCollection(_App)

        ' Only adult and young link types produce a status; for any other type ID_BStatus2
        ' stays 0 and the sub ends below.
        Select Case Me.ID_Verweistyp
            Case eVerweisTyp.Altvogel
                ID_BStatus2 = Functions.AnzahlJungvoegelToBStatus(Me.CountKinder)
            Case eVerweisTyp.Jungvogel
                ID_BStatus2 = Functions.AnzahlJungvoegelToBStatus(Me.CountNestgeschwister)
        End Select

        ' 0 also results when the count gives no status, and then the linked records are left
        ' unchanged.
        If ID_BStatus2 = 0 Then Exit Sub

        'Get the records, which will be updated
        'The value for the BStatus2 (67) should only be changed if it is not set or has the value booked. 
        strSQL.Clear()
        strSQL.Append("SELECT tblNestverweise.GUID_Daten AS GUID_Daten FROM tblNestverweise INNER JOIN tblDatenZusatz ON tblNestverweise.GUID_Daten = tblDatenZusatz.GUID_Daten ")
        strSQL.Append("WHERE tblNestverweise.GUID_Nest=" & FormatGUID(Me.GUID_Nest, Me._App.Database.OLEDBConnection, ",", True) & " AND ")
        ' Only records linked to this nest with Verweistyp 517 are touched, and only when
        ' status 2 is unset or one of the listed values; any other stored status is kept.
        strSQL.Append("tblNestverweise.ID_Verweistyp=" & CStr(517) & " AND ")
        strSQL.Append("(tblDatenZusatz.ID_BStatus_2 IN (0, 445, 446, 447, 448, 449, 450, 451, 452) OR tblDatenZusatz.ID_BStatus_2 IS NULL)")

        oDataSet = _App.Database.GetDataset(strSQL.ToString)

        For Each oRow As DataRow In oDataSet.Tables(0).Rows
            sGUIDCollection.Add(NZ(oRow.Item("GUID_Daten"), "").ToString)
        Next

        'Update the records and the CloudChangeDate for synchronization
        For Each sGUIDs As String In sGUIDCollection.Querys
            strSQL.Clear()
            ' Flag_KorrekturDataValid is reset to 0 on every updated record.
            strSQL.Append("UPDATE tblDatenZusatz SET ID_BStatus_2=" & CStr(ID_BStatus2) & ",Flag_KorrekturDataValid=0,AnzahlUnberingt=" & FormatValue(AnzahlUnberingt, False, True, "0", , , , False) & " WHERE ")
            strSQL.Append("GUID_Daten IN (" & sGUIDs & ")")

            _App.Database.Execute(strSQL.ToString)

            ' The change date is set for the same GUIDs so that synchronization picks up the
            ' changed records.
            Call clsGlobalFunctions.UpdateChangeDateByGUID(_App, clsCloudTables.eCloudTables.tblDaten, "", sGUIDs)
        Next
    End Sub

End Class
