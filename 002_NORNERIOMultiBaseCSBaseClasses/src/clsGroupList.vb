''' <summary>
''' Builds a grouped species list from observation records chosen by GUID and exposes it both item
''' by item and as a DataTable. Callers register GUIDs with Add_GUID_Daten and then call DoWork.
''' DoWork checks the connection, can open a progress window, and hands over to DoWorkInt. DoWorkInt
''' batches the GUIDs into IN queries through clsBeobachtungen and passes each resulting DataSet to
''' AddDataset, which merges rows into clsGroupListItem entries in a sorted list. SetItem selects
''' one entry by position for the Item_ properties, and GetDataTable walks every position that way,
''' adding columns for the flags in GroupListFields. _WorkState is shared by the WorkState setter,
''' the progress window's cancel button and both processing loops, so any of them can stop a run.
''' </summary>
Public Class clsGroupList

#Region "Instance"

  '#######################################################################################
  'Instance
  '#######################################################################################
  Public Sub New(Application As clsApplication)
    MyBase.New()

    ' Application must be assigned before GUIDsDaten is created, because the collection is built
    ' from Me.Application.
    Me.Application = Application

    GUIDsDaten = New clsGUIDCollection(Me.Application)

    '04-2007 Bei Neuzugang eines Felds in der Gruppenliste Default-Wert auf True
    ' in New() (Verhlatensäderung in Form und Bericht) und in Form chkAll_CheckedChanged()
    ' und in Bericht OptSonderTMBL und OptFaunistik_SN in sub berichtstyp()
    _GroupListFields = Nothing
    With _GroupListFields
      .Artengruppe = True
      .Autor = True
      .Beobachter = True
      .Herkunft = True
      .LetzterFund = True
      .Nachweisjahre = True
      .Reproduktion = True
      .Schutzstatus = True
      .SysCode = True
      .Pullus = False
      .Euring = False
    End With
  End Sub

  ''' <summary>
  ''' Rebuilds the table from scratch on every call. Art_Deutsch, Art_Wissenschaftlich and Anzahl
  ''' are always present, and every other column depends on a flag. Some flags add several columns:
  ''' SysCode adds two, Schutzstatus adds four and LetzterFund adds two. Rows are filled through
  ''' SetItem and the Item_ properties, so afterwards the last item stays selected.
  ''' </summary>
  Private Function GetDataTable() As System.Data.DataTable

    Dim DT As System.Data.DataTable = Nothing
    Dim DR As System.Data.DataRow = Nothing
    Dim Index As Integer = 0

    DT = New System.Data.DataTable

    DT.Columns.Add(New System.Data.DataColumn("Art_Deutsch", Type.GetType("System.String")))
    DT.Columns.Add(New System.Data.DataColumn("Art_Wissenschaftlich", Type.GetType("System.String")))

    ' Columns are added in this order and cells are set by column name further down, so the two
    ' lists do not need to match in order. Each cell's flag test must match the flag that added
    ' its column, or the name lookup fails.
    If _GroupListFields.Autor = True Then _
      DT.Columns.Add(New System.Data.DataColumn("Autor", Type.GetType("System.String")))

    If _GroupListFields.Artengruppe = True Then _
      DT.Columns.Add(New System.Data.DataColumn("Artengruppe", Type.GetType("System.String")))

    If _GroupListFields.Family = True Then _
      DT.Columns.Add(New System.Data.DataColumn("Family", Type.GetType("System.String")))

    If _GroupListFields.SystemCode = True Then _
      DT.Columns.Add(New System.Data.DataColumn("SystemCode", Type.GetType("System.String")))

    If _GroupListFields.Euring = True Then _
      DT.Columns.Add(New System.Data.DataColumn("Euring", Type.GetType("System.String")))

    If _GroupListFields.SysCode = True Then _
      DT.Columns.Add(New System.Data.DataColumn("SysCode", Type.GetType("System.String")))

    If _GroupListFields.SysCode = True Then _
      DT.Columns.Add(New System.Data.DataColumn("wwSysCode", Type.GetType("System.String")))

    If _GroupListFields.Schutzstatus = True Then _
      DT.Columns.Add(New System.Data.DataColumn("Rote_Liste", Type.GetType("System.String")))

    If _GroupListFields.Schutzstatus = True Then _
      DT.Columns.Add(New System.Data.DataColumn("Rote_Liste_Deutschland", Type.GetType("System.String")))

    If _GroupListFields.Schutzstatus = True Then _
      DT.Columns.Add(New System.Data.DataColumn("FFH", Type.GetType("System.String")))

    If _GroupListFields.Schutzstatus = True Then _
      DT.Columns.Add(New System.Data.DataColumn("BNatSchG", Type.GetType("System.String")))

    DT.Columns.Add(New System.Data.DataColumn("Anzahl", Type.GetType("System.Int32")))

    If _GroupListFields.Pullus = True Then _
      DT.Columns.Add(New System.Data.DataColumn("AnzahlPullus", Type.GetType("System.Int32")))

    If _GroupListFields.LetzterFund = True Then _
      DT.Columns.Add(New System.Data.DataColumn("Letzter_Fund", Type.GetType("System.String")))

    If _GroupListFields.LetzterFund = True Then _
      DT.Columns.Add(New System.Data.DataColumn("Letzter_Fund_Jahr", Type.GetType("System.Int32")))

    If _GroupListFields.Nachweisdaten = True Then _
      DT.Columns.Add(New System.Data.DataColumn("Nachweisdaten", Type.GetType("System.String")))

    If _GroupListFields.Nachweisjahre = True Then _
      DT.Columns.Add(New System.Data.DataColumn("Nachweisjahre", Type.GetType("System.String")))

    If _GroupListFields.Beobachter = True Then _
      DT.Columns.Add(New System.Data.DataColumn("Beobachter", Type.GetType("System.String")))

    If _GroupListFields.Herkunft = True Then _
      DT.Columns.Add(New System.Data.DataColumn("Herkunft", Type.GetType("System.String")))

    If _GroupListFields.Reproduktion = True Then _
      DT.Columns.Add(New System.Data.DataColumn("Reproduktion", Type.GetType("System.String")))

    If _GroupListFields.Quartiertyp = True Then _
      DT.Columns.Add(New System.Data.DataColumn("Quartiertyp", Type.GetType("System.String")))

    ' SetItem positions are zero-based. With three grouped items the loop selects positions 0, 1
    ' and 2 in the sorted-key order of _GroupListItems.
    For Index = 0 To NumGroupListItems - 1
      SetItem(Index)

      DR = DT.NewRow

      ' A cell whose flag is off is never written, and in this loop the flag also decides whether
      ' the column exists, so the two checks move together.
      With DR
        .Item("Art_Deutsch") = Item_Art_Deutsch
        .Item("Art_Wissenschaftlich") = Item_Art_Wissenschaftlich

        If _GroupListFields.Autor = True Then _
          .Item("Autor") = Item_Autor

        If _GroupListFields.SystemCode = True Then _
          .Item("SystemCode") = Item_SystemCode

        If _GroupListFields.Family = True Then _
          .Item("Family") = Item_Family

        If _GroupListFields.Artengruppe = True Then _
          .Item("Artengruppe") = Item_Artengruppe

        If _GroupListFields.Euring = True Then _
          .Item("Euring") = Item_Euring

        If _GroupListFields.SysCode = True Then _
          .Item("SysCode") = Item_SysCode

        If _GroupListFields.SysCode = True Then _
          .Item("wwSysCode") = Item_wwSysCode

        If _GroupListFields.Schutzstatus = True Then _
          .Item("Rote_Liste") = Item_RL

        If _GroupListFields.Schutzstatus = True Then _
          .Item("Rote_Liste_Deutschland") = Item_RLDL

        If _GroupListFields.Schutzstatus = True Then _
          .Item("FFH") = Item_FFH

        If _GroupListFields.Schutzstatus = True Then _
          .Item("BNatSchG") = Item_BNatSchG

        .Item("Anzahl") = Item_Anzahl

        If _GroupListFields.Pullus = True Then _
          .Item("AnzahlPullus") = Item_AnzahlPullus

        ' Item_LetzterFund_Datum returns Date.MinValue when no date is known, and its Ticks is 0.
        ' The cell is then left empty instead of showing the minimum date. A known date is written
        ' as day.month.year text.
        If _GroupListFields.LetzterFund = True Then _
          If Item_LetzterFund_Datum.Ticks > 0 Then _
          .Item("Letzter_Fund") = Item_LetzterFund_Datum.ToString("dd.MM.yyyy")

        ' A year of 0 means no year, so the cell stays empty rather than holding 0.
        If _GroupListFields.LetzterFund = True Then _
          If Item_LetzterFund_Jahr > 0 Then _
          .Item("Letzter_Fund_Jahr") = Item_LetzterFund_Jahr

        If _GroupListFields.Nachweisdaten = True Then _
          .Item("Nachweisdaten") = Item_NachweisDaten

        If _GroupListFields.Nachweisjahre = True Then _
          .Item("Nachweisjahre") = Item_Nachweisjahre

        If _GroupListFields.Beobachter = True Then _
          .Item("Beobachter") = Item_Beobachter

        If _GroupListFields.Herkunft = True Then _
          .Item("Herkunft") = Item_Herkunft

        If _GroupListFields.Reproduktion = True Then _
          .Item("Reproduktion") = Item_Reproduktion

        If _GroupListFields.Quartiertyp = True Then _
          .Item("Quartiertyp") = Item_Quartiertyp
      End With

      DT.Rows.Add(DR)
    Next

    Return DT
  End Function
