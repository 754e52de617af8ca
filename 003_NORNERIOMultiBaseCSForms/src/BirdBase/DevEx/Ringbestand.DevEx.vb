' Shows the rings of one ring series in a read-only grid and lets the user add rings through a
' dialog, delete the selected rings and recheck ring usage. The caller sets GUID_Ringserie and
' Application before showing the form. Assigning Application runs InitForm, which restores the
' window layout, configures the grid and filter bar, sets the header button icons and builds the
' context menu. On Shown the header buttons are enabled according to the user rights for the
' series' add-in type, and FillGrid loads the rings. Every change ends with Ringe.Reset followed
' by FillGrid, and filtering either rebinds locally or reloads with a where clause, depending on
' the row count.
Imports System.ComponentModel
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars.Docking2010
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.DevEx

Namespace BirdBase.DevEx
	Public Class frmRingbestand
        Inherits Standard.Controls.DevEx.frmBase

#Region "BatBase-Members"
        ''' <summary>
        ''' One key for both the window state and the grid layout: RestoreFormStatus and the grid
        ''' read it, and the Closing handler saves under it again.
        ''' </summary>
        Private Const cRegistryName As String = "Forms.BirdBase.frmRingbestand"
        ''' <summary>
        ''' Header button identifiers; Root_CustomButtonClick compares
        ''' Kopfschaltflaechen.KennungVon(e) against these strings, and Symbole_Setzen looks the
        ''' buttons up by them.
        ''' </summary>
        Private Const cKnopf_AddRinge As String = "RingeHinzufuegen"
        Private Const cKnopf_DeleteRinge As String = "RingeLoeschen"

        Private _App As clsApplication = Nothing
        Private _Ringserie As clsRingserie = Nothing
        ''' <summary>
        ''' Holds the GUID exactly as assigned; the public getter returns it formatted, while
        ''' Ringserie compares against this raw value.
        ''' </summary>
        Private _GUID_Ringserie As String = ""
        Private _Func As clsBirdBaseFunctions = Nothing

        ''' <summary>
        ''' The helper keeps the created entries so ContextMenuOeffnet can fetch the delete entry by
        ''' its ID later.
        ''' </summary>
        Private ReadOnly _MenuHelfer As New clsContextMenu
        Private _ContextMenu As DXPopupMenu = Nothing

#End Region

#Region "Constructor"
        Public Sub New()
            InitializeComponent()

            ' Only caption and identifier are set here; icons need _App, which is assigned after
            ' construction, so Symbole_Setzen adds them from InitForm.
            Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(Root, Nothing, "Ringe hinzufügen", cKnopf_AddRinge)
            Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(Root, Nothing, "Ausgewählte Ringe löschen", cKnopf_DeleteRinge)
        End Sub
#End Region

#Region "Properties"
        Private ReadOnly Property Functions() As clsBirdBaseFunctions
            Get
                ' Created once on first access, with whatever _App holds at that moment.
                If (_Func Is Nothing) Then _Func = New clsBirdBaseFunctions(_App)
                Return _Func
            End Get
        End Property

        ''' <summary>
        ''' Each access writes the mode, the series GUID, the add-in type and the 25,000 row cap
        ''' back onto the series' Ringe object before returning it, so every caller gets it
        ''' configured for the current series.
        ''' </summary>
        Private ReadOnly Property Ringe() As clsRinge
            Get
                With Ringserie.Ringe
                    .ID_AddIn = clsEnums.eAddInType.BirdBase
                    .Modus = clsRinge.eModus.AllRingeOfSerie
                    .GUID_Ringserie = GUID_Ringserie
                    .MaxRows = 25000
                End With
                Return Ringserie.Ringe
            End Get
        End Property

        ''' <summary>
        ''' Reuses the cached series unless its GUID no longer matches _GUID_Ringserie by
        ''' GUID_Equal, in which case a new series is built for the new GUID.
        ''' </summary>
        Private ReadOnly Property Ringserie() As clsRingserie
            Get
                If (_Ringserie Is Nothing) Then
                    _Ringserie = New clsRingserie(_App, _GUID_Ringserie)
                Else
                    If (Not Standard.Components.clsGlobalFunctions.GUID_Equal(_Ringserie.GUID_Ringserie, _GUID_Ringserie)) Then _Ringserie = New clsRingserie(_App, _GUID_Ringserie)
                End If
                Return _Ringserie
            End Get
        End Property


        Public Property Application() As clsApplication
            Get
                Return _App
            End Get
            Set(ByVal value As clsApplication)
                _App = value
                ' Setting the application immediately configures the form, so it must be a
                ' non-null object assigned before the form is shown; InitForm dereferences it at
                ' once.
                InitForm()
            End Set
        End Property

        Public Property GUID_Ringserie() As String
            Get
                Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Ringserie)
            End Get
            Set(ByVal value As String)
                _GUID_Ringserie = value
            End Set
        End Property

