' Copies FFH assessment records for one place from a source year to a target year, and checks
' whether a geometry record exists for a place GUID or a place name. Each copy method first
' deletes the target-year records that match the same keys. It then reads the source-year rows,
' joined to their KBS table to get a JahrVon/JahrBis validity range, and skips rows whose range
' excludes the target year. For each remaining row it builds one INSERT statement column by
' column. Every statement runs on App.Database's connection and transaction, so deletions and
' inserts commit or roll back with the caller's transaction.
Imports System.Text
Imports System.Data.OleDb
Imports Microsoft.Win32
Imports System.Web
Imports Newtonsoft.Json

Imports System.Math

Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums

Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Checksums
Imports ICSharpCode.SharpZipLib.GZip

Imports System.Diagnostics.Eventing
Imports System.Security.Cryptography
Imports System.Xml.Serialization


Partial Public Class clsFunctions

  ''' <summary>
  ''' Returns the number of LRT assessment rows inserted, or 0 when any argument is zero, blank or
  ''' Nothing. Both years are first mapped through GetFFHDataPeriodEndJahr, and those mapped years
  ''' drive the delete, the read and the stored Jahr value.
  ''' </summary>
  Public Function Copy_tblFFHLRTBewertungen(ByVal App As clsApplication, ByVal ID_LRT As Integer, ByVal GUID_Ort As String, ByVal Jahr_Source As Integer, ByVal Jahr_Target As Integer) As Integer
    Dim reader_LRTBewertungen As DataSet = Nothing
    Dim reader_LRTBewertungenArten As DataSet = Nothing
    Dim strSQL As New StringBuilder
    Dim x As Integer = 0
    Dim value As String = ""
    Dim JahrSource As Integer
    Dim JahrTarget As Integer
    Dim DateNow As String = ""
    Dim result As Integer = 0
    Dim GUID_Kopie As String = ""
    Dim GUID_Nochnichtkopiert As String

    If App Is Nothing Then Return 0
    If ID_LRT = 0 Then Return 0
    If GUID_Ort.Trim() = "" Then Return 0
    If Jahr_Source = 0 Then Return 0
    If Jahr_Target = 0 Then Return 0

    JahrSource = Jahr_Source
    JahrTarget = Jahr_Target

    JahrSource = GetFFHDataPeriodEndJahr(JahrSource)
    JahrTarget = GetFFHDataPeriodEndJahr(JahrTarget)
    ' If both years map to the same period end year, the method returns before anything is
    ' deleted, so the source records are never wiped by copying onto themselves.
    If JahrSource = JahrTarget Then Return 0

    ' The timestamp literal is formatted once, so every copied row gets the same create, change
    ' and insert date.
    DateNow = FormatDate(Now(), App.Database.OLEDBConnection, False)


    'tblFFHLRTBewertungArten und tblFFHLRTBewertung löschen
    App.NetObjects.Access.Execute(App.Database.OLEDBConnection, "DELETE FROM tblFFHLRTBewertungArten WHERE GUID_Bewertung IN (SELECT GUID_Bewertung FROM tblFFHLRTBewertung WHERE ID_LRT=" & CStr(ID_LRT) & " AND GUID_Ort=" & FormatGUID(GUID_Ort, App.Database.OLEDBConnection, ",", True) & " AND Jahr=" & CStr(JahrTarget) & ")", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True)
    ' The parent rows are deleted after the child rows because the child delete finds its rows
    ' through a subquery on these parents. Reversing the order would leave that subquery empty and
    ' the child rows in place.
    App.NetObjects.Access.Execute(App.Database.OLEDBConnection, "DELETE FROM tblFFHLRTBewertung WHERE ID_LRT=" & CStr(ID_LRT) & " AND GUID_Ort=" & FormatGUID(GUID_Ort, App.Database.OLEDBConnection, ",", True) & " AND Jahr=" & CStr(JahrTarget), App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True)

    ' The LEFT OUTER JOIN keeps assessments that have no tblFFHKBSLRT row. Their JahrVon and
    ' JahrBis come back as NULL, NZ turns them into 0, and the range check then lets them through.
    reader_LRTBewertungen = App.NetObjects.Access.GetDataSet(App.Database.OLEDBConnection, "SELECT tblFFHLRTBewertung.*, tblFFHKBSLRT.JahrVon AS JahrVon, tblFFHKBSLRT.JahrBis AS JahrBis FROM tblFFHLRTBewertung LEFT OUTER JOIN tblFFHKBSLRT ON tblFFHLRTBewertung.ID_KBSLRT=tblFFHKBSLRT.ID_KBSLRT WHERE tblFFHLRTBewertung.ID_LRT=" & CStr(ID_LRT) & " AND tblFFHLRTBewertung.GUID_Ort=" & FormatGUID(GUID_Ort, App.Database.OLEDBConnection, ",", True) & " AND tblFFHLRTBewertung.Jahr=" & CStr(JahrSource), App.Database.CommandTimeOut, False, App.Database.OLEDBTransaction, True, 0)
    ' When no dataset is returned, the method returns 0 even though the target-year rows have
    ' already been deleted.
    If reader_LRTBewertungen Is Nothing Then Return 0

    Try
      For Each Row_LRTBewertungen As DataRow In reader_LRTBewertungen.Tables(0).Rows
        ' The range check uses the unmapped Jahr_Target. For example, with JahrVon 2010, JahrBis
        ' 2015 and target 2018, the first test passes because 2018 is not before 2010, and the
        ' next line skips the row because 2018 is after 2015.
        If Not (NZ(Row_LRTBewertungen("JahrVon"), 0) > 0 AndAlso Jahr_Target < NZ(Row_LRTBewertungen("JahrVon"), 0)) Then
          If NZ(Row_LRTBewertungen("JahrBis"), 0) > 0 AndAlso Jahr_Target > NZ(Row_LRTBewertungen("JahrBis"), 0) Then Continue For


          ' The source GUID is kept so that the species links of this assessment can be read after
          ' the new row is inserted.
          GUID_Nochnichtkopiert = Row_LRTBewertungen("GUID_Bewertung").ToString
          ' The new GUID is formatted as a SQL literal once, so the parent INSERT and every child
          ' INSERT carry exactly the same value.
          GUID_Kopie = FormatGUID(Guid.NewGuid.ToString, App.Database.OLEDBConnection, ",", True)

          strSQL.Clear() : strSQL.Append("INSERT INTO tblFFHLRTBewertung (")
          x = 0
          ' The column list takes every column of the result except the two joined range columns.
          ' The value loop below must skip the same two columns in the same order, or the counts
          ' will not line up.
          For Each Col As DataColumn In reader_LRTBewertungen.Tables(0).Columns
            Select Case Col.ColumnName.ToLower().Trim()
              ' Column names are lowercased before matching, so each Case compares against the
              ' lowercased literal, for example "jahrvon".
              Case "JahrVon".ToLower() : Continue For
              Case "JahrBis".ToLower() : Continue For
              Case Else
                If x = 0 Then
                  strSQL.Append(Col.ColumnName)
                Else
                  strSQL.Append("," & Col.ColumnName)
                End If
                x += 1
            End Select
          Next
          strSQL.Append(") VALUES (")

          x = 0
          For Each Col As DataColumn In reader_LRTBewertungen.Tables(0).Columns
            Select Case Col.ColumnName.ToLower().Trim()
              Case "JahrVon".ToLower() : Continue For
              Case "JahrBis".ToLower() : Continue For
              Case "ID_Bewertung".ToLower().Trim()
                ' The new key is the current maximum plus one, read inside the same transaction.
                ' After each insert the next row sees the higher maximum, so a maximum of 41 gives
                ' 42 and then 43.
                value = CInt(App.NetObjects.Access.DMax(App.Database.OLEDBConnection, "ID_Bewertung", "tblFFHLRTBewertung", "", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True)) + 1

              Case "GUID_Bewertung".ToLower().Trim()
                value = GUID_Kopie

              Case "Jahr".ToLower().Trim()
                ' The target's period end year is written, the same year that deletion and reading
                ' above use.
                value = CStr(JahrTarget)

              Case "Date_Create".ToLower().Trim(), "Date_Changed".ToLower().Trim(), "Date_Insert".ToLower().Trim()
                value = DateNow

              ' Service upload and download dates are cleared to NULL and Flag_Service is set to
              ' false instead of being copied from the source row.
              Case "Date_Service_Upload".ToLower().Trim(), "Date_Service_Download".ToLower().Trim()
                value = "NULL"
              Case "Flag_Service".ToLower().Trim()
                value = FormatBoolean(False, App.Database.OLEDBConnection)
              Case Else
                ' A NULL Boolean becomes 0. Every other NULL becomes the literal NULL.
                If Row_LRTBewertungen(Col.ColumnName) Is DBNull.Value Then
                  Select Case Col.DataType.Name.ToLower()
                    Case "Boolean".ToLower() : value = 0
                    Case Else : value = "NULL"
                  End Select
                Else
                  Select Case Col.DataType.Name.ToLower()
                    ' Numbers go through ToString with commas replaced by dots, so a culture with
                    ' a decimal comma still gives valid SQL. For example, 3,5 becomes 3.5.
                    Case "Int".ToLower(), "Int32".ToLower() : value = Row_LRTBewertungen(Col.ColumnName).ToString.Replace(",", ".")
                    Case "Double".ToLower(), "Single".ToLower() : value = Row_LRTBewertungen(Col.ColumnName).ToString.Replace(",", ".")
                    Case "guid".ToLower() : value = FormatGUID(Row_LRTBewertungen(Col.ColumnName).ToString, App.Database.OLEDBConnection, ",", True)
                    Case "Boolean".ToLower() : value = FormatBoolean(CBool(NZ(Row_LRTBewertungen(Col.ColumnName), 0)), App.Database.OLEDBConnection)
                    ' All other types, dates included, are written as quoted text with single
                    ' quotes doubled. For example, it's becomes 'it''s'.
                    Case Else : value = "'" & Row_LRTBewertungen(Col.ColumnName).ToString.Replace("'", "''") & "'"
                  End Select
                End If
            End Select

            ' The counter x only adds a comma before every value after the first. It restarts at 0
            ' for each row.
            If x = 0 Then
              strSQL.Append(value)
            Else
              strSQL.Append("," & value)
            End If
            x += 1
          Next
          strSQL.Append(")")
          App.NetObjects.Access.Execute(App.Database.OLEDBConnection, strSQL.ToString, App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True)


          ' Links are read by the source GUID, and each ID_LRTArt is inserted again under the new
          ' GUID. A NULL ID_LRTArt is written as 0.
          reader_LRTBewertungenArten = App.NetObjects.Access.GetDataSet(App.Database.OLEDBConnection, "SELECT ID_LRTArt AS ID_LRTArt FROM tblFFHLRTBewertungArten WHERE GUID_Bewertung=" & FormatGUID(GUID_Nochnichtkopiert, App.Database.OLEDBConnection, ",", True), App.Database.CommandTimeOut, False, App.Database.OLEDBTransaction, True, 0)
          For Each Row_LRTBewertungenArten As DataRow In reader_LRTBewertungenArten.Tables(0).Rows
            strSQL.Clear()
            strSQL.Append("INSERT INTO tblFFHLRTBewertungArten (GUID_Bewertung,ID_LRTArt) VALUES (")
            strSQL.Append(GUID_Kopie & ",")
            strSQL.Append(NZ(Row_LRTBewertungenArten("ID_LRTArt"), 0) & ")")
            App.NetObjects.Access.Execute(App.Database.OLEDBConnection, strSQL.ToString, App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True)
          Next
          ' The link dataset is released after each assessment, because a fresh one is read for
          ' the next row.
          If Not reader_LRTBewertungenArten Is Nothing Then reader_LRTBewertungenArten.Dispose() : reader_LRTBewertungenArten = Nothing

          ' Only rows that passed the range check and were inserted are counted.
          result = result + 1
        End If ' Jahr prüfen
      Next
    Finally
      'reader_LRTBewertungen nicht löschen
    End Try
    ' The source dataset is released only after all rows have been processed.
    If Not reader_LRTBewertungen Is Nothing Then reader_LRTBewertungen.Dispose() : reader_LRTBewertungen = Nothing

    Return result
  End Function

  ''' <summary>
  ''' Copies species assessments much as the LRT copy does, with four differences. The years are
  ''' used without period mapping, only rows with Flag_Zeitraum=0 and a KBS of project 1 are
  ''' affected, no child table is copied, and it returns the number of rows inserted.
  ''' </summary>
  Public Function Copy_tblFFHBewertungen(ByVal App As clsApplication, ByVal ID_Art As Integer, ByVal GUID_Ort As String, ByVal Jahr_Source As Integer, ByVal Jahr_Target As Integer) As Integer
    Dim reader_ArtBewertungen As DataSet = Nothing
    Dim strSQL As New StringBuilder
    Dim x As Integer = 0
    Dim value As String = ""
    Dim JahrSource As Integer
    Dim JahrTarget As Integer
    Dim DateNow As String = ""
    Dim result As Integer = 0

    If App Is Nothing Then Return 0
    If ID_Art = 0 Then Return 0
    If GUID_Ort.Trim() = "" Then Return 0
    If Jahr_Source = 0 Then Return 0
    If Jahr_Target = 0 Then Return 0
    ' Equal years return 0 before any deletion, so the records cannot be deleted and then copied
    ' onto themselves.
    If Jahr_Source = Jahr_Target Then Return 0

    JahrSource = Jahr_Source
    JahrTarget = Jahr_Target

    DateNow = FormatDate(Now(), App.Database.OLEDBConnection, False)

    'tblArtBewertungen löschen
    App.NetObjects.Access.Execute(App.Database.OLEDBConnection, "DELETE FROM tblFFHBewertung WHERE ID_Art=" & CStr(ID_Art) & " AND GUID_Ort=" & FormatGUID(GUID_Ort, App.Database.OLEDBConnection, ",", True) & " AND Jahr=" & CStr(JahrTarget) & " AND Flag_Zeitraum=0 AND ID_KBS IN (SELECT ID_KBS FROM tblFFHKBS WHERE ID_Projekt=1)", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True)

    ' The read uses the same Flag_Zeitraum and project filters as the delete, so only records of
    ' that kind are replaced in the target year.
    reader_ArtBewertungen = App.NetObjects.Access.GetDataSet(App.Database.OLEDBConnection, "SELECT tblFFHBewertung.*, tblFFHKBS.JahrVon AS JahrVon, tblFFHKBS.JahrBis AS JahrBis FROM tblFFHBewertung LEFT OUTER JOIN tblFFHKBS ON tblFFHBewertung.ID_KBS=tblFFHKBS.ID_KBS WHERE tblFFHBewertung.ID_Art=" & CStr(ID_Art) & " AND tblFFHBewertung.GUID_Ort=" & FormatGUID(GUID_Ort, App.Database.OLEDBConnection, ",", True) & " AND tblFFHBewertung.Jahr=" & CStr(JahrSource) & " AND tblFFHBewertung.Flag_Zeitraum=0 AND tblFFHBewertung.ID_KBS IN (SELECT ID_KBS FROM tblFFHKBS WHERE ID_Projekt=1)", App.Database.CommandTimeOut, False, App.Database.OLEDBTransaction, True, 0)

    If reader_ArtBewertungen Is Nothing Then Return 0

    Try
      For Each Row_ArtBewertungen As DataRow In reader_ArtBewertungen.Tables(0).Rows
        ' The range check works as in the LRT copy. Here the unmapped target year is also the year
        ' that gets stored.
        If Not (NZ(Row_ArtBewertungen("JahrVon"), 0) > 0 AndAlso Jahr_Target < NZ(Row_ArtBewertungen("JahrVon"), 0)) Then
          If NZ(Row_ArtBewertungen("JahrBis"), 0) > 0 AndAlso Jahr_Target > NZ(Row_ArtBewertungen("JahrBis"), 0) Then Continue For

          strSQL.Clear() : strSQL.Append("INSERT INTO tblFFHBewertung (")
          x = 0
          For Each Col As DataColumn In reader_ArtBewertungen.Tables(0).Columns
            Select Case Col.ColumnName.ToLower().Trim()
              Case "JahrVon".ToLower() : Continue For
              Case "JahrBis".ToLower() : Continue For
              Case Else
                If x = 0 Then
                  strSQL.Append(Col.ColumnName)
                Else
                  strSQL.Append("," & Col.ColumnName)
                End If
                x += 1
            End Select
          Next
          strSQL.Append(") VALUES (")

          x = 0
          For Each Col As DataColumn In reader_ArtBewertungen.Tables(0).Columns
            Select Case Col.ColumnName.ToLower().Trim()
              Case "JahrVon".ToLower() : Continue For
              Case "JahrBis".ToLower() : Continue For
              Case "ID_Bewertung".ToLower().Trim()
                ' The key is the table maximum plus one, read in the same transaction, so it grows
                ' by one with each inserted row.
                value = CInt(App.NetObjects.Access.DMax(App.Database.OLEDBConnection, "ID_Bewertung", "tblFFHBewertung", "", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True)) + 1

              Case "GUID_Bewertung".ToLower().Trim()
                ' A fresh GUID is generated for each row. It is not kept, since no linked rows are
                ' copied here.
                value = FormatGUID(Guid.NewGuid.ToString, App.Database.OLEDBConnection, ",", True)

              Case "Jahr".ToLower().Trim()
                value = CStr(Jahr_Target)

              Case "Date_Create".ToLower().Trim(), "Date_Changed".ToLower().Trim(), "Date_Insert".ToLower().Trim()
                value = DateNow

              Case "Date_Service_Upload".ToLower().Trim(), "Date_Service_Download".ToLower().Trim()
                value = "NULL"
              Case "Flag_Service".ToLower().Trim()
                value = FormatBoolean(False, App.Database.OLEDBConnection)
              Case Else
                If Row_ArtBewertungen(Col.ColumnName) Is DBNull.Value Then
                  Select Case Col.DataType.Name.ToLower()
                    Case "Boolean".ToLower() : value = 0
                    Case Else : value = "NULL"
                  End Select
                Else
                  Select Case Col.DataType.Name.ToLower()
                    Case "Int".ToLower(), "Int32".ToLower() : value = Row_ArtBewertungen(Col.ColumnName).ToString.Replace(",", ".")
                    Case "Double".ToLower(), "Single".ToLower() : value = Row_ArtBewertungen(Col.ColumnName).ToString.Replace(",", ".")
                    Case "guid".ToLower() : value = FormatGUID(Row_ArtBewertungen(Col.ColumnName).ToString, App.Database.OLEDBConnection, ",", True)
                    Case "Boolean".ToLower() : value = FormatBoolean(CBool(NZ(Row_ArtBewertungen(Col.ColumnName), 0)), App.Database.OLEDBConnection)
                    Case Else : value = "'" & Row_ArtBewertungen(Col.ColumnName).ToString.Replace("'", "''") & "'"
                  End Select
                End If
            End Select

            If x = 0 Then
              strSQL.Append(value)
            Else
              strSQL.Append("," & value)
            End If
            x += 1
          Next
          strSQL.Append(")")
          App.NetObjects.Access.Execute(App.Database.OLEDBConnection, strSQL.ToString, App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True)
          ' Each inserted row adds one to the count that is returned.
          result = result + 1
        End If ' Jahr prüfen
      Next
    Finally
      'reader_ArtBewertungen nicht löschen
    End Try
    If Not reader_ArtBewertungen Is Nothing Then reader_ArtBewertungen.Dispose() : reader_ArtBewertungen = Nothing

    Return result
  End Function


  ''' <summary>
  ''' Returns True when at least one tblGeometrie row has this GUID_Ort, and False for a Nothing App
  ''' or a blank GUID.
  ''' </summary>
  Public Function Exist_tblGeometrie_GUID_Ort(ByVal App As clsApplication, ByVal GUID_Ort As String) As Boolean
    If App Is Nothing Then Return False
    If GUID_Ort.Trim() = "" Then Return False

    If App.NetObjects.Access.DCount(App.Database.OLEDBConnection, "*", "tblGeometrie", "GUID_Ort=" & FormatGUID(GUID_Ort, App.Database.OLEDBConnection, ",", True), App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True) > 0 Then Return True

    Return False
  End Function

  ''' <summary>
  ''' LIKE without wildcards matches the whole trimmed name, but any % or _ typed in the name still
  ''' acts as a wildcard. Quotes are doubled before the name is embedded in the condition.
  ''' </summary>
  Public Function Exist_tblGeometrie_Ortsbezeichnung(ByVal App As clsApplication, ByVal Ortsbezeichnung As String) As Boolean
    If App Is Nothing Then Return False
    If Ortsbezeichnung.Trim() = "" Then Return False

    Select Case App.Database.DBMS
      ' For SQL Server and SQL Server Compact both sides are wrapped in UPPER, so the match
      ' ignores case. Other database systems compare the text as it is, and case sensitivity is
      ' left to the database.
      Case eDBMS.eSQLServer, eDBMS.eSQLServerCompact
        If App.NetObjects.Access.DCount(App.Database.OLEDBConnection, "*", "tblGeometrie", "UPPER(Ortsbezeichnung) LIKE UPPER('" & Ortsbezeichnung.Trim.Replace("'", "''") & "')", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, False) > 0 Then Return True
      Case Else
        If App.NetObjects.Access.DCount(App.Database.OLEDBConnection, "*", "tblGeometrie", "Ortsbezeichnung LIKE '" & Ortsbezeichnung.Trim.Replace("'", "''") & "'", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, False) > 0 Then Return True
    End Select
    Return False
  End Function

End Class
