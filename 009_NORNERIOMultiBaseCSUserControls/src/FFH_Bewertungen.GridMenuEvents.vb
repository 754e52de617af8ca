' Keeps an assessment grid and a summary grid in step with user actions, and sets up the context
' menus around them. RefreshGesamtbewertungen feeds the qualifying detail rows into a
' clsFFHAggregation. It writes the resulting partial ratings into the summary grid, hands the
' summary grid's expert values back to the aggregator, and only then reads the overall rating. The
' menu Opening handlers enable items from the selection count, the location GUIDs and user rights
' each time a menu opens. Column width changes are saved as registry settings unless
' _IsLoadingGrid is set. ShowKBSLogs reads a row's change log from the database and shows it in a
' modal table dialog.
Imports System.ComponentModel
Imports ComponentFactory.Krypton.Toolkit
Imports System.Windows.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.Data
Imports DotSpatial.Data
Imports DotSpatial.Symbology
Imports DotSpatial.Topology
Imports DotSpatial.NTSExtension
Imports NetTopologySuite.Geometries
Imports DotSpatial
Imports NetTopologySuite
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.GIS
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports System.Security.Cryptography.X509Certificates
Imports Syncfusion.Data
Imports NORNERIO.Standard.Controls
Imports System.Windows.Threading
Imports DevExpress.XtraLayout.Utils
Imports NORNERIO.Standard.BaseClasses

