Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.BaseClasses.cls_Logging
Imports NORNERIO.MultiBaseCS.Interfaces.clsRest
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Components

Partial Public Class clsImport
#Region "Attribute"
#End Region

#Region "Properties"

  Public ReadOnly Property ImportErrors As List(Of clsLogItem)
    Get
      ' Never returns Nothing. A type whose importer was not created, or a type not listed here,
      ' gives an empty list, so callers can loop without a null check.
      Select Case Type
        Case eImportTypes.DarwinCore
          If _Import_DarwinCore Is Nothing Then Return New List(Of clsLogItem)
          Return _Import_DarwinCore.ImportErrors
        ' set aside: clsImport_Biofliege not in the build: Case eImportTypes.Biofliege
          ' If _Import_Biofliege Is Nothing Then Return New List(Of clsLogItem)
          ' Return _Import_Biofliege.ImportErrors
        ' set aside: clsImport_FFH_Monitoring_MDB not in the build: Case eImportTypes.FFH_Monitoring_MDB
          ' If _Import_FFH_Monitoring_MDB Is Nothing Then Return New List(Of clsLogItem)
          ' Return _Import_FFH_Monitoring_MDB.ImportErrors
        Case eImportTypes.XML_FlorWin
          If _Import_FlorWin Is Nothing Then Return New List(Of clsLogItem)
          Return _Import_FlorWin.ImportErrors
        Case eImportTypes.XML_FFH_Monitoring
          If _Import_FFH_Monitoring Is Nothing Then Return New List(Of clsLogItem)
          Return _Import_FFH_Monitoring.ImportErrors
        ' set aside: clsImport_MBFiles not in the build: Case eImportTypes.MBFiles
          ' If _Import_MBFiles Is Nothing Then Return New List(Of clsLogItem)
          ' Return _Import_MBFiles.ImportErrors
        Case eImportTypes.Shape_Orte
          If _Import_Shape_Orte Is Nothing Then Return New List(Of clsLogItem)
          Return _Import_Shape_Orte.ImportErrors
        Case eImportTypes.XML_FloraMV
          If _Import_FloraMV Is Nothing Then Return New List(Of clsLogItem)
          Return _Import_FloraMV.ImportErrors
        ' Both Excel observation variants are run by the same importer.
        Case eImportTypes.Excel_Beobachtungen ' set aside: eImportTypes declares no Excel_Beobachtungen_Werte_mit_Feldnamen: , eImportTypes.Excel_Beobachtungen_Werte_mit_Feldnamen
          If _Import_Excel_Beobachtungen Is Nothing Then Return New List(Of clsLogItem)
          Return _Import_Excel_Beobachtungen.ImportErrors
        Case eImportTypes.Excel_Orte
          If _Import_Excel_Orte Is Nothing Then Return New List(Of clsLogItem)
          Return _Import_Excel_Orte.ImportErrors
        ' set aside: clsImport_FischartenKataster not in the build: Case eImportTypes.FischartenKataster
          ' If _Import_FischartenKataster Is Nothing Then Return New List(Of clsLogItem)
          ' Return _Import_FischartenKataster.ImportErrors
        Case eImportTypes.Excel_BatBase
          If _Import_Excel_BatBase Is Nothing Then Return New List(Of clsLogItem)
          Return _Import_Excel_BatBase.ImportErrors
        Case eImportTypes.MBCS_File
          If _Import_MBCS_MultiBaseCS Is Nothing Then Return New List(Of clsLogItem)
          Return _Import_MBCS_MultiBaseCS.ImportErrors
        ' Referenzlistenupdate has no importer of its own and reports the errors of the
        ' MultiBaseCS importer.
        Case eImportTypes.MBREF_Referenzlistenupdate
          If _Import_MBCS_MultiBaseCS Is Nothing Then Return New List(Of clsLogItem)
          Return _Import_MBCS_MultiBaseCS.ImportErrors
        ' set aside: clsImport_Images not in the build: Case eImportTypes.Images
          ' If _Import_Images Is Nothing Then Return New List(Of clsLogItem)
          ' Return _Import_Images.ImportErrors
        Case eImportTypes.MBREF_Referenzlistenupdate
          If _Import_MBRef Is Nothing Then Return New List(Of clsLogItem)
          Return _Import_MBRef.ImportErrors
        Case eImportTypes.WinArt
          If _Import_WinArt Is Nothing Then Return New List(Of clsLogItem)
          Return _Import_WinArt.ImportErrors
        ' set aside: clsImport_Insectis not in the build: Case eImportTypes.Insectis
          ' If _Import_Insectis Is Nothing Then Return New List(Of clsLogItem)
          ' Return _Import_Insectis.ImportErrors
        Case eImportTypes.REST_Naturgucker
          If _Import_REST_Naturgucker Is Nothing Then Return New List(Of clsLogItem)
          Return _Import_REST_Naturgucker.ImportErrors
        Case eImportTypes.REST_Artenfinder
          If _Import_REST_Artenfinder Is Nothing Then Return New List(Of clsLogItem)
          Return _Import_REST_Artenfinder.ImportErrors
        Case eImportTypes.REST_Werbeo
          If _Import_REST_Werbeo Is Nothing Then Return New List(Of clsLogItem)
          Return _Import_REST_Werbeo.ImportErrors
        Case eImportTypes.REST_InSax
          If _Import_REST_InSax Is Nothing Then Return New List(Of clsLogItem)
          Return _Import_REST_InSax.ImportErrors
        ' Cloud errors come from the cloud importer.
        Case eImportTypes.MBCS_Cloud
          If _Import_Cloud Is Nothing Then Return New List(Of clsLogItem)
          Return _Import_Cloud.ImportErrors
        ' Ornitho and the combined Ornitho and Naturgucker import share the Ornitho importer.
        Case eImportTypes.REST_Ornitho ' set aside: eImportTypes.REST_Ornitho_und_Naturgucker, not declared
          If _Import_REST_Ornitho Is Nothing Then Return New List(Of clsLogItem)
          Return _Import_REST_Ornitho.ImportErrors
        Case eImportTypes.FILE_Beobachtungen
          If _Import_File_Beobachtungen Is Nothing Then Return New List(Of clsLogItem)
          Return _Import_File_Beobachtungen.ImportErrors
        Case Else
          Return New List(Of clsLogItem)
      End Select
    End Get
  End Property
