' Loads the data to be checked into a fresh clsDataBaseDataset and at the end hands it over to
' _Dataset as a DataSet with relations. There are three sources. The internal database loads
' tblDaten whole or in batches from IDs_Daten, then either all non-deleted location, observer and
' file tables, or only the rows reached from the loaded tblDaten rows. The other two sources are
' an existing file, imported as XML or another format, and a data pool storage. Referenced rows
' are found by collecting distinct GUIDs from tables already in the builder and querying them in
' IN-list batches limited by MaxQueryLength, so the stages must run in order: data, locations,
' observers, mappings, files. Every long loop steps _Progress, yields to the UI about every 1% of
' items and polls _WorkState for cancellation.
Imports System.Text
Imports System.IO
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.Tables

Partial Public Class clsCheck_MBCS

  ''' <summary>
  ''' Die zu verarbeitenden Daten in die Datenbank laden.
  ''' </summary>
  ''' <returns>Erfolg.</returns>
  Public Function LoadData() As Boolean
    ' Builder that receives every loaded table; its content becomes _Dataset at the end, after
    ' which it is cleared.
    Dim mDataDataset As clsDataBaseDataset = Nothing
    ' Comma-separated IN-list for the current batch; it is cleared after each flush so every batch
    ' starts empty.
    Dim mWorkIDs As StringBuilder = New StringBuilder()
    ' Distinct IDs or GUIDs still to be fetched for the current stage; it is cleared and refilled
    ' for each stage.
    Dim mWorkList As List(Of String) = New List(Of String)

    Dim mDSTemp As DataSet
    Dim mActDaten_Ort As String
    Dim mActDaten_Beob As String
    Dim mActDaten_File As String
    Dim mCount As Integer

    Dim mDataFormatCode As String

    ' Number of IDs in the current tblDaten batch of the folder branch; it is reset after every
    ' flush.
    mCount = 0

    mDataDataset = New clsDataBaseDataset(Application)

    ' Internal path: every query goes through the application's OLEDB connection and current
    ' transaction.
    If IsCheckInternDataBase Then
      '--> Die zu verarbeitenden Datasets nur aus der Datenbank laden (Die Datengruppe wurde vorher in die Datenbank geschrieben).
      If Datasource_DataSourceMode = clsEnums.eDataSourceMode.DataBase Then
        '--> DataBase_DataSource = Table
        SetProgressText("Lade Beobachtungen")
        ' Table mode reads each table in one query, so the progress bar gets a single step;
        ' tblDatenAnzahl and tblDetails are limited to GUID_Daten values that exist in tblDaten.
        SetProgressValues(1, 0)

        '--> Daten
        mDataDataset.AddDataTable("tblDaten", Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblDaten", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0).Tables(0), Nothing, False, False)
        '--> DatenZusatz
        mDataDataset.AddDataTable("tblDatenZusatz", Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblDatenZusatz", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0).Tables(0), Nothing, False, False)
        '--> DatenAnzahl
        mDataDataset.AddDataTable("tblDatenAnzahl", Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblDatenAnzahl WHERE tblDatenAnzahl.GUID_Daten IN (SELECT GUID_Daten FROM tblDaten)", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0).Tables(0), Nothing, False, False)
        '--> Details
        mDataDataset.AddDataTable("tblDetails", Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblDetails WHERE tblDetails.GUID_Daten IN (SELECT GUID_Daten FROM tblDaten)", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0).Tables(0), Nothing, False, False)
      Else
        '--> DataBase_DataSource = Folder

        SetProgressText("Lade Beobachtungen")
        ' Folder mode loads only the rows whose ID_Daten is listed in IDs_Daten, with one progress
        ' step per ID.
        SetProgressValues(IDs_Daten.Count, 0)

        '--> Daten
        '-----------------------------------------------
        _Counter = 0
        mWorkIDs.Clear()
        For i = 0 To IDs_Daten.Count - 1
          ' _Progress can be Nothing; then only the counters and the cancellation check run.
          If Not _Progress Is Nothing Then
            _Progress.PerformStep()
          End If

          _Counter += 1
          ' Yields to the UI roughly every 1% of items. With 5000 IDs the threshold is 50, so
          ' DoEvents runs on every 51st item; below 100 items the threshold is under 1 and it runs
          ' on every item.
          If _Counter > IDs_Daten.Count / 100 Then
            _Counter = 0
            Windows.Forms.Application.DoEvents()
          End If

          ' Cancellation poll. NoWork ends the loop silently, and CancelQuestioned is acknowledged
          ' by switching to NoWork and raising WorkCanceled once. IDs gathered for a batch that
          ' was not yet flushed are not queried. Because _WorkState then stays NoWork, every later
          ' loop in this method stops on its first pass.
          Select Case _WorkState
            Case clsEnums.eExportState.NoWork
              Exit For
            Case clsEnums.eExportState.CancelQuestioned
              _WorkState = clsEnums.eExportState.NoWork
              RaiseEvent WorkCanceled()
              Exit For
          End Select
          '-----------------------------------------------

          If mWorkIDs.ToString.Length > 0 Then
            ' The separator goes only between entries, so the IN-list never starts or ends with a
            ' comma.
            mWorkIDs.Append(",")
          End If
          ' IDs are appended as they stand, without GUID formatting, because they are matched
          ' against ID_Daten.
          mWorkIDs.Append(IDs_Daten.Item(i))

          mCount += 1
          ' Keeps collecting while the batch has at most 990 IDs, fits MaxQueryLength and is not
          ' the last ID; otherwise it flushes. With 2500 IDs and a large length limit the flush
          ' happens at 991 IDs, giving batches of 991, 991 and 518. The length is checked after
          ' appending, so a batch can pass MaxQueryLength by one ID.
          If mCount <= 990 AndAlso mWorkIDs.ToString.Length <= Application.Database.MaxQueryLength AndAlso i <> IDs_Daten.Count - 1 Then
            Continue For
          Else
            '--> Daten + Datenzusatz + Details hinzufügen
            '--> Daten
            '--> DatenZusatz
            '--> DatenAnzahl
            '--> Details
            mDataDataset.AddDataTable("tblDaten", Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblDaten WHERE tblDaten.ID_Daten IN (" & mWorkIDs.ToString & ")", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0).Tables(0), Nothing, True, False)
            ' All four tables of a batch use the same IN-list, so the additional tables hold
            ' exactly the children of that batch's tblDaten rows. The last-but-one argument is
            ' True for these repeated adds of the same table name and False for the single
            ' whole-table loads.
            mDataDataset.AddDataTable("tblDatenZusatz", Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblDatenZusatz WHERE tblDatenZusatz.GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE ID_Daten IN (" & mWorkIDs.ToString & "))", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0).Tables(0), Nothing, True, False)
            mDataDataset.AddDataTable("tblDatenAnzahl", Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblDatenAnzahl WHERE tblDatenAnzahl.GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE ID_Daten IN (" & mWorkIDs.ToString & "))", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0).Tables(0), Nothing, True, False)
            mDataDataset.AddDataTable("tblDetails", Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblDetails WHERE tblDetails.GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE ID_Daten IN (" & mWorkIDs.ToString & "))", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0).Tables(0), Nothing, True, False)
            '--> Loopvariablen zurücksetzen (ID-Sammler + Splitcount)
            mWorkIDs.Clear()
            ' The count is reset together with the IN-list; otherwise the next batch would flush
            ' after too few IDs.
            mCount = 0
          End If
        Next
      End If

      ' All-data mode loads non-deleted locations and observers, and with Check_Files all file
      ' tables, whether or not any tblDaten row refers to them. The other branch loads only
      ' referenced rows.
      If Datasource_UseAllAdditionalData Then

        '---------------------------------------------------------------------------------------------------------------------------------------------------

        '--> Orte
        SetProgressText("Lade Orte")
        SetProgressValues(1, 0)

        '--> Geometrie
        mDataDataset.AddDataTable("tblGeometrie", Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblGeometrie WHERE Flag_Deleted=0", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0).Tables(0), Nothing, False, False)
        '--> GeometrieDetails
        mDataDataset.AddDataTable("tblGeometrieDetails", Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblGeometrieDetails WHERE tblGeometrieDetails.GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0)", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0).Tables(0), Nothing, False, False)
        '--> GeometrieOrtstypen
        mDataDataset.AddDataTable("tblGeometrieOrtstypen", Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblGeometrieOrtstypen WHERE tblGeometrieOrtstypen.GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0)", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0).Tables(0), Nothing, False, False)
        '--> GeometrieJournal
        mDataDataset.AddDataTable("tblGeometrieJournal", Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblGeometrieJournal WHERE tblGeometrieJournal.GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0)", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0).Tables(0), Nothing, False, False)
        '--> GeometrieTimeLine
        mDataDataset.AddDataTable("tblGeometrieTimeLine", Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblGeometrieTimeLine WHERE tblGeometrieTimeLine.GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0)", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0).Tables(0), Nothing, False, False)

        '---------------------------------------------------------------------------------------------------------------------------------------------------

        '--> Beobachter
        SetProgressText("Lade Beobachter")
        SetProgressValues(1, 0)

        mDataDataset.AddDataTable("tblBeobachter", Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblBeobachter WHERE Flag_Deleted=0", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0).Tables(0), Nothing, False, False)

        '---------------------------------------------------------------------------------------------------------------------------------------------------

        If Check_Files Then
          '--> Dateien
          SetProgressText("Lade Dateien")
          ' Files are loaded only when Check_Files is set, in both branches.
          SetProgressValues(1, 0)

          '--> Mapping
          mDataDataset.AddDataTable("tblFilesMapping", Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblFilesMapping", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0).Tables(0), Nothing, False, False)
          '--> Files
          mDataDataset.AddDataTable("tblFiles", Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblFiles", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0).Tables(0), Nothing, False, False)
        End If

        '---------------------------------------------------------------------------------------------------------------------------------------------------

      Else
        '--> Alle DS mit jeweiligem Parent und Children (ohne AllData)

        '--> Orte
        SetProgressText("Lade Orte")
        SetProgressValues(1, 0)

        mWorkList.Clear()
        ' Reads back the tblDaten rows already added to the builder, so this has to follow the
        ' data loads above. Each GUID_Ort is formatted with FormatGUID_Std and kept once, in
        ' first-seen order; Contains is a linear search.
        For Each mRowDaten As DataRow In mDataDataset.GetDataTable("tblDaten", "", "", Nothing).Rows
          '--> ID abholen. Wenn ID bereits in der Liste, dann dieses DS überspringen da diese ID schon bei einem zuvor verarbeiteten DS enthalten ist.
          mActDaten_Ort = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(mRowDaten.Item("GUID_Ort"), "").ToString)
          If mWorkList.Contains(mActDaten_Ort) Then
            '-> aktuelles DS überspringen
          Else
            mWorkList.Add(mActDaten_Ort)
          End If
        Next

        SetProgressText("Lade Orte")
        ' The progress maximum is the number of locations known before the walk; GUIDs found
        ' during the walk add steps beyond it.
        SetProgressValues(mWorkList.Count, 0)

        mWorkIDs.Clear()
        '-----------------------------------------------
        _Counter = 0
        Dim i As Integer = 0
        ' Do While re-reads mWorkList.Count on every pass, so GUIDs appended below are processed
        ' too. The walk stops only when no new parent or child GUID turns up, and since each GUID
        ' is queued once, a cycle of parents cannot keep it running.
        Do While i < mWorkList.Count
          If Not _Progress Is Nothing Then
            _Progress.PerformStep()
          End If

          _Counter += 1
          ' The list can grow, so the 1% threshold grows with it.
          If _Counter > mWorkList.Count / 100 Then
            _Counter = 0
            Windows.Forms.Application.DoEvents()
          End If

          Select Case _WorkState
            Case clsEnums.eExportState.NoWork
              Exit Do
            Case clsEnums.eExportState.CancelQuestioned
              _WorkState = clsEnums.eExportState.NoWork
              RaiseEvent WorkCanceled()
              Exit Do
          End Select
          '-----------------------------------------------

          If mWorkIDs.ToString = "" Then
            '--> 1 Eintrag
            mWorkIDs.Append(clsGlobalFunctions.FormatGUID(mWorkList(i), Application.Database.OLEDBConnection, ",", True))
          Else
            '--> n Einträge
            mWorkIDs.Append("," & clsGlobalFunctions.FormatGUID(mWorkList(i), Application.Database.OLEDBConnection, ",", True))
          End If

          '--> Geometrie + Details + Ortstypen + Journal + TimeLine hinzufügen
          If mWorkIDs.ToString.Length > Application.Database.MaxQueryLength Or i = mWorkList.Count - 1 Then

            '--> Geometrie (Child)
            mDSTemp = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblGeometrie WHERE tblGeometrie.GUID_Ort IN (" & mWorkIDs.ToString & ")", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
            ' Reached once the IN-list is longer than MaxQueryLength or at the entry that is last
            ' at that moment; there is no count limit here. These rows have their GUID_Ort in the
            ' batch, and their GUID_Parent values are queued so the walk climbs to ancestors.
            mDataDataset.AddDataTable("tblGeometrie", mDSTemp.Tables(0), Nothing, True, False)
            '--> Parent aufzeichnen
            For Each mRow As DataRow In mDSTemp.Tables(0).Rows
              ' The same standard formatting as in the first collection loop keeps Contains
              ' comparisons consistent across GUID sources.
              mActDaten_Ort = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(mRow.Item("GUID_Parent"), "").ToString)
              If mWorkList.Contains(mActDaten_Ort) Then
                '-> aktuelles DS überspringen
              Else
                mWorkList.Add(mActDaten_Ort)
              End If
            Next

            '--> Geometrie (Parent)
            mDSTemp = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblGeometrie WHERE tblGeometrie.GUID_Parent IN (" & mWorkIDs.ToString & ")", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
            ' These rows have their GUID_Parent in the batch, and their GUID_Ort values are queued
            ' so the walk also descends. The detail, type, journal and timeline queries that
            ' follow use the same batch, so they are loaded for every location the walk reaches.
            mDataDataset.AddDataTable("tblGeometrie", mDSTemp.Tables(0), Nothing, True, False)
            '--> Children aufzeichnen
            For Each mRow As DataRow In mDSTemp.Tables(0).Rows
              mActDaten_Ort = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(mRow.Item("GUID_Ort"), "").ToString)
              If mWorkList.Contains(mActDaten_Ort) Then
                '-> aktuelles DS überspringen
              Else
                mWorkList.Add(mActDaten_Ort)
              End If
            Next

            '--> Rest übernehmen
            '--> GeometrieDetails
            mDataDataset.AddDataTable("tblGeometrieDetails", Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblGeometrieDetails WHERE tblGeometrieDetails.GUID_Ort IN (" & mWorkIDs.ToString & ")", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0).Tables(0), Nothing, True, False)
            '--> GeometrieOrtstypen
            mDataDataset.AddDataTable("tblGeometrieOrtstypen", Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblGeometrieOrtstypen WHERE tblGeometrieOrtstypen.GUID_Ort IN (" & mWorkIDs.ToString & ")", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0).Tables(0), Nothing, True, False)
            '--> GeometrieJournal
            mDataDataset.AddDataTable("tblGeometrieJournal", Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblGeometrieJournal WHERE tblGeometrieJournal.GUID_Ort IN (" & mWorkIDs.ToString & ")", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0).Tables(0), Nothing, True, False)
            '--> GeometrieTimeLine
            mDataDataset.AddDataTable("tblGeometrieTimeLine", Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblGeometrieTimeLine WHERE tblGeometrieTimeLine.GUID_Ort IN (" & mWorkIDs.ToString & ")", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0).Tables(0), Nothing, True, False)

            '--> Loopvariablen zurücksetzen (ID-Sammler)
            mWorkIDs.Clear()
          Else
            '--> Weitersammeln
          End If
          ' The index advances after the flush. If the flush was triggered by the last entry and
          ' the walk appended new GUIDs, the loop continues with them as a new batch.
          i += 1
        Loop

        '---------------------------------------------------------------------------------------------------------------------------------------------------

        '--> Beobachter (Child)
        mWorkList.Clear()
        ' Observers are the distinct GUID_Beobachter values of the loaded tblDaten rows. There is
        ' no walk here, so a For loop over a fixed count is enough.
        For Each mRowDatenBeob As DataRow In mDataDataset.GetDataTable("tblDaten", "", "", Nothing).Rows
          '--> ID abholen. Wenn ID bereits in der Liste, dann dieses DS überspringen da diese ID schon bei einem zuvor verarbeiteten DS enthalten ist.
          mActDaten_Beob = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(mRowDatenBeob.Item("GUID_Beobachter"), "").ToString)
          If mWorkList.Contains(mActDaten_Beob) Then
            '-> aktuelles DS überspringen
          Else
            mWorkList.Add(mActDaten_Beob)
          End If
        Next

        mWorkIDs.Clear()
        '-----------------------------------------------
        _Counter = 0
        For i = 0 To mWorkList.Count - 1
          If Not _Progress Is Nothing Then
            _Progress.PerformStep()
          End If

          _Counter += 1
          If _Counter > mWorkList.Count / 100 Then
            _Counter = 0
            Windows.Forms.Application.DoEvents()
          End If

          Select Case _WorkState
            Case clsEnums.eExportState.NoWork
              Exit For
            Case clsEnums.eExportState.CancelQuestioned
              _WorkState = clsEnums.eExportState.NoWork
              RaiseEvent WorkCanceled()
              Exit For
          End Select
          '-----------------------------------------------

          If mWorkIDs.ToString = "" Then
            '--> 1 Eintrag
            mWorkIDs.Append(clsGlobalFunctions.FormatGUID(mWorkList(i), Application.Database.OLEDBConnection, ",", True))
          Else
            '--> n Einträge
            mWorkIDs.Append("," & clsGlobalFunctions.FormatGUID(mWorkList(i), Application.Database.OLEDBConnection, ",", True))
          End If

          '--> Beobachter hinzufügen
          If mWorkIDs.ToString.Length > Application.Database.MaxQueryLength Or i = mWorkList.Count - 1 Then

            '--> Beobachter
            mDSTemp = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblBeobachter WHERE tblBeobachter.GUID_Beobachter IN (" & mWorkIDs.ToString & ")", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
            ' Flushed by the same rule as for locations: IN-list longer than MaxQueryLength, or
            ' the last GUID.
            mDataDataset.AddDataTable("tblBeobachter", mDSTemp.Tables(0), Nothing, True, False)

            '--> Loopvariablen zurücksetzen (ID-Sammler)
            mWorkIDs.Clear()
          Else
            '--> Weitersammeln
          End If
        Next

        ' File mappings are found through GUID_Parent. A parent can be a data row, a location, a
        ' journal entry or a timeline entry, so the GUIDs of all four loaded tables are merged
        ' into one distinct list; this needs the location tables loaded above.
        If Check_Files Then
          '--> Dateien
          SetProgressText("Lade Dateien")
          SetProgressValues(1, 0)

          '--> Mapping
          mWorkList.Clear()
          For Each mRowFileMapping As DataRow In mDataDataset.GetDataTable("tblDaten", "", "", Nothing).Rows
            '--> ID abholen. Wenn ID bereits in der Liste, dann dieses DS überspringen da diese ID schon bei einem zuvor verarbeiteten DS enthalten ist.
            mActDaten_File = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(mRowFileMapping.Item("GUID_Daten"), "").ToString)
            If mWorkList.Contains(mActDaten_File) Then
              '-> aktuelles DS überspringen
            Else
              mWorkList.Add(mActDaten_File)
            End If
          Next

          For Each mRowFileMapping As DataRow In mDataDataset.GetDataTable("tblGeometrie", "", "", Nothing).Rows
            '--> ID abholen. Wenn ID bereits in der Liste, dann dieses DS überspringen da diese ID schon bei einem zuvor verarbeiteten DS enthalten ist.
            mActDaten_File = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(mRowFileMapping.Item("GUID_Ort"), "").ToString)
            If mWorkList.Contains(mActDaten_File) Then
              '-> aktuelles DS überspringen
            Else
              mWorkList.Add(mActDaten_File)
            End If
          Next

          For Each mRowFileMapping As DataRow In mDataDataset.GetDataTable("tblGeometrieJournal", "", "", Nothing).Rows
            '--> ID abholen. Wenn ID bereits in der Liste, dann dieses DS überspringen da diese ID schon bei einem zuvor verarbeiteten DS enthalten ist.
            mActDaten_File = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(mRowFileMapping.Item("GUID_GeometrieJournal"), "").ToString)
            If mWorkList.Contains(mActDaten_File) Then
              '-> aktuelles DS überspringen
            Else
              mWorkList.Add(mActDaten_File)
            End If
          Next

          For Each mRowFileMapping As DataRow In mDataDataset.GetDataTable("tblGeometrieTimeLine", "", "", Nothing).Rows
            '--> ID abholen. Wenn ID bereits in der Liste, dann dieses DS überspringen da diese ID schon bei einem zuvor verarbeiteten DS enthalten ist.
            mActDaten_File = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(mRowFileMapping.Item("GUID_GeometrieTimeLine"), "").ToString)
            If mWorkList.Contains(mActDaten_File) Then
              '-> aktuelles DS überspringen
            Else
              mWorkList.Add(mActDaten_File)
            End If
          Next

          SetProgressText("Lade Dateien")
          ' One progress step per merged parent GUID.
          SetProgressValues(mWorkList.Count, 0)

          '-----------------------------------------------
          _Counter = 0

          mWorkIDs.Clear()
          For i = 0 To mWorkList.Count - 1
            If Not _Progress Is Nothing Then
              _Progress.PerformStep()
            End If

            _Counter += 1
            If _Counter > mWorkList.Count / 100 Then
              _Counter = 0
              Windows.Forms.Application.DoEvents()
            End If

            Select Case _WorkState
              Case clsEnums.eExportState.NoWork
                Exit For
              Case clsEnums.eExportState.CancelQuestioned
                _WorkState = clsEnums.eExportState.NoWork
                RaiseEvent WorkCanceled()
                Exit For
            End Select
            '-----------------------------------------------

            If mWorkIDs.ToString = "" Then
              '--> 1 Eintrag
              mWorkIDs.Append(clsGlobalFunctions.FormatGUID(mWorkList(i), Application.Database.OLEDBConnection, ",", True))
            Else
              '--> n Einträge
              mWorkIDs.Append("," & clsGlobalFunctions.FormatGUID(mWorkList(i), Application.Database.OLEDBConnection, ",", True))
            End If

            '--> Mapping hinzufügen
            If mWorkIDs.ToString.Length > Application.Database.MaxQueryLength Or i = mWorkList.Count - 1 Then
              ' Mappings for this batch; their GUID_File values drive the next stage.
              mDSTemp = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblFilesMapping WHERE GUID_Parent IN (" & mWorkIDs.ToString & ")", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
              mDataDataset.AddDataTable("tblFilesMapping", mDSTemp.Tables(0), Nothing, True, False)

              '--> Loopvariablen zurücksetzen (ID-Sammler)
              mWorkIDs.Clear()
            Else
              '--> Weitersammeln
            End If
          Next

          '--> Files
          '--> Files aufsammeln
          mWorkList.Clear()
          ' Distinct GUID_File values of all loaded mappings, so a file linked from several
          ' parents is fetched once.
          For Each mRowFiles As DataRow In mDataDataset.GetDataTable("tblFilesMapping", "", "", Nothing).Rows
            '--> ID abholen. Wenn ID bereits in der Liste, dann dieses DS überspringen da diese ID schon bei einem zuvor verarbeiteten DS enthalten ist.
            mActDaten_File = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(mRowFiles.Item("GUID_File"), "").ToString)
            If mWorkList.Contains(mActDaten_File) Then
              '-> aktuelles DS überspringen
            Else
              mWorkList.Add(mActDaten_File)
            End If
          Next

          SetProgressText("Lade Dateien")
          SetProgressValues(mWorkList.Count, 0)

          _Counter = 0

          '-----------------------------------------------
          mWorkIDs.Clear()
          For i = 0 To mWorkList.Count - 1
            If Not _Progress Is Nothing Then
              _Progress.PerformStep()
            End If

            _Counter += 1
            If _Counter > mWorkList.Count / 100 Then
              _Counter = 0
              Windows.Forms.Application.DoEvents()
            End If

            Select Case _WorkState
              Case clsEnums.eExportState.NoWork
                Exit For
              Case clsEnums.eExportState.CancelQuestioned
                _WorkState = clsEnums.eExportState.NoWork
                RaiseEvent WorkCanceled()
                Exit For
            End Select
            '-----------------------------------------------

            If mWorkIDs.ToString = "" Then
              '--> 1 Eintrag
              mWorkIDs.Append(clsGlobalFunctions.FormatGUID(mWorkList(i), Application.Database.OLEDBConnection, ",", True))
            Else
              '--> n Einträge
              mWorkIDs.Append("," & clsGlobalFunctions.FormatGUID(mWorkList(i), Application.Database.OLEDBConnection, ",", True))
            End If


            '--> Files hinzufügen
            If mWorkIDs.ToString.Length > Application.Database.MaxQueryLength Or i = mWorkList.Count - 1 Then
              ' Files are fetched in batches by the same length-or-last rule.
              mDSTemp = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblFiles WHERE GUID_File IN (" & mWorkIDs.ToString & ")", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
              mDataDataset.AddDataTable("tblFiles", mDSTemp.Tables(0), Nothing, True, False)

              '--> Loopvariablen zurücksetzen (ID-Sammler)
              mWorkIDs.Clear()
            Else
              '--> Weitersammeln
            End If
          Next
        End If

      End If

    Else
      '--> kein Check in der Base Datenbank, sondern aus der angegebenen Datei oder dem Datenpool
      If File.Exists(_FileName) Then

        ' External source: an existing file takes precedence over the data pool.
        SetProgressValues(1, 0)
        SetProgressText("Lade Daten aus der angegebenen Datenquelle")

        ' The extension picks the importer and is trimmed and lower-cased first, so "Daten.XML"
        ' yields ".xml".
        mDataFormatCode = Path.GetExtension(_FileName).Trim.ToLower
        Select Case mDataFormatCode
          Case ".xml"
            ' The XML importer fills mDataDataset. A failure is reported to the user as a checksum
            ' mismatch or a missing checksum file, and the previous _Dataset stays in place.
            If Not Application.NetObjects.Functions.SetImportDataBaseXML(Application, FileName, mDataDataset) Then
              Windows.Forms.MessageBox.Show("Die Prüfsumme der Datei stimmt nicht mit dem Wert der Prüfsummendatei überein oder die Prüfsummendatei ist nicht vorhanden.", Application.Version.AppTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
              Return False
            End If
          Case Else
            ' Any other extension goes through the general file importer. No message is shown here
            ' on failure; the method returns False and keeps the previous _Dataset.
            If Not Application.NetObjects.Functions.SetImportDataBaseFile(Application, FileName, True, Nothing, mDataDataset, True, "") Then
              Return False
            End If
        End Select

      Else
        '--> Datenpool
        '--> Die zu verarbeitenden Datasets aus dem Datenpool laden.
        If MBCSStorage_ID_Storage.Trim <> "" Then

          ' Turns each enum in _WorkTables, in order, into its clsTable definition for the storage
          ' import.
          Dim mTableListTemp As List(Of clsTable) = New List(Of clsTable)
          Dim mWorkTables As clsTables = New clsTables

          '-----------------------------------------------------------------
          For Each mEnum As clsTables.eTables In _WorkTables
            mTableListTemp.Add(mWorkTables.Table(mEnum))
          Next

          ' Storage import with the storage ID and password; on failure the previous _Dataset is
          ' left untouched.
          If Not Application.NetObjects.Functions.SetImportDataBaseStorage(Application, MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, mDataDataset, mTableListTemp) Then
            Return False
          End If
        Else
          ' Neither an existing file nor a storage ID was given, so there is nothing to load.
          Return False
        End If
      End If
    End If


    ' Reached only after a load has finished; the previous dataset is disposed before it is
    ' replaced.
    If Not _Dataset Is Nothing Then
      _Dataset.Dispose()
      _Dataset = Nothing
    End If

    '--> Dataset mit Relationen übernehmen
    _Dataset = mDataDataset.GetDataSetWithRelations

    ' The builder is cleared and dropped once _Dataset has been taken from it.
    If Not mDataDataset Is Nothing Then
      mDataDataset.Clear()
      mDataDataset = Nothing
    End If


    ' True is returned after a cancellation as well, and _Dataset then holds whatever was loaded
    ' by that point.
    Return True
  End Function

End Class
