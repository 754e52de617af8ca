' Lets the user search taxa in a portal through clsREST_Werbeo, pick one and hand its ID back
' through TaxonID. Assigning Application runs InitForm, which configures the grid, adds a search
' header button and sets whether OK is enabled. Each edit of the search box restarts a 500 ms
' timer, so SearchTaxa runs only after typing pauses. The header button and Enter search at once
' instead. OK, Enter in the grid or a double-click copy the first selected TaxonID and close with
' DialogResult.OK.
Imports System.ComponentModel
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports DevExpress.XtraEditors

Namespace DevEx
Public Class frmSearchArtenWerbeo
  ''' <summary>
  ''' Tag of the header search button. Kopfknopf and Root_CustomButtonClick find the button by this
  ''' exact string.
  ''' </summary>
  Private Const cKnopfSuchen As String = "Suchen"

  Private _Application As clsApplication = Nothing
  Private _Rest As clsREST_Werbeo = Nothing
  Private _DataTable_ArtSearch As DataTable = Nothing
  ''' <summary>
  ''' Stays 0 unless a row was selected when confirming. Cancel leaves it unchanged, so callers
  ''' should check DialogResult first.
  ''' </summary>
  Private _TaxonID As Integer = 0
  Public Property ID_Portal As Integer
  Public Property SessionToken As String = ""
  Public Property InitSuchwert As String = ""

  ''' <summary>
  ''' Created on first use, so it takes whatever Application holds at the first search.
  ''' </summary>
  Private ReadOnly Property Rest As clsREST_Werbeo
    Get
      If _Rest Is Nothing Then _Rest = New clsREST_Werbeo(_Application)
      Return _Rest
    End Get
  End Property

  'Datenschnittstelle des Hosts: Der Host weist dem Dialog nach der Konstruktion
  '            des Dialogs ein Applikationsobjekt zu. In diesem Zuge wird der Dialog
  '            initialisiert. Anschließend wird der Dialog dem Nutzer angezeigt.
  '            Nach Schließen des Dialogs durch den Nutzer Übertragung der Suchergebnisse
  '            an den Host.
  Public Property Application As clsApplication
    Get
      Return _Application
    End Get
    Set(value As clsApplication)
      _Application = value
      ' Every assignment reruns InitForm. KopfschaltflaechenAnlegen checks for an existing button,
      ' so the button is not added twice.
      InitForm()
    End Set
  End Property
  Public ReadOnly Property TaxonID As Integer
    Get
      Return _TaxonID
    End Get
  End Property


  Private Sub InitForm()
    Dim DialogTimer As Timer

    Dim Grid As GridEx

    If _Application Is Nothing Then Return

    ' Cancels any pending delayed search so none fires while the dialog is being set up.
    DialogTimer = Me.Timer
    DialogTimer.Stop()
    DialogTimer.Enabled = False
    DialogTimer = Nothing

    Grid = Me.DataGrid_ArtMapping
    Grid.AllowUserEditColumnPositions = False
    Grid.AllowUserResizeColumns = False
    Grid.AllowUserResizeRows = False
    Grid.ShowRowHeaders = False
    Grid.MultiSelect = True
    Grid.IsReadOnly = True
    Grid.IsCanEditCell = False
    Grid = Nothing

    KopfschaltflaechenAnlegen()
    OKFreigabeSetzen()
  End Sub

  Private Sub KopfschaltflaechenAnlegen()
    If Root Is Nothing Then Return
    If _Application Is Nothing Then Return
    ' Keeps repeated InitForm calls from adding a second search button.
    If Kopfknopf(cKnopfSuchen) IsNot Nothing Then Return

    Dim ButtonImageOptions As New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions
    ButtonImageOptions.Image = _Application.NetObjects.RessourcenFiles.GetImage(eIcons16.Werbeo_FarbigesLogo)
    Root.CustomHeaderButtons.Add(New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "Suche im Portal erneut ausführen (Eingabetaste)", -1, True, Nothing, True, False, True, cKnopfSuchen, -1))

  End Sub

  ''' <summary>
  ''' Scans the header buttons and returns the first GroupBoxButton whose Tag string equals Kennung,
  ''' or Nothing.
  ''' </summary>
  Private Function Kopfknopf(ByVal Kennung As String) As ButtonsPanelControl.GroupBoxButton
    If Root Is Nothing Then Return Nothing
    For Each IBaseButton As DevExpress.XtraEditors.ButtonPanel.IBaseButton In Root.CustomHeaderButtons
      Dim Button As ButtonsPanelControl.GroupBoxButton = TryCast(IBaseButton, ButtonsPanelControl.GroupBoxButton)
      If Button IsNot Nothing AndAlso TryCast(Button.Tag, String) = Kennung Then
        Return Button
      End If
    Next
    Return Nothing
  End Function

  Private Sub OKFreigabeSetzen()
    ' Called after setup, after each search and on selection change, so OK tracks whether any row
    ' is selected.
    Me.FormFooter.OKButtonEnabled = Me.DataGrid_ArtMapping.AnzahlAusgewaehlt > 0
  End Sub

  Private Sub SucheAusloesen()
    Dim DialogTimer As Timer

    ' Stops the typing delay so an explicit search is not followed by a second one from the timer.
    DialogTimer = Me.Timer
    DialogTimer.Stop()
    DialogTimer.Enabled = False
    DialogTimer = Nothing
    SearchTaxa()
  End Sub

  Private Sub SearchTaxa()
    Dim Results As SortedList(Of String, Integer)
    Dim Row As DataRow
    Dim Grid As GridEx

    Me.Cursor = Cursors.WaitCursor
    Try
      ' The cursor is restored even if the call throws. The exception then propagates and the
      ' previous table stays in the grid.
      Results = Rest.GetTaxons(SessionToken, ID_Portal, Me.txtSuchwert.Value.Trim)
    Finally
      Me.Cursor = Cursors.Default
    End Try

    ' The old table is disposed and replaced on every search, so results never mix.
    If _DataTable_ArtSearch IsNot Nothing Then _DataTable_ArtSearch.Dispose()
    _DataTable_ArtSearch = Nothing
    _DataTable_ArtSearch = New DataTable
    _DataTable_ArtSearch.Columns.Add("TaxonID", GetType(System.Int32))
    _DataTable_ArtSearch.Columns.Add("Art_Werbeo", GetType(System.String))


    ' SortedList keys are unique, so each taxon name yields exactly one row. The displayed order
    ' is then set by SortierenNach.
    For Each Eintrag As KeyValuePair(Of String, Integer) In Results
      Row = _DataTable_ArtSearch.NewRow()
      With Row
        .Item("TaxonID") = Eintrag.Value
        .Item("Art_Werbeo") = Eintrag.Key
      End With
      _DataTable_ArtSearch.Rows.Add(Row)
    Next

    Grid = Me.DataGrid_ArtMapping
    With Grid
      .BeginUpdate()
      .SetDataSource(_DataTable_ArtSearch, False, False)
      .SpalteUeberschrift("Art_Werbeo") = "Art (WerBeo)"
      .SpalteFuellgewicht("Art_Werbeo") = 90
      .SpalteFuellgewicht("TaxonID") = 10
      .SortierungAufheben()
      .SortierenNach("Art_Werbeo", False)
      ' Selects the first visible row after sorting, so OK becomes enabled after any non-empty
      ' search. An empty result leaves OK disabled.
      If .AnzahlZeilen > 0 Then .ZeileAuswaehlen(.ZeilennummerAusGefilterter(0), False)
      .EndUpdate(True)
    End With
    Grid = Nothing

    OKFreigabeSetzen()
  End Sub

  Private Sub TaxonUebernehmen()
    ' Only the first selected row is taken, even though MultiSelect allows several.
    If Me.DataGrid_ArtMapping.AnzahlAusgewaehlt > 0 Then _TaxonID = CInt(Me.DataGrid_ArtMapping.AusgewaehlterWert(0, "TaxonID"))
  End Sub

  Private Sub TaxonUebernehmenUndSchliessen()
    If Me.DataGrid_ArtMapping.AnzahlAusgewaehlt = 0 Then Return
    TaxonUebernehmen()
    Me.DialogResult = DialogResult.OK
    Me.Close()
  End Sub


  ''' <summary>
  ''' Frees the result table, then runs the standard Component disposal.
  ''' </summary>
  Public Overloads Sub Dispose()
    If _DataTable_ArtSearch IsNot Nothing Then _DataTable_ArtSearch.Dispose()
    _DataTable_ArtSearch = Nothing
    CType(Me, Component).Dispose()
  End Sub

  Private Sub frmSearchArtenWerbeo_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
    Me.txtSuchwert.Value = InitSuchwert
  End Sub
