' Reads observation rows from an Excel sheet or an Access table and turns each row into an
' observation record queued for a bulk insert. StartImport checks the file, loads the sheet or
' table into _Dataset, rejects it when required columns are missing or there are no rows,
' optionally opens a progress form, and then calls ImportData. ImportData needs an open connection
' and transaction, and runs ImportBeobachtungen over every row. For each row, helper functions
' resolve species, location, date, people, origin, collection, lookup IDs and detail fields. Their
' problems go into ImportErrors, and rows without a recorded error are queued in the shared
' clsMultiImport, which is flushed at the end or on cancel. Properties must be assigned before
' StartImport, and a new import only starts while WorkState is NoImport.
Option Explicit On

Imports System.IO
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.BaseClasses.clsMemoryData
Imports NORNERIO.Standard.Components.Forms
Imports Microsoft.Samples

''' <summary>
''' The species cache, the place caches and the error list are filled but never cleared by this
''' class. A second StartImport on the same instance therefore reuses earlier lookups and appends to
''' the earlier errors.
''' </summary>
Public Class clsImport_Excel_Beobachtungen
   ''' <summary>
   ''' Stored trimmed by the GUID_User setter and copied onto every observation built in
   ''' ImportBeobachtungen.
   ''' </summary>
   Private _GUID_User As String = ""
   ''' <summary>
   ''' Stored trimmed by the GUID_Import setter. It is written to every observation and to each
   ''' observer, origin or collection that the Get...GUID helpers create.
   ''' </summary>
   Private _GUID_Import As String = ""
   Private _FileName As String
   ''' <summary>
   ''' Handed to AccessFileToDataset in MDB mode. When it is not Nothing, AddImportError uses these
   ''' column names to build a key that identifies the failing record.
   ''' </summary>
   Private _PrimaryKeys As List(Of String) = Nothing
   ''' <summary>
   ''' Only Tables(0) is ever read. Every ColumnContains check and every cell access in the import
   ''' runs against that first table.
   ''' </summary>
   Private _Dataset As DataSet = Nothing
   ''' <summary>
   ''' Backing field for the lazily created MultiImport property. One instance is kept for the life
   ''' of this object and collects all queued observations.
   ''' </summary>
   Private _MultiImport As BaseClasses.clsMultiImport = Nothing

   ''' <summary>
   ''' Maps the trimmed species text of a cell to its ID_Art. GetIDArt adds only successful matches,
   ''' so text that cannot be resolved is looked up again every time it occurs. Hashtable keys
   ''' compare case-sensitively.
   ''' </summary>
   Private _Mapping_Arten_Founded As New Hashtable
   ''' <summary>
   ''' Maps a lower-cased place name to the GUID_Ort found in tblGeometrie. A failed lookup is also
   ''' stored, as an empty string, so each distinct name hits the database at most once per
   ''' instance.
   ''' </summary>
   Private _Mapping_Orte_Founded As New Hashtable
   ''' <summary>
   ''' Cache of clsOrt objects filled by the Ort property. It is keyed by the standard-formatted
   ''' GUID, so the same place written in different GUID spellings is loaded only once.
   ''' </summary>
   Private _Orte As New Dictionary(Of String, BaseClasses.clsOrt)
   ''' <summary>
   ''' Detail columns whose name (after the Benutzer_/Detail_ prefix) resolves to a user detail
   ''' field ID. ImportDetails converts their values according to the field's type.
   ''' </summary>
   Private _DetailFieldsUF As New List(Of BaseClasses.clsDetailField)
   ''' <summary>
   ''' Key-list texts for user detail fields, keyed "ID_UF:ID_URef". ImportDetails uses it to turn a
   ''' numeric key in a cell into its item text.
   ''' </summary>
   Private _DetailKeysUF As New Dictionary(Of String, String)
   ''' <summary>
   ''' Turns a numeric group number from the ID_Group column into a GUID generated once per run. All
   ''' rows carrying the same number therefore end up in the same group.
   ''' </summary>
   Private _ID_Group As New Dictionary(Of Integer, String)
   ''' <summary>
   ''' Detail column names that did not resolve to a user detail field. ImportDetails stores their
   ''' values as free-text details.
   ''' </summary>
   Private _DetailFields As New List(Of String)

   ''' <summary>
   ''' Declared WithEvents so that _Progress_CancelClicked receives the form's cancel button. It
   ''' stays Nothing when ShowProgress is False.
   ''' </summary>
   Private WithEvents _Progress As Standard.Components.Forms.frmProgress
   ''' <summary>
   ''' NoImport means idle, InProgress is set by ImportData, and CancelQuestioned is set by the
   ''' cancel handler. The row loop polls this value, and StartImport refuses to run unless it is
   ''' NoImport.
   ''' </summary>
   Private _WorkState As clsEnums.eImportState = clsEnums.eImportState.NoImport
   Private _CancelQuery As Boolean = False
   Private _ImportErrors As New List(Of Standard.Components.clsLogItem)
   ''' <summary>
   ''' Holds the total and processed row counts. WorkStep advances NumDone, which drives the
   ''' progress bar.
   ''' </summary>
   Private _ImportState As New clsImportStat

   ''' <summary>
   ''' Raised by ImportData only when the row loop ran to the end. A cancelled run leaves WorkState
   ''' at NoImport, so this event is skipped.
   ''' </summary>
   Public Event WorkDone()
   ''' <summary>
   ''' Raised from inside the row loop when a cancel request is seen, before ImportBeobachtungen
   ''' returns.
   ''' </summary>
   Public Event WorkCanceled()

   Public Property Application As BaseClasses.clsApplication
   Public Property Properties As clsImport_Excel_Beobachtungen_Properties = Nothing
   ''' <summary>
   ''' When False no progress form is created, so the cancel dialog is never offered. Only a caller
   ''' setting WorkState to CancelQuestioned can then stop the loop.
   ''' </summary>
   Public Property ShowProgress As Boolean = True

   ''' <summary>
   ''' Result of GetCoords for one row. When HasError is set, ImportBeobachtungen skips every
   ''' location field of that row; GetCoords has already logged the reason. x and y are WGS 84
   ''' values (EPSG 4326) once GetCoords has succeeded.
   ''' </summary>
   Private Structure udtCoords
      Public x As Double
      Public y As Double
      ''' <summary>
      ''' MTB and MTBQ are nullable. Comparisons such as MTB &gt; 0 yield Nothing when they are
      ''' unset, and an If treats that as False.
      ''' </summary>
      Public MTB As Integer?
      Public MTBQ As Integer?
      Public Raster As String
      Public GUID_Ort As String
      Public HasError As Boolean
      Public ID_Toleranz As BaseClasses.clsEnums.eToleranz
      Public Biotop As String
      Public Region As String
      Public Hoehe As Integer?
      Public Ortsbezeichnung As String
   End Structure


   ''' <summary>
   ''' Built on first access, so Properties must already be assigned at that point. Queued inserts
   ''' are written every 100 rows. UpdateOrtsdaten is switched on only when places are assigned
   ''' (Zuordnen); because the object is cached, changing CreateOrtszuordnung later has no effect on
   ''' it.
   ''' </summary>
   Private ReadOnly Property MultiImport As BaseClasses.clsMultiImport
      Get
         If (_MultiImport Is Nothing) Then
            _MultiImport = New BaseClasses.clsMultiImport(Application)
            _MultiImport.FlushIntervall_MultiInsert = 100
            _MultiImport.AllowBulkImport = True
            If (Properties.CreateOrtszuordnung = BaseClasses.clsEnums.eCreateOrtszuordnung.Zuordnen) Then
               _MultiImport.UpdateOrtsdaten = True
            End If
         End If
         Return _MultiImport
      End Get
   End Property

   ''' <summary>
   ''' Returns the cached clsOrt for a GUID, loading it on first request. GetCoords treats an ID_Ort
   ''' of 0 on the returned object as "no such place".
   ''' </summary>
   Private ReadOnly Property Ort(ByVal GUID_Ort As String) As BaseClasses.clsOrt
      Get
         ' The GUID is normalised with FormatGUID_Std for the check, the insert and the read
         ' alike, so all three use the same key.
         If (_Orte.ContainsKey(Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Ort)) = False) Then
            Dim Item As New BaseClasses.clsOrt(Application, GUID_Ort, False)
            _Orte.Add(Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Ort), Item)
         End If
         Return _Orte(Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Ort))
      End Get
   End Property

   ''' <summary>
   ''' Collects one log item per problem found during the import. Callers read it after StartImport
   ''' returns.
   ''' </summary>
   Public ReadOnly Property ImportErrors As List(Of Standard.Components.clsLogItem)
      Get
         Return _ImportErrors
      End Get
   End Property


   Public ReadOnly Property ImportStat As clsImportStat
      Get
         Return _ImportState
      End Get
   End Property

   ''' <summary>
   ''' The setter calls Trim on the value, so it must not be Nothing.
   ''' </summary>
   Public Property GUID_Import() As String
      Get
         Return _GUID_Import
      End Get
      Set(ByVal value As String)
         Me._GUID_Import = value.Trim
      End Set
   End Property

   Public Property GUID_User() As String
      Get
         Return _GUID_User
      End Get
      Set(ByVal value As String)
         Me._GUID_User = value.Trim
      End Set
   End Property

   Public Property FileName() As String
      Get
         Return _FileName
      End Get
      Set(ByVal value As String)
         Me._FileName = value.Trim
      End Set
   End Property

   ''' <summary>
   ''' Publicly writable. Setting it to anything other than NoImport makes StartImport return
   ''' Cancel, and setting CancelQuestioned while the loop runs stops it at the next row.
   ''' </summary>
   Public Property WorkState() As clsEnums.eImportState
      Get
         Return _WorkState
      End Get
      Set(ByVal value As clsEnums.eImportState)
         _WorkState = value
      End Set
   End Property

   ''' <summary>
   ''' Both counters come from _ImportState, which StartImport and ImportData reset to the row count
   ''' and 0 before the loop.
   ''' </summary>
   Public ReadOnly Property NumToWork() As Integer
      Get
         Return _ImportState.NumToWork
      End Get
   End Property

   Public ReadOnly Property NumWorkDone() As Integer
      Get
         Return _ImportState.NumDone
      End Get
   End Property

   ''' <summary>
   ''' Returns the captions of required columns that are absent from the first table; an empty list
   ''' means the import may go on. Species and location each accept either of two column names. X, Y
   ''' and EPSG must exist as columns even when a row relies on MTB values instead. Example: a sheet
   ''' with Art, Datum, Fundort, X and Y but no EPSG yields a single entry, "EPSG".
   ''' </summary>
   Private Function GetMissingFields() As List(Of String)
      Dim Ret As New List(Of String)
      ' VB's And evaluates both ColumnContains calls; the entry is added only when neither
      ' alternative column exists.
      If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "ID_Art") = False And Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Art") = False) Then Ret.Add("Art oder ID_Art")
      If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Datum") = False) Then Ret.Add("Datum")
      If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Fundort") = False And Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Ortsbezeichnung") = False) Then Ret.Add("Fundort oder Ortsbezeichnung")
      If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "X") = False) Then Ret.Add("X")
      If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Y") = False) Then Ret.Add("Y")
      If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "EPSG") = False) Then Ret.Add("EPSG")
      Return Ret
   End Function

   ''' <summary>
   ''' True only when all four columns Ortsbezeichnung, Nummer, Ortstyp and Lagebeschreibung exist.
   ''' StartImport uses it solely to choose the hint shown in the missing-fields dialog.
   ''' </summary>
   Private Function HasTypicalOrtsFields() As Boolean
      If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Ortsbezeichnung") = False) Then
         Return False
      ElseIf (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Nummer") = False) Then
         Return False
      ElseIf (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Ortstyp") = False) Then
         Return False
      ElseIf (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Lagebeschreibung") = False) Then
         Return False
      Else
         Return True
      End If
   End Function

   ''' <summary>
   ''' Runs the checks in a fixed order: not already running, file exists, data loaded, required
   ''' columns present, at least one row. Each failure shows a message, except the first, and
   ''' returns Cancel. Exceptions thrown by ImportData are not caught here and reach the caller.
   ''' </summary>
   Public Function StartImport() As clsEnums.eImportResult
      ' Returns without any message when an import is running or WorkState was left in another
      ' state.
      If (_WorkState <> clsEnums.eImportState.NoImport) Then Return clsEnums.eImportResult.Cancel
      ' Only Excel and MDB modes produce a message. For any other mode a missing file still
      ' returns Cancel.
      If (IO.File.Exists(_FileName) <> True) Then
         Select Case Properties.ImportMode
            Case clsImport_Excel_Beobachtungen_Properties.eImportMode.Excel
               MessageBox.Show("Die angegebene Excel-Datei ist nicht vorhanden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case clsImport_Excel_Beobachtungen_Properties.eImportMode.MDB
               MessageBox.Show("Die angegebene Access-Datenbank ist nicht vorhanden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
         End Select
         Return clsEnums.eImportResult.Cancel
      End If
      ' Excel mode reads the sheet named in Properties.DataTable. MDB mode reads the table of that
      ' name and passes _PrimaryKeys along. A Nothing result in either mode means the sheet or
      ' table could not be read.
      Select Case Properties.ImportMode
         Case clsImport_Excel_Beobachtungen_Properties.eImportMode.Excel
            _Dataset = Application.NetObjects.Access.ExcelFileToDataset(_FileName, Properties.DataTable, False)
            If (_Dataset Is Nothing) Then
               MessageBox.Show("Der Import konnte nicht gestartet werden." + vbNewLine + vbNewLine + "Bitte prüfen Sie, ob die angegebene Excel-Datei ein Tabellenblatt mit dem Namen »" + Properties.DataTable + "« enthält.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
               Return clsEnums.eImportResult.Cancel
            End If
         Case clsImport_Excel_Beobachtungen_Properties.eImportMode.MDB
            _Dataset = Application.NetObjects.Access.AccessFileToDataset(_FileName, Properties.DataTable, _PrimaryKeys)
            If (_Dataset Is Nothing) Then
               MessageBox.Show("Der Import konnte nicht gestartet werden." + vbNewLine + vbNewLine + "Bitte prüfen Sie, ob die angegebene Access-Datenbank eine Tabelle mit dem Namen »" + Properties.DataTable + "« enthält.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
               Return clsEnums.eImportResult.Cancel
            End If
      End Select
      Dim MissingFields As List(Of String) = Me.GetMissingFields
      Dim Temp As String
      ' Computed before the column check so that the dialog can point to the places import when
      ' the file looks like a places template.
      Dim HasImportFormat3 As Boolean = Me.HasTypicalOrtsFields
      If (MissingFields.Count > 0) Then
         Temp = Standard.Components.clsGlobalFunctions.StringListToString(MissingFields, "Folgende Felder fehlen in der Import-Datei:", "", True, "•", vbNewLine)
         If (HasImportFormat3) Then
            Standard.Components.clsGlobalFunctions.ShowTaskDialog(Application.System.MainWindow, "MultiBaseCS", "Es sind nicht alle benötigten Felder für den Import vorhanden.", TaskDialogIcon.Warning, Temp, TaskDialogCommonButtons.OK, "", 250, "Die angegebene Importvorlage enthält typische Felder für den Import von «Orten und Gebieten». Bitte importieren Sie diese Importvorlage im Modul «Orte und Gebiete» (Funktionen im Kontextmenü)." + vbNewLine + vbNewLine + "Lesen Sie dazu bitte auch die Online-Hilfe. Kapitel:" + vbNewLine + "[Verwenden von MultiBaseCS] > [Orte und Gebiete] > [Excel-Datei importieren]", TaskDialogIcon.Information)
         Else
            Standard.Components.clsGlobalFunctions.ShowTaskDialog(Application.System.MainWindow, "MultiBaseCS", "Es sind nicht alle benötigten Felder für den Import vorhanden.", TaskDialogIcon.Warning, Temp, TaskDialogCommonButtons.OK, "", 250, "", TaskDialogIcon.Information)
         End If
         Return clsEnums.eImportResult.Cancel
      Else
         ' The counters are set here because the progress bar maximum below is taken from
         ' NumToWork. ImportData sets them again before the loop.
         _ImportState.NumToWork = _Dataset.Tables(0).Rows.Count
         _ImportState.NumDone = 0
         If (NumToWork = 0) Then
            MessageBox.Show("Es sind keine Daten zum Importieren vorhanden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return clsEnums.eImportResult.Cancel
         Else
            ' The form is shown modelessly over the main window and refreshed. DoEvents lets it
            ' paint before the long row loop, which runs on the same UI thread.
            If (ShowProgress = True) Then
               _Progress = New Standard.Components.Forms.frmProgress(False)
               With _Progress
                  .AllowCancel = True
                  .Title = Application.Version.AppTitle
                  .MinValue = 0
                  .MaxValue = NumToWork
                  .Value = 0
                  .Increment = 1
                  .InfoText = "Daten werden importiert... Bitte warten..."
                  .Show(Application.System.MainWindow)
                  .Refresh()
               End With
               System.Windows.Forms.Application.DoEvents()
            End If
            ' ImportData returns True both after a complete run and after a cancelled one, so
            ' Successful does not tell the two apart; the WorkDone and WorkCanceled events do.
            ' False comes only from a missing connection or transaction.
            Dim Result As Boolean = ImportData()
            If (Result = True) Then
               Return clsEnums.eImportResult.Successful
            Else
               Return clsEnums.eImportResult.Cancel
            End If
         End If
      End If
   End Function

   ''' <summary>
   ''' Rebuilds the three detail lookups from the column names of the table. A name starting with
   ''' "benutzer_" or "detail_" (any case) is stripped of that prefix and looked up as a user detail
   ''' field. A positive ID adds a clsDetailField; otherwise the bare name is kept as a free-text
   ''' detail. Example: columns "Benutzer_Wetter" and "Detail_Wetter" register "Wetter" only once.
   ''' </summary>
   Private Sub GetDetailFields(ByVal oTable As DataTable)
      _DetailFields.Clear()
      _DetailFieldsUF.Clear()
      _DetailKeysUF.Clear()
      Dim ID_UF As Integer
      Dim oUF As BaseClasses.clsDetailField
      Dim sTemp As String
      Dim oTab As DataSet
      For Each Column As DataColumn In oTable.Columns
         sTemp = Column.ColumnName
         If (sTemp.ToLower.Trim.StartsWith("benutzer_") = True Or sTemp.ToLower.Trim.StartsWith("detail_") = True) Then
            If (sTemp.ToLower.Trim.StartsWith("benutzer_") = True) Then sTemp = sTemp.Substring(9)
            If (sTemp.ToLower.Trim.StartsWith("detail_") = True) Then sTemp = sTemp.Substring(7)
            ID_UF = Application.NetObjects.MemoryData.GetID(clsMemoryData.eMemoryDataType.Detailfelder, sTemp)
            ' Skips a name already registered under the other prefix, either as the same user
            ' field ID or as the same free-text name ignoring case.
            If (_DetailFieldsUF.Exists(Function(f) f.ID_UF = ID_UF) Or _DetailFields.Exists(Function(s) String.Equals(s, sTemp, StringComparison.OrdinalIgnoreCase))) Then
               'Bereits erfasst (Benutzer_ und Detail_ mit gleichem Namen)
            ElseIf (ID_UF > 0) Then
               oUF = New BaseClasses.clsDetailField(Application, ID_UF)
               _DetailFieldsUF.Add(oUF)
               ' Only fields whose ID_DT is 11 get their key list loaded. The list comes from
               ' tblUserRefList for that field and is stored under "ID_UF:ID_URef" with the
               ' trimmed item text as value.
               Select Case oUF.ID_DT
                  Case 11
                     oTab = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT ID_URef AS ID_URef,ItemValue AS ItemValue FROM tblUserRefList WHERE ID_UF=" & oUF.ID_UF, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
                     For Each oRow As DataRow In oTab.Tables(0).Rows
                        _DetailKeysUF.Add(oUF.ID_UF & ":" & Standard.Components.clsGlobalFunctions.NZ(oRow("ID_URef"), 0), Standard.Components.clsGlobalFunctions.NZ(oRow("ItemValue"), "").ToString.Trim)
                     Next
                     oTab?.Dispose()
                     oTab = Nothing
               End Select
            Else
               _DetailFields.Add(sTemp)
            End If
         End If
      Next
   End Sub

   ''' <summary>
   ''' Appends one log item for a row. In Excel mode the item carries the row number. In MDB mode it
   ''' carries a key built from _PrimaryKeys, which is an empty string when no keys are known.
   ''' Example: keys ID and Nr with values 17 and A give "ID: 17; Nr: A". For any other import mode
   ''' nothing is logged.
   ''' </summary>
   Private Sub AddImportError(ByVal oRow As DataRow, ByVal lDataRow As Integer, Optional ByVal sFieldCaption As String = "", Optional ByVal sFieldValue As String = "", Optional ByVal sErrorMsg As String = "")
      Dim sKey As New StringBuilder
      Select Case Properties.ImportMode
         Case clsImport_Excel_Beobachtungen_Properties.eImportMode.Excel
            _ImportErrors.Add(New Standard.Components.clsLogItem(lDataRow, sFieldCaption, sFieldValue, sErrorMsg, 0, True))
         Case clsImport_Excel_Beobachtungen_Properties.eImportMode.MDB
            If (_PrimaryKeys IsNot Nothing) Then
               For Each Key As String In _PrimaryKeys
                  If (sKey.Length > 0) Then sKey.Append("; ")
                  sKey.Append(Key & ": " & Standard.Components.clsGlobalFunctions.NZ(oRow.Item(Key), ""))
               Next
            End If
            _ImportErrors.Add(New Standard.Components.clsLogItem(sKey.ToString, sFieldCaption, sFieldValue, sErrorMsg, 0, True))
      End Select
   End Sub

   ''' <summary>
   ''' Builds one observation per data row and either queues it in MultiImport or counts it as
   ''' failed. Any error logged here or in ImportDetails sets HasRowError, and the observation is
   ''' then dropped. Errors logged only inside GetCoords or GetIDValue do not set it, so the row is
   ''' still queued with that part left unset. The loop ends with a Flush so that rows queued since
   ''' the last automatic flush are written.
   ''' </summary>
   Private Sub ImportBeobachtungen()
      Dim oBeobachtung As BaseClasses.clsMultiImport_Beobachtung
      Dim oRow As DataRow
      Dim Coords As udtCoords
      Dim Datum As BaseClasses.clsFunctions.udtDatum
      Dim ID_Art As Integer
      Dim Temp As String
      Dim lID_Art As Integer
      Dim ID_Kategorie As BaseClasses.clsEnums.eKategorie = 0
      Dim ID_Art_Typ As Integer = 0
      Dim IsNegativnachweis As Boolean = False
      Dim IsNichtKartiert As Boolean = False
      Dim GUID_Daten As String = ""
      Dim X As String = ""
      Dim Y As String = ""
      Dim HasRowError As Boolean = False

      ' The cached observer, origin and collection lists are cleared so that lookups start from
      ' current data. The Get...GUID helpers clear them again after creating an entry, so later
      ' rows find the new one by name.
      Application.NetObjects.MemoryData.ClearData(eMemoryDataType.Beobachter)
      Application.NetObjects.MemoryData.ClearData(eMemoryDataType.herkunft)
      Application.NetObjects.MemoryData.ClearData(eMemoryDataType.Sammlung)
      _ID_Group.Clear()
      ' The detail column lists must be rebuilt before the first row, because ImportDetails only
      ' walks these lists.
      GetDetailFields(_Dataset.Tables(0))
      For i As Integer = 0 To _Dataset.Tables(0).Rows.Count - 1
         HasRowError = False
         ' The cancel flag is polled once per row. The inserts queued so far are written before
         ' leaving here; WorkDone is not raised.
         If (_WorkState = clsEnums.eImportState.CancelQuestioned) Then
            MultiImport.Flush()
            ' Setting NoImport here is what makes ImportData skip its completion branch after this
            ' Sub returns.
            _WorkState = clsEnums.eImportState.NoImport
            _Progress?.CloseProgress()
            _Progress = Nothing
            RaiseEvent WorkCanceled()
            Exit Sub
         Else
            oRow = _Dataset.Tables(0).Rows(i)
            ' The logged row number is the index plus 2, so the first DataTable row (index 0) is
            ' reported as 2. ImportDetails receives the same value.
            lID_Art = i + 2
            'Daten-GUID ermitteln
            GUID_Daten = ""
            ' A GUID_Daten cell is used only when it holds a valid GUID. A blank or malformed
            ' value is replaced by a new GUID without an error being logged.
            If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "GUID_Daten") = True) Then
               Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("GUID_Daten"), "").ToString.Trim
               If (Temp.Trim = "") Then
               ElseIf (Standard.Components.clsGlobalFunctions.IsGUID(Temp) = False) Then
               Else
                  GUID_Daten = Temp
               End If
            End If
            If (GUID_Daten.Trim = "") Then GUID_Daten = Guid.NewGuid.ToString
            oBeobachtung = New BaseClasses.clsMultiImport_Beobachtung(Application, GUID_Daten)
            With oBeobachtung
               .Flag_LastImport = True
               .GUID_User = _GUID_User
               X = ""
               Y = ""
               ' These dot-to-comma texts are used only in error messages. GetCoords reads and
               ' converts the X and Y cells itself.
               If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "X") = True) Then X = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("X").ToString.Replace(".", ","), "")
               If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Y") = True) Then Y = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Y").ToString.Replace(".", ","), "")
               Coords = GetCoords(oRow, lID_Art, X, Y)
               ' Chooses how the location is stored. A resolved place is linked, with the create
               ' flag set only in Erstellen mode. Otherwise a zero x, a zero y or a missing
               ' tolerance falls back to a TK25 grid reference, which is set only when MTB is
               ' positive. Otherwise a new point is stored in EPSG 4326 with its tolerance.
               If (Coords.HasError = False) Then
                  If (Coords.GUID_Ort.Trim <> "") Then
                     Select Case Properties.CreateOrtszuordnung
                        Case BaseClasses.clsEnums.eCreateOrtszuordnung.Erstellen
                           .SetGUID_Ort(Coords.GUID_Ort, True)
                        Case BaseClasses.clsEnums.eCreateOrtszuordnung.Zuordnen
                           .SetGUID_Ort(Coords.GUID_Ort, False)
                     End Select
                     .ID_Toleranz = Coords.ID_Toleranz
                     .MTB = Coords.MTB
                     .MTBQ = Coords.MTBQ
                     .Raster = Coords.Raster
                     .xWGS84 = Coords.x
                     .yWGS84 = Coords.y
                     .Ortsbezeichnung = Coords.Ortsbezeichnung
                  ElseIf (Coords.x = 0 Or Coords.y = 0 Or Coords.ID_Toleranz <= 0) Then
                     If (Coords.MTB > 0) Then
                        If (.SetNewFundpunktTK25(Coords.MTB, Coords.Raster) = False) Then
                           Me.AddImportError(oRow, lID_Art, "MTB/MTBQ/Raster", "", "Die angegebenen Werte können nicht verwendet werden.")
                           HasRowError = True
                        End If
                     End If
                  Else
                     If (.SetNewFundpunkt(Coords.x, Coords.y, 4326, Coords.ID_Toleranz) = False) Then
                        Me.AddImportError(oRow, lID_Art, "Koordinate", "X: " + X + ", Y: " + Y, "Die angegebenen Werte können nicht verwendet werden. (X: " + X + ", Y: " + Y + ")")
                        HasRowError = True
                     End If
                  End If
                  ' These fields are applied whenever GetCoords reported no error, whichever
                  ' branch set the location above.
                  .Biotop = Coords.Biotop
                  .Region = Coords.Region
                  .Hoehe = Coords.Hoehe
                  .Ortsbezeichnung = Coords.Ortsbezeichnung
               End If

               'Negativ-/NichtKartiert-Nachweis
               ID_Art_Typ = 0
               IsNegativnachweis = False
               IsNichtKartiert = False

               'Negativnachweis?
               Temp = ""
               If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Negativnachweis") = True) Then Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Negativnachweis"), "")
               ' Accepted markers are compared trimmed and lower-cased. Any other non-blank text
               ' leaves the flag False without an error.
               If (Temp.Trim <> "") Then
                  Select Case Temp.Trim.ToLower
                     Case "1", "ja", "true", "x", "negativnachweis"
                        IsNegativnachweis = True
                     Case Else
                        'Do Nothing
                  End Select
               End If

               'NichtKartiert?
               Temp = ""
               If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "NichtKartiert") = True) Then Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("NichtKartiert"), "")
               If (Temp.Trim <> "") Then
                  Select Case Temp.Trim.ToLower
                     Case "1", "ja", "true", "x", "nichtkartiert", "nicht kartiert"
                        IsNichtKartiert = True
                     Case Else
                        'Do Nothing
                  End Select
               End If

               ' The species text comes from the first non-blank column in this order: ID_Art,
               ' Art, Artangabe, Art_Deutsch, Art_Wissenschaftlich. Whichever column supplies it,
               ' the text is resolved by GetIDArt, which tries it as ID, as scientific name, as
               ' German name and as abbreviation.
               Temp = ""
               If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "ID_Art") = True) Then Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("ID_Art"), "")
               If (Temp.Trim = "") Then
                  If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Art") = True) Then Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Art"), "")
               End If
               If (Temp.Trim = "") Then
                  If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Artangabe") = True) Then Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Artangabe"), "")
               End If
               If (Temp.Trim = "") Then
                  If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Art_Deutsch") = True) Then Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Art_Deutsch"), "")
               End If
               If (Temp.Trim = "") Then
                  If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Art_Wissenschaftlich") = True) Then Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Art_Wissenschaftlich"), "")
               End If
               'Art
               If (Temp.Trim = "") Then
                  'Error
                  Me.AddImportError(oRow, lID_Art, "Art", Temp, "Es ist keine Artangabe vorhanden.")
                  HasRowError = True
               Else
                  ID_Art = GetIDArt(Temp)
                  If (ID_Art > 0) Then
                     ID_Art_Typ = ID_Art
                  Else
                     'Error
                     Me.AddImportError(oRow, lID_Art, "Art", Temp, "Die ID_Art konnte nicht ermittelt werden.")
                     HasRowError = True
                  End If
               End If

               ' The category is read from the in-memory species list. If that value is not
               ' numeric, or is Unbekannt, it is looked up in tblArten, and a missing row gives 0.
               ' A negative record takes precedence over a not-mapped record; only when neither
               ' flag is set is the species stored directly.
               If (ID_Art_Typ > 0) Then
                  Temp = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Artliste, ID_Art_Typ, BaseClasses.clsEnums.eSprache.German)
                  ID_Kategorie = eKategorie.Unbekannt
                  If (Standard.BaseClasses.clsGlobalFunctions.IsNumber(Temp.Trim) = True) Then
                     ID_Kategorie = CType(CInt(Temp.Trim), eKategorie)
                  End If
                  If (ID_Kategorie = eKategorie.Unbekannt) Then
                     ID_Kategorie = Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Kategorie", "tblArten", "ID_Art = " & ID_Art_Typ, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0)
                  End If
                  .ID_Kategorie = ID_Kategorie
                  If (IsNegativnachweis = True) Then
                     .SetNegativnachweis(ID_Kategorie, ID_Art_Typ)
                  ElseIf (IsNichtKartiert) Then
                     .SetNichtKartiert(ID_Kategorie, ID_Art_Typ)
                  Else
                     .ID_Art = ID_Art_Typ
                  End If
               End If

               'Datum
               Datum = GetDatum(oRow)
               ' A failed date logs the field, value and text supplied in the udtDatum result and
               ' marks the row.
               If (Datum.HasError = False) Then
                  .Datum = Datum.Datum
                  .Monat = Datum.Monat
                  .Jahr = Datum.Jahr
               Else
                  Me.AddImportError(oRow, lID_Art, Datum.ErrorField, Datum.ErrorValue, Datum.ErrorText)
                  HasRowError = True
               End If

               'GUID_Beobachter
               .GUID_Beobachter = Me.GetGUIDBeobachter(oRow, False)

               'GUID_Bestimmer
               .GUID_Bestimmer = Me.GetGUIDBeobachter(oRow, True)

               'GUID_Herkunft
               .GUID_Herkunft = Me.GetGUIDHerkunft(oRow)

               'GUID_Sammlung
               .GUID_Sammlung = Me.GetGUIDSammlung(oRow)

               'GUID_Import
               .GUID_Import = _GUID_Import

               ' Each call returns 0 when the column is absent, blank or invalid. Invalid values
               ' are logged inside GetIDValue but do not mark the row.
               .ID_Nachweistyp = Me.GetIDValue(clsMemoryData.eMemoryDataType.Nachweistyp, oRow, lID_Art)
               .ID_Verhalten = Me.GetIDValue(clsMemoryData.eMemoryDataType.Verhalten, oRow, lID_Art)
               .ID_Reproduktion = Me.GetIDValue(clsMemoryData.eMemoryDataType.Reproduktion, oRow, lID_Art)
               .ID_Quartiertyp = Me.GetIDValue(clsMemoryData.eMemoryDataType.Quartiertyp, oRow, lID_Art)
               .ID_Einheit = Me.GetIDValue(clsMemoryData.eMemoryDataType.Einheit, oRow, lID_Art)
               .ID_Nachweissicherheit = Me.GetIDValue(clsMemoryData.eMemoryDataType.Nachweissicherheit, oRow, lID_Art)
               ' The initial certainty uses the same lookup type but its own pair of column names,
               ' passed as overrides.
               .ID_Nachweissicherheit_Erst = Me.GetIDValue(clsMemoryData.eMemoryDataType.Nachweissicherheit, oRow, lID_Art, "Nachweissicherheit_Erstbewertung", "ID_Nachweissicherheit_Erst")
               .ID_GenauigkeitDatum = Me.GetIDValue(clsMemoryData.eMemoryDataType.GenauigkeitDatum, oRow, lID_Art)
               .ID_Besatz = Me.GetIDValue(clsMemoryData.eMemoryDataType.Besatz, oRow, lID_Art)
               .ID_Revierstatus = Me.GetIDValue(clsMemoryData.eMemoryDataType.Revierstatus, oRow, lID_Art)

               ' A numeric ID_Group is mapped to a GUID shared by all rows with that number; a
               ' GUID in ID_Group is used as it is. A valid GUID_Group cell is applied afterwards
               ' and therefore wins. Example: ID_Group values 5, 5 and 7 produce two new GUIDs,
               ' and the first two rows share one.
               If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "ID_Group") = True) Then
                  Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("ID_Group"), "").ToString.Trim
                  If (Standard.BaseClasses.clsGlobalFunctions.IsNumber(Temp) = True) Then
                     If (_ID_Group.ContainsKey(Temp) = False) Then
                        _ID_Group.Add(Temp, Guid.NewGuid.ToString)
                     End If
                     If (_ID_Group.ContainsKey(Temp)) Then
                        .GUID_Group = _ID_Group(Temp)
                     End If
                  End If
                  If (Standard.Components.clsGlobalFunctions.IsGUID(Temp) = True) Then
                     .GUID_Group = Temp
                  End If
               End If

               If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "GUID_Group") = True) Then
                  Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("GUID_Group"), "").ToString.Trim
                  If (Standard.Components.clsGlobalFunctions.IsGUID(Temp) = True) Then
                     .GUID_Group = Temp
                  End If
               End If

               ' Both spellings are accepted. When both are filled, the column without the
               ' underscore is read last and its value is kept.
               If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Weitere_Beobachter") = True) Then
                  Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Weitere_Beobachter"), "")
                  If (Temp.Trim() <> "") Then
                     .Zusatz.WeitereBeobachter = Temp.Trim
                  End If
               End If
               If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "WeitereBeobachter") = True) Then
                  Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("WeitereBeobachter"), "")
                  If (Temp.Trim() <> "") Then
                     .Zusatz.WeitereBeobachter = Temp.Trim
                  End If
               End If

               If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Quelle") = True) Then
                  Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Quelle"), "")
                  If (Temp.Trim() <> "") Then .Quelle = Temp.Trim
               End If

               ' SetNewAnzahl interprets the raw text. Only a rejected non-blank value is logged
               ' and marks the row.
               If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Anzahl") = True) Then
                  Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Anzahl"), "")
                  If (Temp.Trim() <> "") Then
                     If (.SetNewAnzahl(Temp.Trim()) = False) Then
                        Me.AddImportError(oRow, lID_Art, "Anzahl", Temp, "Kein gültiger Wert für das Feld Anzahl vorhanden.")
                        HasRowError = True
                     End If
                  End If
               End If

               'Anzahl_Min
               If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Anzahl_Min") = True) Then
                  ' These count columns turn commas into dots before the number check. Values that
                  ' fail IsNumber are ignored without an error, and the rest are converted with
                  ' CInt.
                  Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Anzahl_Min"), "").ToString.Replace(",", ".")
                  If (Standard.BaseClasses.clsGlobalFunctions.IsNumber(Temp.Trim()) = True) Then
                     .AnzahlMin = CInt(Temp.Trim())
                  End If
               End If

               'Anzahl_Max
               If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Anzahl_Max") = True) Then
                  Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Anzahl_Max"), "").ToString.Replace(",", ".")
                  If (Standard.BaseClasses.clsGlobalFunctions.IsNumber(Temp.Trim()) = True) Then
                     .AnzahlMax = CInt(Temp.Trim())
                  End If
               End If

               'Genaugkeit_Anzahl
               ID_Art = Me.GetIDValue(clsMemoryData.eMemoryDataType.GenauigkeitAnzahl, oRow, lID_Art)
               If (ID_Art > 0) Then .GenauigkeitAnzahl = CType(ID_Art, BaseClasses.clsEnums.eGenauigkeit_Anzahl)

               If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Anzahl_maennlich") = True) Then
                  Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Anzahl_maennlich"), "").ToString.Replace(",", ".")
                  If (Standard.BaseClasses.clsGlobalFunctions.IsNumber(Temp.Trim()) = True) Then
                     .AnzahlMaennlich = CInt(Temp.Trim())
                  End If
               End If

               If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Anzahl_weiblich") = True) Then
                  Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Anzahl_weiblich"), "").ToString.Replace(",", ".")
                  If (Standard.BaseClasses.clsGlobalFunctions.IsNumber(Temp.Trim()) = True) Then
                     .AnzahlWeiblich = CInt(Temp.Trim())
                  End If
               End If

               If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Anzahl_bluehend") = True) Then
                  Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Anzahl_bluehend"), "").ToString.Replace(",", ".")
                  If (Standard.BaseClasses.clsGlobalFunctions.IsNumber(Temp.Trim()) = True) Then
                     .AnzahlBluehend = CInt(Temp.Trim())
                  End If
               End If

               If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Anzahl_nicht_bluehend") = True) Then
                  Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Anzahl_nicht_bluehend"), "").ToString.Replace(",", ".")
                  If (Standard.BaseClasses.clsGlobalFunctions.IsNumber(Temp.Trim()) = True) Then
                     .AnzahlNichtBluehend = CInt(Temp.Trim())
                  End If
               End If

               If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Anzahl_juvenil") = True) Then
                  Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Anzahl_juvenil"), "").ToString.Replace(",", ".")
                  If (Standard.BaseClasses.clsGlobalFunctions.IsNumber(Temp.Trim()) = True) Then
                     .AnzahlJuvenil = CInt(Temp.Trim())
                  End If
               End If

               If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Anzahl_adult") = True) Then
                  Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Anzahl_adult"), "").ToString.Replace(",", ".")
                  If (Standard.BaseClasses.clsGlobalFunctions.IsNumber(Temp.Trim()) = True) Then
                     .AnzahlAdult = CInt(Temp.Trim())
                  End If
               End If

               If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Anzahl_juvenil_geschaetzt") = True) Then
                  Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Anzahl_juvenil_geschaetzt"), "").ToString.Replace(",", ".")
                  If (Standard.BaseClasses.clsGlobalFunctions.IsNumber(Temp.Trim()) = True) Then
                     .AnzahlGeschJuvenil = CInt(Temp.Trim())
                  End If
               End If

               If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Anzahl_adult_geschaetzt") = True) Then
                  Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Anzahl_adult_geschaetzt"), "").ToString.Replace(",", ".")
                  If (Standard.BaseClasses.clsGlobalFunctions.IsNumber(Temp.Trim()) = True) Then
                     .AnzahlGeschAdult = CInt(Temp.Trim())
                  End If
               End If

               If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Anzahl_gesamt_geschaetzt") = True) Then
                  Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Anzahl_gesamt_geschaetzt"), "").ToString.Replace(",", ".")
                  If (Standard.BaseClasses.clsGlobalFunctions.IsNumber(Temp.Trim()) = True) Then
                     .AnzahlGeschGesamt = CInt(Temp.Trim())
                  End If
               End If

               If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Anzahl_juvenil_Totfund") = True) Then
                  Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Anzahl_juvenil_Totfund"), "").ToString.Replace(",", ".")
                  If (Standard.BaseClasses.clsGlobalFunctions.IsNumber(Temp.Trim()) = True) Then
                     .AnzahlTFJuvenil = CInt(Temp.Trim())
                  End If
               End If

               If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Anzahl_adult_Totfund") = True) Then
                  Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Anzahl_adult_Totfund"), "").ToString.Replace(",", ".")
                  If (Standard.BaseClasses.clsGlobalFunctions.IsNumber(Temp.Trim()) = True) Then
                     .AnzahlTFAdult = CInt(Temp.Trim())
                  End If
               End If

               ' The length and weight columns work the other way round: dots become commas and
               ' CDbl_DE converts the text. Example: "5.3" becomes "5,3" before conversion.
               ' Non-numeric values are ignored silently.
               If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Laenge_Daumen") = True) Then
                  Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Laenge_Daumen"), "").ToString.Replace(".", ",")
                  If (Standard.BaseClasses.clsGlobalFunctions.IsNumber(Temp.Trim()) = True) Then
                     .LenDaumen = Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(Temp.Trim())
                  End If
               End If

               If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Laenge_Unterarm") = True) Then
                  Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Laenge_Unterarm"), "").ToString.Replace(".", ",")
                  If (Standard.BaseClasses.clsGlobalFunctions.IsNumber(Temp.Trim()) = True) Then
                     .LenUnterarm = Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(Temp.Trim())
                  End If
               End If

               If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Laenge_5_Finger") = True) Then
                  Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Laenge_5_Finger"), "").ToString.Replace(".", ",")
                  If (Standard.BaseClasses.clsGlobalFunctions.IsNumber(Temp.Trim()) = True) Then
                     .Len5Finger = Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(Temp.Trim())
                  End If
               End If

               If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Laenge_Fluegel") = True) Then
                  Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Laenge_Fluegel"), "").ToString.Replace(".", ",")
                  If (Standard.BaseClasses.clsGlobalFunctions.IsNumber(Temp.Trim()) = True) Then
                     .Zusatz.LenFluegel = Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(Temp.Trim())
                  End If
               End If

               If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Laenge_Teilfeder") = True) Then
                  Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Laenge_Teilfeder"), "").ToString.Replace(".", ",")
                  If (Standard.BaseClasses.clsGlobalFunctions.IsNumber(Temp.Trim()) = True) Then
                     .Zusatz.LenTeilfeder = Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(Temp.Trim())
                  End If
               End If

               ' Fett, Muskel and Durchgang are converted with CInt without any separator
               ' replacement.
               If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Fett") = True) Then
                  Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Fett"), "").ToString
                  If (Standard.BaseClasses.clsGlobalFunctions.IsNumber(Temp.Trim()) = True) Then
                     .Zusatz.Fett = CInt(Temp.Trim())
                  End If
               End If

               If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Muskel") = True) Then
                  Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Muskel"), "").ToString
                  If (Standard.BaseClasses.clsGlobalFunctions.IsNumber(Temp.Trim()) = True) Then
                     .Zusatz.Muskel = CInt(Temp.Trim())
                  End If
               End If

               If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Durchgang") = True) Then
                  Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Durchgang"), "").ToString
                  If (Standard.BaseClasses.clsGlobalFunctions.IsNumber(Temp.Trim()) = True) Then
                     .Zusatz.Durchgang = CInt(Temp.Trim())
                  End If
               End If

               If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Gewicht") = True) Then
                  Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Gewicht"), "").ToString.Replace(".", ",")
                  If (Standard.BaseClasses.clsGlobalFunctions.IsNumber(Temp.Trim()) = True) Then
                     .Masse = Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(Temp.Trim())
                  End If
               End If

               ' Stored as trimmed text without a number check.
               If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Anzahl_Details") = True) Then
                  Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Anzahl_Details"), "")
                  If (Temp.Trim() <> "") Then
                     .AnzahlDetails = Temp.Trim()
                  End If
               End If

               'Ringnummer
               If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Ringnummer") = True) Then
                  Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Ringnummer"), "")
                  If (Temp.Trim() <> "") Then
                     .Ringnummer = Temp.Trim()
                  End If
               End If

               'Merkmal
               If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Merkmal") = True) Then
                  Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Merkmal"), "")
                  If (Temp.Trim() <> "") Then
                     .Merkmal = Temp.Trim()
                  End If
               End If

               'Bemerkung
               If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Bemerkung") = True) Then
                  ' A "#" in any of the three remark columns becomes a line break. Each non-blank
                  ' column is added as a separate remark.
                  Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Bemerkung"), "")
                  Temp = Temp.Replace("#", vbNewLine)
                  If (Temp.Trim() <> "") Then
                     .Add_Bemerkung(Temp.Trim(), "")
                  End If
               End If

               If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Bemerkung_1") = True) Then
                  Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Bemerkung_1"), "")
                  Temp = Temp.Replace("#", vbNewLine)
                  If (Temp.Trim() <> "") Then
                     .Add_Bemerkung(Temp.Trim(), "")
                  End If
               End If

               If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Bemerkung_2") = True) Then
                  Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Bemerkung_2"), "")
                  Temp = Temp.Replace("#", vbNewLine)
                  If (Temp.Trim() <> "") Then
                     .Add_Bemerkung(Temp.Trim(), "")
                  End If
               End If

            End With

            'Details hinzufügen
            ImportDetails(i + 2, oBeobachtung, oRow, HasRowError)

            'Neuen Datensatz hinzufügen
            If (HasRowError = True) Then
               _ImportState.WorkStep(False, False)
               If (_Progress Is Nothing = False) Then
                  _Progress.Value = _ImportState.NumDone
                  System.Windows.Forms.Application.DoEvents()
               End If
            Else
               ' Add_Beobachtung returning False logs a generic error for the row. The counters
               ' still advance, so the progress bar reaches NumToWork.
               If (MultiImport.Add_Beobachtung(oBeobachtung) = True) Then
                  _ImportState.WorkStep(True, False)
                  If (_Progress Is Nothing = False) Then
                     _Progress.Value = _ImportState.NumDone
                     System.Windows.Forms.Application.DoEvents()
                  End If
               Else
                  _ImportState.WorkStep(False, False)
                  Me.AddImportError(oRow, lID_Art, "", "", "Die Beobachtung konnte nicht erzeugt werden.")
                  If (_Progress Is Nothing = False) Then
                     _Progress.Value = _ImportState.NumDone
                     System.Windows.Forms.Application.DoEvents()
                  End If
               End If
               oBeobachtung = Nothing
            End If
         End If
      Next
      ' Writes whatever is still queued below the 100-row flush interval.
      MultiImport.Flush()
   End Sub

   ''' <summary>
   ''' Adds the detail values of one row to the observation. Free-text details are added first, with
   ''' underscores in the name turned into spaces as caption and 0 as field ID; example:
   ''' "Detail_Wetter_Lage" becomes caption "Wetter Lage". A conversion failure on a user detail
   ''' field logs an error and sets bHasError, which makes ImportBeobachtungen drop the row.
   ''' </summary>
   Private Sub ImportDetails(ByVal RowNum As Integer, ByVal oBeobachtung As BaseClasses.clsMultiImport_Beobachtung, ByVal oRow As DataRow, ByRef bHasError As Boolean)
      Dim Temp As String
      For Each Item As String In _DetailFields
         'Item=Detailfeldtext
         Temp = ""
         If (oRow.Table.Columns.Contains("Benutzer_" + Item)) Then Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Benutzer_" + Item), "")
         ' When both prefixed columns exist, the Detail_ column is read second and its value wins.
         ' The same order applies to the user fields below.
         If (oRow.Table.Columns.Contains("Detail_" + Item)) Then Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Detail_" + Item), "")
         If (Temp.Trim = "") Then
            'Nichts tun (oder gegebenenfalls Standartdetail aktualisieren)!
         Else
            oBeobachtung.Add_Detail(0, Item.Replace("_", " ").Trim(), Temp.Trim())
         End If
      Next
      Dim DateString As String
      Dim TimeString As String
      For Each UF As BaseClasses.clsDetailField In _DetailFieldsUF
         'UF=Alle Benutzerdetailfelder; Zuerst den Wert holen und dann eine Konvertierung versuchen!
         Temp = ""
         If (oRow.Table.Columns.Contains("Benutzer_" + UF.UserField)) Then Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Benutzer_" + UF.UserField), "")
         If (oRow.Table.Columns.Contains("Detail_" + UF.UserField)) Then Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Detail_" + UF.UserField), "")
         If (Temp.Trim = "") Then
            'Nichts tun (oder gegebenenfalls Standartdetail aktualisieren)!
         Else
            ' The value is converted by field type. Text is kept as it is, dates become
            ' dd.MM.yyyy, times become HH:mm, and numbers are only validated. Yes/no words become
            ' "0"/"1" with caption "nein"/"ja". A numeric key is replaced by its list text when
            ' known. Types not listed add nothing. Example: "14:30:15" in a time field is stored
            ' as "14:30".
            Select Case UF.ID_DT
               Case BaseClasses.clsEnums.eDetailtyp.Text
                     ' set aside: no detail types SchluesselFolgeZeile/SchluesselText in this version: BaseClasses.clsEnums.eDetailtyp.SchluesselFolgeZeile,
                     ' set aside: no detail types SchluesselFolgeZeile/SchluesselText in this version: BaseClasses.clsEnums.eDetailtyp.SchluesselText
                  'Unverändert übernehmen
                  oBeobachtung.Add_Detail(UF.ID_UF, "", Temp.Trim())
               Case BaseClasses.clsEnums.eDetailtyp.DatumOhneZeit
                  'Datum ermitteln
                  If (IsDate(Temp.Trim) = True) Then
                     DateString = CDate(Temp.Trim).ToString("dd.MM.yyyy")
                     oBeobachtung.Add_Detail(UF.ID_UF, "", DateString)
                  Else
                     Me.AddImportError(oRow, RowNum, "Detail: " + UF.UserField, Temp, "Kein gültiges Datum vorhanden.")
                     bHasError = True
                  End If
               Case BaseClasses.clsEnums.eDetailtyp.Uhrzeit
                  'Zeit ermitteln
                  If (IsDate(Temp.Trim) = True) Then
                     TimeString = CDate(Temp.Trim).ToString("HH:mm")
                     oBeobachtung.Add_Detail(UF.ID_UF, "", TimeString)
                  Else
                     Me.AddImportError(oRow, RowNum, "Detail: " + UF.UserField, Temp, "Keine gültige Uhrzeit vorhanden.")
                     bHasError = True
                  End If
               Case BaseClasses.clsEnums.eDetailtyp.Zahl
                  'Zahl ermitteln
                  If (Standard.BaseClasses.clsGlobalFunctions.IsNumber(Temp) = True) Then
                     oBeobachtung.Add_Detail(UF.ID_UF, "", Temp.Trim())
                  Else
                     Me.AddImportError(oRow, RowNum, "Detail: " + UF.UserField, Temp, "Kein numerischer Wert vorhanden.")
                     bHasError = True
                  End If
               Case BaseClasses.clsEnums.eDetailtyp.JaNein
                  ' German and English yes/no words are normalised first, so "Wahr" ends up as
                  ' "1". Anything else that is not "0" or "1" is logged as an error.
                  If (Temp.Trim.ToLower = "ja") Then Temp = "1"
                  If (Temp.Trim.ToLower = "true") Then Temp = "1"
                  If (Temp.Trim.ToLower = "wahr") Then Temp = "1"
                  If (Temp.Trim.ToLower = "nein") Then Temp = "0"
                  If (Temp.Trim.ToLower = "false") Then Temp = "0"
                  If (Temp.Trim.ToLower = "falsch") Then Temp = "0"
                  Select Case Temp.Trim.ToLower
                     Case "0"
                        oBeobachtung.Add_Detail(UF.ID_UF, "nein", Temp.Trim)
                     Case "1"
                        oBeobachtung.Add_Detail(UF.ID_UF, "ja", Temp.Trim)
                     Case Else
                        Me.AddImportError(oRow, RowNum, "Detail: " + UF.UserField, Temp, "Kein ja/nein Wert vorhanden.")
                        bHasError = True
                  End Select
               Case BaseClasses.clsEnums.eDetailtyp.SchluesselZeile
                  ' The lookup key is "ID_UF:" plus the trimmed cell text, so it finds entries
                  ' only for fields whose key list GetDetailFields loaded. Example: field 12 with
                  ' cell "3" looks up "12:3". A non-numeric text or an unknown key is stored as it
                  ' stands.
                  If (Standard.BaseClasses.clsGlobalFunctions.IsNumber(Temp) = True) Then
                     If (_DetailKeysUF.ContainsKey(UF.ID_UF & ":" & Temp.Trim.ToLower) = True) Then
                        Temp = _DetailKeysUF(UF.ID_UF & ":" & Temp.Trim.ToLower)
                     End If
                  End If
                  oBeobachtung.Add_Detail(UF.ID_UF, "", Temp.Trim())
            End Select
         End If
      Next
   End Sub

   ''' <summary>
   ''' Resolves a lookup value for one row. The type selects default text and ID column names, and
   ''' the optional names override them. A non-blank ID column decides alone: a numeric value known
   ''' in MemoryData is returned, anything else is logged and gives 0. Only when that column is
   ''' absent or blank is the text column read; a number there is checked as an ID, and text is
   ''' resolved by name. Return Nothing means 0 for this Integer result. Example: a blank ID_Einheit
   ''' and an Einheit cell "3" returns 3 if MemoryData knows that ID.
   ''' </summary>
   Private Function GetIDValue(ByVal Type As clsMemoryData.eMemoryDataType, ByVal oRow As DataRow, ByVal lDataRow As Integer, Optional ByVal Fieldname As String = "", Optional ByVal IDFieldName As String = "") As Integer
      Dim Temp As String
      Dim sTemp As String
      Dim ID_Temp As Integer
      Dim sValue As String = ""
      Dim sID As String = ""

      Select Case Type
         Case clsMemoryData.eMemoryDataType.Nachweistyp
            sValue = "Nachweistyp"
            sID = "ID_Nachweistyp"
         Case clsMemoryData.eMemoryDataType.Einheit
            sValue = "Einheit"
            sID = "ID_Einheit"
         Case clsMemoryData.eMemoryDataType.Verhalten
            sValue = "Verhalten"
            sID = "ID_Verhalten"
         Case clsMemoryData.eMemoryDataType.Reproduktion
            sValue = "Reproduktion"
            sID = "ID_Reproduktion"
         Case clsMemoryData.eMemoryDataType.Quartiertyp
            sValue = "Quartiertyp"
            sID = "ID_Quartiertyp"
         Case clsMemoryData.eMemoryDataType.Toleranz
            sValue = "Toleranz"
            sID = "ID_Toleranz"
         Case clsMemoryData.eMemoryDataType.Nachweissicherheit
            sValue = "Nachweissicherheit"
            sID = "ID_Nachweissicherheit"
         Case clsMemoryData.eMemoryDataType.GenauigkeitAnzahl
            sValue = "GenauigkeitAnzahl"
            sID = "ID_GenauigkeitAnzahl"
         Case clsMemoryData.eMemoryDataType.GenauigkeitDatum
            sValue = "GenauigkeitDatum"
            sID = "ID_GenauigkeitDatum"
         Case clsMemoryData.eMemoryDataType.Besatz
            sValue = "Besatz"
            sID = "ID_Besatz"
         Case clsMemoryData.eMemoryDataType.Revierstatus
            sValue = "Revierstatus"
            sID = "ID_Revierstatus"
      End Select
      If (Fieldname.Trim <> "") Then sValue = Fieldname.Trim
      If (IDFieldName.Trim <> "") Then sID = IDFieldName.Trim

      ' A type not handled above, with no Fieldname override, yields 0 without reading the row.
      If (sValue.Trim = "") Then
         Return Nothing
      Else
         'Die ID-Spalte auswerten
         If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), sID) = True) Then
            Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item(sID), "").ToString.Trim
            If (Temp.Trim() <> "") Then
               If (Standard.BaseClasses.clsGlobalFunctions.IsNumber(Temp.Replace(",", ".")) = True) Then
                  sTemp = Application.NetObjects.MemoryData.GetValue(Type, CInt(Temp.Trim.Replace(",", ".")), BaseClasses.clsEnums.eSprache.German)
                  ' An ID counts as valid only when MemoryData returns a non-blank text for it.
                  If (sTemp.Trim() <> "") Then
                     Return CInt(Temp.Trim.Replace(",", "."))
                  End If
               End If
               'Error
               Me.AddImportError(oRow, lDataRow, sValue, Temp.Trim(), "Der ID-Wert für das Feld " + sID + " ist nicht gültig.")
               Return Nothing
            End If
         End If
         'Die Text-Spalte auswerten
         If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), sValue) = True) Then
            Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item(sValue), "").ToString.Trim
            If (Temp.Trim <> "") Then
               If (Standard.BaseClasses.clsGlobalFunctions.IsNumber(Temp.Replace(",", ".")) = True) Then
                  sTemp = Application.NetObjects.MemoryData.GetValue(Type, CInt(Temp.Trim.Replace(",", ".")), BaseClasses.clsEnums.eSprache.German)
                  If (sTemp.Trim() <> "") Then
                     Return CInt(Temp.Trim.Replace(",", "."))
                  End If
               Else
                  ID_Temp = Application.NetObjects.MemoryData.GetID(Type, Temp.Trim)
                  If (ID_Temp > 0) Then
                     Return ID_Temp
                  End If
               End If
               'Error
               Me.AddImportError(oRow, lDataRow, sValue, Temp.Trim(), "Der Wert für das Feld " + sValue + " konnte nicht ermittelt werden.")
               Return Nothing
            End If
         End If
      End If
      ' Reached when neither column exists or both are blank. No error is logged because the value
      ' is optional.
      Return Nothing
   End Function

   ''' <summary>
   ''' Returns the collection GUID for a row, or an empty string. A valid, known GUID_Sammlung cell
   ''' wins. Otherwise the Sammlung cell is used: a known GUID is returned, and a name is looked up
   ''' and, if unknown, stored as a new collection tagged with GUID_Import. The cache is then
   ''' cleared so the next row with the same name finds it. An unknown GUID in either column yields
   ''' an empty string without creating anything.
   ''' </summary>
   Private Function GetGUIDSammlung(ByVal oRow As DataRow) As String
      Dim Temp As String
      Dim sTemp As String

      If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "GUID_Sammlung") = True) Then
         Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("GUID_Sammlung"), "").ToString.Trim
         If (Temp.Trim <> "") Then
            If (Standard.Components.clsGlobalFunctions.IsGUID(Temp) = True) Then
               sTemp = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Sammlung, Temp.Trim, BaseClasses.clsEnums.eSprache.German)
               If (sTemp.Trim() <> "") Then Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(Temp.Trim)
            End If
         End If
      End If
      If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Sammlung") = True) Then
         Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Sammlung"), "").ToString.Trim
         If (Temp.Trim <> "") Then
            If (Standard.Components.clsGlobalFunctions.IsGUID(Temp) = True) Then
               sTemp = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Sammlung, Temp.Trim, BaseClasses.clsEnums.eSprache.German)
               If (sTemp.Trim() <> "") Then Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(Temp.Trim)
            Else
               sTemp = Application.NetObjects.MemoryData.GetGUID(clsMemoryData.eMemoryDataType.Sammlung, Temp.Trim)
               If (sTemp.Trim() <> "") Then Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(sTemp)
               Dim oItem As New BaseClasses.clsSammlung(Application, Temp.Trim(), "")
               oItem.GUID_Import = GUID_Import()
               ' When Store fails, the function falls through and returns an empty string without
               ' logging an error.
               If (oItem.Store(False) = True) Then
                  Application.NetObjects.MemoryData.ClearData(clsMemoryData.eMemoryDataType.Sammlung)
                  Return oItem.GUID_Sammlung
               End If
            End If
         End If
      End If
      Return ""
   End Function

   ''' <summary>
   ''' Follows the same order as GetGUIDSammlung for origins. A known GUID from GUID_Herkunft or
   ''' Herkunft is returned; an unknown name is created as a new origin tagged with GUID_Import,
   ''' after which the origin cache is cleared.
   ''' </summary>
   Private Function GetGUIDHerkunft(ByVal oRow As DataRow) As String
      Dim Temp As String
      Dim sTemp As String
      If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "GUID_Herkunft") = True) Then
         Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("GUID_Herkunft"), "").ToString.Trim
         If (Temp.Trim <> "") Then
            If (Standard.Components.clsGlobalFunctions.IsGUID(Temp) = True) Then
               sTemp = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.herkunft, Temp.Trim, BaseClasses.clsEnums.eSprache.German)
               If (sTemp.Trim() <> "") Then Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(Temp.Trim)
            End If
         End If
      End If
      If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Herkunft") = True) Then
         Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Herkunft"), "").ToString.Trim
         If (Temp.Trim <> "") Then
            If (Standard.Components.clsGlobalFunctions.IsGUID(Temp) = True) Then
               sTemp = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.herkunft, Temp.Trim, BaseClasses.clsEnums.eSprache.German)
               If (sTemp.Trim() <> "") Then Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(Temp.Trim)
            Else
               sTemp = Application.NetObjects.MemoryData.GetGUID(clsMemoryData.eMemoryDataType.herkunft, Temp.Trim)
               If (sTemp.Trim() <> "") Then Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(sTemp)
               Dim oItem As New BaseClasses.clsHerkunft(Application, Temp.Trim(), "")
               oItem.GUID_Import = GUID_Import()
               If (oItem.Store(False) = True) Then
                  Application.NetObjects.MemoryData.ClearData(clsMemoryData.eMemoryDataType.herkunft)
                  Return oItem.GUID_Herkunft
               End If
            End If
         End If
      End If
      Return ""
   End Function

   ''' <summary>
   ''' Resolves either the observer or the identifier, depending on IsForBestimmer, by the same
   ''' steps as the collection lookup. Before a new person is created, the name is normalised by
   ''' OptimizeBeobachterName and looked up a second time, so a differently written form of an
   ''' existing name can still match.
   ''' </summary>
   Private Function GetGUIDBeobachter(ByVal oRow As DataRow, ByVal IsForBestimmer As Boolean) As String
      Dim sFieldName As String = "Beobachter"
      Dim sIDName As String = "GUID_Beobachter"
      If (IsForBestimmer = True) Then
         sFieldName = "Bestimmer"
         sIDName = "GUID_Bestimmer"
      End If
      Dim Temp As String
      Dim sTemp As String
      Dim oItem As BaseClasses.clsBeobachter
      If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), sIDName) = True) Then
         Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item(sIDName), "").ToString.Trim
         If (Temp.Trim <> "") Then
            If (Standard.Components.clsGlobalFunctions.IsGUID(Temp) = True) Then
               sTemp = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Beobachter, Temp.Trim, BaseClasses.clsEnums.eSprache.German)
               If (sTemp.Trim() <> "") Then Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(Temp.Trim)
            End If
         End If
      End If
      If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), sFieldName) = True) Then
         Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item(sFieldName), "").ToString.Trim
         If (Temp.Trim <> "") Then
            If (Standard.Components.clsGlobalFunctions.IsGUID(Temp) = True) Then
               sTemp = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Beobachter, Temp.Trim, BaseClasses.clsEnums.eSprache.German)
               If (sTemp.Trim() <> "") Then Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(Temp.Trim)
            Else
               sTemp = Application.NetObjects.MemoryData.GetGUID(clsMemoryData.eMemoryDataType.Beobachter, Temp.Trim)
               If (sTemp.Trim() <> "") Then Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(sTemp)
               ' The normalised name is also the one stored if a new person has to be created.
               Temp = Application.NetObjects.Functions.OptimizeBeobachterName(Temp.Trim)
               sTemp = Application.NetObjects.MemoryData.GetGUID(clsMemoryData.eMemoryDataType.Beobachter, Temp.Trim)
               If (sTemp.Trim() <> "") Then Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(sTemp)
               oItem = New BaseClasses.clsBeobachter(Application, Temp.Trim(), "", "")
               oItem.GUID_Import = GUID_Import()
               If (oItem.Store(False, False) = True) Then
                  Application.NetObjects.MemoryData.ClearData(clsMemoryData.eMemoryDataType.Beobachter)
                  Return oItem.GUID_Beobachter
               End If
            End If
         End If
      End If
      Return ""
   End Function

   ''' <summary>
   ''' Collects Datum, Tag, Monat and Jahr (absent columns count as "") and lets
   ''' GetDatumFromExcelString build the result. Any exception becomes a result with HasError set
   ''' and a generic text, so the row is marked instead of the import aborting.
   ''' </summary>
   Private Function GetDatum(oRow As DataRow) As BaseClasses.clsFunctions.udtDatum
      Dim sDatum As String = ""
      Dim sTag As String = ""
      Dim sMonat As String = ""
      Dim sJahr As String = ""
      Try
         If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Datum") = True) Then sDatum = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Datum"), "")
         If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Tag") = True) Then sTag = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Tag"), "")
         If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Monat") = True) Then sMonat = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Monat"), "")
         If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Jahr") = True) Then sJahr = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Jahr"), "")
         Return Application.NetObjects.Functions.GetDatumFromExcelString(sDatum, sTag, sMonat, sJahr, "")
      Catch ex As Exception
         Return New BaseClasses.clsFunctions.udtDatum With {
               .HasError = True,
               .ErrorText = "Es ist ein Fehler in der Bearbeitung aufgetreten."}
      End Try
   End Function

   ''' <summary>
   ''' Resolves species text to an ID_Art, returning 0 when nothing matches. Each step runs only
   ''' while the cache still lacks the text: numeric ID present in tblArten, scientific name, German
   ''' name, then ArtFromString. Example: "123" that is not an existing ID is next tried as a name.
   ''' Exceptions are rethrown wrapped, which aborts the whole import through ImportData.
   ''' </summary>
   Private Function GetIDArt(ByVal sTemp As String) As Integer
      Dim oArt As BaseClasses.clsArt = Nothing
      Try
         Dim ID_Art As Integer
         'Prüfung 1: Ist die Zelleninfo eine ID_Art?
         If (_Mapping_Arten_Founded.ContainsKey(sTemp.Trim) = False) Then
            If (Standard.BaseClasses.clsGlobalFunctions.IsNumber(sTemp.Trim) = True) Then
               ID_Art = CInt(Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Art", "tblArten", "ID_Art=" + sTemp.Trim, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0))
               If (ID_Art > 0) Then
                  _Mapping_Arten_Founded.Add(sTemp.Trim, ID_Art)
               End If
            End If
         End If
         'Prüfung 2: Ex. die wissenschaftliche Artangabe?
         If (_Mapping_Arten_Founded.ContainsKey(sTemp.Trim) = False) Then
            ' On SQL Server and PostgreSQL both sides are upper-cased for a case-insensitive
            ' match. Other systems compare with a plain LIKE. Single quotes are doubled to keep
            ' the text inside the SQL literal.
            Select Case Application.Database.DBMS
               Case Standard.BaseClasses.Enums.eDBMS.eSQLServer, Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                  ID_Art = CInt(Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Art", "tblArten", "LTRIM(RTRIM(UPPER(Art_wissenschaftlich))) LIKE UPPER('" + sTemp.Trim.Replace("'", "''") + "')", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0))
               Case Else
                  ID_Art = CInt(Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Art", "tblArten", "LTRIM(RTRIM(Art_wissenschaftlich)) LIKE '" + sTemp.Trim.Replace("'", "''") + "'", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0))
            End Select
            If (ID_Art > 0) Then
               _Mapping_Arten_Founded.Add(sTemp.Trim, ID_Art)
            End If
         End If
         'Prüfung 3: Ex. die Deutsche Artangabe?
         If (_Mapping_Arten_Founded.ContainsKey(sTemp.Trim) = False) Then
            Select Case Application.Database.DBMS
               Case Standard.BaseClasses.Enums.eDBMS.eSQLServer, Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                  ID_Art = CInt(Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Art", "tblArten", "LTRIM(RTRIM(UPPER(Art_Deutsch))) LIKE UPPER('" + sTemp.Trim.Replace("'", "''") + "')", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0))
               Case Else
                  ID_Art = CInt(Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Art", "tblArten", "LTRIM(RTRIM(Art_Deutsch)) LIKE '" + sTemp.Trim.Replace("'", "''") + "'", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0))
            End Select
            If (ID_Art > 0) Then
               _Mapping_Arten_Founded.Add(sTemp.Trim, ID_Art)
            End If
         End If
         'Prüfung 4: Ex. eine verbreitete Abkürzung?
         If (_Mapping_Arten_Founded.ContainsKey(sTemp.Trim) = False) Then
            ' The last attempt: clsArt.ArtFromString is tried with category Unbekannt, and its
            ' ID_Art is cached only when positive.
            oArt = New BaseClasses.clsArt(Application)
            oArt.ArtFromString(sTemp.Trim, eKategorie.Unbekannt, False)
            If (oArt.ID_Art > 0) Then
               _Mapping_Arten_Founded.Add(sTemp.Trim, oArt.ID_Art)
            End If
            oArt = Nothing
         End If
         If (_Mapping_Arten_Founded.ContainsKey(sTemp.Trim) = True) Then
            Return CInt(_Mapping_Arten_Founded(sTemp.Trim))
         Else
            Return 0
         End If
      Catch ex As Exception
         Throw New Exception("Das Ermitteln einer Art war nicht erfolgreich.", ex)
      End Try
   End Function

   ''' <summary>
   ''' Works out the location of one row. In Zuordnen or Erstellen mode it first tries a place via
   ''' GUID_Ort, then by Ortsbezeichnung or Fundort name. Zuordnen copies all location data from a
   ''' found place and returns at once, while Erstellen keeps the place GUID and still reads the
   ''' row's own values. It then reads EPSG, X/Y, MTB, Quadrant and Raster, projects coordinates to
   ''' EPSG 4326 or falls back to grid values, and finally fills the descriptive fields.
   ''' </summary>
   Private Function GetCoords(ByVal oRow As DataRow, ByVal lDataRow As Integer, ByVal sXText As String, ByVal sYText As String) As udtCoords
      Dim Ret As udtCoords
      Dim EPSC As Integer = 0
      Dim Temp As String = ""
      Dim ID_Toleranz As Integer = 0
      Dim sGUID_Ort As String = ""
      Dim Quadrant As String = ""
      Dim Fundort As String = ""
      Dim sX As String = ""
      Dim sY As String = ""

      Ret.x = 0
      Ret.y = 0
      Ret.MTB = Nothing
      Ret.MTBQ = Nothing
      Ret.Raster = ""
      Ret.GUID_Ort = ""
      Ret.ID_Toleranz = BaseClasses.clsEnums.eToleranz.Unbekannt
      Ret.Biotop = ""
      Ret.Region = ""
      Ret.Ortsbezeichnung = ""
      Ret.Hoehe = Nothing
      Ret.HasError = False

      Try
         'GUID_Ort
         Select Case Properties.CreateOrtszuordnung
            Case BaseClasses.clsEnums.eCreateOrtszuordnung.Zuordnen, BaseClasses.clsEnums.eCreateOrtszuordnung.Erstellen
               If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "GUID_Ort") = True) Then
                  sGUID_Ort = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("GUID_Ort"), "").ToString.Trim
                  If (sGUID_Ort.Trim() <> "") Then
                     ' The text is passed through GetValidGUID first. A GUID whose place has
                     ' ID_Ort 0 is logged, and the row then falls back to a lookup by name.
                     sGUID_Ort = Application.NetObjects.Functions.GetValidGUID(Application, Tables.clsTables.eTables.tblGeometrie, sGUID_Ort)
                     If (Me.Ort(sGUID_Ort).ID_Ort = 0) Then
                        'Fehler
                        Me.AddImportError(oRow, lDataRow, "GUID_Ort", Standard.Components.clsGlobalFunctions.NZ(oRow.Item("GUID_Ort"), "").ToString.Trim(), "Keine gültige GUID_Ort vorhanden.")
                        Ret.HasError = True
                        sGUID_Ort = ""
                     End If
                  End If
               End If
               ' Name lookups run only while no GUID is known. They search tblGeometrie for
               ' non-deleted places with a matching Ortsbezeichnung. The name is cached
               ' lower-cased together with the result, including empty results.
               If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Ortsbezeichnung") = True And sGUID_Ort.Trim = "") Then
                  Fundort = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Ortsbezeichnung"), "").ToString.Trim
                  If (Fundort.Trim <> "") Then
                     If (_Mapping_Orte_Founded.ContainsKey(Fundort.Trim.ToLower) = False) Then
                        Select Case Application.Database.DBMS
                           Case Standard.BaseClasses.Enums.eDBMS.eSQLServer, Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                              sGUID_Ort = Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Ort", "tblGeometrie", "Flag_Deleted=0 AND LTRIM(RTRIM(UPPER(Ortsbezeichnung))) LIKE UPPER('" + Fundort.Trim.Replace("'", "''") + "')", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "").ToString
                           Case Else
                              sGUID_Ort = Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Ort", "tblGeometrie", "Flag_Deleted=0 AND LTRIM(RTRIM(Ortsbezeichnung)) LIKE '" + Fundort.Trim.Replace("'", "''") + "'", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "").ToString
                        End Select
                        _Mapping_Orte_Founded.Add(Fundort.Trim.ToLower, sGUID_Ort)
                     End If
                     sGUID_Ort = _Mapping_Orte_Founded(Fundort.Trim.ToLower)
                  End If
               End If
               If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Fundort") = True And sGUID_Ort.Trim = "") Then
                  Fundort = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Fundort"), "").ToString.Trim
                  If (Fundort.Trim <> "") Then
                     If (_Mapping_Orte_Founded.ContainsKey(Fundort.Trim.ToLower) = False) Then
                        Select Case Application.Database.DBMS
                           Case Standard.BaseClasses.Enums.eDBMS.eSQLServer, Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                              sGUID_Ort = Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Ort", "tblGeometrie", "Flag_Deleted=0 AND LTRIM(RTRIM(UPPER(Ortsbezeichnung))) LIKE UPPER('" + Fundort.Trim.Replace("'", "''") + "')", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "").ToString
                           Case Else
                              sGUID_Ort = Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Ort", "tblGeometrie", "Flag_Deleted=0 AND LTRIM(RTRIM(Ortsbezeichnung)) LIKE '" + Fundort.Trim.Replace("'", "''") + "'", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "").ToString
                        End Select
                        _Mapping_Orte_Founded.Add(Fundort.Trim.ToLower, sGUID_Ort)
                     End If
                     sGUID_Ort = _Mapping_Orte_Founded(Fundort.Trim.ToLower)
                  End If
               End If
               ' In Erstellen mode the Select has no body, so the code goes on to read coordinates
               ' from the row while keeping the found GUID.
               If (sGUID_Ort.Trim <> "") Then
                  Ret.GUID_Ort = Me.Ort(sGUID_Ort).GUID_Ort
                  Select Case Properties.CreateOrtszuordnung
                     Case BaseClasses.clsEnums.eCreateOrtszuordnung.Erstellen
                     Case BaseClasses.clsEnums.eCreateOrtszuordnung.Zuordnen
                        Ret.Biotop = Me.Ort(sGUID_Ort).Biotop
                        Ret.Hoehe = Me.Ort(sGUID_Ort).Hoehe
                        Ret.ID_Toleranz = Me.Ort(sGUID_Ort).ID_Toleranz
                        Ret.MTB = Me.Ort(sGUID_Ort).MTB
                        Ret.MTBQ = Me.Ort(sGUID_Ort).MTBQ
                        Ret.Raster = Me.Ort(sGUID_Ort).Raster
                        Ret.Region = Me.Ort(sGUID_Ort).Region
                        Ret.x = Me.Ort(sGUID_Ort).xWGS84
                        Ret.y = Me.Ort(sGUID_Ort).yWGS84
                        Ret.Ortsbezeichnung = Me.Ort(sGUID_Ort).Ortsbezeichnung
                        Return Ret
                  End Select
               End If
         End Select
         'EPSG
         EPSC = 0
         ' A non-numeric or blank EPSG cell leaves EPSC at 0, which is rejected later if the row
         ' has coordinates.
         If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "EPSG") = True) Then
            If (Standard.Components.clsGlobalFunctions.NZ(oRow.Item("EPSG"), "").ToString.Trim <> "") Then
               If (Standard.BaseClasses.clsGlobalFunctions.IsNumber(Standard.Components.clsGlobalFunctions.NZ(oRow.Item("EPSG"), "")) = True) Then
                  EPSC = CInt(Standard.Components.clsGlobalFunctions.NZ(oRow.Item("EPSG"), 0))
               End If
            End If
         End If

         'X und Y
         If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "X") = True) Then
            If (Standard.Components.clsGlobalFunctions.NZ(oRow.Item("X"), "").ToString.Trim <> "") Then
               If (Standard.BaseClasses.clsGlobalFunctions.IsNumber(Standard.Components.clsGlobalFunctions.NZ(oRow.Item("X"), "")) = True) Then
                  Try
                     Ret.x = Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(Standard.Components.clsGlobalFunctions.NZ(oRow.Item("X").ToString.Replace(".", ","), 0))
                  Catch ex As Exception

                  End Try
               End If
            End If
         End If
         If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Y") = True) Then
            If (Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Y"), "").ToString.Trim <> "") Then
               If (Standard.BaseClasses.clsGlobalFunctions.IsNumber(Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Y"), "")) = True) Then
                  Try
                     Ret.y = Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Y").ToString.Replace(".", ","), 0))
                  Catch ex As Exception

                  End Try
               End If
            End If
         End If
         ' Only when both values are still 0 and the EPSG is one of the listed codes are the cells
         ' parsed as degree strings. E or O marks east and W marks west, with west negated; N
         ' marks north and S marks south, with south negated. A value still 0 is parsed once more
         ' without a hemisphere letter. The X, Y and EPSG columns are accessed without a check
         ' because GetMissingFields required them.
         If (Ret.x = 0 And Ret.y = 0) Then
            Select Case EPSC
               Case 4178, 4258, 4314, 4326
                  If (Standard.Components.clsGlobalFunctions.NZ(oRow.Item("X"), "").ToString.Trim() <> "") Then sX = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("X").ToString.Trim(), "")
                  If (Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Y"), "").ToString.Trim() <> "") Then sY = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Y").ToString.Trim(), "")
                  If (sX.ToUpper.Contains("E") Or sX.ToUpper.Contains("O")) Then
                     Ret.x = Standard.GIS.clsFunctions.GradString2Dezimalgrad(sX.ToUpper.Replace("E", "").Replace("O", "").Trim)
                  ElseIf (sX.ToUpper.Contains("W")) Then
                     Ret.x = -1 * Standard.GIS.clsFunctions.GradString2Dezimalgrad(sX.ToUpper.Replace("W", "").Trim)
                  End If
                  If (sY.ToUpper.Contains("N")) Then
                     Ret.y = Standard.GIS.clsFunctions.GradString2Dezimalgrad(sY.ToUpper.Replace("N", "").Trim)
                  ElseIf (sY.ToUpper.Contains("S")) Then
                     Ret.y = -1 * Standard.GIS.clsFunctions.GradString2Dezimalgrad(sY.ToUpper.Replace("S", "").Trim)
                  End If
                  If (Ret.x = 0) Then Ret.x = Standard.GIS.clsFunctions.GradString2Dezimalgrad(sX.Trim())
                  If (Ret.y = 0) Then Ret.y = Standard.GIS.clsFunctions.GradString2Dezimalgrad(sY.Trim())
            End Select
         End If
         'MTB
         If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "MTB") = True) Then
            If (Standard.Components.clsGlobalFunctions.NZ(oRow.Item("MTB"), "").ToString.Trim <> "") Then
               If (Standard.BaseClasses.clsGlobalFunctions.IsNumber(Standard.Components.clsGlobalFunctions.NZ(oRow.Item("MTB"), "")) = True) Then
                  Ret.MTB = CInt(Standard.Components.clsGlobalFunctions.NZ(oRow.Item("MTB"), 0))
               End If
            End If
         End If
         'Quadrant
         If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Quadrant") = True) Then
            If (Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Quadrant"), "").ToString.Trim <> "") Then
               If (Standard.BaseClasses.clsGlobalFunctions.IsNumber(Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Quadrant"), "")) = True) Then
                  Ret.MTBQ = CInt(Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Quadrant"), 0))
               Else
                  Quadrant = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Quadrant"), "")
                  If (Quadrant.Trim() <> "") Then
                     Select Case Quadrant.Trim().ToLower
                        Case "nw"
                           Ret.MTBQ = 1
                        Case "no"
                           Ret.MTBQ = 2
                        Case "sw"
                           Ret.MTBQ = 3
                        Case "so"
                           Ret.MTBQ = 4
                     End Select
                  End If
               End If
            End If
         End If
         'Raster
         If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Raster") = True) Then
            If (Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Raster"), "").ToString.Trim <> "") Then
               If (Standard.BaseClasses.clsGlobalFunctions.IsNumber(Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Raster"), "")) = True) Then
                  Ret.Raster = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Raster"), 0)
               End If
            End If
         End If

         ' A row counts as having a coordinate when either value is non-zero. EPSG 0 and codes
         ' unknown to CoordSystems are rejected, 4326 is used unchanged, and all others go through
         ' ProjectPoint to 4326. A False result from ProjectPoint is logged and marks the row.
         If (Ret.x <> 0 Or Ret.y <> 0) Then
            'Koordinate transformieren
            Select Case EPSC
               Case 0
                  Me.AddImportError(oRow, lDataRow, "EPSG", "0", "Kein gültiger EPSG-Code vorhanden.")
                  Ret.HasError = True
                  Return Ret
               Case 4326
                  'Nichts tun!
               Case Else
                  If (Application.NetObjects.CoordSystems.IsKnownSystem(EPSC) = False) Then
                     Me.AddImportError(oRow, lDataRow, "EPSG", EPSC.ToString, "Kein gültiger EPSG-Code vorhanden.")
                     Ret.HasError = True
                     Return Ret
                  End If
                  If (Application.NetObjects.Projection.ProjectPoint(Ret.x, Ret.y, EPSC, 4326) = False) Then
                     Me.AddImportError(oRow, lDataRow, "Koordinate", "X: " + sXText + ", Y: " + sYText, "Die angegebene Koordinate kann nicht umgerechnet werden.")
                     Ret.HasError = True
                     Return Ret
                  End If
            End Select
            'Toleranz
            ID_Toleranz = 0
            Temp = ""
            ' When GetIDValue finds no tolerance and the Toleranz cell is blank (or the column is
            ' absent), the tolerance defaults to 1. A filled but invalid cell leaves it at 0,
            ' which later sends the row to the grid branch in ImportBeobachtungen.
            If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Toleranz") = True) Then Temp = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Toleranz"), "").ToString.Trim
            ID_Toleranz = GetIDValue(clsMemoryData.eMemoryDataType.Toleranz, oRow, lDataRow)
            If (ID_Toleranz = 0 And Temp = "") Then ID_Toleranz = 1
            Ret.ID_Toleranz = CType(ID_Toleranz, eToleranz)
         Else
            ' Without coordinates the grid values must carry the location. With a numeric Raster,
            ' the quadrant is its first digit (example: Raster "23" gives MTBQ 2). With only MTB
            ' and MTBQ, the Raster becomes the quadrant digit, and with only MTB both are cleared.
            ' With no MTB at all the row is logged as having no coordinate.
            If (Ret.MTB > 0 And Ret.Raster.Trim() <> "" And Standard.BaseClasses.clsGlobalFunctions.IsNumber(Ret.Raster.Trim())) Then
               Ret.MTBQ = CInt(Ret.Raster.Trim().Substring(0, 1))
            Else
               If (Ret.MTB > 0 And Ret.MTBQ > 0) Then
                  Ret.Raster = Ret.MTBQ.ToString
               ElseIf (Ret.MTB > 0) Then
                  Ret.MTBQ = 0
                  Ret.Raster = ""
               Else
                  Me.AddImportError(oRow, lDataRow, "Koordinate", "X: " + sX + ", Y: " + sY, "Es kann keine Koordinate ermittelt werden.")
                  Ret.HasError = True
                  Return Ret
               End If
            End If
         End If

         'Ortsbezeichnung
         If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Ortsbezeichnung") = True) Then
            Fundort = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Ortsbezeichnung"), "")
            If (Fundort.Trim() <> "") Then Ret.Ortsbezeichnung = Fundort.Trim
         End If
         'Fundort
         If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Fundort") = True) Then
            Fundort = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Fundort"), "")
            If (Fundort.Trim() <> "") Then Ret.Ortsbezeichnung = Fundort.Trim
         End If

         'Fundort_Zusatz
         If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Fundort_Zusatz") = True) Then
            Fundort = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Fundort_Zusatz"), "")
            If (Fundort.Trim() <> "") Then
               If (Ret.Ortsbezeichnung.Trim() <> "") Then
                  Ret.Ortsbezeichnung = Ret.Ortsbezeichnung + ", " + Fundort.Trim
               Else
                  Ret.Ortsbezeichnung = Fundort.Trim
               End If
            End If
         End If

         'Biotop
         If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Biotop") = True) Then
            Fundort = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Biotop"), "")
            If (Fundort.Trim() <> "") Then Ret.Biotop = Fundort.Trim
         End If

         'Region
         If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Region") = True) Then
            Fundort = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Region"), "")
            If (Fundort.Trim() <> "") Then Ret.Region = Fundort.Trim
         End If

         'Höhe
         If (Standard.Components.clsGlobalFunctions.ColumnContains(_Dataset.Tables(0), "Hoehe") = True) Then
            ' The height is read as a decimal and rounded by CInt. Example: "312.6" becomes
            ' "312,6", then 312.6, and is stored as 313.
            Fundort = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Hoehe"), "").ToString.Trim.Replace(".", ",")
            If (Fundort.Trim <> "") Then
               If (Standard.BaseClasses.clsGlobalFunctions.IsNumber(Fundort) = True) Then Ret.Hoehe = CInt(Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(Fundort))
            End If
         End If

         Return Ret
      Catch ex As Exception
         Ret.HasError = True
         Throw New Exception("Das Ermitteln einer Koordinate war nicht erfolgreich.", ex)
      End Try
   End Function

   ''' <summary>
   ''' Runs the row loop only when both an OLE DB connection and a transaction exist; otherwise it
   ''' closes the progress form and returns False. After a normal run it resets WorkState, closes
   ''' the form and raises WorkDone. On any exception it resets the state and closes the form, then
   ''' rethrows wrapped. The transaction itself is neither committed nor rolled back here.
   ''' </summary>
   Private Function ImportData() As Boolean
      Try
         If (Application.Database.OLEDBConnection Is Nothing Or Application.Database.OLEDBTransaction Is Nothing) Then
            _Progress?.CloseProgress()
            _Progress = Nothing
            Return False
         End If
         _ImportState.NumToWork = _Dataset.Tables(0).Rows.Count
         _ImportState.NumDone = 0
         _WorkState = clsEnums.eImportState.InProgress
         ImportBeobachtungen()
         ' A cancelled loop has already set NoImport and raised WorkCanceled, so this branch runs
         ' only after a complete pass.
         If (_WorkState <> clsEnums.eImportState.NoImport) Then
            _WorkState = clsEnums.eImportState.NoImport
            _Progress?.CloseProgress()
            _Progress = Nothing
            RaiseEvent WorkDone()
         End If
         Return True
      Catch ex As Exception
         _WorkState = clsEnums.eImportState.NoImport
         _Progress?.CloseProgress()
         _Progress = Nothing
         Throw New Exception("Der Import von Daten in die Datenbank war nicht erfolgreich.", ex)
      End Try
   End Function

   ''' <summary>
   ''' Asks for confirmation and only then sets CancelQuestioned. The row loop picks it up at the
   ''' start of its next row, after one of its DoEvents calls has let this handler run. Exceptions
   ''' from the dialog are swallowed.
   ''' </summary>
   Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
      Try
         If (MessageBox.Show("Möchten Sie den Import wirklich abbrechen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes) Then
            _WorkState = clsEnums.eImportState.CancelQuestioned
         End If
      Catch ex As Exception

      End Try
   End Sub

   ''' <summary>
   ''' Stores only the application object. Properties, FileName and the GUIDs must be set by the
   ''' caller before StartImport.
   ''' </summary>
   Public Sub New(ByVal Application As BaseClasses.clsApplication)
      Me.Application = Application
   End Sub
End Class
