' Builds correction information for one observation, writes pending reference (Verweis) and alias
' changes, and rebuilds the display tables for both. GetKorrekturInformationen can first re-run
' the observation check, then reads the correction rows for GUID_Daten and returns them grouped by
' ascending type. StoreVerweise and StoreAlias walk ListVerweise and ListAlias, delete the entries
' whose key, after FormatGUID_Std, is in _DeleteVerweise or _DeleteAlias, save the rest, and then
' reset their state. FillDataTableVerweise and FillDataTableAlias replace _DataTableVerweise and
' _DataTableAlias with new tables that list only the entries not marked for deletion.
#Region "Imports"

Imports NORNERIO.Standard.Components

#End Region

Partial Public Class clsBirdBaseBeobachtung

#Region "Fields"

#End Region ' Fields

#Region "Methods"

#Region "Korrekturinformationen"
    ''' <summary>
    ''' Returns the items ordered by ascending ID_KorrekturTyp, and within one type in dataset row
    ''' order. For example, rows with types 3, 1, 3 give items of type 1, 3, 3. If there are no
    ''' rows, the result is an empty list.
    ''' </summary>
    Public Function GetKorrekturInformationen() As List(Of clsKorrekturInformationenItem)
        ' Serves only as an ordered set of the distinct type IDs, so key and value are always the
        ' same number.
        Dim tmpSL As New SortedList(Of Integer, Integer)
        Dim tmpList As New List(Of clsKorrekturInformationenItem)
        Dim tmpInfo As clsKorrekturInformationenItem
        '*** Baue die Liste neu auf nachdem sicher gestellt wird, dass die Daten stimmen
        If Not Me.Flag_KorrekturDataValid Then
            ' When Flag_KorrekturDataValid is false, a fresh checker is reset and run on this
            ' observation before the correction table is queried.
            Dim tmpCheck As New clsCheckBirdBaseBeobachtung(_App)
            tmpCheck.Reset()
            tmpCheck.CheckBirdBaseBeobachtung(CType(Me, clsBirdBaseBeobachtung), True)
        End If

        ' The GUID is formatted for the OLEDB connection by FormatGUID and joined straight into
        ' the SQL text.
        Dim tmpDataSet As DataSet = _App.Database.GetDataset("SELECT ID_KorrekturTyp AS ID_KorrekturTyp, Bemerkung AS Bemerkung FROM tblKorrekturInformationen WHERE GUID_Daten=" & FormatGUID(Me.GUID_Daten, _App.Database.OLEDBConnection, ",", True))

        '*** Filtere ID_KorrekturTyp nach SortedList
        tmpSL.Clear()
        For Each tmpRow As DataRow In tmpDataSet.Tables(0).Rows
            ' ContainsKey keeps duplicate type IDs out, so each type is added only once. A null
            ' ID_KorrekturTyp counts as 0.
            If Not tmpSL.ContainsKey(NZ(tmpRow.Item("ID_KorrekturTyp"), 0)) Then
                tmpSL.Add(NZ(tmpRow.Item("ID_KorrekturTyp"), 0), NZ(tmpRow.Item("ID_KorrekturTyp"), 0))

            End If
        Next

        '*** Beginne mit der Suche (Priorisierung von oben nach unten)
        For Each tmpTyp As Integer In tmpSL.Keys
            '*** Alle drin
            For Each tmpRow As DataRow In tmpDataSet.Tables(0).Rows
                ' Every row is scanned again for each distinct type, so the cost grows with types
                ' times rows.
                If CInt(NZ(tmpRow.Item("ID_KorrekturTyp"), 0)) = tmpTyp Then
                    tmpInfo = New clsKorrekturInformationenItem
                    With tmpInfo
                        ' A null Bemerkung becomes an empty string. GUID_Daten comes from this
                        ' observation, not from the row.
                        .Bemerkung = NZ(tmpRow.Item("Bemerkung"), "")
                        .GUID_Daten = Me.GUID_Daten
                        .ID_KorrekturTyp = NZ(tmpRow.Item("ID_KorrekturTyp"), 0)
                    End With
                    tmpList.Add(tmpInfo)
                End If
            Next

        Next

        Return tmpList

    End Function

#End Region


#Region "Verweise"

    ''' <summary>
    ''' Makes two passes over ListVerweise, so every marked entry is deleted before any other entry
    ''' is added or updated. AnzahlUnberingt may be Nothing and is only handed to UpdateNestBStatus2
    ''' after both passes.
    ''' </summary>
    Private Sub StoreVerweise(AnzahlUnberingt As Integer?)
        '*** Delete
        For Each tmpVerweis As KeyValuePair(Of String, clsNestVerweis) In Me.ListVerweise
            If _DeleteVerweise.Contains(FormatGUID_Std(tmpVerweis.Key)) Then
                tmpVerweis.Value.Delete()
            End If
        Next

        For Each tmpKVP As KeyValuePair(Of String, clsNestVerweis) In Me.ListVerweise