#Region " Steuerelemente des Bildschirmformulars "
  Private Sub txtSuchwert_ValueChanged(ByVal Sender As Object) Handles txtSuchwert.ValueChanged
    Dim DialogTimer As Timer

    DialogTimer = Me.Timer
    With DialogTimer
      .Stop()
      .Enabled = False
      ' The interval ends at 500 ms. Restarting on each change debounces typing: three keystrokes
      ' 200 ms apart give one search 500 ms after the last.
      .Interval = 100
      .Interval = 500
      .Enabled = True
      .Start()
    End With
    DialogTimer = Nothing

  End Sub
  ''' <summary>
  ''' Acts as a one-shot timer: it stops itself, so each typing pause triggers one search.
  ''' </summary>
  Private Sub Timer_Tick(sender As Object, e As EventArgs) Handles Timer.Tick
    Dim DialogTimer As Timer

    DialogTimer = Me.Timer
    DialogTimer.Stop()
    DialogTimer.Enabled = False
    DialogTimer = Nothing
    SearchTaxa()
  End Sub

  Private Sub Root_CustomButtonClick(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles Root.CustomButtonClick
    Dim Button As ButtonsPanelControl.GroupBoxButton = TryCast(e.Button, ButtonsPanelControl.GroupBoxButton)

    If Button Is Nothing Then Return

    If TryCast(Button.Tag, String) = cKnopfSuchen Then
      SucheAusloesen()
    End If

  End Sub

  Private Sub frmSearchArtenWerbeo_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
    ' Enter is consumed. Inside the grid it confirms the selection, anywhere else it searches.
    If Not e.KeyCode = Keys.Enter Then Return
    e.Handled = True
    e.SuppressKeyPress = True
    If DataGrid_ArtMapping.ContainsFocus Then
      ' Returns without closing when no row is selected.
      TaxonUebernehmenUndSchliessen()
    Else
      SucheAusloesen()
    End If
  End Sub

  Private Sub DataGrid_ArtMapping_SelectionChanged() Handles DataGrid_ArtMapping.SelectionChanged
    OKFreigabeSetzen()
  End Sub

  Private Sub DataGrid_ArtMapping_CellDoubleClick(Button As Windows.Forms.MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles DataGrid_ArtMapping.CellDoubleClick
    TaxonUebernehmenUndSchliessen()
  End Sub

  Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
    TaxonUebernehmenUndSchliessen()
  End Sub

  Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
    ' Closes without touching _TaxonID.
    Me.DialogResult = DialogResult.Cancel
    Me.Close()
  End Sub

#End Region
End Class
End Namespace
