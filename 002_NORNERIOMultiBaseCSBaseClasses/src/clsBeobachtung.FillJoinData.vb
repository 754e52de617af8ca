' Loads the display texts behind an observation's lookup keys by building one SELECT with many
' left joins against either the trash table or the data table. It copies the single result row
' into private text fields. Each loader sets a flag so that it runs only once. A second loader
' fetches a detail value only for dummy species, and a public helper sets year and month from free
' text. Both loaders use the shared connection on _App.Database, open it if it is closed, and
' leave it open.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses.Enums
Imports System.Data.OleDb

Partial Public Class clsBeobachtung

#Region "Properties"
    ''' <summary>
    ''' The early exits for a missing connection or an empty GUID leave _IsJoinDataFilled False, so
    ''' a later call can try again. A query that returns no row, or more than one, still sets the
    ''' flag at the end, so it is not retried.
    ''' </summary>
    Private Sub FillJoinData()
        If _IsJoinDataFilled Then Exit Sub

        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
        If _GUID_Daten = "" Then Exit Sub
        ' The connection is opened here but not closed in this method, so it stays open for the
        ' caller and for FillDetailData.
        If _App.Database.OLEDBConnection.State = ConnectionState.Closed Then _App.Database.OLEDBConnection.Open()
        Dim sqlString As New System.Text.StringBuilder
        Dim sKlammernLinks As String = ""
        Dim sKlammernRechts As String = ""
        Dim dset As DataSet
        Dim sTableName As String

        ' Access needs each chained join wrapped in parentheses. After the first join, 28 joins
        ' each prepend one ")" (2 + 2 from the alias block + 24), so the opening string must hold
        ' the same number of "(" characters. Adding or removing a join means editing this string
        ' too. Other DBMS get empty strings and no parentheses.
        Select Case _App.NetObjects.Access.DBMS(_App.Database.OLEDBConnection)
            Case eDBMS.eAccess
                sKlammernLinks = "(((((((((((((((((((((((((((("
                sKlammernRechts = ")"
        End Select

        ' Deleted records live in tblTrash with the same column layout, so the same join text is
        ' used with only the base table swapped.
        If Flag_Trash Then
            sTableName = "tblTrash"
        Else
            sTableName = "tblDaten"
        End If

        ' The aliases set here are the exact names read back from the row further down. Renaming
        ' an alias without changing the matching Item(...) call makes that read fail.
        ' Altersdefinition, for example, fills _Alter.
        sqlString.Append("SELECT " & sTableName & ".ID_Daten AS ID_Daten, ")
        sqlString.Append("tblKategorie.Kategorie AS Kategorie, ")
        sqlString.Append("tblToleranz.Toleranz AS Toleranz, ")
        sqlString.Append("tblBeobachter.Beobachter AS Beobachter, ")
        ' tblBestimmer and tblGeprueftVon are not separate tables. They are aliases of
        ' tblBeobachter joined a second and a third time, so all three person columns come from
        ' one table.
        sqlString.Append("tblBestimmer.Beobachter AS Bestimmer, ")
        sqlString.Append("tblGeprueftVon.Beobachter AS GeprueftVon, ")
        sqlString.Append("tblVerhalten.Verhalten AS Verhalten, ")
        sqlString.Append("tblReproduktion.Reproduktion AS Reproduktion, ")
        sqlString.Append("tblNachweistyp.Nachweistyp AS Nachweistyp, ")
        sqlString.Append("tblHerkunft.Herkunft AS Herkunft, ")
        sqlString.Append("tblEinheiten.Einheit AS Einheit, ")
        sqlString.Append("tblDatenbankherkunft.Datenbankherkunft AS Datenbankherkunft, ")
        sqlString.Append("tblQualitaet.Qualitaet AS Qualitaet, ")
        sqlString.Append("tblSammlung.Sammlung AS Sammlung, ")
        sqlString.Append("tblSchichten.Schicht AS Schicht, ")
        sqlString.Append("tblDeckungsgrad.Deckungsgrad AS Deckungsgrad, ")
        sqlString.Append("tblAtlas.Atlas AS Atlas, ")
        sqlString.Append("tblHabitat.Habitat AS Habitat, ")
        sqlString.Append("tblMaterial.Material AS Material, ")
        sqlString.Append("tblBesatz.Besatz AS Besatz, ")
        sqlString.Append("tblRevierstatus.Revierstatus AS Revierstatus, ")
        sqlString.Append("tblVerwendung.Verwendung AS Verwendung, ")
        sqlString.Append("tblHerausgabegenauigkeit.Herausgabegenauigkeit AS Herausgabegenauigkeit, ")
        sqlString.Append("tblQuartiertyp.Quartiertyp AS Quartiertyp, ")
        sqlString.Append("tblStadium.Stadium AS Stadium, ")
        sqlString.Append("tblSubstrat.Substrat AS Substrat, ")
        sqlString.Append("tblSubstratzustand.Substratzustand AS Substratzustand, ")
        ' Traegerbaum comes from the generic tblUserRefList (column ItemValue) under the alias
        ' tblTraegerbaum, not from a dedicated table.
        sqlString.Append("tblTraegerbaum.ItemValue AS Traegerbaum, ")
        sqlString.Append("tblWuchsstelle.Wuchsstelle AS Wuchsstelle, ")
        sqlString.Append("tblAlter.Altersdefinition AS Altersdefinition ")

        ' All the opening parentheses go directly before the base table, so each later ")" closes
        ' one join level.
        sqlString.Append("FROM " & sKlammernLinks & sTableName & " ")
        sqlString.Append("LEFT OUTER JOIN tblKategorie ON " & sTableName & ".ID_Kategorie=tblKategorie.ID_Kategorie ")
        sqlString.Append(sKlammernRechts & "LEFT OUTER JOIN tblToleranz ON " & sTableName & ".ID_Toleranz=tblToleranz.ID_Toleranz ")
        sqlString.Append(sKlammernRechts & "LEFT OUTER JOIN tblBeobachter ON " & sTableName & ".GUID_Beobachter=tblBeobachter.GUID_Beobachter ")
        ' Oracle rejects AS before a table alias, so it gets the alias without AS. This choice
        ' reads _App.Database.DBMS, while the parenthesis choice asks _App.NetObjects.Access.DBMS
        ' for the connection.
        Select Case _App.Database.DBMS
            Case eDBMS.eOracle
                sqlString.Append(sKlammernRechts & "LEFT OUTER JOIN tblBeobachter tblBestimmer ON " & sTableName & ".GUID_Bestimmer=tblBestimmer.GUID_Beobachter ")
                sqlString.Append(sKlammernRechts & "LEFT OUTER JOIN tblBeobachter tblGeprueftVon ON " & sTableName & ".GUID_GeprueftVon=tblGeprueftVon.GUID_Beobachter ")
            Case Else
                sqlString.Append(sKlammernRechts & "LEFT OUTER JOIN tblBeobachter AS tblBestimmer ON " & sTableName & ".GUID_Bestimmer=tblBestimmer.GUID_Beobachter ")
                sqlString.Append(sKlammernRechts & "LEFT OUTER JOIN tblBeobachter AS tblGeprueftVon ON " & sTableName & ".GUID_GeprueftVon=tblGeprueftVon.GUID_Beobachter ")
        End Select
        sqlString.Append(sKlammernRechts & "LEFT OUTER JOIN tblVerhalten ON " & sTableName & ".ID_Verhalten=tblVerhalten.ID_Verhalten ")
        sqlString.Append(sKlammernRechts & "LEFT OUTER JOIN tblReproduktion ON " & sTableName & ".ID_Reproduktion=tblReproduktion.ID_Reproduktion ")
        sqlString.Append(sKlammernRechts & "LEFT OUTER JOIN tblNachweistyp ON " & sTableName & ".ID_Nachweistyp=tblNachweistyp.ID_Nachweistyp ")
        sqlString.Append(sKlammernRechts & "LEFT OUTER JOIN tblHerkunft ON " & sTableName & ".GUID_Herkunft=tblHerkunft.GUID_Herkunft ")
        sqlString.Append(sKlammernRechts & "LEFT OUTER JOIN tblEinheiten ON " & sTableName & ".ID_Einheit=tblEinheiten.ID_Einheit ")
        sqlString.Append(sKlammernRechts & "LEFT OUTER JOIN tblDatenbankherkunft ON " & sTableName & ".GUID_Datenbankherkunft=tblDatenbankherkunft.GUID_Datenbankherkunft ")
        sqlString.Append(sKlammernRechts & "LEFT OUTER JOIN tblQualitaet ON " & sTableName & ".ID_Qualitaet=tblQualitaet.ID_Qualitaet ")
        sqlString.Append(sKlammernRechts & "LEFT OUTER JOIN tblSammlung ON " & sTableName & ".GUID_Sammlung=tblSammlung.GUID_Sammlung ")
        sqlString.Append(sKlammernRechts & "LEFT OUTER JOIN tblSchichten ON " & sTableName & ".ID_Schicht=tblSchichten.ID_Schicht ")
        sqlString.Append(sKlammernRechts & "LEFT OUTER JOIN tblDeckungsgrad ON " & sTableName & ".ID_Deckungsgrad=tblDeckungsgrad.ID_Deckungsgrad ")
        sqlString.Append(sKlammernRechts & "LEFT OUTER JOIN tblAtlas ON " & sTableName & ".GUID_Atlas=tblAtlas.GUID_Atlas ")
        sqlString.Append(sKlammernRechts & "LEFT OUTER JOIN tblHabitat ON " & sTableName & ".ID_Habitat=tblHabitat.ID_Habitat ")
        sqlString.Append(sKlammernRechts & "LEFT OUTER JOIN tblMaterial ON " & sTableName & ".ID_Material=tblMaterial.ID_Material ")
        sqlString.Append(sKlammernRechts & "LEFT OUTER JOIN tblBesatz ON " & sTableName & ".ID_Besatz=tblBesatz.ID_Besatz ")
        sqlString.Append(sKlammernRechts & "LEFT OUTER JOIN tblRevierstatus ON " & sTableName & ".ID_Revierstatus=tblRevierstatus.ID_Revierstatus ")
        sqlString.Append(sKlammernRechts & "LEFT OUTER JOIN tblVerwendung ON " & sTableName & ".ID_Verwendung=tblVerwendung.ID_Verwendung ")
        sqlString.Append(sKlammernRechts & "LEFT OUTER JOIN tblHerausgabegenauigkeit ON " & sTableName & ".ID_Herausgabegenauigkeit=tblHerausgabegenauigkeit.ID_Herausgabegenauigkeit ")
        sqlString.Append(sKlammernRechts & "LEFT OUTER JOIN tblQuartiertyp ON " & sTableName & ".ID_Quartiertyp=tblQuartiertyp.ID_Quartiertyp ")
        sqlString.Append(sKlammernRechts & "LEFT OUTER JOIN tblStadium ON " & sTableName & ".ID_Stadium=tblStadium.ID_Stadium ")
        sqlString.Append(sKlammernRechts & "LEFT OUTER JOIN tblSubstrat ON " & sTableName & ".ID_Substrat=tblSubstrat.ID_Substrat ")
        sqlString.Append(sKlammernRechts & "LEFT OUTER JOIN tblSubstratzustand ON " & sTableName & ".ID_Substratzustand=tblSubstratzustand.ID_Substratzustand ")
        sqlString.Append(sKlammernRechts & "LEFT OUTER JOIN tblWuchsstelle ON " & sTableName & ".ID_Wuchsstelle=tblWuchsstelle.ID_Wuchsstelle ")
        sqlString.Append(sKlammernRechts & "LEFT OUTER JOIN tblAlter ON " & sTableName & ".ID_Alter=tblAlter.ID_Alter ")
        ' The ID_UF=132 filter sits in the ON clause, not in WHERE, so a record with no matching
        ' list entry still returns its row, with Traegerbaum null.
        sqlString.Append(sKlammernRechts & "LEFT OUTER JOIN tblUserRefList tblTraegerbaum ON " & sTableName & ".ID_Traegerbaum=tblTraegerbaum.ID_URef AND tblTraegerbaum.ID_UF=132 ")
        ' The GUID is written into the SQL as a literal, and FormatGUID shapes it for the current
        ' connection's dialect.
        sqlString.Append("WHERE " & sTableName & ".GUID_Daten=" & clsGlobalFunctions.FormatGUID(_GUID_Daten, _App.Database.OLEDBConnection, ",", True))

        ' StringBuilder.Replace changes every occurrence in the finished text, so all 29 joins
        ' become LEFT JOIN for Access in one step.
        Select Case _App.NetObjects.Access.DBMS(_App.Database.OLEDBConnection)
            Case eDBMS.eAccess
                sqlString.Replace("LEFT OUTER JOIN", "LEFT JOIN")
        End Select

        dset = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sqlString.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
        ' Only exactly one row is used. A null dataset, zero rows or several rows leave every text
        ' field as it was. A foreign key with no match yields null from the left join, which NZ
        ' turns into "" before trimming. A record without a habitat, for example, gets _Habitat =
        ' "".
        If Not dset Is Nothing AndAlso dset.Tables(0).Rows.Count = 1 Then
            _Kategorie = clsGlobalFunctions.NZ(dset.Tables(0).Rows(0).Item("Kategorie"), "").ToString.Trim
            _Toleranz = clsGlobalFunctions.NZ(dset.Tables(0).Rows(0).Item("Toleranz"), "").ToString.Trim
            _Beobachter = clsGlobalFunctions.NZ(dset.Tables(0).Rows(0).Item("Beobachter"), "").ToString.Trim
            _Bestimmer = clsGlobalFunctions.NZ(dset.Tables(0).Rows(0).Item("Bestimmer"), "").ToString.Trim
            _GeprueftVon = clsGlobalFunctions.NZ(dset.Tables(0).Rows(0).Item("GeprueftVon"), "").ToString.Trim
            _Verhalten = clsGlobalFunctions.NZ(dset.Tables(0).Rows(0).Item("Verhalten"), "").ToString.Trim
            _Reproduktion = clsGlobalFunctions.NZ(dset.Tables(0).Rows(0).Item("Reproduktion"), "").ToString.Trim
            _Nachweistyp = clsGlobalFunctions.NZ(dset.Tables(0).Rows(0).Item("Nachweistyp"), "").ToString.Trim
            _Herkunft = clsGlobalFunctions.NZ(dset.Tables(0).Rows(0).Item("Herkunft"), "").ToString.Trim
            _Einheit = clsGlobalFunctions.NZ(dset.Tables(0).Rows(0).Item("Einheit"), "").ToString.Trim
            _Datenbankherkunft = clsGlobalFunctions.NZ(dset.Tables(0).Rows(0).Item("Datenbankherkunft"), "").ToString.Trim
            _Sammlung = clsGlobalFunctions.NZ(dset.Tables(0).Rows(0).Item("Sammlung"), "").ToString.Trim
            _Qualitaet = clsGlobalFunctions.NZ(dset.Tables(0).Rows(0).Item("Qualitaet"), "").ToString.Trim
            _Schicht = clsGlobalFunctions.NZ(dset.Tables(0).Rows(0).Item("Schicht"), "").ToString.Trim
            _Deckungsgrad = clsGlobalFunctions.NZ(dset.Tables(0).Rows(0).Item("Deckungsgrad"), "").ToString.Trim
            _Atlas = clsGlobalFunctions.NZ(dset.Tables(0).Rows(0).Item("Atlas"), "").ToString.Trim
            _Habitat = clsGlobalFunctions.NZ(dset.Tables(0).Rows(0).Item("Habitat"), "").ToString.Trim
            _Material = clsGlobalFunctions.NZ(dset.Tables(0).Rows(0).Item("Material"), "").ToString.Trim
            _Besatz = clsGlobalFunctions.NZ(dset.Tables(0).Rows(0).Item("Besatz"), "").ToString.Trim
            _Revierstatus = clsGlobalFunctions.NZ(dset.Tables(0).Rows(0).Item("Revierstatus"), "").ToString.Trim
            _Verwendung = clsGlobalFunctions.NZ(dset.Tables(0).Rows(0).Item("Verwendung"), "").ToString.Trim
            _Herausgabegenauigkeit = clsGlobalFunctions.NZ(dset.Tables(0).Rows(0).Item("Herausgabegenauigkeit"), "").ToString.Trim
            _Quartiertyp = clsGlobalFunctions.NZ(dset.Tables(0).Rows(0).Item("Quartiertyp"), "").ToString.Trim
            _Stadium = clsGlobalFunctions.NZ(dset.Tables(0).Rows(0).Item("Stadium"), "").ToString.Trim
            _Substrat = clsGlobalFunctions.NZ(dset.Tables(0).Rows(0).Item("Substrat"), "").ToString.Trim
            _Substratzustand = clsGlobalFunctions.NZ(dset.Tables(0).Rows(0).Item("Substratzustand"), "").ToString.Trim
            _Traegerbaum = clsGlobalFunctions.NZ(dset.Tables(0).Rows(0).Item("Traegerbaum"), "").ToString.Trim
            _Wuchsstelle = clsGlobalFunctions.NZ(dset.Tables(0).Rows(0).Item("Wuchsstelle"), "").ToString.Trim
            _Alter = clsGlobalFunctions.NZ(dset.Tables(0).Rows(0).Item("Altersdefinition"), "").ToString.Trim
        End If
        ' The dataset is disposed right after its values are copied, because only the strings in
        ' the fields are kept.
        If Not dset Is Nothing Then dset.Dispose() : dset = Nothing
        _IsJoinDataFilled = True
    End Sub

    ''' <summary>
    ''' The check uses Trim, so a GUID of only spaces counts as empty here and leaves
    ''' _IsDetailDataFilled False for a later try.
    ''' </summary>
    Private Sub FillDetailData()
        If _IsDetailDataFilled Then Exit Sub

        If _GUID_Daten.Trim = "" Then Exit Sub
        If _App.Database.OLEDBConnection.State = ConnectionState.Closed Then _App.Database.OLEDBConnection.Open()

        ' Only dummy species load a detail. For any other species _Detail_DummyArt keeps its
        ' value, and the method is still marked as filled.
        If _App.NetObjects.Functions.IsDummyArt(_ID_Art) Then
            Dim oDetail As clsDetail

            ' The GUID is passed in standard format together with the fixed argument 3 and the
            ' record's category ID. The value read is taken from the new object's Wert.
            oDetail = New clsDetail(_App, clsGlobalFunctions.FormatGUID_Std(_GUID_Daten), 3, _ID_Kategorie)
            _Detail_DummyArt = oDetail.Wert
        End If

        _IsDetailDataFilled = True
        ' After loading, the details count as unchanged, which clears any change flag set before
        ' the load.
        _HasChanges_Details = False
    End Sub


    ''' <summary>
    ''' Returns True only when the text parses and yields a positive year. In that case Datum is
    ''' cleared and the year/month pair is set instead. In every False case no property is touched.
    ''' </summary>
    Public Function SetMonatJahrFromText(ByVal sText As String) As Boolean
        Dim iMonat, iJahr As Integer

        ' Both start at 0, so if the parser reports success but leaves the year untouched, the
        ' iJahr > 0 check still fails.
        iMonat = 0
        iJahr = 0
        If clsGlobalFunctions.GetMonatJahrFromText(sText, iMonat, iJahr) Then
            If iJahr > 0 Then
                Datum = Nothing
                Jahr = iJahr
                ' A parsed month of 7 with a positive year sets Monat = 7. A month of 0 means year
                ' only, so Monat is set to Nothing, and a month stored earlier is not kept.
                If iMonat > 0 Then
                    Monat = iMonat
                Else
                    Monat = Nothing
                End If
                Return True
            Else
                ' The text parsed but gave no positive year. False is returned before Datum is
                ' cleared, so the stored date stays as it was.
                Return False
            End If
        Else
            Return False
        End If
    End Function


#End Region
End Class