#Region "Remove"

            ' Entries that the first pass already deleted are skipped here, so they are never
            ' added or updated again.
            If _DeleteVerweise.Contains(FormatGUID_Std(tmpKVP.Key)) Then
                Continue For
            End If

#End Region '  Remove

#Region "Add/Update"
            ' An empty GUID_Verweis means the reference has no stored record yet, so AddNest runs
            ' before AddNestVerweis.
            If GUID_Empty(tmpKVP.Value.GUID_Verweis) Then
                '*** Absicherung. Grunde unbekannt
                AddNest()
                Me.AddNestVerweis(tmpKVP.Value)
            Else
                ' An existing reference is always updated. EditNestVerweis runs only when the
                ' reference belongs to a different observation, that is, when its GUID_Daten
                ' differs from Me.GUID_Daten.
                Me.UpdateNestVerweis(tmpKVP.Value)

                If GUID_Equal(tmpKVP.Value.GUID_Daten, Me.GUID_Daten) Then
                    Continue For
                End If

                Me.EditNestVerweis(tmpKVP.Value)

            End If
#End Region ' Add/Update

        Next
        '*** Anzahl Unberingt
        Me.UpdateNestBStatus2(AnzahlUnberingt)

        ' Runs last, after all deletes, stores and the unringed-count update.
        Me.ResetVerweise()

    End Sub

    ''' <summary>
    ''' Each call throws away and disposes the previous table and builds a new one with the same
    ''' fixed 15 columns. The rows depend on ListVerweise and _DeleteVerweise at the time of the
    ''' call.
    ''' </summary>
    Private Sub FillDataTableVerweise(IncludeBeobachtung As Boolean)
        Dim tmpRow As DataRow
        Dim tmpCol As DataColumnCollection

        If _DataTableVerweise IsNot Nothing Then
            _DataTableVerweise.Dispose()
        End If
        _DataTableVerweise = Nothing
        _DataTableVerweise = New DataTable
        With _DataTableVerweise
            tmpCol = _DataTableVerweise.Columns
            tmpCol.Add(New DataColumn("RingnummerText", Type.GetType("System.String")))
            tmpCol.Add(New DataColumn("Zentrale", Type.GetType("System.String")))
            tmpCol.Add(New DataColumn("Ringserie", Type.GetType("System.String")))
            tmpCol.Add(New DataColumn("Ringnummer", Type.GetType("System.String")))
            tmpCol.Add(New DataColumn("ID_VerweisTyp", Type.GetType("System.Int32")))
            tmpCol.Add(New DataColumn("VerweisTyp", Type.GetType("System.String")))
            tmpCol.Add(New DataColumn("ID_Fundtyp", Type.GetType("System.Int32")))
            tmpCol.Add(New DataColumn("Fundtyp", Type.GetType("System.String")))
            tmpCol.Add(New DataColumn("ID_Geschlecht", Type.GetType("System.Int32")))
            tmpCol.Add(New DataColumn("Geschlecht", Type.GetType("System.String")))
            tmpCol.Add(New DataColumn("ID_Alter", Type.GetType("System.Int32")))
            tmpCol.Add(New DataColumn("Alter", Type.GetType("System.String")))
            tmpCol.Add(New DataColumn("GUID_Verweis", Type.GetType("System.String")))
            tmpCol.Add(New DataColumn("GUID_Nest", Type.GetType("System.String")))
            tmpCol.Add(New DataColumn("GUID_Daten", Type.GetType("System.String")))

        End With

        For Each tmpVerweis As KeyValuePair(Of String, clsNestVerweis) In Me.ListVerweise
            If _DeleteVerweise.Contains(FormatGUID_Std(tmpVerweis.Key)) Then
                Continue For
            End If

            ' A reference whose Zentrale, Ringserie and Ringnummer all equal this observation's
            ' ring is the observation itself and is left out here.
            If tmpVerweis.Value.Zentrale = Me.Zentrale AndAlso
                tmpVerweis.Value.Ringserie = Me.Ringserie AndAlso
                tmpVerweis.Value.Ringnummer = Me.Ringnummer Then
                Continue For
            End If

            tmpRow = _DataTableVerweise.NewRow
            With tmpRow
                ' The display text joins the three ring parts with single spaces. For example,
                ' "X", "Y" and "7" give "X Y 7".
                .Item("RingnummerText") = tmpVerweis.Value.Zentrale & " " &
                                          tmpVerweis.Value.Ringserie & " " &
                                          tmpVerweis.Value.Ringnummer
                .Item("ID_VerweisTyp") = tmpVerweis.Value.ID_VerweisTyp
                .Item("VerweisTyp") = tmpVerweis.Value.VerweisTyp
                ' The stored VerweisTyp text is replaced by a label seen from this observation.
                ' For an Altvogel, another Altvogel shows as Partner and a Jungvogel as Kind. For
                ' a Jungvogel, an Altvogel shows as Elternteil and a Jungvogel as Nestgeschwister.
                ' Any other combination keeps the stored text.
                Select Case Me.ID_Verweistyp                        '*** Verweistyp geändert
                    Case clsEnums.eVerweisTyp.Altvogel
                        Select Case tmpVerweis.Value.ID_VerweisTyp
                            Case clsEnums.eVerweisTyp.Altvogel
                                .Item("VerweisTyp") = "Partner"
                            Case clsEnums.eVerweisTyp.Jungvogel
                                .Item("VerweisTyp") = "Kind"
                        End Select
                    Case clsEnums.eVerweisTyp.Jungvogel
                        Select Case tmpVerweis.Value.ID_VerweisTyp
                            Case clsEnums.eVerweisTyp.Altvogel
                                .Item("VerweisTyp") = "Elternteil"
                            Case clsEnums.eVerweisTyp.Jungvogel
                                .Item("VerweisTyp") = "Nestgeschwister"
                        End Select
                End Select
                .Item("ID_Geschlecht") = tmpVerweis.Value.ID_Geschlecht
                .Item("Geschlecht") = tmpVerweis.Value.Geschlecht
                .Item("ID_Alter") = tmpVerweis.Value.ID_Alter
                .Item("Alter") = tmpVerweis.Value.Alter
                .Item("ID_Fundtyp") = tmpVerweis.Value.ID_Fundtyp
                .Item("Fundtyp") = tmpVerweis.Value.Fundtyp
                .Item("GUID_Verweis") = FormatGUID_Std(tmpVerweis.Value.GUID_Verweis)
                .Item("GUID_Nest") = FormatGUID_Std(tmpVerweis.Value.GUID_Nest)
                .Item("GUID_Daten") = FormatGUID_Std(tmpVerweis.Value.GUID_Daten)

                .Item("Zentrale") = tmpVerweis.Value.Zentrale
                .Item("Ringserie") = tmpVerweis.Value.Ringserie
                .Item("Ringnummer") = tmpVerweis.Value.Ringnummer
            End With
            _DataTableVerweise.Rows.Add(tmpRow)
        Next

        ' The observation's own row is appended last, only when IncludeBeobachtung is true and
        ' ID_Verweistyp is positive. Its three GUID columns are not set, so they stay DBNull.
        If IncludeBeobachtung And Me.ID_Verweistyp > 0 Then
            tmpRow = _DataTableVerweise.NewRow
            With tmpRow
                .Item("RingnummerText") = Me.RingnummerText(False, False, "")
                .Item("ID_VerweisTyp") = Me.ID_Verweistyp
                Select Case Me.ID_Verweistyp
                    Case clsEnums.eVerweisTyp.Altvogel
                        .Item("VerweisTyp") = "Altvogel"
                    Case clsEnums.eVerweisTyp.Jungvogel
                        .Item("VerweisTyp") = "Jungvogel"
                End Select
                .Item("ID_Geschlecht") = Me.ID_Geschlecht
                .Item("Geschlecht") = Me.Geschlecht
                .Item("ID_Alter") = Me.ID_Alter
                .Item("Alter") = Me.Alter
                .Item("ID_Fundtyp") = Me.ID_FundTyp
                ' The Fundtyp text for this row is looked up in MemoryData in German, not read
                ' from a stored field.
                .Item("Fundtyp") = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.FundTyp, Me.ID_FundTyp, clsEnums.eSprache.German)
                .Item("Zentrale") = Me.Zentrale
                .Item("Ringserie") = Me.Ringserie
                .Item("Ringnummer") = Me.Ringnummer
            End With
            _DataTableVerweise.Rows.Add(tmpRow)
        End If

    End Sub

#End Region ' Verweise

#Region "Alias"

    ''' <summary>
    ''' Marked aliases are deleted and skipped. Every other alias gets this observation's GUID_Daten
    ''' and is stored with True, and ResetAlias runs only after the whole loop.
    ''' </summary>
    Private Sub StoreAlias()

        For Each tmpKVP As KeyValuePair(Of String, clsRingnummerAlias) In Me.ListAlias

            If _DeleteAlias.Contains(FormatGUID_Std(tmpKVP.Key)) Then
                tmpKVP.Value.Delete()
                Continue For
            End If

            With tmpKVP.Value
                ' GUID_Daten is set again before each Store, so every kept alias is saved against
                ' the current Beobachtung record.
                .GUID_Daten = Me.Beobachtung.GUID_Daten
                .Store(True)
            End With

        Next

        Me.ResetAlias()

    End Sub

    ''' <summary>
    ''' Follows the same dispose-and-rebuild pattern as FillDataTableVerweise, but with seven
    ''' columns. It does not filter out this observation's own ring and adds no row for the
    ''' observation.
    ''' </summary>
    Private Sub FillDataTableAlias()
        Dim tmpRow As DataRow
        Dim tmpCol As DataColumnCollection
        If _DataTableAlias IsNot Nothing Then
            _DataTableAlias.Dispose()
        End If
        _DataTableAlias = Nothing
        _DataTableAlias = New DataTable
        With _DataTableAlias
            tmpCol = _DataTableAlias.Columns
            tmpCol.Add(New DataColumn("RingnummerText", Type.GetType("System.String")))
            tmpCol.Add(New DataColumn("Zentrale", Type.GetType("System.String")))
            tmpCol.Add(New DataColumn("Ringserie", Type.GetType("System.String")))
            tmpCol.Add(New DataColumn("Ringnummer", Type.GetType("System.String")))
            tmpCol.Add(New DataColumn("ID_AliasTyp", Type.GetType("System.Int32")))
            tmpCol.Add(New DataColumn("AliasTyp", Type.GetType("System.String")))
            tmpCol.Add(New DataColumn("GUID_RingnummerAlias", Type.GetType("System.String")))

        End With

        For Each tmpKVP As KeyValuePair(Of String, clsRingnummerAlias) In Me.ListAlias
            If _DeleteAlias.Contains(FormatGUID_Std(tmpKVP.Key)) Then
                Continue For
            End If
            tmpRow = _DataTableAlias.NewRow
            With tmpRow
                ' The display text and the Zentrale, Ringserie and Ringnummer columns are built
                ' from the alias ring, so DeleteAlias finds an unsaved alias by them. Example:
                ' alias parts "A", "B", "123" give "A B 123".
                .Item("RingnummerText") = tmpKVP.Value.Alias_Zentrale & " " &
                                          tmpKVP.Value.Alias_Ringserie & " " &
                                          tmpKVP.Value.Alias_Ringnummer
                .Item("Zentrale") = tmpKVP.Value.Alias_Zentrale
                .Item("Ringserie") = tmpKVP.Value.Alias_Ringserie
                .Item("Ringnummer") = tmpKVP.Value.Alias_Ringnummer
                .Item("ID_AliasTyp") = tmpKVP.Value.ID_AliasTyp
                .Item("AliasTyp") = tmpKVP.Value.AliasTyp
                ' The GUID is stored as a string formatted by FormatGUID_Std, the same formatting
                ' used for the deletion keys.
                .Item("GUID_RingnummerAlias") = FormatGUID_Std(tmpKVP.Value.GUID_RingnummerAlias)
            End With
            _DataTableAlias.Rows.Add(tmpRow)
        Next

    End Sub

#End Region ' Alias

#End Region ' Methods

End Class