#End Region

#Region "Properties"

  '#######################################################################################
  'Properties
  '#######################################################################################
  Private _WorkState As eWorkState = eWorkState.NoWork

  ''' <summary>
  ''' Counts data rows processed by AddDataset, not GUIDs. It is only incremented in this class, so
  ''' it keeps growing across repeated DoWork calls.
  ''' </summary>
  Private _NumWorkDone As Integer = 0

  ''' <summary>
  ''' Switches that decide which optional columns GetDataTable creates and fills. Each flag maps to
  ''' one or more columns by name.
  ''' </summary>
  Public Structure udtGroupListFields
    Dim Autor As Boolean
    Dim Artengruppe As Boolean
    Dim Schutzstatus As Boolean
    Dim SysCode As Boolean
    Dim Euring As Boolean
    Dim Beobachter As Boolean
    Dim Herkunft As Boolean
    Dim Reproduktion As Boolean
    Dim Nachweisjahre As Boolean
    Dim Nachweisdaten As Boolean
    Dim LetzterFund As Boolean
    Dim Quartiertyp As Boolean
    Dim Pullus As Boolean
    Dim Family As Boolean
    Dim SystemCode As Boolean
  End Structure

  ''' <summary>
  ''' Grouped results keyed by the strings built in AddDataset. Keys are compared as text, so
  ''' numeric IDs sort as strings: "12" comes before "3". Entries are not cleared in this class, so
  ''' a second DoWork run adds onto the counts of the first.
  ''' </summary>
  Private _GroupListItems As New SortedList(Of String, clsGroupListItem)

  Private _GroupListFields As udtGroupListFields = Nothing

  ''' <summary>
  ''' The item currently selected by SetItem, which is read by every Item_ property.
  ''' </summary>
  Private _Item As clsGroupListItem

  ''' <summary>
  ''' Position of _Item in _GroupListItems, or -1 when the cached selection must be reloaded.
  ''' </summary>
  Private _ItemIndex As Integer = -1

  ''' <summary>
  ''' Progress window used during DoWork. A caller may supply one beforehand; otherwise DoWork
  ''' creates its own for the duration of the run.
  ''' </summary>
  Public Property ProgressStyle As NORNERIO.Standard.Components.Forms.frmProgress = Nothing

  Public Property GroupListFields() As udtGroupListFields
    Get
      Return _GroupListFields
    End Get
    Set(ByVal Value As udtGroupListFields)
      _GroupListFields = Value
    End Set
  End Property

  Public Property GUIDsDaten As clsGUIDCollection = Nothing

  Public Property Application As clsApplication = Nothing

  ''' <summary>
  ''' When True, rows whose taxa status is 2 are grouped under their parent's ID and shown with the
  ''' parent's columns, so those rows merge with the parent's own rows.
  ''' </summary>
  Public Property JoinSynonyme As Boolean = False

  ''' <summary>
  ''' NoWork means idle, InProgress is set by DoWork for the run, and CancelQuestioned means a stop
  ''' was requested. Both loops return at their next check once this state is set.
  ''' </summary>
  Public Enum eWorkState
    NoWork
    InProgress
    CancelQuestioned
  End Enum

  Public Event WorkStep()
  Public Event WorkStarted()
  Public Event WorkDone()
  Public Event WorkCanceled()

  Public Property WorkState() As eWorkState
    Get
      Return _WorkState
    End Get
    Set(Value As eWorkState)
      If _WorkState = eWorkState.InProgress Then
        _WorkState = eWorkState.CancelQuestioned
      End If
    End Set
  End Property

  ''' <summary>
  ''' NumToWork counts GUIDs, while NumWorkDone counts data rows, so the two are not in the same
  ''' unit.
  ''' </summary>
  Public ReadOnly Property NumToWork As Integer
    Get
      Return GUIDsDaten.Count
    End Get
  End Property

  Public ReadOnly Property NumWorkDone As Integer
    Get
      Return _NumWorkDone
    End Get
  End Property

  Public ReadOnly Property NumGroupListItems As Integer
    Get
      Return _GroupListItems.Count
    End Get
  End Property

  ''' <summary>
  ''' One-based access in sorted-key order. With three items, index 1 returns the first key's item
  ''' and index 3 the last. Index 0 or 4 returns Nothing.
  ''' </summary>
  Default Public ReadOnly Property GroupListItem(ByVal Index As Integer) As clsGroupListItem
    Get
      If Index < 1 Then Return Nothing
      If Index > _GroupListItems.Count Then Return Nothing
      Return _GroupListItems(_GroupListItems.Keys(Index - 1))
    End Get
  End Property

#End Region

#Region "Properties DataTable"

  ''' <summary>
  ''' Each read calls GetDataTable, so every read builds a new table and moves the current selection
  ''' to the last item.
  ''' </summary>
  Public ReadOnly Property DataTable() As System.Data.DataTable
    Get
      Return GetDataTable()
    End Get
  End Property

  'hol-Eigenschaften


  Public ReadOnly Property Item_SystemCode() As String
    Get
      ' Every Item_ property falls back to an empty string, 0 or Date.MinValue when no item has
      ' been selected, so callers never get a null reference from here.
      If _Item Is Nothing Then Return ""
      Return _Item.SystemCode
    End Get
  End Property

  Public ReadOnly Property Item_Family() As String
    Get
      If _Item Is Nothing Then Return ""
      Return _Item.Family
    End Get
  End Property

  Public ReadOnly Property Item_Art_Deutsch() As String
    Get
      If _Item Is Nothing Then Return ""
      Return _Item.Art_Deutsch
    End Get
  End Property

  Public ReadOnly Property Item_Art_Wissenschaftlich() As String
    Get
      If _Item Is Nothing Then Return ""
      Return _Item.Art_Wissenschaftlich
    End Get
  End Property

  Public ReadOnly Property Item_Autor() As String
    Get
      If _Item Is Nothing Then Return ""
      Return _Item.Autor
    End Get
  End Property

  Public ReadOnly Property Item_Anzahl() As Integer
    Get
      If _Item Is Nothing Then Return 0
      Return _Item.Anzahl
    End Get
  End Property

  Public ReadOnly Property Item_AnzahlPullus() As Integer
    Get
      If _Item Is Nothing Then Return 0
      Return _Item.AnzahlPullus
    End Get
  End Property

  Public ReadOnly Property Item_RL() As String
    Get
      If _Item Is Nothing Then Return ""
      Return _Item.RL
    End Get
  End Property

  Public ReadOnly Property Item_RLDL() As String
    Get
      If _Item Is Nothing Then Return ""
      Return _Item.RLDL
    End Get
  End Property

  Public ReadOnly Property Item_FFH() As String
    Get
      If _Item Is Nothing Then Return ""
      Return _Item.FFH
    End Get
  End Property

  ''' <summary>
  ''' The codes "SG" and "BG" are turned into full German text for display. Any other stored value,
  ''' including an empty one, is passed through unchanged.
  ''' </summary>
  Public ReadOnly Property Item_BNatSchG() As String
    Get
      If _Item Is Nothing Then Return ""
      Select Case _Item.BNatSchG
        Case "SG"
          Return "Streng geschützt"
        Case "BG"
          Return "Besonders geschützt"
        Case Else
          Return _Item.BNatSchG
      End Select
    End Get
  End Property

  Public ReadOnly Property Item_Artengruppe() As String
    Get
      If _Item Is Nothing Then Return ""
      Return _Item.Artengruppe
    End Get
  End Property

  ''' <summary>
  ''' LetzterFund_Datum is read through .Value, so it is checked first. A missing value falls back
  ''' to Date.MinValue, which GetDataTable treats as no date.
  ''' </summary>
  Public ReadOnly Property Item_LetzterFund_Datum() As Date
    Get
      If _Item Is Nothing Then Return Date.MinValue
      If IsDate(_Item.LetzterFund_Datum) Then Return _Item.LetzterFund_Datum.Value
      Return Date.MinValue
    End Get
  End Property

  Public ReadOnly Property Item_LetzterFund_Jahr() As Integer
    Get
      If _Item Is Nothing Then Return 0
      Return _Item.LetzterFund_Jahr
    End Get
  End Property

  Public ReadOnly Property Item_SysCode() As String
    Get
      If _Item Is Nothing Then Return ""
      Return _Item.SysCode
    End Get
  End Property

  Public ReadOnly Property Item_Euring() As String
    Get
      If _Item Is Nothing Then Return ""
      Return _Item.Euring
    End Get
  End Property

  Public ReadOnly Property Item_wwSysCode() As String
    Get
      If _Item Is Nothing Then Return ""
      Return _Item.wwSysCode
    End Get
  End Property

  Public ReadOnly Property Item_Nachweisjahre() As String
    Get
      If _Item Is Nothing Then Return ""
      Return _Item.Nachweisjahre
    End Get
  End Property

  Public ReadOnly Property Item_NachweisDaten() As String
    Get
      If _Item Is Nothing Then Return ""
      Return _Item.NachweisDaten
    End Get
  End Property

  Public ReadOnly Property Item_Beobachter() As String
    Get
      If _Item Is Nothing Then Return ""
      Return _Item.Beobachter
    End Get
  End Property

  Public ReadOnly Property Item_Reproduktion() As String
    Get
      If _Item Is Nothing Then Return ""
      Return _Item.Reproduktion
    End Get
  End Property

  Public ReadOnly Property Item_Quartiertyp() As String
    Get
      If _Item Is Nothing Then Return ""
      Return _Item.Quartiertyp
    End Get
  End Property

  Public ReadOnly Property Item_Herkunft() As String
    Get
      If _Item Is Nothing Then Return ""
      Return _Item.Herkunft
    End Get
  End Property

#End Region

#Region "Methods"

  '#######################################################################################
  'Methods
  '#######################################################################################
  Public Sub Add_GUID_Daten(ByVal GUID_Daten As String)
    ' The Contains check keeps each GUID in the collection only once, so each GUID is queried once
    ' and NumToWork is not inflated.
    If GUIDsDaten.Contains(GUID_Daten) = False Then
      GUIDsDaten.Add(GUID_Daten)
    End If
  End Sub

  ''' <summary>
  ''' Removing a GUID that is not registered does nothing.
  ''' </summary>
  Public Sub Remove_GUID_Daten(ByVal GUID_Daten As String)
    If GUIDsDaten.Contains(GUID_Daten) = True Then
      GUIDsDaten.Remove(GUID_Daten)
    End If
  End Sub

  ''' <summary>
  ''' Clears only the registered GUIDs; grouped results already built stay in place.
  ''' </summary>
  Public Sub Clear_GUID_Daten()
    GUIDsDaten.Clear()
  End Sub

  ''' <summary>
  ''' Returns False without querying when there is no connection or no GUIDs, or when the user
  ''' cancels; otherwise it returns True. The progress window's range is the GUID count because
  ''' DoWorkInt steps it once per GUID.
  ''' </summary>
  Public Function DoWork(Optional ShowProgress As Boolean = True) As Boolean

    ' True only when this call created the progress window. A window supplied by the caller is
    ' reset and reused here but left open afterwards.
    Dim ShowProgressPrivate As Boolean = False
    Dim Ergebnis As Boolean = False

    If Application.Database.OLEDBConnection Is Nothing Then
      MessageBox.Show("Es ist keine gültige Datenbankverbindung vorhanden.",
                      Application.Version.AppTitle,
                      MessageBoxButtons.OK,
                      MessageBoxIcon.Exclamation)
      Return False
    End If

    If GUIDsDaten.Count = 0 Then
      MessageBox.Show("Es sind keine Daten für die Auswertung vorhanden.",
                      Application.Version.AppTitle,
                      MessageBoxButtons.OK,
                      MessageBoxIcon.Exclamation)
      Return False
    End If

    If ShowProgress = True Then

      If ProgressStyle Is Nothing Then
        ProgressStyle = New NORNERIO.Standard.Components.Forms.frmProgress(False)

        With ProgressStyle
          .Title = Application.Version.AppTitle
          .Show(Application.System.MainWindow)
        End With

        ShowProgressPrivate = True
      End If

      With ProgressStyle
        .AllowCancel = True
        .MinValue = 0
        .MaxValue = GUIDsDaten.Count
        .Value = 0
        .Increment = 1
        .InfoText = "Daten werden verarbeitet... Bitte warten..."
        .Refresh()
      End With
    End If

    ' The state is InProgress only for the duration of DoWorkInt, so the WorkState setter can
    ' request a stop only during that call.
    _WorkState = eWorkState.InProgress
    Ergebnis = DoWorkInt()
    _WorkState = eWorkState.NoWork

    If ShowProgressPrivate = True Then
      If Not ProgressStyle Is Nothing Then
        ProgressStyle.CloseProgress()
        ProgressStyle = Nothing
      End If
    End If

    Return Ergebnis

  End Function

  ''' <summary>
  ''' Collects formatted GUIDs into a comma-separated list and runs one query per batch. The length
  ''' limit is checked after each append, so a batch can pass MaxQueryLength by one ID. For example,
  ''' with a limit of 100 and 38-character IDs, the third append gives 116 characters and triggers
  ''' the query with three IDs. The last GUID always flushes whatever remains.
  ''' </summary>
  Private Function DoWorkInt() As Boolean

    Dim IDs As New System.Text.StringBuilder
    Dim GUIDNext As String = ""
    Dim Beo As clsBeobachtungen = Nothing
    Dim DS As DataSet = Nothing
    Dim Index As Integer

    For Index = 0 To GUIDsDaten.Count - 1
      ' The cancel button is checked once per GUID, before that GUID is added. A confirmed cancel
      ' becomes CancelQuestioned; a declined one resets the button so the next iteration does not
      ' ask again.
      If ProgressStyle Is Nothing = False Then
        If ProgressStyle.IsCancelClicked = True Then
          If MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?",
                             Application.Version.AppTitle,
                             MessageBoxButtons.YesNo,
                             MessageBoxIcon.Question) = DialogResult.Yes Then
            _WorkState = eWorkState.CancelQuestioned
          Else
            ProgressStyle.IsCancelClicked = False
          End If
        End If
      End If

      ' On cancel, GUIDs gathered for the current batch are dropped without being queried. The
      ' progress window is closed even if the caller supplied it.
      If _WorkState = eWorkState.CancelQuestioned Then
        If ProgressStyle Is Nothing = False Then
          ProgressStyle.CloseProgress()
          ProgressStyle = Nothing
        End If
        _WorkState = eWorkState.NoWork
        Return False
      End If

      GUIDNext = GUIDsDaten(Index)

      If IDs.Length > 0 Then IDs.Append(",")
      IDs.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUIDNext, Application.Database.OLEDBConnection, ",", True))

      ' OrElse lets the last index flush the batch even when it is short.
      If Index = GUIDsDaten.Count - 1 OrElse
         IDs.Length > Application.Database.MaxQueryLength Then

        Beo = New clsBeobachtungen(Application)

        With Beo
          ' Only the GUIDs of this batch are selected. The rows come back ordered by taxa status,
          ' which is the order in which AddDataset merges them.
          .WhereClause = "tblDaten.GUID_Daten IN (" & IDs.ToString & ")"
          .DatasetTyp = clsBeobachtungen.eDatasetTyp.tblDatenArtenliste
          .OrderClause = "tblArten.ID_TaxaStatus"
          DS = .Dataset
        End With

        If DS Is Nothing = False Then
          AddDataset(DS)
        End If

        ' Emptying the builder here makes the next GUID start a new batch, and the comma test
        ' above skips the leading separator.
        IDs.Clear()
      End If

      If ProgressStyle Is Nothing = False Then
        ProgressStyle.PerformStep()
      End If

    Next Index

    ' Catches a stop requested while AddDataset was handling the last batch, because the check at
    ' the top of the loop does not run again after the final GUID.
    If _WorkState = eWorkState.CancelQuestioned Then
      _WorkState = eWorkState.NoWork
      Return False
    End If

    Return True
  End Function

  ''' <summary>
  ''' Sorts each row into one of four kinds and builds a key and display values for it.
  ''' Negative-record rows are keyed "NEG:", rows of the next kind "NK:", placeholder rows "D:" plus
  ''' the upper-cased name, and plain species use the bare ID. The prefixes keep the kinds apart in
  ''' the sorted list even when their IDs match. Rows that fit no kind are skipped, but they still
  ''' count in _NumWorkDone.
  ''' </summary>
  Private Sub AddDataset(oDataset As System.Data.DataSet)

    Dim GroupListItem As clsGroupListItem = Nothing

    'Definition Key in Sortedlist
    Dim IDArt As Integer = 0
    Dim IDArtFamily As Integer = 0
    Dim IDArtNegativ As Integer = 0
    Dim IDArtNichtKartiert As Integer = 0
    Dim IDTaxaStatus As Integer = 0
    Dim IDParent As Integer = 0

    Dim NewKey As String = ""

    'Werte je Datenzeile
    Dim NewArt_Deutsch As String = ""
    Dim NewArt_Wissenschaftlich As String = ""
    Dim NewGruppe As String = ""
    Dim NewAutor As String = ""
    Dim NewSysCode As String = ""
    Dim NewwwSysCode As String = ""
    Dim NewEuring As String = ""
    Dim NewBeobachter As String = ""
    Dim NewHerkunft As String = ""
    Dim NewReproduktion As String = ""
    Dim NewQuartiertyp As String = ""
    Dim NewRL As String = ""
    Dim NewRLDL As String = ""
    Dim NewFFH As String = ""
    Dim NewBNatSchG As String = ""
    Dim NewFamily As String = ""
    Dim NewSystemCode As String = ""

    Dim DummyArt As String = ""

    ' A missing DataSet or an empty first table adds nothing.
    If oDataset Is Nothing Then Exit Sub
    If oDataset.Tables(0).Rows.Count = 0 Then Exit Sub

    For Each DataRow As System.Data.DataRow In oDataset.Tables(0).Rows

      _NumWorkDone = _NumWorkDone + 1

      ' WorkStep is raised before the cancel check, so listeners also see the row on which
      ' processing stops.
      RaiseEvent WorkStep()

      ' A stop request made through the WorkState setter or the progress window ends the batch
      ' here. DoWorkInt returns False at its next check.
      If _WorkState = eWorkState.CancelQuestioned Then
        RaiseEvent WorkCanceled()
        Exit Sub
      End If

      IDArt = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("ID_Art"), 0)
      IDArtNegativ = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("ID_Art_Negativnachweis"), 0)
      IDArtNichtKartiert = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("ID_Art_NichtKartiert"), 0)

      IDArt = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("ID_Art"), 0)
      NewSystemCode = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("SystemCode"), "").ToString.Trim
      DummyArt = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("DummyArt"), "").ToString.Trim

      ' Family and the target item are reset per row, so values from the previous row cannot carry
      ' over when no family is found.
      NewFamily = ""
      GroupListItem = Nothing

      ' For this kind, the row's own ID only selects the branch; naming and key come from
      ' ID_Art_Negativnachweis. The row is skipped when that ID is 0 or is itself of the same
      ' kind.
      If Application.NetObjects.Functions.IsNegativNachweis(IDArt) = True Then
        If IDArtNegativ = 0 Then Continue For
        If Application.NetObjects.Functions.IsNegativNachweis(IDArtNegativ) = True Then Continue For

        IDTaxaStatus = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("ID_TaxaStatus_Negativ"), 0)
        IDParent = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("ID_Parent_Negativ"), 0)

        ' With JoinSynonyme on and status 2, the key and every value come from the parent columns
        ' ending in _P. For example, a row whose ID_Parent_Negativ is 12 joins key "NEG:12" with
        ' the parent's own negative rows.
        If IDTaxaStatus = 2 AndAlso JoinSynonyme Then
          NewKey = "NEG:" & IDParent.ToString

          NewArt_Deutsch = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("Art_Deutsch_Negativ_P"), "").ToString.Trim & " (Negativnachweis)"
          NewArt_Wissenschaftlich = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("Art_Wiss_Negativ_P"), "").ToString.Trim & " (Negativnachweis)"
          NewAutor = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("Autor_Negativ_P"), "").ToString.Trim & " (Negativnachweis)"
          NewSysCode = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("SysCode_Negativ_P"), "").ToString.Trim
          NewSystemCode = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("SystemCode_Negativ_P"), "").ToString.Trim
          NewEuring = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("Euring_Negativ_P"), "").ToString.Trim
          NewwwSysCode = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("wwSysCode_Negativ_P"), "").ToString.Trim
          NewBNatSchG = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("BNatSchG_Negativ_P"), "").ToString.Trim
          NewFFH = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("FFH_Negativ_P"), "").ToString.Trim
          NewRLDL = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("RL20016_Negativ_P"), "").ToString.Trim
          ' The column name is built from the configured Bundesland value, so the dataset must
          ' contain a matching column for that setting or the lookup fails.
          NewRL = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("RL" & Application.System.Bundesland & "_Negativ_P"), "").ToString.Trim
        Else
          NewKey = "NEG:" & IDArtNegativ.ToString

          NewArt_Deutsch = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("Art_Deutsch_Negativ"), "").ToString.Trim & " (Negativnachweis)"
          NewArt_Wissenschaftlich = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("Art_Wiss_Negativ"), "").ToString.Trim & " (Negativnachweis)"
          NewAutor = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("Autor_Negativ"), "").ToString.Trim & " (Negativnachweis)"
          NewSysCode = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("SysCode_Negativ"), "").ToString.Trim
          NewSystemCode = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("SystemCode_Negativ"), "").ToString.Trim
          NewEuring = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("Euring_Negativ"), "").ToString.Trim
          NewwwSysCode = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("wwSysCode_Negativ"), "").ToString.Trim
          NewBNatSchG = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("BNatSchG_Negativ"), "").ToString.Trim
          NewFFH = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("FFH_Negativ"), "").ToString.Trim
          NewRLDL = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("RL20016_Negativ"), "").ToString.Trim
          NewRL = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("RL" & Application.System.Bundesland & "_Negativ"), "").ToString.Trim
        End If

        NewGruppe = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("Gruppe_Negativ"), "").ToString.Trim
        ' Family is looked up from the system code chosen above, so synonyms merged into their
        ' parent get the parent's family. A result of 0 or less leaves Family empty.
        IDArtFamily = Application.NetObjects.Functions.GetFamilyIDArt(Application, NewSystemCode)
        If IDArtFamily > 0 Then
          NewFamily = Application.NetObjects.ArtData.ArtData(IDArtFamily).DisplayText
        End If
      ElseIf Application.NetObjects.Functions.IsNichtKartiert(IDArt) = True Then
        If IDArtNichtKartiert = 0 Then Continue For
        If Application.NetObjects.Functions.IsNichtKartiert(IDArtNichtKartiert) = True Then Continue For

        IDTaxaStatus = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("ID_TaxaStatus_NichtKartiert"), 0)
        IDParent = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("ID_Parent_NichtKartiert"), 0)

        If IDTaxaStatus = 2 AndAlso JoinSynonyme Then
          NewKey = "NK:" & IDParent.ToString

          NewArt_Deutsch = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("Art_Deutsch_NichtKartiert_P"), "").ToString.Trim & " (nicht kartierte Art)"
          NewArt_Wissenschaftlich = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("Art_Wiss_NichtKartiert_P"), "").ToString.Trim & " (nicht kartierte Art)"
          NewAutor = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("Autor_NichtKartiert_P"), "").ToString.Trim & " (nicht kartierte Art)"
          NewSysCode = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("SysCode_NichtKartiert_P"), "").ToString.Trim
          NewSystemCode = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("SystemCode_NichtKartiert_P"), "").ToString.Trim
          NewEuring = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("Euring_NichtKartiert_P"), "").ToString.Trim
          NewwwSysCode = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("wwSysCode_NichtKartiert_P"), "").ToString.Trim
          NewBNatSchG = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("BNatSchG_NichtKartiert_P"), "").ToString.Trim
          NewFFH = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("FFH_NichtKartiert_P"), "").ToString.Trim
          NewRLDL = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("RL20016_NichtKartiert_P"), "").ToString.Trim
          NewRL = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("RL" & Application.System.Bundesland & "_NichtKartiert_P"), "").ToString.Trim
        Else
          NewKey = "NK:" & IDArtNichtKartiert.ToString

          NewArt_Deutsch = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("Art_Deutsch_NichtKartiert"), "").ToString.Trim & " (nicht kartierte Art)"
          NewArt_Wissenschaftlich = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("Art_Wiss_NichtKartiert"), "").ToString.Trim & " (nicht kartierte Art)"
          NewAutor = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("Autor_NichtKartiert"), "").ToString.Trim & " (nicht kartierte Art)"
          NewSysCode = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("SysCode_NichtKartiert"), "").ToString.Trim
          NewSystemCode = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("SystemCode_NichtKartiert"), "").ToString.Trim
          NewEuring = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("Euring_NichtKartiert"), "").ToString.Trim
          NewwwSysCode = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("wwSysCode_NichtKartiert"), "").ToString.Trim
          NewBNatSchG = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("BNatSchG_NichtKartiert"), "").ToString.Trim
          NewFFH = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("FFH_NichtKartiert"), "").ToString.Trim
          NewRLDL = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("RL20016_NichtKartiert"), "").ToString.Trim
          NewRL = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("RL" & Application.System.Bundesland & "_NichtKartiert"), "").ToString.Trim
        End If

        NewGruppe = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("Gruppe_NichtKartiert"), "").ToString.Trim
        IDArtFamily = Application.NetObjects.Functions.GetFamilyIDArt(Application, NewSystemCode)
        If IDArtFamily > 0 Then
          NewFamily = Application.NetObjects.ArtData.ArtData(IDArtFamily).DisplayText
        End If

      ElseIf Application.NetObjects.Functions.IsDummyArt(IDArt) = True Then
        ' Upper-casing merges placeholder names that differ only in case: "abc" and "ABC" both
        ' become "D:ABC". The display text keeps the casing of the row that was merged last.
        NewKey = "D:" & DummyArt.ToUpper
        IDTaxaStatus = 0 'hier kein Gruppieren der synonyme

        NewArt_Deutsch = "Nicht eingepflegte Art: " & NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("DummyArt"), "").ToString.Trim
        NewArt_Wissenschaftlich = "Nicht eingepflegte Art: " & NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("DummyArt"), "").ToString.Trim
        NewAutor = ""
        NewGruppe = ""
        NewSysCode = ""
        NewEuring = ""
        NewwwSysCode = ""
        NewSystemCode = ""
        NewBNatSchG = ""
        NewFFH = ""
        NewRLDL = ""
        NewRL = ""
        NewFamily = ""
      ElseIf IDArt > 0 Then

        IDTaxaStatus = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("ID_TaxaStatus"), 0)
        IDParent = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("ID_Parent"), 0)

        If IDTaxaStatus = 2 AndAlso JoinSynonyme Then
          NewKey = IDParent.ToString

          NewArt_Deutsch = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("Art_Deutsch_P"), "").ToString.Trim
          NewArt_Wissenschaftlich = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("Art_Wissenschaftlich_P"), "").ToString.Trim
          NewAutor = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("Autor_P"), "").ToString.Trim
          NewSysCode = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("SysCode_P"), "").ToString.Trim
          NewSystemCode = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("SystemCode_P"), "").ToString.Trim
          NewEuring = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("Euring_P"), "").ToString.Trim
          NewwwSysCode = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("wwSysCode_P"), "").ToString.Trim
          NewBNatSchG = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("BNatSchG_P"), "").ToString.Trim
          NewFFH = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("FFH_P"), "").ToString.Trim
          NewRLDL = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("RL20016_P"), "").ToString.Trim
          NewRL = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("RL" & Application.System.Bundesland & "_P"), "").ToString.Trim
        Else
          NewKey = IDArt.ToString

          NewArt_Deutsch = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("Art_Deutsch"), "").ToString.Trim
          NewArt_Wissenschaftlich = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("Art_Wissenschaftlich"), "").ToString.Trim
          NewAutor = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("Autor"), "").ToString.Trim
          NewSysCode = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("SysCode"), "").ToString.Trim
          NewSystemCode = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("SystemCode"), "").ToString.Trim
          NewEuring = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("Euring"), "").ToString.Trim
          NewwwSysCode = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("wwSysCode"), "").ToString.Trim
          NewBNatSchG = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("BNatSchG"), "").ToString.Trim
          NewFFH = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("FFH"), "").ToString.Trim
          NewRLDL = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("RL20016"), "").ToString.Trim
          NewRL = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("RL" & Application.System.Bundesland), "").ToString.Trim
        End If

        NewGruppe = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("Gruppe"), "").ToString.Trim

        IDArtFamily = Application.NetObjects.Functions.GetFamilyIDArt(Application, NewSystemCode)
        If IDArtFamily > 0 Then
          NewFamily = Application.NetObjects.ArtData.ArtData(IDArtFamily).DisplayText
        End If
      Else
        Continue For
      End If

      ' An existing entry is taken out and re-added under the same key after it is updated. A new
      ' entry starts with zero counts and empty lists.
      If _GroupListItems.ContainsKey(NewKey) = False Then
        GroupListItem = New clsGroupListItem
      Else
        GroupListItem = _GroupListItems(NewKey)
        _GroupListItems.Remove(NewKey)
      End If

      If GroupListItem Is Nothing Then Continue For

      ' Descriptive fields are overwritten by each row, so the last merged row decides them. For
      ' joined synonyms they all come from the parent and therefore agree.
      With GroupListItem
        .Art_Deutsch = NewArt_Deutsch
        .Art_Wissenschaftlich = NewArt_Wissenschaftlich
        .Artengruppe = NewGruppe
        .Autor = NewAutor
        .RL = NewRL
        .RLDL = NewRLDL
        .FFH = NewFFH
        .BNatSchG = NewBNatSchG
        .SysCode = NewSysCode
        .wwSysCode = NewwwSysCode
        .Euring = NewEuring
        .Family = NewFamily
        .SystemCode = NewSystemCode

        ' Anzahl counts rows. For example, three rows under key "12" give Anzahl 3.
        .Anzahl = .Anzahl + 1

        Dim IDAlter As String = ""

        IDAlter = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("ID_Alter"), "").ToString.Trim

        ' Only rows whose ID_Alter is "13" or "14" add to AnzahlPullus; any other value is counted
        ' only in Anzahl.
        Select Case IDAlter

          Case "13", "14"
            .AnzahlPullus = .AnzahlPullus + 1

          Case Else
        End Select

        ' A parseable Datum is recorded as a full date. Only when it is missing or unparseable
        ' does the numeric Jahr value go to AddJahr instead.
        If IsDate(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("Datum"), "")) = True Then
          .AddDatum(CDate(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("Datum"), "")))
        ElseIf IsNumeric(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("Jahr"), 0)) = True Then
          .AddJahr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("Jahr"), 0))
        End If

        ' Observer, origin, reproduction and roost-type values are stored once per distinct
        ' trimmed text, using the value as both key and entry. Empty values are skipped.
        NewBeobachter = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("Beobachter"), "").ToString.Trim
        If NewBeobachter <> "" Then
          If .BeobachterList.ContainsKey(NewBeobachter) = False Then
            .BeobachterList.Add(NewBeobachter, NewBeobachter)
          End If
        End If

        NewHerkunft = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("Herkunft"), "").ToString.Trim
        If NewHerkunft <> "" Then
          If .HerkunftList.ContainsKey(NewHerkunft) = False Then
            .HerkunftList.Add(NewHerkunft, NewHerkunft)
          End If
        End If

        NewReproduktion = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("Kuerzel_Reproduktion"), "").ToString.Trim
        If NewReproduktion <> "" Then
          If .ReproduktionList.ContainsKey(NewReproduktion) = False Then
            .ReproduktionList.Add(NewReproduktion, NewReproduktion)
          End If
        End If

        NewQuartiertyp = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("Kuerzel_Quartiertyp"), "").ToString.Trim
        If NewQuartiertyp <> "" Then
          If .QuartiertypList.ContainsKey(NewQuartiertyp) = False Then
            .QuartiertypList.Add(NewQuartiertyp, NewQuartiertyp)
          End If
        End If

      End With

      _GroupListItems.Add(NewKey, GroupListItem)
      ' Adding a key can shift the sorted positions, so the cached selection index is invalidated.
      ' The next SetItem call then reloads _Item instead of trusting the old position.
      _ItemIndex = -1


    Next DataRow

  End Sub

  ''' <summary>
  ''' Zero-based selection that maps to the one-based indexer by adding 1. Repeating the current
  ''' index returns True at once. Because this check runs first, calling with -1 while nothing is
  ''' selected also returns True. Failures reset only _ItemIndex; _Item keeps the last loaded item,
  ''' so the Item_ properties keep returning it.
  ''' </summary>
  Public Function SetItem(ByVal Index As Integer) As Boolean

    If _ItemIndex = Index Then Return True

    If Index < 0 Then
      _ItemIndex = -1

      Return False
    End If

    If Index >= NumGroupListItems Then
      _ItemIndex = -1

      Return False
    End If

    ' Index + 1 converts to the indexer's one-based numbering: position 0 reads key number 1.
    _Item = GroupListItem(Index + 1)

    If _Item Is Nothing Then
      _ItemIndex = -1

      Return False
    End If

    _ItemIndex = Index

    Return True
  End Function

#End Region

End Class