Partial Public Class FFH_Bewertungen
  Inherits System.Windows.Forms.UserControl

  Private _IsInit As Boolean = False
  ''' <summary>
  ''' While True, ColumnWidthChanged ignores width changes, so resizing done during a load neither
  ''' pins columns nor overwrites the saved fill weights.
  ''' </summary>
  Private _IsLoadingGrid As Boolean = False
  Private _IsWriteProtected As Boolean = False

  Private _GUID_Ort As String = ""
  Private _GUID_Ort_UG As String = ""
  Private _GUID_Ort_TF As String = ""
  Private _GUID_Ort_Grid As String = ""
  Private _GUID_Beobachter As String = ""
  Private _ID_Art As Integer = 0
  Private _Jahr As Integer = 0
  Private _Map_Resized As Boolean = False
  Private _Last_DataKey As String = ""



  Public Sub New()
    InitializeComponent()
  End Sub


  ''' <summary>
  ''' Each image column is forced back to 40 pixels and each rating text column to 90, so those
  ''' columns cannot be resized. A resize of any other column saves the current fill weights of
  ''' Wert_Grid and Kriterium, whichever of the two columns exist.
  ''' </summary>
  Private Sub DataGrid_Bewertungen_ColumnWidthChanged(sender As Object, e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles DataGrid_Bewertungen.ColumnWidthChanged
    ' Width changes made while the grid is being loaded must not be saved as the user's layout.
    If _IsLoadingGrid Then Return

    Select Case e.Column.Name
      Case "Img_Bundesland" : e.Column.Width = 40
      Case "Img_Gutachterlich_Begruendung" : e.Column.Width = 40
      Case "Img_Bemerkung" : e.Column.Width = 40
      Case "Img_Status" : e.Column.Width = 40
      Case "Bewertung_Text" : e.Column.Width = 90
      Case "Bewertung_Gutachterlich_Text" : e.Column.Width = 90
      ' Fill weights are stored as whole numbers of at least 1. For example, 37.6 is saved as
      ' "38", and 0.5 is saved as "1".
      Case Else
        If DataGrid_Bewertungen.Columns("Wert_Grid") IsNot Nothing Then
          If DataGrid_Bewertungen.Columns("Wert_Grid").FillWeight > 1 Then
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Wert_Grid_FillWeight", CStr(CInt(DataGrid_Bewertungen.Columns("Wert_Grid").FillWeight)))
          Else
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Wert_Grid_FillWeight", CStr(1))
          End If
        End If

        If DataGrid_Bewertungen.Columns("Kriterium") IsNot Nothing Then
          If DataGrid_Bewertungen.Columns("Kriterium").FillWeight > 1 Then
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Kriterium_FillWeight", CStr(CInt(DataGrid_Bewertungen.Columns("Kriterium").FillWeight)))
          Else
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Kriterium_FillWeight", CStr(1))
          End If
        End If

    End Select

  End Sub


  ''' <summary>
  ''' Rebuilds the summary grid from the detail grid in three passes. First the qualifying detail
  ''' rows go into the aggregator. Next the population, habitat and impairment rows receive their
  ''' values and return their expert values. Last the overall row is filled. Row styles and the
  ''' status bar are then refreshed to show the new values.
  ''' </summary>
  Private Sub RefreshGesamtbewertungen()
    Dim strIDsOhneDoppelbewertungText As String = ""

    Dim oAggregation As New clsFFHAggregation

    For Each oRow As DataGridViewRow In DataGrid_Bewertungen.Rows
      Dim iDataType As Integer = NZ(oRow.Cells("ID_DataType").Value, 0)
      Dim iIDKBS As Integer = NZ(oRow.Cells("ID_KBS").Value, 0)
      Dim iIDKBSGruppe As Integer = NZ(oRow.Cells("ID_KBSGruppe").Value, 0)
      Dim iIDMapping As Integer = NZ(oRow.Cells("ID_Mapping").Value, 0)
      Dim iBewertung_Intern As Integer = NZ(oRow.Cells("Bewertung_Grid").Value, 0)
      Dim iBewertung_Gutachterlich As Integer = NZ(oRow.Cells("Bewertung_Gutachterlich_Grid").Value, 0)
      ' Taken fresh for each row, so a value never carries over from the previous row.
      strIDsOhneDoppelbewertungText = NZ(oRow.Cells("IDs_Required").Value, "")

      If iIDMapping = 0 Then Continue For  'df Zeile hat keine Dissens/Konsens Bewertung eines Parameters
      ' When IDs_Required is blank, the row's own ID_KBS becomes the key. For example, an ID_KBS
      ' of 412 gives the key "412".
      If strIDsOhneDoppelbewertungText.Trim() = "" Then
        strIDsOhneDoppelbewertungText = iIDKBS.ToString().Trim()
      End If


      ' Rows whose data type lies in 6 through 17 never reach the aggregator.
      Select Case iDataType
        Case 6 To 17
          Continue For
      End Select

      ' Rows that are themselves totals are skipped, so computed results are not fed back into the
      ' aggregation. The GetIDKBS calls are evaluated again for every row.
      Select Case iIDKBS
        Case _App.NetObjects.Functions.GetIDKBS(eKBSGruppe.Gesamtbewertung_Zustand_Population), _App.NetObjects.Functions.GetIDKBS(eKBSGruppe.Gesamtbewertung_Zustand_Habitat), _App.NetObjects.Functions.GetIDKBS(eKBSGruppe.Gesamtbewertung_Beeinträchtigungen)
          Continue For

        Case _App.NetObjects.Functions.GetIDKBS(eKBSGruppe.Gesamtbewertung_Jahr)
          Continue For

        Case Else
          ' Passes the row's internal and expert ratings together with its group and data type;
          ' how these are weighted is left to clsFFHAggregation.
          oAggregation.AddBewertung(strIDsOhneDoppelbewertungText, iIDKBSGruppe, iDataType, iBewertung_Intern, iBewertung_Gutachterlich)
      End Select

    Next

    ' This loop must run before the overall pass. The expert values of the three partial rows are
    ' passed to the aggregator here, before BewertungGesamt is read.
    For Each oRow As DataGridViewRow In DataGrid_Gesamtbewertung.Rows
      Dim iIDKBS As Integer = NZ(oRow.Cells("ID_KBS").Value, 0)

      Select Case iIDKBS
        Case _App.NetObjects.Functions.GetIDKBS(eKBSGruppe.Gesamtbewertung_Zustand_Population)
          oRow.Cells("Bewertung_Grid").Value = oAggregation.BewertungPopulation
          oAggregation.Gutachterlich_Pop = NZ(oRow.Cells("Bewertung_Gutachterlich_Grid").Value, 0)

        Case _App.NetObjects.Functions.GetIDKBS(eKBSGruppe.Gesamtbewertung_Zustand_Habitat)
          oRow.Cells("Bewertung_Grid").Value = oAggregation.BewertungHabitat
          oAggregation.Gutachterlich_Hab = NZ(oRow.Cells("Bewertung_Gutachterlich_Grid").Value, 0)

        Case _App.NetObjects.Functions.GetIDKBS(eKBSGruppe.Gesamtbewertung_Beeinträchtigungen)
          oRow.Cells("Bewertung_Grid").Value = oAggregation.BewertungBeeintraechtigung
          oAggregation.Gutachterlich_Beein = NZ(oRow.Cells("Bewertung_Gutachterlich_Grid").Value, 0)

        Case Else
          Continue For

      End Select

      ' The number in Bewertung_Grid becomes a letter: 1 gives "A", 2 gives "B" and 3 gives "C".
      ' Any other value, including 0 or an empty cell, shows "---".
      Select Case oRow.Cells("Bewertung_Grid").Value
        Case 1 : oRow.Cells("Bewertung_Text").Value = "A"
        Case 2 : oRow.Cells("Bewertung_Text").Value = "B"
        Case 3 : oRow.Cells("Bewertung_Text").Value = "C"
        Case Else : oRow.Cells("Bewertung_Text").Value = "---"
      End Select

    Next

    ' A separate pass, so the overall rating is read only after the three partial values and their
    ' expert overrides have been set.
    For Each oRow As DataGridViewRow In DataGrid_Gesamtbewertung.Rows
      Dim iIDKBS As Integer = NZ(oRow.Cells("ID_KBS").Value, 0)

      Select Case iIDKBS
        Case _App.NetObjects.Functions.GetIDKBS(eKBSGruppe.Gesamtbewertung_Jahr)
          oRow.Cells("Bewertung_Grid").Value = oAggregation.BewertungGesamt
        Case Else
          Continue For
      End Select

      Select Case oRow.Cells("Bewertung_Grid").Value
        Case 1 : oRow.Cells("Bewertung_Text").Value = "A"
        Case 2 : oRow.Cells("Bewertung_Text").Value = "B"
        Case 3 : oRow.Cells("Bewertung_Text").Value = "C"
        Case Else : oRow.Cells("Bewertung_Text").Value = "---"
      End Select

    Next

    RefreshRowStyle(True)

    RefreshStatusBar()

  End Sub


  ''' <summary>
  ''' The info bar shows the first selected row, or is cleared with Nothing when no row is selected.
  ''' </summary>
  Private Sub DataGrid_Bewertungen_SelectionChanged(sender As Object, e As EventArgs) Handles DataGrid_Bewertungen.SelectionChanged

    If DataGrid_Bewertungen.SelectedRows.Count = 0 Then
      Application.NetObjects.Functions.RefreshFFHInfoData(InfoBar, Nothing)
    Else
      Dim oRowFFHKBS As DataGridViewRow = DataGrid_Bewertungen.SelectedRows(0)
      Application.NetObjects.Functions.RefreshFFHInfoData(InfoBar, oRowFFHKBS)
    End If

  End Sub


  ''' <summary>
  ''' An item is disabled when its location key equals the empty GUID. The UG item follows
  ''' GUID_Ort_UG, and the TG item follows GUID_Ort_TF.
  ''' </summary>
  Private Sub _ContextMenu_Map_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenu_Map.Opening
    _ContextMenu_Map.Items(cCMenu_Map_UG.ToString).Enabled = (Not GUID_Equal(GUID_Ort_UG, Guid.Empty.ToString))
    _ContextMenu_Map.Items(cCMenu_Map_TG.ToString).Enabled = (Not GUID_Equal(GUID_Ort_TF, Guid.Empty.ToString))
  End Sub

  ''' <summary>
  ''' Editing, deleting and parameter info need exactly one selected row, so a multi-row selection
  ''' disables them.
  ''' </summary>
  Private Sub _ContextMenu_List_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenu_List.Opening

    _ContextMenu_List.Items(cCMenu_List_Edit_Gutachterlich_Begruendung.ToString).Enabled = (DataGrid_Bewertungen.SelectedRows.Count = 1)
    _ContextMenu_List.Items(cCMenu_List_Edit_Bemerkung.ToString).Enabled = (DataGrid_Bewertungen.SelectedRows.Count = 1)
    _ContextMenu_List.Items(cCMenu_List_Delete_Bewertung.ToString).Enabled = (DataGrid_Bewertungen.SelectedRows.Count = 1)
    _ContextMenu_List.Items(cCMenu_List_Show_ParameterInfos.ToString).Enabled = (DataGrid_Bewertungen.SelectedRows.Count = 1)

    ' The log item starts disabled. It is enabled only when one row is selected and its
    ' Anzahl_Logs is numeric and above 0. For example, 3 enables it, while an empty cell or 0
    ' leaves it disabled.
    _ContextMenu_List.Items(cCMenu_List_Show_Logs.ToString).Enabled = False
    If DataGrid_Bewertungen.SelectedRows.Count = 1 Then
      If IsNumber(DataGrid_Bewertungen.SelectedRows(0).Cells("Anzahl_Logs").Value) Then
        If CInt(DataGrid_Bewertungen.SelectedRows(0).Cells("Anzahl_Logs").Value) > 0 Then
          _ContextMenu_List.Items(cCMenu_List_Show_Logs.ToString).Enabled = True
        End If
      End If
    End If

  End Sub

  Private Sub _ContextMenu_Edit_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenu_Edit.Opening
    _ContextMenu_Edit.Items(cCMenu_Edit_UG.ToString).Enabled = (Not GUID_Equal(GUID_Ort_UG, Guid.Empty.ToString))
    _ContextMenu_Edit.Items(cCMenu_Edit_TG.ToString).Enabled = (Not GUID_Equal(GUID_Ort_TF, Guid.Empty.ToString))
  End Sub

  ''' <summary>
  ''' Editing the expert justification in the summary grid also needs exactly one selected row.
  ''' </summary>
  Private Sub _ContextMenu_List_Gesamtbewertung_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenu_List_Gesamtbewertung.Opening
    _ContextMenu_List_Gesamtbewertung.Items(cCMenu_List_Gesamtbewertung_Edit_Gutachterlich_Begruendung.ToString).Enabled = (DataGrid_Gesamtbewertung.SelectedRows.Count = 1)
  End Sub

  ''' <summary>
  ''' Menu texts are rebuilt on every opening, so a change to the species display option shows up
  ''' without reloading.
  ''' </summary>
  Private Sub _ContextMenu_Beobachtung_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenu_Beobachtung.Opening

    Dim blnEnableAdd As Boolean = _App.User.HasRights(eUserRights.eAddNew, "", "", "")

    Dim sDisplayText As String = ""

    ' If the display mode matches no case, sDisplayText stays empty, and the labels then begin
    ' with the bare suffix, such as " zum Teilgebiet erfassen".
    Select Case _App.Optionen.Options.ArtDisplayModus
      Case eArtDisplayModus.Art_Deutsch : sDisplayText = ArtData.Art_Deutsch
      Case eArtDisplayModus.Art_Subgenus : sDisplayText = ArtData.Art_Subgenus
      Case eArtDisplayModus.Art_Subgenus_Autor : sDisplayText = ArtData.Art_Subgenus_Autor
      Case eArtDisplayModus.Art_Wissenschaftlich : sDisplayText = ArtData.Art_Wissenschaftlich
      Case eArtDisplayModus.Art_Wissenschaftlich_Autor : sDisplayText = ArtData.Art_Wissenschaftlich_Autor
    End Select

    _ContextMenu_Beobachtung.Items(cCMenu_AddBeobachtung_TG_FFH.ToString).Text = sDisplayText & " zum Teilgebiet erfassen"
    _ContextMenu_Beobachtung.Items(cCMenu_AddBeobachtung_UG_FFH.ToString).Text = sDisplayText & " zum Untersuchungsgebiet erfassen"
    _ContextMenu_Beobachtung.Items(cCMenu_AddBeobachtung_TG_FFH_Negativnachweis.ToString).Text = sDisplayText & " (Negativnachweis) zum Teilgebiet erfassen"
    _ContextMenu_Beobachtung.Items(cCMenu_AddBeobachtung_UG_FFH_Negativnachweis.ToString).Text = sDisplayText & " (Negativnachweis) zum Untersuchungsgebiet erfassen"
    _ContextMenu_Beobachtung.Items(cCMenu_AddBeobachtung_TG_FFH_NichtKartiert.ToString).Text = sDisplayText & " (Nicht Kartiert) zum Teilgebiet erfassen"
    _ContextMenu_Beobachtung.Items(cCMenu_AddBeobachtung_UG_FFH_NichtKartiert.ToString).Text = sDisplayText & " (Nicht Kartiert) zum Untersuchungsgebiet erfassen"

    ' Each add item needs three things: a location key that is not the empty GUID, a key that is
    ' not blank, and the add-new right. "And" does not short-circuit, so every operand is
    ' evaluated. The Beibeobachtung items are enabled here but not relabelled.
    _ContextMenu_Beobachtung.Items(cCMenu_AddBeobachtung_TG_FFH.ToString).Enabled = (Not GUID_Equal(GUID_Ort_TF, Guid.Empty.ToString)) And (Not GUID_Ort_TF.Trim = "") And blnEnableAdd
    _ContextMenu_Beobachtung.Items(cCMenu_AddBeobachtung_TG_FFH_Negativnachweis.ToString).Enabled = (Not GUID_Equal(GUID_Ort_TF, Guid.Empty.ToString)) And (Not GUID_Ort_TF.Trim = "") And blnEnableAdd
    _ContextMenu_Beobachtung.Items(cCMenu_AddBeobachtung_TG_FFH_NichtKartiert.ToString).Enabled = (Not GUID_Equal(GUID_Ort_TF, Guid.Empty.ToString)) And (Not GUID_Ort_TF.Trim = "") And blnEnableAdd
    _ContextMenu_Beobachtung.Items(cCMenu_AddBeobachtung_TG_Beibeobachtung.ToString).Enabled = (Not GUID_Equal(GUID_Ort_TF, Guid.Empty.ToString)) And (Not GUID_Ort_TF.Trim = "") And blnEnableAdd

    _ContextMenu_Beobachtung.Items(cCMenu_AddBeobachtung_UG_FFH.ToString).Enabled = (Not GUID_Equal(GUID_Ort_UG, Guid.Empty.ToString)) And (Not GUID_Ort_UG.Trim = "") And blnEnableAdd
    _ContextMenu_Beobachtung.Items(cCMenu_AddBeobachtung_UG_FFH_Negativnachweis.ToString).Enabled = (Not GUID_Equal(GUID_Ort_UG, Guid.Empty.ToString)) And (Not GUID_Ort_UG.Trim = "") And blnEnableAdd
    _ContextMenu_Beobachtung.Items(cCMenu_AddBeobachtung_UG_FFH_NichtKartiert.ToString).Enabled = (Not GUID_Equal(GUID_Ort_UG, Guid.Empty.ToString)) And (Not GUID_Ort_UG.Trim = "") And blnEnableAdd
    _ContextMenu_Beobachtung.Items(cCMenu_AddBeobachtung_UG_Beibeobachtung.ToString).Enabled = (Not GUID_Equal(GUID_Ort_UG, Guid.Empty.ToString)) And (Not GUID_Ort_UG.Trim = "") And blnEnableAdd

  End Sub

  ''' <summary>
  ''' Keeps 155 pixels below the splitter for the summary grid. For example, a splitter height of
  ''' 600 puts the splitter at 445.
  ''' </summary>
  Private Sub DataGrid_Gesamtbewertung_Resize(sender As Object, e As EventArgs) Handles DataGrid_Gesamtbewertung.Resize
    SplitterGrid.SplitterDistance = SplitterGrid.Height - 100 - 55
  End Sub

  Private Sub cmdCopy_Click(sender As Object, e As EventArgs) Handles cmdCopy.Click
    CopyBewertungen()
  End Sub

  ''' <summary>
  ''' Returns without showing anything when oRow is Nothing, when ID_KBS is not numeric or is below
  ''' 1, or when the query returns no dataset.
  ''' </summary>
  Public Sub ShowKBSLogs(oRow As DataGridViewRow)

    Dim iIDKBS As Integer = 0
    Dim strHeading As String = ""
    Dim oTable As DataSet = Nothing

    If oRow Is Nothing Then Return

    If IsNumber(oRow.Cells("ID_KBS").Value) Then iIDKBS = CInt(oRow.Cells("ID_KBS").Value)
    strHeading = CStr(oRow.Cells("Kriterium").Value)

    If iIDKBS < 1 Then Return

    ' iIDKBS is an Integer placed directly into the SQL text. Entries are ordered newest first.
    oTable = _App.Database.GetDataset("SELECT Datum AS Datum, LogText AS LogText FROM tblFFHKBSLog WHERE ID_KBS=" & iIDKBS & " ORDER BY Datum DESC")

    If oTable Is Nothing Then Return


    ' The dialog grid is read-only and has its header context menus turned off. Datum gets a fixed
    ' width of 100, and LogText is shown with the caption "Protokolleintrag".
    Dim oFormDetailInfo As frmShowTable = New frmShowTable
    With oFormDetailInfo.GridGroupingEx
      .AppTitle = _App.Version.AppTitle
      .InternContextmenuOnHeaders_ShowColumnSelector = False
      .InternContextmenuOnHeaders_ShowRemoveColumn = False
      .InternContextmenuOnHeaders_Enabled = False
      .MultiSelect = True
      .IsUseAlternatingRowColor = True
      .IsUseGridLines = True
      .IsReadOnly = True
      .FixedColumnWidths_Set("Datum", 100)
      .ColumnCaptions_Set("LogText", "Protokolleintrag")

      ' Binding happens between BeginUpdate and EndUpdate, and columns are fitted afterwards so
      ' the widths use the loaded data.
      .BeginUpdate()
      .SetDataSource(oTable.Tables(0), True, True)
      .EndUpdate(True)
      .Refresh()

      .SetColumnWidthsResizeToFit(500, True)
    End With

    ' The row's Kriterium text, when present, is appended to the heading. Otherwise the plain
    ' heading is used.
    If strHeading.Trim <> "" Then
      strHeading = "Änderungsprotokoll: " & strHeading
    Else
      strHeading = "Änderungsprotokoll"
    End If

    With oFormDetailInfo
      .Text = _App.Version.AppTitle
      .Heading = strHeading
      ' Only a count of exactly 1 uses the singular. For example, 0 gives "0 Elemente" and 5 gives
      ' "5 Elemente".
      If oTable.Tables(0).Rows.Count = 1 Then
        .Description = "1 Element"
      Else
        .Description = oTable.Tables(0).Rows.Count & " Elemente"
      End If

      ' A form shown with ShowDialog is not disposed when it closes, so it is disposed explicitly
      ' once the modal call returns.
      .ShowDialog(Me)
      .Dispose()

    End With


  End Sub

End Class