#End Region

#Region "Info Items"
  Public ReadOnly Property ImportStatInfoItems_Dataset As DataSet
    Get
      ' The empty Case lets only the two MBCS types go on to build the table. Every other type
      ' returns Nothing, because the code below reads only _Import_MBCS_MultiBaseCS.
      Select Case Type
        Case eImportTypes.MBCS_File, eImportTypes.MBREF_Referenzlistenupdate
        Case Else
          Return Nothing
      End Select

' #Region "Tabellen ermitteln"
      ' Dim tabn As List(Of Tables.clsTables.eTables) = _Import_MBCS_MultiBaseCS.InfoItemsTables
      ' ' With no tables the result is Nothing, not an empty DataSet, so callers must check for
      ' ' Nothing.
      ' If tabn.Count = 0 Then Return Nothing
' #End Region

      ' Dim ds As New DataSet
      ' Dim dt As DataTable = New DataTable
      ' Dim col As DataColumn
      ' Dim row As DataRow
      ' Dim tab As clsTable
      ' Dim infos As List(Of BaseClasses.clsDataRowInfoItem)

      ' ' Every column is a String, so every value must be text before it is stored.
      ' col = New DataColumn("Tabelle", System.Type.GetType("System.String"))
      ' dt.Columns.Add(col)
      ' col = New DataColumn("Schlüsselfeld", System.Type.GetType("System.String"))
      ' dt.Columns.Add(col)
      ' col = New DataColumn("Schlüsselwert", System.Type.GetType("System.String"))
      ' dt.Columns.Add(col)
      ' col = New DataColumn("Bezeichnung", System.Type.GetType("System.String"))
      ' dt.Columns.Add(col)
      ' col = New DataColumn("Modus", System.Type.GetType("System.String"))
      ' dt.Columns.Add(col)
      ' col = New DataColumn("Info", System.Type.GetType("System.String"))
      ' dt.Columns.Add(col)

      ' For Each tabe As clsTables.eTables In tabn
        ' infos = _Import_MBCS_MultiBaseCS.InfoItems(tabe)
        ' tab = New clsTable(tabe)
        ' For Each inf In infos
          ' ' Rows.Add with no values appends a row with default values and returns it. The row is
          ' ' already in the table before its fields are set.
          ' row = dt.Rows.Add
          ' With row
            ' .Item("Tabelle") = tab.TableName
            ' .Item("Schlüsselfeld") = tab.KeyFieldName
            ' ' Guid keys are written in the standard GUID format. Other keys are written as plain
            ' ' text.
            ' If tab.KeyFieldDataType = System.Type.GetType("System.Guid") Then
              ' .Item("Schlüsselwert") = clsGlobalFunctions.FormatGUID_Std(CStr(inf.KeyFieldValue))
            ' Else
              ' .Item("Schlüsselwert") = CStr(inf.KeyFieldValue)
            ' End If

            ' .Item("Bezeichnung") = GetFieldTextValue(CStr(inf.Caption))
            ' .Item("Modus") = GetFieldTextValue(CStr(inf.Modus))
            ' .Item("Info") = GetFieldTextValue(CStr(inf.Info))
          ' End With
        ' Next inf
      ' Next

      ' ds.Tables.Add(dt)
      ' Return ds
    End Get
  End Property
#End Region


#Region "Changed Items"
  Public ReadOnly Property ImportStatChangedItems_Dataset As DataSet
    Get
      ' Same gate as for the info items: only the two MBCS types have change lists here.
      Select Case Type
        Case eImportTypes.MBCS_File, eImportTypes.MBREF_Referenzlistenupdate
        Case Else
          Return Nothing
      End Select