#End Region

#Region "Init"
        Private Sub InitForm()
            ' Falls back to 900 by 600, centred and in normal state, when no saved status exists
            ' under cRegistryName.
            _App.NetObjects.Controls.RestoreFormStatus(Me, _App.Version.AppTitle, cRegistryName, 900, 600, -1, -1, FormStartPosition.CenterScreen, FormWindowState.Normal)
            With GridGroupingEx
                .AppTitle = _App.Version.AppTitle
                .RegistryName = cRegistryName
                .IsUseInternColumnRemove = True
                .IsUseInternColumnSelection = True
                .InternContextmenuOnHeaders_ShowColumnSelector = True
                .InternContextmenuOnHeaders_ShowRemoveColumn = True
                .InternContextmenuOnHeaders_Enabled = True
                .InternContextmenuOnHeaders_ShowEnableFilterBar = True
                .IsReadOnly = True

                ' The date column keeps a fixed width of 100 while all other columns auto-size.
                .FixedColumnWidths_Set("Ausgabedatum", 100)
                .IsUseAutoColumnWidths = True
                .AllowUserResizeRows = False

                .AlternatingRowColor = _App.System.AlternatingRowColor
                .SelectionBackColor = _App.System.SelectionColor
                .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
                .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

                ' The GUID columns are hidden here and excluded from the filter bar below, so they
                ' can be neither seen nor filtered, yet SelectedValuesList can still read
                ' GUID_Ring.
                .ExcludeColumns.Add("GUID_Beobachter")
                .ExcludeColumns.Add("GUID_Beobachter_Alt")
                .ExcludeColumns.Add("GUID_Ring")
                .ColumnCaptions_Set("Code_Beringer", "Beringer-Nr")
            End With

            With SimpleFilterBar
                .NumericFields.Clear()
                .AllowChangeWildCardModus = True
                .ExcludeColumns.Add("GUID_Beobachter")
                .ExcludeColumns.Add("GUID_Beobachter_Alt")
                .ExcludeColumns.Add("GUID_Ring")
            End With

            Symbole_Setzen()
            ContextMenu_Init()
        End Sub

        Private Sub Symbole_Setzen()
            Dim Schaltflaeche As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton = Standard.Controls.DevEx.Kopfschaltflaechen.Knopf(Root, cKnopf_AddRinge)
            If Schaltflaeche IsNot Nothing Then Schaltflaeche.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.DnaRingAdd)

            Schaltflaeche = Standard.Controls.DevEx.Kopfschaltflaechen.Knopf(Root, cKnopf_DeleteRinge)
            If Schaltflaeche IsNot Nothing Then Schaltflaeche.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.TrashWeiss)

        End Sub

        Private Sub ContextMenu_Init()
            _ContextMenu = _MenuHelfer.MenueAnlegen(GridGroupingEx)
            ' Each entry's ID is stored as the menu item's Tag, which Menu_Clicked reads back to
            ' choose the action.
            _MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_CreateRinge, "Ringe hinzufügen", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.DnaRingAdd), "Ringe hinzufügen", AddressOf Menu_Clicked)
            _MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_DeleteRinge, "Ausgewählte Ringe löschen", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.TrashWeiss), "Ausgewählte Ringe löschen", AddressOf Menu_Clicked)
            _MenuHelfer.TrennerSetzen(0)
            _MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_CheckVerwendung, "Ringverwendung prüfen", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Bearbeiten), "Ringverwendung aktualisieren", AddressOf Menu_Clicked)
            GridGroupingEx.ContextMenuDev = _ContextMenu
        End Sub

        ''' <summary>
        ''' Header buttons offer only add and delete; the usage check is reachable solely through
        ''' the context menu.
        ''' </summary>
        Private Sub Root_CustomButtonClick(sender As Object, e As BaseButtonEventArgs) Handles Root.CustomButtonClick
            Select Case Kopfschaltflaechen.KennungVon(e)
                Case cKnopf_AddRinge
                    AddRinge()

                Case cKnopf_DeleteRinge
                    DeleteSelectedItems()
            End Select
        End Sub

