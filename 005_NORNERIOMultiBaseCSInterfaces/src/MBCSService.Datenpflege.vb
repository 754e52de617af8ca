' Runs the service's data-maintenance jobs for one service item: fixed maintenance SQL lists, the
' clsDataMaintenance run, a table transfer, a transposed place transfer and region assignment.
' Each routine returns at once if _CancelRequested is set. Otherwise it reads its settings from
' the service item, fills a worker object held in a class field (_DataMaintenance, _DatenTransfer,
' _TransponierteOrte, _DatenRegionen), runs it, and clears that field in its Finally block.
' Exceptions are caught and logged through AddLog and are not rethrown, so a caller can run these
' routines one after another even when one fails.
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports DotSpatial.Data


Partial Public Class MBCSService

  'Datenpflege (Sevice-Intern)

#Region "Datenpflege"

  ''' <summary>
  ''' Works in two stages. First it runs the internal statement lists. Then, if the service item
  ''' allows it, it runs clsDataMaintenance. An Exclude_* argument set to True forces that part off
  ''' whatever the service item says. When it is False, the matching DoWork_Datenpflege_* flag of
  ''' the service item decides.
  ''' </summary>
  Private Sub DoWork_Datenpflege(oServiceItem As clsMBCSServiceItem, Exclude_BatBase As Boolean, Exclude_BirdBase As Boolean, Exclude_RefreshIndizes As Boolean, Exclude_ReduceTransactionProtokoll As Boolean)
    Try
      If _CancelRequested Then Exit Sub

      ' The total is the generic list plus the list for the configured DBMS, and it only decides
      ' whether the statement block runs at all. Example: 0 generic and 3 Oracle statements on an
      ' Oracle database gives 3, so the block runs.
      Dim i_Anzahl As Integer = 0
      i_Anzahl = _Datenpflege.Count
      Select Case oServiceItem.Application.Database.DBMS
        Case eDBMS.eAccess
          i_Anzahl += _Datenpflege_Acc.Count
        Case eDBMS.eOracle
          i_Anzahl += _Datenpflege_Oracle.Count
        Case eDBMS.eSQLServer
          i_Anzahl += _Datenpflege_SQL.Count
      End Select
      If i_Anzahl > 0 Then
        AddLog("DoWork: Datenpflege (Service-Intern)")
        ' Each statement has its own Try, so a failing statement is logged and the remaining ones
        ' still run. All of them use the application's OLEDB connection and transaction with the
        ' service item's timeout.
        For Each s_Update In _Datenpflege
          Try
            oServiceItem.Application.NetObjects.Access.Execute(oServiceItem.Application.Database.OLEDBConnection, s_Update, oServiceItem.DataBase_Timeout, oServiceItem.Application.Database.OLEDBTransaction)
            AddLog($"Datenpflege (Service-Intern) (OK): {s_Update}")
          Catch ex As Exception
            AddLog($"Datenpflege (Service-Intern) (Error): {s_Update}{vbNewLine}{ex.Message}")
            AddLog($"Datenpflege (Service-Intern) (Error): {s_Update}{vbNewLine}{ex.Message}", , True)
          End Try
        Next

        ' The DBMS-specific list is chosen by the DBMS reported for the open connection, not by
        ' the configured value used for the count above. Any other DBMS value runs no specific
        ' list.
        Select Case oServiceItem.Application.NetObjects.Access.DBMS(oServiceItem.Application.Database.OLEDBConnection)
          Case eDBMS.eAccess
            For Each s_Update In _Datenpflege_Acc
              Try
                oServiceItem.Application.NetObjects.Access.Execute(oServiceItem.Application.Database.OLEDBConnection, s_Update, oServiceItem.DataBase_Timeout, oServiceItem.Application.Database.OLEDBTransaction)
                AddLog($"Datenpflege (Service-Intern) (OK): {s_Update}")
              Catch ex As Exception
                AddLog($"Datenpflege (Service-Intern) (Error): {s_Update}{vbNewLine}{ex.Message}")
                AddLog($"Datenpflege (Service-Intern) (Error): {s_Update}{vbNewLine}{ex.Message}", , True)
              End Try
            Next
          Case eDBMS.eOracle
            For Each s_Update In _Datenpflege_Oracle
              Try
                oServiceItem.Application.NetObjects.Access.Execute(oServiceItem.Application.Database.OLEDBConnection, s_Update, oServiceItem.DataBase_Timeout, oServiceItem.Application.Database.OLEDBTransaction)
                AddLog($"Datenpflege (Service-Intern) (OK): {s_Update}")
              Catch ex As Exception
                AddLog($"Datenpflege (Service-Intern) (Error): {s_Update}{vbNewLine}{ex.Message}")
                AddLog($"Datenpflege (Service-Intern) (Error): {s_Update}{vbNewLine}{ex.Message}", , True)
              End Try
            Next
          Case eDBMS.eSQLServer
            For Each s_Update In _Datenpflege_SQL
              Try
                oServiceItem.Application.NetObjects.Access.Execute(oServiceItem.Application.Database.OLEDBConnection, s_Update, oServiceItem.DataBase_Timeout, oServiceItem.Application.Database.OLEDBTransaction)
                AddLog($"Datenpflege (Service-Intern) (OK): {s_Update}")
              Catch ex As Exception
                AddLog($"Datenpflege (Service-Intern) (Error): {s_Update}{vbNewLine}{ex.Message}")
                AddLog($"Datenpflege (Service-Intern) (Error): {s_Update}{vbNewLine}{ex.Message}", , True)
              End Try
            Next
        End Select

        AddLog("DoWorkFinished: Datenpflege (Service-Intern)")
      End If

      ' The internal statements above run even when DoWork_Datenpflege is off; only the
      ' clsDataMaintenance stage depends on this flag.
      If Not oServiceItem.DoWork_Datenpflege Then Exit Sub
      If _CancelRequested Then Exit Sub

      ' Builds one log line naming the included parts. Example: with BatBase and Indizes enabled
      ' it reads "DoWork: Datenpflege, inkl. Datenpflege BatBase, inkl. Datenpflege Indizes".
      Dim s As New StringBuilder
      s.Append("DoWork: Datenpflege")

      ' The new instance is kept in the field _DataMaintenance; the Finally block disposes and
      ' clears it on every path.
      _DataMaintenance = New clsDataMaintenance(oServiceItem.Application)
      With _DataMaintenance
        If Exclude_BatBase Then
          .Exclude_BatBase = True
          .Exclude_BatBase_Korrekturinformationen = True
        Else
          .Exclude_BatBase = Not oServiceItem.DoWork_Datenpflege_BatBase
          .Exclude_BatBase_Korrekturinformationen = Not oServiceItem.DoWork_Datenpflege_BatBase
          ' Item limits are set only when the part is not forced off; in the forced branch they
          ' are not touched here.
          .MaxItems_BatBase_Korrekturinformationen = 10000
          If oServiceItem.DoWork_Datenpflege_BatBase Then s.Append(", inkl. Datenpflege BatBase")
        End If

        If Exclude_BirdBase Then
          .Exclude_BirdBase = True
          .Exclude_BirdBase_Druckstatus = True
          .Exclude_BirdBase_Korrekturinformationen = True
        Else
          .Exclude_BirdBase = Not oServiceItem.DoWork_Datenpflege_BirdBase
          .Exclude_BirdBase_Druckstatus = Not oServiceItem.DoWork_Datenpflege_BirdBase
          .Exclude_BirdBase_Korrekturinformationen = Not oServiceItem.DoWork_Datenpflege_BirdBase
          .MaxItems_BirdBase = 200000
          .MaxItems_BirdBase_Druckstatus = 10000
          .MaxItems_BirdBase_Korrekturinformationen = 10000
          If oServiceItem.DoWork_Datenpflege_BirdBase Then s.Append(", inkl. Datenpflege BirdBase")
        End If

        If Exclude_RefreshIndizes Then
          .Exclude_RefreshIndizes = True
        Else
          .Exclude_RefreshIndizes = Not oServiceItem.DoWork_Datenpflege_Indizes
          If oServiceItem.DoWork_Datenpflege_Indizes Then s.Append(", inkl. Datenpflege Indizes")
        End If

        If Exclude_ReduceTransactionProtokoll Then
          .Exclude_ReduceTransactionProtokoll = True
        Else
          .Exclude_ReduceTransactionProtokoll = Not oServiceItem.DoWork_Datenpflege_ReduceTransactionProtokoll
          If oServiceItem.DoWork_Datenpflege_ReduceTransactionProtokoll Then s.Append(", inkl. Verkleinern des Transaktionsprotokolls")
        End If

        ' The cancel flag is reset and the work list is cleared before IsDoAllWorkItems is set, so
        ' the run covers all work items, without a progress display.
        .CancelRequested = False
        .ClearWorkItems()
        .IsDoAllWorkItems = True
        .IsShowProgress = False

      End With
      AddLog(s.ToString)
      _DataMaintenance.DoWork()
      AddLog("DoWorkFinished: Datenpflege")
    Catch ex As Exception
      ' Any exception is logged with the full text from GetExceptionText and swallowed.
      AddLog("Error: DoWork_Datenpflege: " & clsGlobalFunctions.GetExceptionText(ex), , True)
    Finally
      ' The null check covers the early exits that happen before the object is created.
      If _DataMaintenance IsNot Nothing Then
        _DataMaintenance.Dispose()
        _DataMaintenance = Nothing
      End If
    End Try
  End Sub

  ''' <summary>
  ''' Copies the service item's transfer settings into clsDatenTransfer and calls TransferData. It
  ''' needs a supported DBMS (Oracle, SQL Server, SQL Server Compact), a connection string and a
  ''' table name. The DBMS check only runs when DoWork_DatenTransfer is set.
  ''' </summary>
  Private Sub DoWork_DatenTransfer(oServiceItem As clsMBCSServiceItem)
    Try
      If _CancelRequested Then Exit Sub
      If oServiceItem.DoWork_DatenTransfer Then
        Select Case oServiceItem.Application.Database.DBMS
          Case eDBMS.eOracle, eDBMS.eSQLServer, eDBMS.eSQLServerCompact
            ' OK
          Case Else
            AddLog("DoWork_DatenTransfer: DBMS wird nicht unterstützt", True, False)
            AddLog("Error: DoWork_DatenTransfer: DBMS wird nicht unterstützt", True, True)
            Exit Sub
        End Select
      End If
      If oServiceItem.DoWork_DatenTransfer Then
        ' Because of Trim, a value made only of blanks counts as missing and is logged as an
        ' error.
        If oServiceItem.DatenTransfer_ConnectionString.Trim <> "" Then
          If oServiceItem.DatenTransfer_TableName.Trim <> "" Then
            _DatenTransfer = New clsDatenTransfer(oServiceItem.Application)
            AddLog("DoWork: DatenTransfer", True, False)
            With _DatenTransfer
              .AttributFields = oServiceItem.DatenTransfer_AttributFields
              .AttributFieldsCaption = oServiceItem.DatenTransfer_AttributFields_Captions
              .ConnectionString = oServiceItem.DatenTransfer_ConnectionString
              .TableName = oServiceItem.DatenTransfer_TableName
              .SchemaName = oServiceItem.DatenTransfer_Schema
              .WhereClause = oServiceItem.DatenTransfer_WhereClause
              .EPSG = oServiceItem.DatenTransfer_EPSG
              .IsShowProgress = False
              .CommandTimeOut = oServiceItem.DataBase_Timeout
              ' TransferData is called last, after all properties are assigned, so the transfer
              ' sees the full configuration.
              .TransferData()
            End With
            AddLog("DoWorkFinished: DatenTransfer", True, False)
          Else
            AddLog("DoWork_DatenTransfer: Kein Tabellenname für die Ziel-Tabelle angegeben", True, False)
            AddLog("Error: DoWork_DatenTransfer: Kein Tabellenname für die Ziel-Tabelle angegeben", True, True)
          End If
        Else
          AddLog("DoWork_DatenTransfer: Keine Verbindungszeichenfolge für die Ziel-Datenbank angegeben", True, False)
          AddLog("Error: DoWork_DatenTransfer: Keine Verbindungszeichenfolge für die Ziel-Datenbank angegeben", True, True)
        End If
      End If
    Catch ex As Exception
      AddLog("Error: DoWork_DatenTransfer: " & ex.Message, True, True)
    Finally
      ' The field is cleared on every path, including the early exit and exceptions.
      _DatenTransfer = Nothing
    End Try
  End Sub

  ''' <summary>
  ''' Opens its own connection to the target database from a connection string. It builds a
  ''' transposed feature set of places with clsTransponierteOrte, empties the target table if it
  ''' exists, and writes the feature set into it. The connection, the worker and the feature set are
  ''' released in Finally.
  ''' </summary>
  Private Sub DoWork_DatenTransferTransponiert(oServiceItem As clsMBCSServiceItem)
    Dim oShapeFieldList As clsShapeFieldList
    Dim FeatureSet_Transponiert As FeatureSet = Nothing
    Dim conn As Object = Nothing
    Dim Schemaname As String = ""
    Try
      If _CancelRequested Then Exit Sub
      If oServiceItem.DoWork_DatenTransferTransponiert Then
        Select Case oServiceItem.Application.Database.DBMS
          Case eDBMS.eOracle, eDBMS.eSQLServer, eDBMS.eSQLServerCompact
            ' OK
          Case Else
            AddLog("DoWork_DatenTransferTransponiert: DBMS wird nicht unterstützt", True, False)
            AddLog("Error: DoWork_DatenTransferTransponiert DBMS wird nicht unterstützt", True, True)
            Exit Sub
        End Select
      End If
      If oServiceItem.DoWork_DatenTransferTransponiert Then
        If oServiceItem.DatenTransferTransponiert_ConnectionString.Trim <> "" Then
          If oServiceItem.DatenTransferTransponiert_TableName.Trim <> "" Then
            AddLog("DoWork: DatenTransferTransponiert", True, False)
            conn = oServiceItem.Application.NetObjects.Access.ConnectDataBase_ConnectionString(oServiceItem.DatenTransferTransponiert_ConnectionString, False)
            ' The Exit Sub still passes through Finally, which releases whatever was created up to
            ' this point.
            If conn Is Nothing Then
              AddLog("DoWork_DatenTransferTransponiert: Es konnte keine Verbindung zur Zieldatenbank hergestellt werden", True, False)
              AddLog("Error: DoWork_DatenTransferTransponiert: Es konnte keine Verbindung zur Zieldatenbank hergestellt werden", True, True)
              Exit Sub
            End If
            oServiceItem.Application.NetObjects.Access.OpenConnection(conn)
            ' A schema prefix is used only when the target connection is SQL Server Compact;
            ' Oracle and SQL Server get an empty prefix.
            Select Case oServiceItem.Application.NetObjects.Access.DBMS(conn)
              Case eDBMS.eSQLServer
                Schemaname = ""
              Case eDBMS.eOracle
                Schemaname = ""
              Case eDBMS.eSQLServerCompact
                Schemaname = oServiceItem.DatenTransferTransponiert_Schema
            End Select
            ' Appends the dot only if it is missing. Example: "dbo" becomes "dbo." and "dbo."
            ' stays as it is, so the table name "Orte" becomes "dbo.Orte".
            If Schemaname.Trim <> "" Then
              If Not Schemaname.Trim.EndsWith(".") Then
                Schemaname = Schemaname.Trim + "."
              End If
            End If
            _TransponierteOrte = New clsTransponierteOrte(oServiceItem.Application)
            oShapeFieldList = New clsShapeFieldList(oServiceItem.Application)
            ' The field list is typed and initialised before place details and attribute fields
            ' are added, because the later calls build on the initialised list.
            oShapeFieldList.FieldListType = clsShapeFieldList.eFieldListType.Orte
            oShapeFieldList.Init()
            oShapeFieldList.AppendOrtsdetails("13,14")
            oShapeFieldList.FromAttributFieldsTransponiert(oServiceItem.DatenTransferTransponiert_AttributFields, oServiceItem.DatenTransferTransponiert_AttributFields_Captions, False)
            With _TransponierteOrte
              .EPSG = oServiceItem.DatenTransferTransponiert_EPSG
              .JahrBis = oServiceItem.DatenTransferTransponiert_JahrBis
              .JahrVon = oServiceItem.DatenTransferTransponiert_JahrVon
              .ShapeFieldList = oShapeFieldList
              .UseShapeFieldNames = False
              .WhereClause = oServiceItem.DatenTransferTransponiert_WhereClause
            End With
            AddLog("DatenTransferTransponiert: Ermittle Orte", True, False)
            ' FillOrte must succeed before GetFeatureSet is called; NumToWork is logged after it
            ' as the number of places found.
            If _TransponierteOrte.FillOrte() = False Then
              AddLog("DoWork_DatenTransferTransponiert: Das Ermitteln der Orte war nicht erfolgreich", True, False)
              AddLog("Error: DoWork_DatenTransferTransponiert: Das Ermitteln der Orte war nicht erfolgreich", True, True)
              Exit Sub
            End If
            AddLog("DatenTransferTransponiert: Anzahl Orte: " & _TransponierteOrte.NumToWork, True, False)
            AddLog("DatenTransferTransponiert: Erstelle transponierte Liste", True, False)
            FeatureSet_Transponiert = _TransponierteOrte.GetFeatureSet()
            ' A Nothing result ends the run before the target table is touched, so existing data
            ' stays as it was.
            If FeatureSet_Transponiert Is Nothing Then
              AddLog("DoWork_DatenTransferTransponiert: Das Erstellen der transponierten Liste war nicht erfolgreich", True, False)
              AddLog("Error: DoWork_DatenTransferTransponiert: Das Erstellen der transponierten Liste war nicht erfolgreich", True, True)
              Exit Sub
            End If
            AddLog("DatenTransferTransponiert: Anzahl transponierte Punkte: " & FeatureSet_Transponiert.Features.Count, True, False)
            ' If the target table exists, it is emptied with TRUNCATE before the transfer, so
            ' afterwards it holds only this run's rows.
            If oServiceItem.Application.NetObjects.Access.ExistTable(conn, Schemaname & oServiceItem.DatenTransferTransponiert_TableName.Trim, Nothing, False) Then
              AddLog("DatenTransferTransponiert: Lösche vorhandene Daten", True, False)
              oServiceItem.Application.NetObjects.Access.Execute(conn, "TRUNCATE TABLE " & Schemaname & oServiceItem.DatenTransferTransponiert_TableName.Trim, 0, Nothing, True)
            End If
            AddLog("DatenTransferTransponiert: Übertrage transponierte Liste in Datentabelle", True, False)
            ' The schema is passed separately from the table name and still carries the trailing
            ' dot added above.
            oServiceItem.Application.NetObjects.Functions.TransferFeatureSet(oServiceItem.Application, FeatureSet_Transponiert, conn, oServiceItem.DatenTransferTransponiert_TableName.Trim, Schemaname.Trim, "", eBasisDataTypes.Unknown, oServiceItem.DatenTransferTransponiert_EPSG)
            ' Closing and clearing conn here on success keeps the Finally block from closing it a
            ' second time.
            oServiceItem.Application.NetObjects.Access.CloseConnection(conn, True)
            conn = Nothing
            AddLog("DoWorkFinished: DatenTransferTransponiert", True, False)
          Else
            AddLog("DoWork_DatenTransferTransponiert: Kein Tabellenname für die Ziel-Tabelle angegeben", True, False)
            AddLog("Error: DoWork_DatenTransferTransponiert: Kein Tabellenname für die Ziel-Tabelle angegeben", True, True)
          End If
        Else
          AddLog("DoWork_DatenTransferTransponiert: Keine Verbindungszeichenfolge für die Ziel-Datenbank angegeben", True, False)
          AddLog("Error: DoWork_DatenTransferTransponiert: Keine Verbindungszeichenfolge für die Ziel-Datenbank angegeben", True, True)
        End If
      End If
    Catch ex As Exception
      AddLog("Error: DoWork_DatenTransferTransponiert: " & ex.Message, True, True)
    Finally
      ' Cleanup runs on every path; the IsDisposed check keeps the feature set from being disposed
      ' twice.
      If conn IsNot Nothing Then
        oServiceItem.Application.NetObjects.Access.CloseConnection(conn, True)
        conn = Nothing
      End If
      If _TransponierteOrte IsNot Nothing Then
        _TransponierteOrte.Dispose()
        _TransponierteOrte = Nothing
      End If
      If FeatureSet_Transponiert IsNot Nothing Then
        If Not FeatureSet_Transponiert.IsDisposed Then
          FeatureSet_Transponiert.Dispose()
        End If
        FeatureSet_Transponiert = Nothing
      End If
    End Try
  End Sub

  ''' <summary>
  ''' Supports two modes, shape file and Bundesland. Both can run in one call, in that order, each
  ''' with a new clsDatenRegionen. The DBMS check applies if either flag is set.
  ''' </summary>
  Private Sub DoWork_DatenRegionen(oServiceItem As clsMBCSServiceItem)
    Try
      If _CancelRequested Then Exit Sub
      If oServiceItem.DoWork_DatenRegionen Or oServiceItem.DoWork_DatenRegionen_Bundesland Then
        Select Case oServiceItem.Application.Database.DBMS
          Case eDBMS.eOracle, eDBMS.eSQLServer, eDBMS.eSQLServerCompact
            ' OK
          Case Else
            AddLog("DoWork_DatenRegionen: DBMS wird nicht unterstützt", True, False)
            AddLog("Error: DoWork_DatenRegionen: DBMS wird nicht unterstützt", True, True)
            Exit Sub
        End Select
      End If
      If oServiceItem.DoWork_DatenRegionen Then
        ' The shape file must exist on disk and the field name must not be blank; a path to a
        ' missing file is logged as "no shape file given".
        If IO.File.Exists(oServiceItem.DatenRegionen_ShapeFile) Then
          If oServiceItem.DatenRegionen_ShapeField.Trim <> "" Then
            _DatenRegionen = New clsDatenRegionen(oServiceItem.Application)
            AddLog("DoWork: DatenRegionen", True, False)
            With _DatenRegionen
              .Modus = clsDatenRegionen.eModus.ShapeFile
              ' CancelRequested is copied as it stands at this moment. MaxCalcItems is fixed at
              ' 50000 in both modes.
              .CancelRequested = _CancelRequested
              .MaxDistance = oServiceItem.DatenRegionen_MaxDistance
              .ShapeField = oServiceItem.DatenRegionen_ShapeField
              .ShapeFile = oServiceItem.DatenRegionen_ShapeFile
              .IsShowProgress = False
              .MaxCalcItems = 50000
              .CalculateDatenRegionen()
            End With
            AddLog("DoWorkFinished: DatenRegionen", True, False)
          Else
            AddLog("DoWork_DatenRegionen: Keine Shape-Feld angegeben", True, False)
            AddLog("Error: DoWork_DatenRegionen: Keine Shape-Feld angegeben", True, True)
          End If
        Else
          AddLog("DoWork_DatenRegionen: Keine Shape-Datei angegeben", True, False)
          AddLog("Error: DoWork_DatenRegionen: Keine Shape-Datei angegeben", True, True)
        End If
      End If
      If oServiceItem.DoWork_DatenRegionen_Bundesland Then
        ' Bundesland mode needs no shape file settings, only its own maximum distance from the
        ' service item.
        _DatenRegionen = New clsDatenRegionen(oServiceItem.Application)
        AddLog("DoWork: DatenRegionen_Bundesland", True, False)
        With _DatenRegionen
          .Modus = clsDatenRegionen.eModus.Bundesland
          .CancelRequested = _CancelRequested
          .MaxDistance = oServiceItem.DatenRegionen_MaxDistance_Bundesland
          .IsShowProgress = False
          .MaxCalcItems = 50000
          .CalculateDatenRegionen()
        End With
        AddLog("DoWorkFinished: DatenRegionen_Bundesland", True, False)
      End If
    Catch ex As Exception
      ' Only the message is logged, unlike DoWork_Datenpflege, which logs the full exception text.
      AddLog("Error: DoWork_DatenRegionen: " & ex.Message, True, True)
    Finally
      ' Only the reference is cleared, on every path.
      _DatenRegionen = Nothing
    End Try
  End Sub

#End Region

End Class
