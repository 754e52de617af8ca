' Loads the records for one ring number, or for a caller-supplied filter, from tblDaten joined to
' its lookup and detail tables, and keeps the result as a cached DataSet. The Dataset property
' fills the cache on first read through FillDataset. The Application, Ringnummer and WhereClause
' setters and ResetDataset set it back to Nothing, so the next read queries again. FillDataset
' adapts the SQL text to the connection's DBMS, then fills three display columns from their code
' columns row by row. The constructor sets up the standard and full field lists and the caption
' map that callers use to choose and label columns. GetDBMSFieldName and ColumnCaption translate
' column names for a given DBMS or for display.
Imports System.Collections.Generic
Imports System.Text
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Public Class clsBatBaseDataset
    ''' <summary>
    ''' Cached query result; Nothing means it must be rebuilt, and each input that changes the query
    ''' clears it.
    ''' </summary>
    Private _Dataset As DataSet
    ''' <summary>
    ''' Held without dots or spaces, so "A 12.345" and "A12345" are treated as the same ring number.
    ''' </summary>
    Private _Ringnummer As String = ""
    Private _WhereClause As String = ""
    Private _App As clsApplication
    Private _AdditionalFields As New NORNERIO.Standard.BaseClasses.clsCollection
    Private _AllFields As New NORNERIO.Standard.BaseClasses.clsCollection
    Private _StdFields As New NORNERIO.Standard.BaseClasses.clsCollection

    ''' <summary>
    ''' Maps column names to display captions; ColumnCaption returns a name without an entry
    ''' unchanged.
    ''' </summary>
    Private _ColumnCaption As New Dictionary(Of String, String)
    Public ReadOnly Property ColumnCaptions() As Dictionary(Of String, String)
        Get
            Return _ColumnCaption
        End Get
    End Property

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            ' Clears the cache on every assignment, even of the same object, because the new
            ' application may point at a different connection.
            _App = value
            _Dataset = Nothing
        End Set
    End Property

    Public Property Ringnummer() As String
        Get
            Return _Ringnummer
        End Get
        Set(ByVal value As String)
            ' Compares the normalized value, so setting the same ring in another spelling, e.g.
            ' "12.345" after "12345", keeps the cached DataSet.
            If value.Replace(".", "").Replace(" ", "").Trim <> _Ringnummer Then
                _Ringnummer = value.Replace(".", "").Replace(" ", "").Trim
                _Dataset = Nothing

            End If
        End Set
    End Property

    Public Property WhereClause() As String
        Get
            Return _WhereClause
        End Get
        Set(ByVal value As String)
            ' Compares after trimming, so adding only surrounding spaces to the same clause keeps
            ' the cached DataSet.
            If value.Trim <> _WhereClause Then
                _WhereClause = value.Trim
                _Dataset = Nothing
            End If
        End Set
    End Property

    ''' <summary>
    ''' Default property, so instance("Datum") returns True because Datum is one of the standard
    ''' fields set in SetStdFields.
    ''' </summary>
    Default Public ReadOnly Property IsFieldInStdFields(ByVal Fieldname As String) As Boolean
        Get
            Return _StdFields.Contains(Fieldname)
        End Get
    End Property


    Public ReadOnly Property IsFieldInAdditionalFields(ByVal Fieldname As String) As Boolean
        Get
            Return _AdditionalFields.Contains(Fieldname)
        End Get
    End Property

    Public ReadOnly Property AllFields() As Microsoft.VisualBasic.Collection
        Get
            Return _AllFields.SortedCollection
        End Get
    End Property

    Public ReadOnly Property StdFields() As Microsoft.VisualBasic.Collection
        Get
            Return _StdFields.SortedCollection
        End Get
    End Property

    Public ReadOnly Property AdditionalFields() As Microsoft.VisualBasic.Collection
        Get
            Return _AdditionalFields.SortedCollection
        End Get
    End Property

    ''' <summary>
    ''' Merges standard and additional fields through a SortedList keyed by name, so the result
    ''' comes out in key order; a name present in both collections makes SortedList.Add throw.
    ''' </summary>
    Public ReadOnly Property DatasetFields() As Microsoft.VisualBasic.Collection
        Get
            Dim r As New Microsoft.VisualBasic.Collection
            Dim sList As New SortedList

            For Each sValue As String In _StdFields.Collection
                sList.Add(sValue, sValue)
            Next
            For Each sValue As String In _AdditionalFields.Collection
                sList.Add(sValue, sValue)
            Next

            For Each item As DictionaryEntry In sList
                r.Add(item.Value)
            Next

            Return r

        End Get
    End Property

    Public ReadOnly Property Dataset() As Data.DataSet
        Get
            ' Lazy fill: the first read after construction or after any reset runs the query.
            If _Dataset Is Nothing Then
                FillDataset()
            End If
            Return _Dataset
        End Get
    End Property

    Public Sub New(ByVal Application As clsApplication, ByVal Ringnummer As String)
        _App = Application
        ' Same normalization as the Ringnummer setter; no query runs here, only on the first
        ' Dataset read.
        _Ringnummer = Ringnummer.Replace(".", "").Replace(" ", "").Trim
        SetStdFields()
        SetAllFields()
    End Sub

    Public Sub FillDataset()
        Dim SQL As New StringBuilder
        Dim sPefix As String = ""
        Dim sSuffix As String = ""
        ' Access needs each extra join wrapped in parentheses. The FROM gets 14 "(" and each of
        ' the 14 joins after the first is preceded by one ")", matching the 15 joins below. SQL
        ' Server and a missing connection leave both strings empty.
        If _App.Database.OLEDBConnection IsNot Nothing Then
            Select Case _App.NetObjects.Access.DBMS(_App.Database.OLEDBConnection)
                Case eDBMS.eAccess
                    sPefix = "((((((((((((((" '14 "("
                    sSuffix = ")" '1 ")"
                Case eDBMS.eSQLServer
            End Select
        End If
        ' The empty literals Quadrant, UnklareMeldung and Geschlecht are placeholder columns,
        ' filled from MTBQ, ID_UnklareMeldung and ID_Geschlecht after the query returns.
        SQL.Append("SELECT tblDaten.GUID_Daten AS GUID_Daten,tblDaten.Ringnummer AS Ringnummer,tblDaten.GUID_Beobachter AS GUID_Beobachter,tblDaten.GUID_Ort AS GUID_Ort,")
        SQL.Append("tblDaten.Ortsbezeichnung AS Ortsbezeichnung,tblDaten.ID_Art AS ID_Art,tblDaten.xWGS84 AS xWGS84,tblDaten.yWGS84 AS yWGS84,MTB AS MTB,MTBQ AS MTBQ,'' AS Quadrant,")
        SQL.Append("tblDaten.Datum AS Datum,tblDaten.Masse AS Masse,tblDaten.LenUnterarm AS LenUnterarm,tblDaten.Len5Finger AS Len5Finger,tblDaten.Bemerkung AS Bemerkung,")
        SQL.Append("tblDaten.ID_Reproduktion AS ID_Reproduktion,tblDaten.ID_Nachweistyp AS ID_Nachweistyp,tblDaten.ID_Habitat AS ID_Habitat,tblDaten.ID_Quartiertyp AS ID_Quartiertyp,")
        SQL.Append("tblDaten.ID_Verhalten AS ID_Verhalten,tblDaten.ID_FundTyp AS ID_FundTyp,tblDaten.ID_Alter AS ID_Alter, tblDaten.ID_Qualitaet AS ID_Qualitaet,")
        SQL.Append("tblDaten.Monat AS Monat,tblDaten.Jahr AS Jahr,tblDaten.Region AS Region,")
        SQL.Append("tblDatenZusatz.Lebensalter AS Lebensalter,tblDatenZusatz.ID_UnklareMeldung AS ID_UnklareMeldung,'' AS UnklareMeldung,tblDatenZusatz.Flag_Publiziert AS Flag_Publiziert,tblDatenZusatz.Flag_Benachrichtigt AS Flag_Benachrichtigt,")
        SQL.Append("tblDatenZusatz.Aktenzeichen AS Aktenzeichen,tblDatenZusatz.Zeitdifferenz AS Zeitdifferenz,tblDatenZusatz.Tagesdifferenz AS Tagesdifferenz,tblDatenZusatz.Flugstrecke AS Flugstrecke,")
        SQL.Append("tblDatenZusatz.Flugrichtung AS Flugrichtung,tblDatenZusatz.wwZeitdifferenz AS wwZeitdifferenz,tblDatenZusatz.wwTagesdifferenz AS wwTagesdifferenz,tblDatenZusatz.wwFlugstrecke AS wwFlugstrecke,")
        SQL.Append("tblDatenZusatz.wwFlugrichtung AS wwFlugrichtung,tblDatenZusatz.ID_Verletzung AS ID_Verletzung,tblDatenZusatz.ID_Koerperseite AS ID_Koerperseite,tblDatenZusatz.ID_Geschlecht AS ID_Geschlecht,")
        SQL.Append("tblDatenZusatz.ID_AktuellerZustand AS ID_AktuellerZustand,tblDatenZusatz.ID_Biotop AS ID_Biotop,'' AS Geschlecht,")
        SQL.Append("tblArten.Art_Deutsch AS Art_Deutsch,tblArten.Art_Wissenschaftlich AS Art_Wissenschaftlich,tblArten.Autor AS Autor,")
        SQL.Append("tblBeobachter.Beobachter AS Beobachter,tblBeobachter.GUID_Ansprechberinger AS GUID_Ansprechberinger,")
        SQL.Append("tblAnsprechberinger.Beobachter AS Ansprechberinger,")
        SQL.Append("tblVerhalten.Verhalten AS Verhalten,")
        SQL.Append("tblReproduktion.Reproduktion AS Reproduktion,")
        SQL.Append("tblNachweistyp.Nachweistyp AS Nachweistyp,")
        SQL.Append("tblHabitat.Habitat AS Habitat,")
        SQL.Append("tblQuartiertyp.Quartiertyp AS Quartiertyp,")
        SQL.Append("tblVerletzung.ItemValue AS Verletzung,")
        SQL.Append("tblKoerperseite.ItemValue AS Koerperseite,")
        SQL.Append("tblBiotop.ItemValue AS Biotop,")
        SQL.Append("tblQualitaet.Qualitaet AS Qualitaet,")
        SQL.Append("tblAktuellerZustand.ItemValue AS AktuellerZustand,")
        ' Correlated subquery counting the tblKorrekturInformationen rows that belong to each
        ' record.
        SQL.Append("(SELECT COUNT(*) FROM tblKorrekturInformationen WHERE tblKorrekturInformationen.GUID_Daten=tblDaten.GUID_Daten) AS CountFehler")
        SQL.Append(" FROM " & sPefix & "tblDaten ")
        SQL.Append("LEFT OUTER JOIN tblKategorie ON tblDaten.ID_Kategorie=tblKategorie.ID_Kategorie ")
        SQL.Append(sSuffix & "LEFT OUTER JOIN tblArten ON tblDaten.ID_Art=tblArten.ID_Art ")
        SQL.Append(sSuffix & "LEFT OUTER JOIN tblBeobachter ON tblDaten.GUID_Beobachter=tblBeobachter.GUID_Beobachter ")
        ' tblBeobachter is joined a second time under the alias tblAnsprechberinger to turn the
        ' observer's GUID_Ansprechberinger into a name.
        SQL.Append(sSuffix & "LEFT OUTER JOIN tblBeobachter tblAnsprechberinger ON tblBeobachter.GUID_Ansprechberinger=tblAnsprechberinger.GUID_Beobachter ")
        SQL.Append(sSuffix & "LEFT OUTER JOIN tblVerhalten ON tblDaten.ID_Verhalten=tblVerhalten.ID_Verhalten ")
        SQL.Append(sSuffix & "LEFT OUTER JOIN tblReproduktion ON tblDaten.ID_Reproduktion=tblReproduktion.ID_Reproduktion ")
        SQL.Append(sSuffix & "LEFT OUTER JOIN tblNachweistyp ON tblDaten.ID_Nachweistyp=tblNachweistyp.ID_Nachweistyp ")
        SQL.Append(sSuffix & "LEFT OUTER JOIN tblHabitat ON tblDaten.ID_Habitat=tblHabitat.ID_Habitat ")
        SQL.Append(sSuffix & "LEFT OUTER JOIN tblQuartiertyp ON tblDaten.ID_Quartiertyp=tblQuartiertyp.ID_Quartiertyp ")
        SQL.Append(sSuffix & "LEFT OUTER JOIN tblQualitaet ON tblDaten.ID_Qualitaet=tblQualitaet.ID_Qualitaet ")
        SQL.Append(sSuffix & "LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten=tblDatenZusatz.GUID_Daten ")
        ' tblUserRefList is joined four times under different aliases, once for each lookup ID
        ' held in tblDatenZusatz.
        SQL.Append(sSuffix & "LEFT OUTER JOIN tblUserRefList tblVerletzung ON tblDatenZusatz.ID_Verletzung=tblVerletzung.ID_URef ")
        SQL.Append(sSuffix & "LEFT OUTER JOIN tblUserRefList tblKoerperseite ON tblDatenZusatz.ID_Koerperseite=tblKoerperseite.ID_URef ")
        SQL.Append(sSuffix & "LEFT OUTER JOIN tblUserRefList tblAktuellerZustand ON tblDatenZusatz.ID_AktuellerZustand=tblAktuellerZustand.ID_URef ")
        SQL.Append(sSuffix & "LEFT OUTER JOIN tblUserRefList tblBiotop ON tblDatenZusatz.ID_Biotop=tblBiotop.ID_URef ")
        ' Every query is limited to ID_AddIn 13; the optional filters below are ANDed onto this
        ' condition.
        SQL.Append("WHERE ID_AddIn=13 ")
        If _WhereClause.Trim <> "" Then
            ' The caller's clause is wrapped in parentheses so an OR inside it stays within its
            ' own condition instead of bypassing the ID_AddIn and ring filters.
            SQL.Append("AND (" & _WhereClause & ") ")
        End If
        If _Ringnummer.Trim <> "" Then
            ' Single quotes are doubled to keep the string literal intact; a ring number also
            ' limits rows to ID_FundTyp 542.
            SQL.Append("AND Ringnummer='" & _Ringnummer.Replace("'", "''") & "' AND ID_FundTyp=" & 542 & " ")
        End If

        If _WhereClause.Trim = "" AndAlso _Ringnummer.Trim = "" Then
            ' With neither filter set, a ring number cannot equal both 'A' and 'B', so the query
            ' returns no rows but still yields a table with all columns.
            SQL.Append("AND Ringnummer='A' AND Ringnummer='B' ")
        End If
        SQL.Append(" ORDER BY Datum")


        If _App.Database.OLEDBConnection IsNot Nothing Then
            Select Case _App.NetObjects.Access.DBMS(_App.Database.OLEDBConnection)
                Case eDBMS.eAccess
                    ' Applied to the whole text after it is built, since Access takes the LEFT
                    ' JOIN spelling.
                    SQL.Replace("LEFT OUTER JOIN", "LEFT JOIN")
                Case eDBMS.eSQLServer
            End Select
        End If

        ' Tables(0) holds the joined rows that the loop below fills in.
        _Dataset = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQL.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

        For Each Row As DataRow In _Dataset.Tables(0).Rows
            ' Values that match no case, including NZ's 0 default, leave an empty text in the
            ' placeholder column.
            Select Case NZ(Row("ID_Geschlecht"), 0)
                Case clsEnums.eGeschlecht.Maennlich
                    Row("Geschlecht") = "männlich"
                Case clsEnums.eGeschlecht.Weiblich
                    Row("Geschlecht") = "weiblich"
                Case clsEnums.eGeschlecht.Unbekannt
                    Row("Geschlecht") = "unbekannt"
                Case Else
                    Row("Geschlecht") = ""
            End Select
            ' MTBQ 1 to 4 names the map quarter, e.g. MTBQ 3 gives "SW".
            Select Case NZ(Row("MTBQ"), 0)
                Case 1
                    Row("Quadrant") = "NW"
                Case 2
                    Row("Quadrant") = "NO"
                Case 3
                    Row("Quadrant") = "SW"
                Case 4
                    Row("Quadrant") = "SO"
                Case Else
                    Row("Quadrant") = ""
            End Select
            ' Codes 1 to 3 become a readable text, e.g. ID_UnklareMeldung 2 gives "Ort unklar".
            Select Case NZ(Row("ID_UnklareMeldung"), 0)
                Case 1
                    Row("UnklareMeldung") = "Zeit unklar"
                Case 2
                    Row("UnklareMeldung") = "Ort unklar"
                Case 3
                    Row("UnklareMeldung") = "Sonstiges unklar"
                Case Else
                    Row("UnklareMeldung") = ""
            End Select
        Next Row
    End Sub

    ''' <summary>
    ''' Forces the next Dataset read to run FillDataset again, e.g. after the database content has
    ''' changed.
    ''' </summary>
    Public Sub ResetDataset()
        _Dataset = Nothing
    End Sub

    Private Sub SetStdFields()
        ' Also empties the additional fields, so the standard list starts as the only selected
        ' set.
        _StdFields.Clear()
        _AdditionalFields.Clear()
        _StdFields.AddItemsToCollection("Datum,Ortsbezeichnung,Beobachter,xWGS84,yWGS84,Art_Deutsch,Art_Wissenschaftlich,Bemerkung", ",")
    End Sub

    Private Sub SetAllFields()
        _AllFields.Clear()
        ' Builds the column names offered to callers through AllFields, added in several
        ' comma-separated batches.
        _AllFields.AddItemsToCollection("GUID_Daten,Ringnummer,GUID_Beobachter,GUID_Ansprechberinger,Beobachter,Ansprechberinger,GUID_Ort,Ortsbezeichnung,ID_Art,xWGS84,yWGS84,MTB,MTBQ,Quadrant", ",")
        _AllFields.AddItemsToCollection("Datum,Masse,LenUnterarm,Bemerkung,ID_Reproduktion,Reproduktion,ID_Nachweistyp,Nachweistyp,ID_Habitat,Habitat,ID_Quartiertyp,Quartiertyp,", ",")
        _AllFields.AddItemsToCollection("ID_Verhalten,Zustand,Lebensalter,ID_UnklareMeldung,UnklareMeldung,Flag_Publiziert,Flag_Benachrichtigt,Aktenzeichen,Len5Finger", ",")
        _AllFields.AddItemsToCollection("Zeitdifferenz,Tagesdifferenz,Flugstrecke,Flugrichtung", ",")
        _AllFields.AddItemsToCollection("wwZeitdifferenz,wwTagesdifferenz,wwFlugstrecke,wwFlugrichtung", ",")
        _AllFields.AddItemsToCollection("ID_Verletzung,ID_Koerperseite,ID_AktuellerZustand,ID_Geschlecht,ID_Biotop", ",")
        _AllFields.AddItemsToCollection("Verletzung,Koerperseite,AktuellerZustand,Geschlecht,Biotop", ",")
        _AllFields.AddItemsToCollection("Art_Deutsch,Art_Wissenschaftlich,Autor,Monat,Jahr,Verhalten,Region,CountFehler,ID_Qualitaet,Qualitaet", ",")


        ' Cleared first because Dictionary.Add throws on a key already present.
        _ColumnCaption.Clear()
        _ColumnCaption.Add("Art_Deutsch", "Art Deutsch")
        _ColumnCaption.Add("Art_Wissenschaftlich", "Art Wissenschaftlich")
        _ColumnCaption.Add("BatBaseBiotop", "BatBase Biotop")
        _ColumnCaption.Add("Koerperseite", "Körperseite")
        _ColumnCaption.Add("Masse", "Gewicht")
        _ColumnCaption.Add("LenUnterarm", "Länge Unterarm")
        _ColumnCaption.Add("Len5Finger", "Länge 5. Finger")
        _ColumnCaption.Add("AktuellerZustand", "Aktueller Zustand")
        _ColumnCaption.Add("UnklareMeldung", "Unklare Meldung")
        _ColumnCaption.Add("wwZeitdifferenz", "Zeitdifferenz (Wiederfund)")
        _ColumnCaption.Add("wwTagesdifferenz", "Tagesdifferenz (Wiederfund)")
        _ColumnCaption.Add("wwFlugstrecke", "Flugstrecke (Wiederfund)")
        _ColumnCaption.Add("wwFlugrichtung", "Flugrichtung (Wiederfund)")
        _ColumnCaption.Add("CountFehler", "Anzahl Fehler")
        _ColumnCaption.Add("Qualitaet", "Qualität")

    End Sub

    Public Function GetDBMSFieldName(ByVal sField As String) As String
        If _App.Database.OLEDBConnection IsNot Nothing Then
            Select Case _App.NetObjects.Access.DBMS(_App.Database.OLEDBConnection)
                Case eDBMS.eAccess

                Case eDBMS.eSQLServer
                    ' On SQL Server, names over 29 characters are cut to 28 characters plus "_",
                    ' e.g. a 35-character name becomes 29 characters; a 29-character name is left
                    ' alone. Access and a missing connection return the name unchanged.
                    If sField.Length > 29 Then
                        sField = sField.Substring(0, 28) & "_"
                    End If
            End Select
        Else
            Return sField
        End If
        Return sField
    End Function

    ''' <summary>
    ''' Falls back to the column name itself, e.g. "Datum" has no entry and is returned as "Datum".
    ''' </summary>
    Public Function ColumnCaption(ByVal ColumnName As String) As String
        If _ColumnCaption.ContainsKey(ColumnName) Then
            Return _ColumnCaption(ColumnName)
        Else
            Return ColumnName
        End If
    End Function
End Class