#End Region

#Region "ContextMenu"
        Public Const cCMenu_CreateRinge = 10001
        Public Const cCMenu_DeleteRinge = 10002
        Public Const cCMenu_CheckVerwendung = 10003

        Private Sub Menu_Clicked(sender As Object, e As EventArgs)
            Dim action As Object = Nothing

            ' A sender that is not a DXMenuItem, or a Tag that is not numeric, leaves action
            ' unusable and the click is ignored.
            If TypeOf sender Is DXMenuItem Then action = TryCast(sender, DXMenuItem).Tag
            If Not clsGlobalFunctions.IsNumber(action) Then Exit Sub

            Select Case CInt(action)
                Case cCMenu_CreateRinge
                    AddRinge()

                Case cCMenu_DeleteRinge
                    DeleteSelectedItems()

                Case cCMenu_CheckVerwendung
                    CheckVerwendung()
            End Select
        End Sub
#End Region

#Region "Form and Grid"
        ''' <summary>
        ''' Without a series GUID nothing is loaded and the buttons keep their initial state; bol
        ''' stays False for any add-in type other than BirdBase and BatBase, which disables both
        ''' buttons.
        ''' </summary>
        Private Sub frmRingbestand_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
            Dim bol As Boolean = False

            If (GUID_Ringserie.Trim = "") Then Exit Sub

            ' FillGrid sets this title again and may append a row-limit note.
            Root.Text = "Ringserie: " & Beschriftung.Wortgetreu(Ringserie.Zentrale & " " & Ringserie.Ringserie)

            Select Case Ringserie.ID_AddIn
                Case clsEnums.eAddInType.BirdBase
                    bol = _App.UserRights.AllowEditBirdBaseOrte

                Case clsEnums.eAddInType.BatBase
                    bol = _App.UserRights.AllowEditBatBaseOrte
            End Select

            Standard.Controls.DevEx.Kopfschaltflaechen.Freigeben(Root, cKnopf_AddRinge, bol)
            Standard.Controls.DevEx.Kopfschaltflaechen.Freigeben(Root, cKnopf_DeleteRinge, bol)
            FillGrid()
        End Sub

        ''' <summary>
        ''' Raised when the filter bar filters locally and hands back a binding source; the grid is
        ''' rebound to it without querying Ringe again.
        ''' </summary>
        Private Sub SimpleFilterBar_BindingSourceChanged(BindingSource As BindingSource) Handles SimpleFilterBar.BindingSourceChanged
            UseWaitCursor = True
            Cursor = Cursors.WaitCursor

            With GridGroupingEx
                .BeginUpdate()
                .SetDataSource(BindingSource, False, True)
            End With

            GridGroupingEx.EndUpdate(bestFit:=True)
            GridGroupingEx.Refresh()

            Cursor = Cursors.Default
            UseWaitCursor = False
        End Sub

		''' <summary>
		''' When the filter bar cannot filter locally, its where clause is pushed into Ringe and the
		''' rings are reloaded through FillGrid.
		''' </summary>
		Private Sub SimpleFilterBar_FilterChanged(FilterText As String, FilterField As String) Handles SimpleFilterBar.FilterChanged
			If SimpleFilterBar.ReturnBindingSource = False Then
				Ringe.WhereClause = SimpleFilterBar.WhereClause
				FillGrid()
			End If
		End Sub

		Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
			Close()
		End Sub

		Private Sub frmRingbestand_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
			_App.NetObjects.Controls.SaveFormStatus(Me, _App.Version.AppTitle, cRegistryName)
		End Sub

		Private Sub GridGroupingEx_ZelleFormatieren(e As ZellFormatEventArgs) Handles GridGroupingEx.ZelleFormatieren
			If e.IstZeilenkopf Then Exit Sub

			Select Case e.Spaltenname
				Case "Ausgabedatum"
					' Dates are shown as day/month/year.
					e.Format = "dd/MM/yyyy"
			End Select

			' No wrapping, which together with AllowUserResizeRows = False keeps every row on one
			' line.
			e.Umbrechen = False
		End Sub

		Private Sub GridGroupingEx_ContextMenuOeffnet(sender As Object, e As CancelEventArgs) Handles GridGroupingEx.ContextMenuOeffnet
			' Only the selection count decides this; rights are not checked when the menu opens.
			_MenuHelfer.Eintrag(cCMenu_DeleteRinge).Enabled = (GridGroupingEx.AnzahlAusgewaehlt > 0)
		End Sub

		Public Sub AddRinge()
			Select Case Ringserie.ID_AddIn
				Case clsEnums.eAddInType.BirdBase
					If Not _App.UserRights.AllowEditBirdBaseOrte Then Exit Sub

				Case clsEnums.eAddInType.BatBase
                    If Not _App.UserRights.AllowEditBatBaseOrte Then Exit Sub
            End Select

            ' The dialog gets the formatted series GUID; the grid is reloaded only when it closes
            ' with OK.
            Using frm As New frmCreateRinge
                With frm
                    .Application = _App
                    .GUID_Ringserie = GUID_Ringserie

                    If .ShowDialog(Me) = DialogResult.OK Then
                        Ringe.Reset()
                        FillGrid()
                    End If
                End With
            End Using

        End Sub

		Public Sub CheckVerwendung()
			UseWaitCursor = True
			Cursor = Cursors.WaitCursor

            ' Only the GUIDs of the selected rows are checked; a False result shows a warning, but
            ' the grid is reloaded either way.
            If Not Functions.CheckRingVerwendet(GridGroupingEx.SelectedValuesList("GUID_Ring"), Nothing) Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Ringverwendung nicht vollständig geprüft", "Die Ringverwendung konnte nicht vollständig geprüft werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            End If

			Ringe.Reset()
			FillGrid()

			UseWaitCursor = False
			Cursor = Cursors.Default
		End Sub

		Public Sub DeleteSelectedItems()
			Dim NumToDelete As Integer
			Dim NumDeleted As Integer
			Dim S As New Text.StringBuilder

			' The rights are checked here as well because the context menu is not disabled by rights.
			Select Case Ringserie.ID_AddIn
				Case clsEnums.eAddInType.BirdBase
					If Not _App.UserRights.AllowEditBirdBaseOrte Then Exit Sub

				Case clsEnums.eAddInType.BatBase
					If Not _App.UserRights.AllowEditBatBaseOrte Then Exit Sub
			End Select

			' Nothing happens without a selection; the confirmation text uses singular or plural
			' wording to match the count.
			Select Case GridGroupingEx.AnzahlAusgewaehlt
				Case 0
					Exit Sub

				Case 1
					If clsTaskDialog.ZeigeMeldung(Nothing, "Ring löschen?", "Möchten Sie den ausgewählten Ring wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Exit Sub

				Case Else
					If clsTaskDialog.ZeigeMeldung(Nothing, "Ringe löschen?", "Möchten Sie die ausgewählten Ringe wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Exit Sub

			End Select

			UseWaitCursor = True
			Cursor = Cursors.WaitCursor

			' The selection count is taken before deleting so it can be compared with the number
			' actually removed; for example, 5 selected and 3 deleted gives "Es wurden 3 Ringe
			' gelöscht." followed by a note that 2 rings could not be deleted.
			NumToDelete = GridGroupingEx.AnzahlAusgewaehlt
			NumDeleted = Ringe.DeleteRinge(GridGroupingEx.SelectedValuesList("GUID_Ring"))

			S.Clear()

			Select Case NumDeleted
				Case 0
					S.Append("Es wurden keine Ringe gelöscht.")

				Case 1
					S.Append("Es wurde 1 Ring gelöscht.")

				Case Else
					S.Append("Es wurden " & NumDeleted & " Ringe gelöscht.")

			End Select

			' Adds the explanation for the remainder only when fewer rings were deleted than were
			' selected.
			If ((NumDeleted < NumToDelete) And (NumToDelete > 0)) Then
				S.Append(vbNewLine & vbNewLine)

				Select Case NumToDelete - NumDeleted
					Case 1
						S.Append("1 Ring konnte nicht gelöscht werden, da er verwendet wird oder einem Beobachter zugeordnet ist.")

					Case Else
                        S.Append(NumToDelete - NumDeleted & " Ringe konnten nicht gelöscht werden, da sie verwendet werden oder einem Beobachter zugeordnet sind.")

				End Select

			End If

			UseWaitCursor = False
			Cursor = Cursors.Default
			clsTaskDialog.ZeigeMeldung(Nothing, "Ringverwendung geprüft", S.ToString(), _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

			' The grid is reloaded only when at least one ring was removed.
			If (NumDeleted > 0) Then
				Ringe.Reset()
				FillGrid()
			End If
		End Sub

		''' <summary>
		''' Reads the view options again on every fill, so option changes made elsewhere apply at
		''' the next reload.
		''' </summary>
		Private Sub SetGridOptions()
			With GridGroupingEx
				.IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
				.IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
				.ListItemSize = _App.Optionen.ViewSettings.ListItemSize
				.ListItemFont = _App.Optionen.ViewSettings.ListItemFont
			End With
		End Sub

		Private Sub FillGrid()
			Dim Info As String = ""

			UseWaitCursor = True
			Cursor = Cursors.WaitCursor

			' Local filtering is allowed only while the total is below the cap: with 24,999 rings
			' the filter bar filters the loaded table itself, while with 25,000 or more it reports
			' a where clause that FillGrid reloads with.
			SimpleFilterBar.ReturnBindingSource = Ringe.NumRinge < Ringe.MaxRows
			SetGridOptions()
			PrepareFilter()

			' The limit note appears only when the total exceeds MaxRows and the loaded table
			' holds exactly MaxRows rows; with 30,000 rings and 25,000 loaded, the title ends with
			' the cap shown with thousands separators, and with exactly 25,000 rings no note is
			' shown.
			If ((Ringe.MaxRows > 0) And (Ringe.NumRinge > Ringe.MaxRows)) Then

				If (Ringe.DataTable_Ringe.Rows.Count = Ringe.MaxRows) Then
					Info = "  (Achtung: Begrenzung auf " & Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(Ringe.MaxRows) & " Ringe)"
				End If

			End If

			Root.Text = "Ringserie: " & Beschriftung.Wortgetreu(Ringserie.Zentrale & " " & Ringserie.Ringserie) & Info

			With GridGroupingEx
				.IsReadOnly = True
				.BeginUpdate()
				.SetDataSource(Ringe.DataTable_Ringe(), False, True)
			End With

			GridGroupingEx.EndUpdate(bestFit:=True)
			GridGroupingEx.Refresh()

			Cursor = Cursors.Default
			UseWaitCursor = False
		End Sub

		Private Sub PrepareFilter()
			' Without a loaded table the filter bar keeps its previous data and focus is not
			' moved.
			If (Ringe.DataTable_Ringe Is Nothing) Then Exit Sub

			SimpleFilterBar.SetDataTable(Ringe.DataTable_Ringe, True)
			SimpleFilterBar.SetFocusToFilterText()

		End Sub

#End Region

	End Class

End Namespace
