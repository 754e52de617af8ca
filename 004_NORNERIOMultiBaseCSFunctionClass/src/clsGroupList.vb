' Collects data-record GUIDs, loads the matching observation rows from the database in batches and
' merges them into one summary entry per species. The results can be read entry by entry or
' exported as a DataTable. A run is started in one of two ways. DoWork runs synchronously behind a
' progress dialog and calls DoWorkInt. DoWork_Timer arms a one-shot timer whose Tick handler runs
' the same batch loop on the UI thread and reports through the WorkStarted, WorkStep, WorkDone and
' WorkCanceled events. Both paths pass each result set to AddDataset, and GetDataTable later walks
' the merged entries through SetItem and the Item_* properties, adding only the columns enabled in
' GroupListFields.
Imports System.Windows.Forms
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.GIS
Imports NORNERIO.MultiBaseCS.BaseClasses

''' <summary>
''' Results of a run stay in the instance until the next DoWork_Timer call resets them; DoWork does
''' not clear them, so it adds to whatever entries and counts are already present.
''' </summary>
Public Class clsGroupList

    ''' <summary>
    ''' Selektiert die Datensätze
    ''' </summary>
    Private WithEvents _Timer As New Windows.Forms.Timer
    ''' <summary>
    ''' The GUID collection is built from this instance during field initialisation, so replacing
    ''' the application later through the Application property does not rebuild that collection.
    ''' </summary>
    Private _App As New clsApplication
    ''' <summary>
    ''' Enthält die Datensätze welche bearbeitet werden sollen
    ''' </summary>
    Private _GUIDsDaten As New clsGUIDCollection(_App)
    ''' <summary>
    ''' Fortschrittsdialog!
    ''' </summary>
    Private _ProgressStyle As frmProgressStyle = Nothing
    ''' <summary>
    ''' Mögliche Arbeitszustände der Klasse
    ''' </summary>
    Public Enum eWorkState
        ''' <summary>
        ''' Im 'NoWork'-Zustand kann das Objekt 'geschlossen' werden.
        ''' </summary>
        NoWork = 0
        ''' <summary>
        ''' Im 'In Progress' Zustand darf auf Nichts reagiert werden
        ''' </summary>
        InProgress
        ''' <summary>
        ''' Wurde das Formularobjekt geschlossen ('X'), während des Ablaufes wird diese Variable in 'CancelQuestioned' verändert.
        ''' Es wird festgestellt, dass eine Nachfrage 'Abbrechen' erfolgt ist.
        ''' </summary>
        CancelQuestioned
    End Enum
    ''' <summary>
    ''' The field is written by the WorkState setter, DoWorkInt, AddDataset and both timer handlers.
    ''' Only the timer handlers set InProgress, and the batch loops read the field to detect
    ''' CancelQuestioned.
    ''' </summary>
    Private _WorkState As eWorkState = eWorkState.NoWork

    ''' <summary>
    ''' Gibt zurück, wie viele Datensätze berechnet wurden
    ''' </summary>
    Private _NumWorkDone As Integer = 0
    ''' <summary>
    ''' Number of Works
    ''' </summary>
    Public ReadOnly Property NumToWork() As Integer
        Get
            ' Counts queued GUIDs, whereas NumWorkDone counts dataset rows handled in AddDataset,
            ' so the two values need not match.
            Return _GUIDsDaten.Count
        End Get
    End Property
    ''' <summary>
    ''' Number of works done
    ''' </summary>
    Public ReadOnly Property NumWorkDone() As Integer
        Get
            ' Reset to 0 only by DoWork_Timer; a DoWork run keeps adding to the previous total.
            Return _NumWorkDone
        End Get
    End Property
    ''' <summary>
    ''' Zusammengefasste Gruppenliste
    ''' </summary>
    Private _GroupListItems As New Collection
    ''' <summary>
    ''' Variable definiert, welche Felder in der Tabelle geschrieben werden
    ''' </summary>
    Public Structure udtGroupListFields
        ''' <summary>
        ''' Each flag switches one or more table columns in GetDataTable; Art_Deutsch,
        ''' Art_Wissenschaftlich and Anzahl are written regardless of the flags.
        ''' </summary>
        Public Autor As Boolean
        Public Artengruppe As Boolean
        Public Artenuntergruppe As Boolean
        ''' <summary>
        ''' Controls four columns at once: Rote_Liste, Rote_Liste_Deutschland, FFH and BNatSchG.
        ''' </summary>
        Public Schutzstatus As Boolean
        ''' <summary>
        ''' Also controls the wwSysCode column.
        ''' </summary>
        Public SysCode As Boolean
        Public Beobachter As Boolean
        Public Herkunft As Boolean
        Public Reproduktion As Boolean
        Public Nachweisjahre As Boolean
        ''' <summary>
        ''' Controls both Letzter_Fund and Letzter_Fund_Jahr.
        ''' </summary>
        Public LetzterFund As Boolean
    End Structure
    ''' <summary>
    ''' Because this is a structure, the property hands out a copy. To change one flag, read
    ''' GroupListFields into a variable, set the flag and assign the whole structure back.
    ''' </summary>
    Private _GroupListFields As New udtGroupListFields
    ''' <summary>
    ''' Definiert, welche Felder der GroupList in die Tabelle gespeichert werden
    ''' </summary>
    ''' <value>Enthält eine Struktur</value>
    ''' <returns>Gibt die vorhandene Struktur zurück</returns>
    Public Property GroupListFields() As udtGroupListFields
        Get
            Return Me._GroupListFields
        End Get
        Set(ByVal Value As udtGroupListFields)
            Me._GroupListFields = Value
        End Set
    End Property

    ''' <summary>
    ''' Enthält die zur GroupList gehörenden Daten
    ''' </summary>
    ''' <value>Enthält alle GUIDs, welche mit Daten verknüpft sind</value>
    ''' <returns>Gibt eine Liste mit GUIDs zurück, welche mit Daten-Objekten verknüpft sind</returns>
    Public Property GUIDsDaten() As clsGUIDCollection
        Get
            Return Me._GUIDsDaten
        End Get
        Set(ByVal value As clsGUIDCollection)
            ' NumToWork and both batch loops read whichever collection is set here.
            Me._GUIDsDaten = value
        End Set
    End Property
    ''' <summary>
    ''' Enthält die Referenz auf die aktuelle 'Application'-Umgebung
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Return Me._App
        End Get
        Set(ByVal value As clsApplication)
            Me._App = value
        End Set
    End Property
    ''' <summary>
    ''' Enthält den Arbeitsstatus
    ''' </summary>
    ''' <value>Beim Setzen existiert Einschränkung</value>
    ''' <returns>Den aktuellen Arbeitszustand</returns>
    Public Property WorkState() As eWorkState
        Get
            Return Me._WorkState
        End Get
        Set(ByVal value As eWorkState)
            ' The assigned value is ignored. Any assignment while InProgress turns into a cancel
            ' request, and in every other state the field stays unchanged, so callers cannot set
            ' NoWork or InProgress through this property.
            If Me._WorkState = eWorkState.InProgress Then
                Me._WorkState = eWorkState.CancelQuestioned
            End If
        End Set
    End Property

    ''' <summary>
    ''' Berechnet die Anzahl der Datensätze
    ''' </summary>
    ''' <returns>Gibt die Anzahl der Datensätze zurück</returns>
    Public ReadOnly Property NumGroupListItems() As Integer
        Get
            Return Me._GroupListItems.Count
        End Get
    End Property
    ''' <summary>
    ''' Gibt einen spezifischen GroupList-Datensatz zurück
    ''' </summary>
    ''' <param name="Index">Index des Datensatzes</param>
    ''' <returns>Den angeforderten Datensatz</returns>
    ''' <remarks>Die Sammlung ist 1-basierend</remarks>
    Default Public ReadOnly Property GroupListItem(ByVal Index As Integer) As clsGroupListItem
        Get
            ' Index is 1-based like the underlying VB Collection; 0, negative values and values
            ' past Count return Nothing instead of throwing.
            If Index < 1 Then Return Nothing
            If Index > Me._GroupListItems.Count Then Return Nothing
            Return CType(Me._GroupListItems.Item(Index), clsGroupListItem)
        End Get
    End Property

    ''' <summary>
    ''' Gibt die erzeugte Tabelle zurück
    ''' </summary>
    Public ReadOnly Property DataTable() As DataTable
        Get
            ' Builds a fresh table on every read by re-running SetItem over all entries. After the
            ' call, the current selection is the last entry.
            Return GetDataTable()
        End Get
    End Property
    ''' <summary>
    ''' Like the other Item_* properties, this reads the entry chosen by the last successful SetItem
    ''' call and falls back to an empty string (0 for the numeric ones) while nothing is selected.
    ''' </summary>
    Public ReadOnly Property Item_Art_Deutsch() As String
        Get
            If Me._Item Is Nothing Then Return ""
            Return Me._Item.Art_Deutsch
        End Get
    End Property
    Public ReadOnly Property Item_Art_Wissenschaftlich() As String
        Get
            If Me._Item Is Nothing Then Return ""
            Return Me._Item.Art_Wissenschaftlich
        End Get
    End Property
    Public ReadOnly Property Item_Autor() As String
        Get
            If Me._Item Is Nothing Then Return ""
            Return Me._Item.Autor
        End Get
    End Property
    Public ReadOnly Property Item_Anzahl() As Integer
        Get
            If Me._Item Is Nothing Then Return 0
            Return Me._Item.Anzahl
        End Get
    End Property
    Public ReadOnly Property Item_RL() As String
        Get
            If Me._Item Is Nothing Then Return ""
            Return Me._Item.RL
        End Get
    End Property
    Public ReadOnly Property Item_RLDL() As String
        Get
            If Me._Item Is Nothing Then Return ""
            Return Me._Item.RLDL
        End Get
    End Property
    Public ReadOnly Property Item_FFH() As String
        Get
            If Me._Item Is Nothing Then Return ""
            Return Me._Item.FFH
        End Get
    End Property
    ''' <summary>
    ''' The codes SG and BG are spelled out as text; any other value, including an empty one, is
    ''' passed through unchanged.
    ''' </summary>
    Public ReadOnly Property Item_BNatSchG() As String
        Get
            If Me._Item Is Nothing Then Return ""
            Dim oName As String = Me._Item.BNatSchG
            Select Case oName
                Case "SG"
                    Return "Streng geschützt"
                Case "BG"
                    Return "Besonders geschützt"
                Case Else
                    Return Me._Item.BNatSchG
            End Select
        End Get
    End Property
    Public ReadOnly Property Item_Artenuntergruppe() As String
        Get
            If Me._Item Is Nothing Then Return ""
            Return Me._Item.Artenuntergruppe
        End Get
    End Property
    Public ReadOnly Property Item_Artengruppe() As String
        Get
            If Me._Item Is Nothing Then Return ""
            Return Me._Item.Artengruppe
        End Get
    End Property
    ''' <summary>
    ''' The stored value goes through IsDate first, so an entry whose value cannot be read as a date
    ''' yields the default Date rather than a converted value.
    ''' </summary>
    Public ReadOnly Property Item_LetzterFund_Datum() As Date
        Get
            If Me._Item Is Nothing Then Return Nothing
            If IsDate(Me._Item.LetzterFund_Datum) Then Return Me._Item.LetzterFund_Datum
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Holds the highest year AddDataset found for the species, taken either from a row date or
    ''' from the Jahr column.
    ''' </summary>
    Public ReadOnly Property Item_LetzterFund_Jahr() As Integer
        Get
            If Me._Item Is Nothing Then Return 0
            Return Me._Item.LetzterFund_Jahr
        End Get
    End Property
    Public ReadOnly Property Item_SysCode() As String
        Get
            If Me._Item Is Nothing Then Return ""
            Return Me._Item.SysCode
        End Get
    End Property
    Public ReadOnly Property Item_wwSysCode() As String
        Get
            If Me._Item Is Nothing Then Return ""
            Return Me._Item.wwSysCode
        End Get
    End Property
    Public ReadOnly Property Item_Nachweisjahre() As String
        Get
            If Me._Item Is Nothing Then Return ""
            Return Me._Item.Nachweisjahre
        End Get
    End Property
    Public ReadOnly Property Item_Beobachter() As String
        Get
            If Me._Item Is Nothing Then Return ""
            Return Me._Item.Beobachter
        End Get
    End Property
    Public ReadOnly Property Item_Reproduktion() As String
        Get
            If Me._Item Is Nothing Then Return ""
            Return Me._Item.Reproduktion
        End Get
    End Property
    Public ReadOnly Property Item_Herkunft() As String
        Get
            If Me._Item Is Nothing Then Return ""
            Return Me._Item.Herkunft
        End Get
    End Property

    ''' <summary>
    ''' Every flag starts True, so without changes GetDataTable produces all 18 columns; with every
    ''' flag False it still writes the three fixed ones.
    ''' </summary>
    Public Sub New()
        ' A structure needs no New. This line resets all ten flags to False before the ones below
        ' are switched on.
        Me._GroupListFields = New udtGroupListFields
        Me._GroupListFields.Artengruppe = True
        Me._GroupListFields.Artenuntergruppe = True
        Me._GroupListFields.Autor = True
        Me._GroupListFields.Beobachter = True
        Me._GroupListFields.Herkunft = True
        Me._GroupListFields.LetzterFund = True
        Me._GroupListFields.Nachweisjahre = True
        Me._GroupListFields.Reproduktion = True
        Me._GroupListFields.Schutzstatus = True
        Me._GroupListFields.SysCode = True
    End Sub

    ''' <summary>
    ''' Erzeugt eine Tabelle und gibt sie zurück
    ''' </summary>
    Private Function GetDataTable() As DataTable
        ' Any exception is swallowed and the function then returns Nothing, so readers of the
        ' DataTable property have to handle Nothing.
        Try
            Dim oTable As New DataTable
            Dim oRow As DataRow
            ' The order of these Add calls sets the column order of the export. The row loop below
            ' must use the same flag checks, because writing to a column that was not added
            ' throws, and the whole table is then lost.
            oTable.Columns.Add(New DataColumn("Art_Deutsch", System.Type.GetType("System.String")))
            oTable.Columns.Add(New DataColumn("Art_Wissenschaftlich", System.Type.GetType("System.String")))
            If Me._GroupListFields.Autor = True Then oTable.Columns.Add(New DataColumn("Autor", System.Type.GetType("System.String")))
            If Me._GroupListFields.Artengruppe = True Then oTable.Columns.Add(New DataColumn("Artengruppe", System.Type.GetType("System.String")))
            If Me._GroupListFields.Artenuntergruppe = True Then oTable.Columns.Add(New DataColumn("Artenuntergruppe", System.Type.GetType("System.String")))
            If Me._GroupListFields.SysCode = True Then oTable.Columns.Add(New DataColumn("SysCode", System.Type.GetType("System.String")))
            ' One flag governs two columns, so disabling SysCode removes both SysCode and
            ' wwSysCode.
            If Me._GroupListFields.SysCode = True Then oTable.Columns.Add(New DataColumn("wwSysCode", System.Type.GetType("System.String")))
            If Me._GroupListFields.Schutzstatus = True Then oTable.Columns.Add(New DataColumn("Rote_Liste", System.Type.GetType("System.String")))
            If Me._GroupListFields.Schutzstatus = True Then oTable.Columns.Add(New DataColumn("Rote_Liste_Deutschland", System.Type.GetType("System.String")))
            If Me._GroupListFields.Schutzstatus = True Then oTable.Columns.Add(New DataColumn("FFH", System.Type.GetType("System.String")))
            If Me._GroupListFields.Schutzstatus = True Then oTable.Columns.Add(New DataColumn("BNatSchG", System.Type.GetType("System.String")))
            ' Anzahl and Letzter_Fund_Jahr are typed Int32 and all other columns are strings, so
            ' Letzter_Fund holds a formatted short date rather than a Date.
            oTable.Columns.Add(New DataColumn("Anzahl", System.Type.GetType("System.Int32")))
            If Me._GroupListFields.LetzterFund = True Then oTable.Columns.Add(New DataColumn("Letzter_Fund", System.Type.GetType("System.String")))
            If Me._GroupListFields.LetzterFund = True Then oTable.Columns.Add(New DataColumn("Letzter_Fund_Jahr", System.Type.GetType("System.Int32")))
            If Me._GroupListFields.Nachweisjahre = True Then oTable.Columns.Add(New DataColumn("Nachweisjahre", System.Type.GetType("System.String")))
            If Me._GroupListFields.Beobachter = True Then oTable.Columns.Add(New DataColumn("Beobachter", System.Type.GetType("System.String")))
            If Me._GroupListFields.Herkunft = True Then oTable.Columns.Add(New DataColumn("Herkunft", System.Type.GetType("System.String")))
            If Me._GroupListFields.Reproduktion = True Then oTable.Columns.Add(New DataColumn("Reproduktion", System.Type.GetType("System.String")))
            ' SetItem takes a 0-based index and adds 1 for the collection, so the loop runs from 0
            ' to Count-1. With no entries the loop does not run, and a table with columns but no
            ' rows is returned.
            For i = 0 To Me.NumGroupListItems - 1
                ' Each Item_* read below depends on this call having moved the selection to entry
                ' i.
                Me.SetItem(i)
                oRow = oTable.NewRow()
                With oRow
                    .Item("Art_Deutsch") = Me.Item_Art_Deutsch
                    .Item("Art_Wissenschaftlich") = Me.Item_Art_Wissenschaftlich
                    If Me._GroupListFields.Autor = True Then .Item("Autor") = Me.Item_Autor
                    If Me._GroupListFields.Artengruppe = True Then .Item("Artengruppe") = Me.Item_Artengruppe
                    If Me._GroupListFields.Artenuntergruppe = True Then .Item("Artenuntergruppe") = Me.Item_Artenuntergruppe
                    If Me._GroupListFields.SysCode = True Then .Item("SysCode") = Me.Item_SysCode
                    If Me._GroupListFields.SysCode = True Then .Item("wwSysCode") = Me.Item_wwSysCode
                    If Me._GroupListFields.Schutzstatus = True Then .Item("Rote_Liste") = Me.Item_RL
                    If Me._GroupListFields.Schutzstatus = True Then .Item("Rote_Liste_Deutschland") = Me.Item_RLDL
                    If Me._GroupListFields.Schutzstatus = True Then .Item("FFH") = Me.Item_FFH
                    If Me._GroupListFields.Schutzstatus = True Then .Item("BNatSchG") = Me.Item_BNatSchG
                    .Item("Anzahl") = Me.Item_Anzahl
                    ' When the species has no valid date, Item_LetzterFund_Datum returns the
                    ' default Date, and this column then receives an empty text.
                    If Me._GroupListFields.LetzterFund = True Then .Item("Letzter_Fund") = If(Me.Item_LetzterFund_Datum = Date.MinValue, "", Me.Item_LetzterFund_Datum.ToShortDateString)
                    ' The year is written even when Letzter_Fund is empty, since AddDataset can
                    ' take it from the Jahr column of rows without a date.
                    If Me._GroupListFields.LetzterFund = True Then .Item("Letzter_Fund_Jahr") = Me.Item_LetzterFund_Jahr
                    If Me._GroupListFields.Nachweisjahre = True Then .Item("Nachweisjahre") = Me.Item_Nachweisjahre
                    If Me._GroupListFields.Beobachter = True Then .Item("Beobachter") = Me.Item_Beobachter
                    If Me._GroupListFields.Herkunft = True Then .Item("Herkunft") = Me.Item_Herkunft
                    If Me._GroupListFields.Reproduktion = True Then .Item("Reproduktion") = Me.Item_Reproduktion
                End With
                oTable.Rows.Add(oRow)
            Next

            'Filetable ausgeben...
            Return oTable
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Fügt einen neuen Auswertungssachverhalt hinzu. Gilt nur für die 'DatenGUIDs'!
    ''' </summary>
    ''' <param name="GUID_Daten">Die neue Daten-GUID</param>
    ''' <returns>Gibt ein Boolean zurück, je nach Erfolg</returns>
    Public Function Add_GUID_Daten(ByVal GUID_Daten As String) As Boolean
        ' Adding a GUID that is already queued is not an error: nothing changes and True is
        ' returned, so this method never creates duplicates.
        Try
            If Me._GUIDsDaten.Contains(GUID_Daten) = False Then
                Me._GUIDsDaten.Add(GUID_Daten)
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Entfernt einen spezifischen Auswertungssachverhalt. Gilt nur für die 'DatenGUIDs'!
    ''' </summary>
    ''' <param name="GUID_Daten">Die entsprechende Daten-GUID</param>
    ''' <returns>Gibt ein Boolean zurück, je nach Erfolg</returns>
    Public Function Remove_GUID_Daten(ByVal GUID_Daten As String) As Boolean
        ' Removing a GUID that is not queued also returns True; False only reports an exception
        ' from the collection.
        Try
            If Me._GUIDsDaten.Contains(GUID_Daten) Then
                Me._GUIDsDaten.Remove(GUID_Daten)
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Entfernt alle Auswertungssachverhalte. Gilt nur für die 'DatenGUIDs'!
    ''' </summary>
    ''' <returns>Gibt ein Boolean zurück, je nach Erfolg</returns>
    Public Function Clear_GUID_Daten() As Boolean
        ' Clears only the queued GUIDs; the species entries from an earlier run stay until
        ' DoWork_Timer replaces them.
        Try
            Me._GUIDsDaten.Clear()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Startet den Arbeitsablauf
    ''' </summary>
    Public Sub DoWork()
        Try
            'Validierung
            If Me._App.Database.OLEDBConnection Is Nothing Then MessageBox.Show("Es ist keine gültige Datenbankverbindung vorhanden.", Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation) : Exit Sub
            If Me._GUIDsDaten.Count = 0 Then MessageBox.Show("Es sind keine Daten für die Auswertung vorhanden.", Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation) : Exit Sub

            'Progressdialog anzeigen
            Me._ProgressStyle = New frmProgressStyle(False)
            With Me._ProgressStyle
                .AllowCancel = True
                .KryptonManager = Me._App.System.KryptonManager
                .Title = Me._App.Version.AppTitle
                .hWndOwner = Me._App.System.hwnd
                .MinValue = 0
                ' The bar is stepped once per GUID in DoWorkInt, not once per result row, so its
                ' maximum is the GUID count.
                .MaxValue = Me._GUIDsDaten.Count
                .Value = 0
                .Increment = 1
                .InfoText = "Daten werden verarbeitet... Bitte warten..."
                .Show()
                .Refresh()
            End With

            'Arbeit verrichten...
            Dim oFailed As Boolean = Not DoWorkInt(True)

            'Wenn Fertig:
            'Progressbar schliessen
            If Not Me._ProgressStyle Is Nothing Then
                Me._ProgressStyle.CloseProgress()
                Me._ProgressStyle = Nothing
            End If
            ' A False result from DoWorkInt covers both a cancel and an exception; in both cases
            ' the entries gathered so far remain and this message is shown.
            If oFailed Then MessageBox.Show("Bei der Auswertung ist ein Fehler aufgetreten. Die Liste ist möglicherweise unvollständig.", Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As Exception
            'Nicht darstellen
        End Try
    End Sub

    ''' <summary>
    ''' Startet die Selektion der Datensätze
    ''' </summary>
    Public Function DoWork_Timer(ByRef ErrMsg As String) As Boolean
        ' Returns as soon as the timer is armed. The actual work happens later in _Timer_Tick, and
        ' its outcome is reported only through the events. False with ErrMsg set means nothing was
        ' started.
        Try
            'Variablen initialisieren
            ErrMsg = ""
            ' Counters and entries are reset before the guards below, so even a rejected call
            ' leaves an empty result.
            Me._NumWorkDone = 0

            Me._GroupListItems = New Collection


            If Me._GUIDsDaten.Count = 0 Then
                ErrMsg = "GUID-Daten Count is 0"
                Return False
            End If
            ' The state must be NoWork. A pending cancel request makes the call fail with the
            ' numeric state in the message, e.g. 2 for CancelQuestioned, since the enum counts up
            ' from NoWork = 0.
            If Me.WorkState <> eWorkState.NoWork Then
                ErrMsg = "Work State is not 'NoWork' (" & CType(Me.WorkState, Integer) & ")"
                Return False
            End If

            'Check, ob 'ExecuteQuery' funktioniert!!!
            Me._Timer = New Windows.Forms.Timer
            ' The connection is opened here, before the timer starts, so the Tick handler can
            ' query right away; a missing connection object is refused before the timer is armed.
            If Not Me._App.Database.OLEDBConnection Is Nothing Then
                If Me._App.Database.ConnState = ConnectionState.Closed Then Me._App.Database.OpenConnection()
            Else
                ErrMsg = "Connection is nothing"
                Return False
            End If

            With Me._Timer
                ' The 500 ms delay lets the caller return and finish its own UI work before the
                ' Tick handler, which runs on the UI thread, blocks it for the whole run.
                .Interval = 500
                .Enabled = True
                .Start()
            End With
            Return True
        Catch ex As Exception
            ErrMsg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Worker-Integration
    ''' </summary>
    ''' <param name="ShowProgress">Soll der Balken angezeigt werden</param>
    ''' <returns>Boolean, je nach Erfolg</returns>
    Private Function DoWorkInt(ByVal ShowProgress As Boolean) As Boolean
        ' Walks the queued GUIDs in order, joins them into an IN list and queries each batch
        ' through clsBeobachtungen, handing every returned dataset to AddDataset. Returns False
        ' when a cancel request is seen between GUIDs or when anything throws, including the
        ' OperationCanceledException from AddDataset.
        Try
            'Variablen initialisieren
            Dim oSQL As New Text.StringBuilder
            Dim oSmallCount As Integer = 0
            Dim oGUIDDaten As String = ""
            Dim oBeobachtungen As BaseClasses.clsBeobachtungen = Nothing
            Dim oDataset As DataSet = Nothing
            For i = 0 To Me._GUIDsDaten.Count - 1
                'Arbeit wird aufgerufen
                If Me._WorkState = eWorkState.CancelQuestioned Then
                    ' On a cancel request the dialog is closed here and the state goes back to
                    ' NoWork; DoWork then finds the field set to Nothing.
                    If Not Me._ProgressStyle Is Nothing Then
                        Me._ProgressStyle.CloseProgress()
                        Me._ProgressStyle = Nothing
                    End If
                    Me._WorkState = eWorkState.NoWork
                    Return False
                End If

                'GUIDDaten
                oGUIDDaten = Me._GUIDsDaten.Item(i)
                oSmallCount += 1
                ' A comma is placed only between GUIDs. An empty builder marks the start of a new
                ' batch, because the builder is replaced after every query.
                If oSQL.ToString = "" Then
                    oSQL.Append(FormatGUID(oGUIDDaten, Me._App.Database.OLEDBConnection, ",", True))
                Else
                    oSQL.Append("," & FormatGUID(oGUIDDaten, Me._App.Database.OLEDBConnection, ",", True))
                End If

                'Abfrage starten
                If (i = Me._GUIDsDaten.Count - 1) Or (oSmallCount > 500) Then
                    oBeobachtungen = New clsBeobachtungen(Me._App)
                    With oBeobachtungen
                        .WhereClause = "GUID_Daten IN (" & oSQL.ToString & ")"
                        .DatasetTyp = clsBeobachtungen.eDatasetTyp.tblDatenWithJoinsAndOrtsdaten
                        oDataset = .Dataset
                    End With
                    ' A batch whose Dataset comes back as Nothing adds no entries, and the loop
                    ' goes on with the next GUID.
                    If Not oDataset Is Nothing Then AddDataset(oDataset)
                    ' Counter and builder are reset only after a query, so the next GUID starts a
                    ' new IN list.
                    oSmallCount = 0
                    oSQL = New Text.StringBuilder
                End If
                ' Stepped for every GUID, including those that only joined a pending batch.
                If Not Me._ProgressStyle Is Nothing Then Me._ProgressStyle.PerformStep()
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Arbeitet die Datensuche ab
    ''' </summary>
    Private Sub Timer_Elapsed()
        ' Runs the same start and finish sequence as _Timer_Tick, with the batch loop delegated to
        ' DoWorkInt without the progress dialog, and clears the timer reference at the end.
        Try
            With Me._Timer
                .Stop()
                .Enabled = False
            End With

            'Timer Exit 1
            If Me.WorkState <> eWorkState.NoWork Then
                ' A state left over from an earlier run is reported through WorkCanceled and
                ' reset, and the new run still starts below.
                Me._WorkState = eWorkState.NoWork
                RaiseEvent WorkCanceled()
            End If

            'Timer Exit 2
            Me._WorkState = eWorkState.InProgress
            RaiseEvent WorkStarted()

            'Arbeit verrichten
            '==================================================================================================================================
            'CallSub-Version
            DoWorkInt(False)

            'Beendet
            Me._WorkState = eWorkState.NoWork
            RaiseEvent WorkDone()
            ' Setting a WithEvents field to Nothing detaches its Tick handler; DoWork_Timer
            ' creates a new timer for the next run.
            Me._Timer = Nothing
        Catch ex As Exception
            Me._WorkState = eWorkState.NoWork
            RaiseEvent WorkCanceled()
        End Try
    End Sub

    ''' <summary>
    ''' Nimmt ein spezifisches Dataset auf, verarbeitet diese Daten und stellt sie temporär zur Verfügung
    ''' </summary>
    ''' <param name="oDataset">Enthält die Daten</param>
    Private Sub AddDataset(ByVal oDataset As DataSet)
        'Variablen initialisieren
        Dim oGroupListItem As clsGroupListItem = Nothing
        ' Merges each row into the entry for its species, which is stored in _GroupListItems under
        ' the ID_Art value as text. Names, author, protection codes and SysCodes are overwritten,
        ' so the last row wins. Anzahl counts rows, and years, observers, origins and reproduction
        ' codes accumulate as distinct values. Exceptions are rethrown so the calling loop ends
        ' the run.
        Dim oArtID As Integer = 0
        ' oDatum and oDatum2 are scratch strings reused by several blocks below, so each block
        ' sets them before use.
        Dim oDatum As String = ""
        Dim oDatum2 As String = ""
        Dim oYear As Integer = 0

        'Daten abrufen...
        Try
            ' Only the first table of the dataset is read. An empty table returns without touching
            ' the counters or raising events.
            If oDataset Is Nothing Then Return
            If oDataset.Tables(0).Rows.Count = 0 Then Return

            'Daten validiert und in Tabelle übernommen...
            For Each oDataRow As DataRow In oDataset.Tables(0).Rows

                'ProgressStep
                Me._NumWorkDone += 1
                ' NumWorkDone and WorkStep advance for every row, including rows skipped further
                ' down for lacking a species ID.
                RaiseEvent WorkStep()
                ' A cancel request made from a WorkStep handler is seen in the same row.
                ' _Timer_Tick catches the resulting OperationCanceledException separately, because
                ' WorkCanceled has already been raised here.
                If Me._WorkState = eWorkState.CancelQuestioned Then
                    Me._WorkState = eWorkState.NoWork
                    RaiseEvent WorkCanceled()
                    Throw New OperationCanceledException()
                End If

                '-------------------------------------
                'Werte auswerten und Abgleich erzeugen
                'ID_Art
                oArtID = NZ(oDataRow.Item("ID_Art"), 0)
                ' Rows without a positive species ID are skipped, so they count in NumWorkDone but
                ' appear in no entry.
                If oArtID <= 0 Then Continue For
                If Me._GroupListItems.Contains(oArtID.ToString) = False Then
                    'Neue Art...
                    oGroupListItem = New clsGroupListItem
                Else
                    'Art bereits vorhanden
                    oGroupListItem = CType(Me._GroupListItems.Item(oArtID.ToString), clsGroupListItem)
                    ' The entry is removed and added again under the same key at the end of the
                    ' loop body, because a Collection key cannot be added twice. This moves the
                    ' species to the end, so table order follows the species seen most recently,
                    ' not first.
                    Me._GroupListItems.Remove(oArtID.ToString)
                End If

                'Allgemein
                With oGroupListItem
                    '1. Art_Deutsch
                    .Art_Deutsch = NZ(oDataRow.Item("Art_Deutsch"), "")

                    '2. Art_wissenschaftlich
                    .Art_Wissenschaftlich = NZ(oDataRow.Item("Art_Wissenschaftlich"), "")

                    '3. Autor
                    .Autor = NZ(oDataRow.Item("Autor"), "")

                    '4. Anzahl
                    .Anzahl = .Anzahl + 1

                    '5. Artengruppe
                    oDatum = ""
                    ' Artengruppe ends up as the last non-empty trimmed Gruppe value seen for the
                    ' species; an empty Gruppe leaves the earlier value in place.
                    oDatum2 = NZ(oDataRow.Item("Gruppe"), "").ToString.Trim
                    If oDatum2 <> "" And oDatum <> "" Then
                        If oDatum <> oDatum2 Then
                            .Artengruppe = oDatum & " (" & oDatum2 & ")"
                        Else
                            .Artengruppe = oDatum
                        End If
                    Else
                        If oDatum <> "" Then
                            .Artengruppe = oDatum
                        ElseIf oDatum2 <> "" Then
                            .Artengruppe = oDatum2
                        End If
                    End If

                    '6. Artenuntergruppe
                    oDatum = ""
                    ' Artenuntergruppe is filled from the Untergruppe column by the same rule.
                    oDatum2 = NZ(oDataRow.Item("Untergruppe"), "").ToString.Trim
                    If oDatum2 <> "" And oDatum <> "" Then
                        If oDatum <> oDatum2 Then
                            .Artenuntergruppe = oDatum & " (" & oDatum2 & ")"
                        Else
                            .Artenuntergruppe = oDatum
                        End If
                    Else
                        If oDatum <> "" Then
                            .Artenuntergruppe = oDatum
                        ElseIf oDatum2 <> "" Then
                            .Artenuntergruppe = oDatum2
                        End If
                    End If

                    '7. Artenschutz: Flora: BNat., FFH-Anhang, Deutschland, Bund, Bundesland
                    .BNatSchG = NZ(oDataRow.Item("BNatSchG"), "")
                    ' These protection codes are overwritten by every row of the species, so the
                    ' last row processed decides them.
                    .FFH = NZ(oDataRow.Item("FFH"), "")
                    .RLDL = NZ(oDataRow.Item("RL20016"), "")
                    ' The regional list column name is built by appending the Bundesland setting
                    ' to RL. The dataset must provide a column with that name, or the lookup
                    ' throws and the run ends.
                    .RL = NZ(oDataRow.Item("RL" & CStr(Me._App.System.Bundesland)), "")

                    '8. SysCode (Vergleich 'wwSysCode')
                    .SysCode = NZ(oDataRow.Item("SysCode"), "")
                    .wwSysCode = NZ(oDataRow.Item("wwSysCode"), "")

                    '9. Letzter Fund
                    If NZ(oDataRow.Item("Datum"), "").ToString <> "" Then
                        ' The converted text is used only as a marker that the row carries a date;
                        ' the comparison below works on the raw value.
                        oDatum = CDate(oDataRow.Item("Datum")).ToShortDateString
                    Else
                        oDatum = ""
                    End If
                    oYear = 0
                    If oDatum <> "" Then
                        'Das Datum in die Gruppenliste übernehmen...
                        If Not oDataRow.Item("Datum") Is DBNull.Value Then
                            'Das ist das jüngste Fundjahr...
                            If CDate(NZ(oDataRow.Item("Datum"), "")) > .LetzterFund_Datum Or .LetzterFund_Datum Is Nothing Then
                                ' Keeps the latest date: the stored value is replaced when the
                                ' row's date is later or when the entry has no date yet.
                                .LetzterFund_Datum = NZ(oDataRow.Item("Datum"), "")
                            End If
                        End If
                        ' The year of the date takes precedence; the Jahr column is read only when
                        ' the row has no date.
                        oYear = Year(CDate(NZ(oDataRow.Item("Datum"), "")))
                    End If
                    If oYear = 0 Then
                        oYear = NZ(oDataRow.Item("Jahr"), 0)
                    End If
                    ' Years are stored once each, and LetzterFund_Jahr keeps the largest. For
                    ' example, three rows of one species with the same year add that year once but
                    ' raise Anzahl by 3.
                    If oYear > 0 Then
                        If Not .NachweisjahreList.Contains(oYear) Then .NachweisjahreList.Add(oYear)
                        If .LetzterFund_Jahr < oYear Then .LetzterFund_Jahr = oYear
                    End If

                    '10. Beobachter
                    oDatum = NZ(oDataRow.Item("Beobachter"), "").ToString.Trim
                    ' Observers, origins (Herkunft) and reproduction codes (Kuerzel column) are
                    ' collected as distinct trimmed values; empty values are ignored.
                    If oDatum <> "" Then
                        If Not .BeobachterList.Contains(oDatum) Then .BeobachterList.Add(oDatum)
                    End If

                    '11. Herkunft
                    oDatum = NZ(oDataRow.Item("Herkunft"), "").ToString.Trim
                    If oDatum <> "" Then
                        If Not .HerkunftList.Contains(oDatum) Then .HerkunftList.Add(oDatum)
                    End If

                    '12. Reproduktion
                    oDatum = NZ(oDataRow.Item("Kuerzel"), "").ToString.Trim
                    If oDatum <> "" Then
                        If Not .ReproduktionList.Contains(oDatum) Then .ReproduktionList.Add(oDatum)
                    End If
                End With
                ' Re-adding under the species key keeps one entry per species in the collection.
                Me._GroupListItems.Add(oGroupListItem, oArtID.ToString)
            Next
        Catch ex As Exception
            ' Rethrowing passes the exception, including OperationCanceledException, on to
            ' DoWorkInt or _Timer_Tick.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Arbeitet die Datensuche ab (ohne Threading)
    ''' </summary>
    Private Sub _Timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Timer.Tick

        'Variablen initialisieren
        Dim oSQL As New Text.StringBuilder
        ' Runs the timer path: it stops its own timer, raises WorkStarted, queries the GUIDs in
        ' the same 501-GUID batches as DoWorkInt and raises WorkDone. Unlike DoWorkInt, it does
        ' not test WorkState between batches; cancellation is noticed per row inside AddDataset.
        Dim oSmallCount As Integer = 0
        Dim oGUIDDaten As String = ""
        Dim oBeobachtungen As BaseClasses.clsBeobachtungen = Nothing
        Dim oDataset As DataSet = Nothing

        'Arbeit verrichten...
        'Dataset erzeugen
        Try
            With Me._Timer
                ' Stopping first makes this a one-shot run; otherwise the timer would start the
                ' whole run again every 500 ms.
                .Stop()
                .Enabled = False
            End With

            'Timer Exit 1
            If Me.WorkState <> eWorkState.NoWork Then
                ' As in Timer_Elapsed, a leftover state is reported and reset, and the run
                ' continues.
                Me._WorkState = eWorkState.NoWork
                RaiseEvent WorkCanceled()
            End If

            'Timer Exit 2
            Me._WorkState = eWorkState.InProgress
            RaiseEvent WorkStarted()


            'Arbeit verrichten
            '==================================================================================================================================
            For i = 0 To Me._GUIDsDaten.Count - 1
                'GUIDDaten
                oGUIDDaten = Me._GUIDsDaten.Item(i)
                oSmallCount += 1
                If oSQL.ToString = "" Then
                    oSQL.Append(FormatGUID(oGUIDDaten, Me._App.Database.OLEDBConnection, ",", True))
                Else
                    oSQL.Append("," & FormatGUID(oGUIDDaten, Me._App.Database.OLEDBConnection, ",", True))
                End If

                'Abfrage starten
                If (i = Me._GUIDsDaten.Count - 1) Or (oSmallCount > 500) Then
                    oBeobachtungen = New clsBeobachtungen(Me._App)
                    With oBeobachtungen
                        .WhereClause = "GUID_Daten IN (" & oSQL.ToString & ")"
                        .DatasetTyp = clsBeobachtungen.eDatasetTyp.tblDatenWithJoinsAndOrtsdaten
                        oDataset = .Dataset
                    End With
                    If Not oDataset Is Nothing Then AddDataset(oDataset)
                    oSmallCount = 0
                    oSQL = New Text.StringBuilder
                End If
            Next

            'Beendet
            Me._WorkState = eWorkState.NoWork
            RaiseEvent WorkDone()
        Catch ex As OperationCanceledException
            'Abbruch wurde bereits gemeldet
        Catch ex As Exception
            ' Any other exception, such as a failed query or a missing column, ends the run as
            ' cancelled.
            Me._WorkState = eWorkState.NoWork
            RaiseEvent WorkCanceled()
        End Try
    End Sub

    ''' <summary>
    ''' Enthält den aktuell ausgewählten GroupList-Eintrag innerhalb der Liste
    ''' </summary>
    Private _Item As clsGroupListItem
    ''' <summary>
    ''' Enthält den aktuellen Index der GroupList-Collection
    ''' </summary>
    Private _ItemIndex As Integer = -1

    ''' <summary>
    ''' Initialisiert das angegebene Iten
    ''' </summary>
    ''' <param name="Index">Der Index des entsprechenden Items</param>
    ''' <returns>Boolean, je nach Erfolg</returns>
    Public Function SetItem(ByVal Index As Integer) As Boolean
        ' Selects the entry the Item_* properties read. Index is 0-based and mapped to the 1-based
        ' collection by adding 1, so SetItem(0) selects GroupListItem(1).
        Try
            ' Selecting the index that is already selected keeps _Item as it was while the
            ' collection still holds the same entry at that position.
            If Me._ItemIndex = Index AndAlso Me._Item Is Me.GroupListItem(Index + 1) Then Return True
            ' On a rejected index only _ItemIndex is cleared; _Item keeps the last selected entry,
            ' so the Item_* properties keep returning it.
            If Index < 0 Then
                Me._ItemIndex = -1
                Return False
            End If
            If Index >= Me.NumGroupListItems Then
                Me._ItemIndex = -1
                Return False
            End If
            Me._Item = Me.GroupListItem(Index + 1)

            ' A Nothing entry also clears the index and returns False.
            If Me._Item Is Nothing Then Me._ItemIndex = -1 : Return False
            Me._ItemIndex = Index
            Return True
        Catch ex As Exception
            Me._ItemIndex = -1
            Return False
        End Try
    End Function

    ''' <summary>
    ''' On the timer paths, WorkStarted fires once per run, WorkStep once per processed dataset row,
    ''' and then WorkDone or WorkCanceled. AddDataset raises WorkStep and its cancel event in the
    ''' DoWork path as well.
    ''' </summary>
    Public Event WorkStep()
    Public Event WorkStarted()
    Public Event WorkDone()
    Public Event WorkCanceled()

End Class