' #Region "Tabellen ermitteln"
      ' Dim tabn As List(Of Tables.clsTables.eTables) = _Import_MBCS_MultiBaseCS.ChangedItemsTables
      ' ' Nothing rather than an empty DataSet when no table has changes.
      ' If tabn.Count = 0 Then Return Nothing
' #End Region

      ' Dim ds As New DataSet
      ' Dim dt As DataTable = New DataTable
      ' Dim col As DataColumn
      ' Dim row As DataRow
      ' Dim tab As clsTable
      ' Dim changes As List(Of BaseClasses.clsDataRowChangeItem)

      ' col = New DataColumn("Tabelle", System.Type.GetType("System.String"))
      ' dt.Columns.Add(col)
      ' col = New DataColumn("Schlüsselfeld", System.Type.GetType("System.String"))
      ' dt.Columns.Add(col)
      ' col = New DataColumn("Schlüsselwert", System.Type.GetType("System.String"))
      ' dt.Columns.Add(col)
      ' col = New DataColumn("Datenfeld", System.Type.GetType("System.String"))
      ' dt.Columns.Add(col)
      ' col = New DataColumn("Alter Wert", System.Type.GetType("System.String"))
      ' dt.Columns.Add(col)
      ' col = New DataColumn("Neuer Wert", System.Type.GetType("System.String"))
      ' dt.Columns.Add(col)

      ' For Each tabe As clsTables.eTables In tabn
        ' changes = _Import_MBCS_MultiBaseCS.ChangedItems(tabe)
        ' tab = New clsTable(tabe)
        ' For Each change In changes
          ' ' Date_Changed is left out of the review table, whatever its case or surrounding spaces.
          ' ' Other excluded columns must be added here in upper case, because the trimmed name is
          ' ' compared after ToUpper.
          ' Select Case change.ColumnName.Trim.ToUpper
            ' Case "Date_Changed".ToUpper
              ' Continue For
          ' End Select

          ' row = dt.Rows.Add
          ' With row
            ' .Item("Tabelle") = tab.TableName
            ' .Item("Schlüsselfeld") = tab.KeyFieldName
            ' If tab.KeyFieldDataType = System.Type.GetType("System.Guid") Then
              ' .Item("Schlüsselwert") = clsGlobalFunctions.FormatGUID_Std(CStr(change.KeyFieldValue))
            ' Else
              ' .Item("Schlüsselwert") = CStr(change.KeyFieldValue)
            ' End If

            ' .Item("Datenfeld") = GetFieldTextValue(change.ColumnName)
            ' ' The column name is passed so that each field's value can be turned into text
            ' ' according to its own field.
            ' .Item("Alter Wert") = GetTextValue(change.ColumnName, CObj(change.OldValue))
            ' .Item("Neuer Wert") = GetTextValue(change.ColumnName, CObj(change.NewValue))

          ' End With
        ' Next change
      ' Next

      ' ds.Tables.Add(dt)
      ' Return ds
    End Get
  End Property
#End Region

#Region "Logs"
  Public ReadOnly Property ImportErrorLogs As List(Of String)
    Get
      Dim logs As New List(Of String)
      For Each item In ImportErrors
        ' Only the message text is kept. The other fields of each log item are dropped.
        logs.Add(item.ErrorMsg)
      Next item
      Return logs
    End Get
  End Property

  Public ReadOnly Property ImportStatLogs As List(Of String)
    Get
      Dim logs As New List(Of String)
      Dim text As String = ""

      Dim ds As DataSet
      ds = Me.ImportStat_Dataset

      ' Each missing level gives an empty list, not Nothing.
      If ds Is Nothing Then Return logs
      If ds.Tables.Count = 0 Then Return logs
      If ds.Tables(0).Rows.Count = 0 Then Return logs

      For Each row As DataRow In ds.Tables(0).Rows
        ' Only the first two columns are used. For example, "Records" and "12" give "Records: 12".
        ' A blank first column gives just "12", and a blank second column gives just the first
        ' value.
        text = clsGlobalFunctions.NZ(row.Item(0), "").ToString.Trim
        If row.Table.Columns.Count > 1 Then
          If clsGlobalFunctions.NZ(row.Item(1), "").ToString.Trim <> "" Then
            If text.Trim <> "" Then
              text &= ": " & clsGlobalFunctions.NZ(row.Item(1), "").ToString.Trim
            Else
              text = clsGlobalFunctions.NZ(row.Item(1), "").ToString.Trim
            End If
          End If
        End If
        ' A row with both columns blank still adds an empty line, so the number of lines matches
        ' the number of rows.
        logs.Add(text)
      Next row
      Return logs
    End Get
  End Property
#End Region

  Public ReadOnly Property GUID_Import As String
    Get
      ' An empty string when no base import is set.
      If _Import Is Nothing Then Return ""
      Return _Import.GUID_Import
    End Get
  End Property


End Class
