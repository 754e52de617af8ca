' Keeps a grid of clsEtikettenItem entries, each with an Anzahl and five text lines, held in a
' clsEtiketten collection that is created on first use. Entries come from an observation GUID, a
' species search or a blank row, and can be edited, deleted, loaded from or saved to XML, and
' exported to PDF. Every change to the collection ends in FillDataGrid, which rebinds the grid to
' Etiketten.DataTable and then calls RefreshButtonsIntern to set the button states and raise
' RefreshButtons. Application must be set before InitControl or any command, since they all read
' _App. Combo values and last-used file paths are kept in the registry under cRegistryName.
Imports System.IO
Imports System.Windows.Forms
Imports ComponentFactory.Krypton.Toolkit
Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports NORNERIO.Standard
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.MultiBaseCS.UserControls

Public Class ctlEtiketten

#Region " Konstruktor "

    ''' <summary>
    ''' Raised each time RefreshButtonsIntern has recomputed the button states, so the host can
    ''' update its own commands to match.
    ''' </summary>
    Public Event RefreshButtons()

    Public Sub New()
        MyBase.New()

        '
        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        '
        InitializeComponent()

        '
        ' Fügen Sie Initialisierungscode nach dem Aufruf InitializeComponent() hinzu
        '
        With GridGroupingControl.TableModel
            ' Column widths are supplied on every query instead of being stored, so they follow
            ' the control's current width.
            AddHandler .QueryColWidth, AddressOf TableModel_QueryColWidth
        End With
    End Sub

#End Region

#Region " Private Member "

    ''' <summary>
    ''' Registry section for the saved layout values and last-used paths; it is also handed to the
    ''' grid as its RegistryName in InitControl.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.ctlEtiketten"

    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Stays Nothing until the Etiketten property first runs; Count and RefreshButtonsIntern check
    ''' for that case.
    ''' </summary>
    Private _Etiketten As clsEtiketten = Nothing
    ''' <summary>
    ''' Created once and reused, so later Add_GUID_Daten calls only assign a new GUID_Daten to it.
    ''' </summary>
    Private _Beobachtung As clsBeobachtung = Nothing

#End Region

#Region " Properties "

    Public Property Application() As clsApplication
        Get
            Application = _App
        End Get
        Set(ByVal Value As clsApplication)
            _App = Value
        End Set
    End Property
    ''' <summary>
    ''' The collection is built with whatever _App holds at the first access; setting Application
    ''' afterwards does not reach an existing collection.
    ''' </summary>
    Private ReadOnly Property Etiketten() As clsEtiketten
        Get
            If _Etiketten Is Nothing Then
                _Etiketten = New clsEtiketten(_App)
            End If
            Return _Etiketten
        End Get
    End Property

    Public ReadOnly Property hWnd() As Integer
        Get
            Return Me.Handle
        End Get
    End Property
    ''' <summary>
    ''' Reads the field directly, so asking for Count returns 0 without creating the collection.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            If _Etiketten Is Nothing = False Then
                Return _Etiketten.Count
            Else
                Return 0
            End If
        End Get
    End Property

#End Region

#Region " Public Interface "

    ''' <summary>
    ''' The click handlers never read sender or e, so passing Nothing is enough to run them from
    ''' outside.
    ''' </summary>
    Public Sub FileOpen()
        cmdOpen_Click(Nothing, Nothing)
    End Sub
	Public Sub FileSave()
		cmdSave_Click(Nothing, Nothing)
	End Sub
	Public Sub RefreshGrid()
		FillDataGrid()
	End Sub

	''' <summary>
	''' Runs on every FillDataGrid, so changed application options take effect at the next refresh.
	''' </summary>
	Private Sub SetGridOptions()
		With GridGroupingControl
			.IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
			.IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
			.ListItemSize = _App.Optionen.ViewSettings.ListItemSize
			.ListItemFont = _App.Optionen.ViewSettings.ListItemFont
		End With
	End Sub

    ''' <summary>
    ''' For a scientific name such as "Carex nigra subsp. x", Zeile1 becomes "Carex" and Zeile2
    ''' becomes "nigra subsp. x"; a one-word name leaves Zeile2 empty. Zeile4 holds "det. ", the
    ''' Bestimmer and the current year only when Bestimmer is not blank.
    ''' </summary>
    Public Sub Add_GUID_Daten(ByVal GUID_Daten As String)
        Dim newEtikettItem As clsEtikettenItem = Nothing
        Dim Wort() As String = Nothing
        Dim GattungArt As String = ""
        Dim Rest As String = ""

        If _Beobachtung Is Nothing Then
            _Beobachtung = New clsBeobachtung(_App, GUID_Daten)
        Else
            _Beobachtung.GUID_Daten = GUID_Daten
        End If

        ' An ID_Daten of 0 adds no entry and leaves the grid untouched.
        Select Case _Beobachtung.ID_Daten
            Case 0
                Exit Sub
        End Select

        ' The name is split on single spaces and every word after the first is rejoined with one
        ' space, then trimmed.
        Wort = _Beobachtung.Art.Art_Wissenschaftlich.Trim.Split(" ")
        GattungArt = Wort(0)
        For i As Integer = 1 To Wort.Length - 1
            Rest &= Wort(i) & " "
        Next
        Rest = Rest.Trim

        newEtikettItem = New clsEtikettenItem
        With newEtikettItem
            .Anzahl = 1
            .Zeile1 = GattungArt
            .Zeile2 = Rest
            .Zeile3 = _Beobachtung.Art.Autor
            If _Beobachtung.Bestimmer.Trim <> "" Then
                .Zeile4 = "det. " & _Beobachtung.Bestimmer & ", " & Now.Year
            End If
            .Zeile5 = _Beobachtung.Ortsbezeichnung
        End With
        If Not newEtikettItem Is Nothing Then
            Etiketten.AddItem(newEtikettItem)
            FillDataGrid()
        End If
    End Sub

	''' <summary>
	''' Fills the toolbar, the three layout combos and the grid settings. When nothing is stored,
	''' the combos start at SizeMode 2, RowMode 5 and Ausrichtung 2, and the width at 20.
	''' </summary>
	Public Sub InitControl()
		cmdAddArt.ToolTipTitle = "Etiketten für eine Art hinzufügen"
		cmdAdd.ToolTipTitle = "Etiketten hinzufügen"
		cmdDelete.ToolTipTitle = "Ausgewählte Etiketten entfernen"
		cmdOpen.ToolTipTitle = "Etiketten aus Datei laden..."
		cmdSave.ToolTipTitle = "Etiketten in Datei speichern..."
		cmdSavePDF.ToolTipTitle = "Etiketten als PDF-Datei speichern..."

		cmdAddArt.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.ehw16_physic_exhibition)

		cmdOpen.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.ehw16_folderopen_outlook)
		cmdSave.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.ehw16_document_save)
		cmdSavePDF.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.ehw16_toolbar)
		cmdDelete.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.ehw16_away)

		With cboSizeMode
			.Clear()
			.AddItem(1, "Klein", "", Nothing)
			.AddItem(2, "Mittel", "", Nothing)
			.AddItem(3, "Groß", "", Nothing)
			.AddItem(4, "Sehr groß", "", Nothing)
		End With

		With cboRowMode
			.Clear()
			.AddItem(3, "3 Zeilen", "", Nothing)
			.AddItem(4, "4 Zeilen", "", Nothing)
			.AddItem(5, "5 Zeilen", "", Nothing)
		End With

		With cboAusrichtung
			.Clear()
			.AddItem(1, "Querformat", "", Nothing)
			.AddItem(2, "Hochformat", "", Nothing)
		End With

		cboSizeMode.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "SizeMode", 2)
		cboRowMode.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "RowMode", 5)
		cboAusrichtung.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Ausrichtung", 2)
		txtBreite.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Breite", 20)

		' Before any entry exists _Etiketten is Nothing, so this returns at once and the buttons
		' keep their designer state.
		RefreshButtonsIntern()

		With GridGroupingControl
			.AppTitle = _App.Version.AppTitle
			.RegistryName = cRegistryName
			.IsReadOnly = False
			.IsUseAutoColumnWidths = True
			.AllowUserResizeRows = False
			.IsCanEditCell = True
			.InternContextmenuOnHeaders_Enabled = False
			.InternContextmenuOnHeaders_ShowColumnSelector = False
			.InternContextmenuOnHeaders_ShowRemoveColumn = False
			.SelectionBackColor = _App.System.SelectionColor
			.ListItemSize = _App.Optionen.ViewSettings.ListItemSize
			.ListItemFont = _App.Optionen.ViewSettings.ListItemFont
		End With
	End Sub

#End Region

#Region " Private Methods "

	''' <summary>
	''' Save and PDF are enabled only while the collection has entries, Delete only while the grid
	''' has selected records. With no collection yet nothing changes and RefreshButtons is not
	''' raised.
	''' </summary>
	Private Sub RefreshButtonsIntern()
		If _Etiketten Is Nothing Then Return

		cmdSave.Enabled = CInt(IIf(_Etiketten.Count > 0, ButtonEnabled.True, ButtonEnabled.False))
		cmdSavePDF.Enabled = CInt(IIf(_Etiketten.Count > 0, ButtonEnabled.True, ButtonEnabled.False))
		cmdDelete.Enabled = CInt(IIf(GridGroupingControl.Table.SelectedRecords.Count > 0, ButtonEnabled.True, ButtonEnabled.False))
		RaiseEvent RefreshButtons()
	End Sub
	''' <summary>
	''' Rebinds the whole DataTable each time instead of patching rows, so the grid always reflects
	''' the collection after any change.
	''' </summary>
	Private Sub FillDataGrid()
		Cursor = Cursors.WaitCursor
		UseWaitCursor = True

		SetGridOptions()

		With GridGroupingControl
			.BeginUpdate()

			.SetDataSource(Etiketten.DataTable, False, True)
			.IsReadOnly = False

			' GUID_Item is only hidden from view; it stays in each record, where the edit and
			' delete handlers read it to find the matching item.
			.TableDescriptor.VisibleColumns.Remove("GUID_Item")

			.TableModel.Options.SelectCellsMouseButtonsMask = MouseButtons.Left
			.TableModel.Options.ActivateCurrentCellBehavior = GridCellActivateAction.SelectAll
		End With

		' Runs before EndUpdate, so the button states already match the new data when the grid
		' repaints.
		RefreshButtonsIntern()

		GridGroupingControl.EndUpdate(True)
		GridGroupingControl.Refresh()

		UseWaitCursor = False
		Cursor = Cursors.Default
	End Sub
	''' <summary>
	''' Column 0 is hidden and column 1 is 50 pixels wide. Every other column gets a fifth of the
	''' client width minus 75; for example, at 575 pixels each gets (575 - 75) / 5 = 100.
	''' </summary>
	Private Sub TableModel_QueryColWidth(ByVal sender As Object, ByVal e As GridRowColSizeEventArgs)
		Select Case e.Index
			Case 0
				e.Size = 0
				e.Handled = True
			Case 1
				e.Size = 50
				e.Handled = True
			Case Else
				e.Size = CInt((GridGroupingControl.ClientSize.Width - 75) / 5)
				e.Handled = True
		End Select
	End Sub

	''' <summary>
	''' The dialog opens in the folder of the last exported file. That path is written to the
	''' registry before SaveToXML runs, so it is remembered even if the export fails.
	''' </summary>
	Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click
		Dim dlgSave As New SaveFileDialog
		Dim SaveDir As String
		With dlgSave
			.Filter = "Extensible Markup Language-Dateien (*.xml)|*.xml"
			.FilterIndex = 1
			SaveDir = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportXMLFile", "")
			If SaveDir <> "" Then
				' FileInfo.DirectoryName reduces the stored file path to its folder for
				' InitialDirectory.
				Dim ICF As New FileInfo(SaveDir)
				SaveDir = ICF.DirectoryName
			End If
			.FileName = "MultiBaseCS-Etiketten.xml"
			.InitialDirectory = SaveDir
			.Title = "Etiketten exportieren"
			.CheckPathExists = True
			.RestoreDirectory = True
			.DefaultExt = "*.xml"
			If .ShowDialog(Me) = DialogResult.OK Then
				SaveDir = .FileName
				If SaveDir = "" Then Exit Sub
			Else
				Exit Sub
			End If
		End With
		_App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportXMLFile", SaveDir)
		If Etiketten.SaveToXML(SaveDir) = True Then
			MessageBox.Show("Die Etiketten wurden exportiert.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
		Else
			MessageBox.Show("Die Etiketten konnten nicht exportiert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
		End If
	End Sub
	''' <summary>
	''' Starts in the folder of the last loaded file. The grid is rebound only when LoadFromXML
	''' reports success, but the buttons are refreshed in both cases.
	''' </summary>
	Private Sub cmdOpen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOpen.Click
		Dim dlgOpen As New OpenFileDialog
		Dim SaveDir As String
		With dlgOpen
			.Filter = "Extensible Markup Language-Dateien (*.xml)|*.xml"
			.FilterIndex = 1
			SaveDir = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastImportXMLFile", "")
			If SaveDir <> "" Then
				Dim ICF As New FileInfo(SaveDir)
				SaveDir = ICF.DirectoryName
			End If
			.InitialDirectory = SaveDir
			.Title = "Etiketten hinzufügen"
			.CheckPathExists = True
			.RestoreDirectory = True
			.DefaultExt = "*.xml"
			If .ShowDialog(Me) = DialogResult.OK Then
				SaveDir = .FileName
				If SaveDir = "" Then Exit Sub
			Else
				Exit Sub
			End If
		End With
		_App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastImportXMLFile", SaveDir)
		If Etiketten.LoadFromXML(SaveDir) = True Then
			FillDataGrid()
		Else
			MessageBox.Show("Die Etiketten konnten nicht geladen werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
		End If
		RefreshButtonsIntern()
	End Sub
    Private Sub cmdSavePDF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSavePDF.Click
        Call SavePDF()
    End Sub
    ''' <summary>
    ''' The layout combos and width are written to the registry before the dialog, so they persist
    ''' even if it is cancelled. A non-numeric width is neither stored nor passed on, and
    ''' Etikett_Width keeps its earlier value.
    ''' </summary>
    Public Sub SavePDF()
		Dim dlgSave As New SaveFileDialog
		Dim SaveDir As String

		_App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "SizeMode", CInt(cboSizeMode.Value))
		_App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "RowMode", CInt(cboRowMode.Value))
		_App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Ausrichtung", CInt(cboAusrichtung.Value))
		If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtBreite.Value) = True Then _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Breite", txtBreite.Value)

		With dlgSave
			.Filter = "Adobe-PDF-Dateien (*.pdf)|*.pdf"
			.FilterIndex = 1
			SaveDir = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSavePDFFile", "")
			If SaveDir <> "" Then
				Dim ICF As New FileInfo(SaveDir)
				SaveDir = ICF.DirectoryName
			End If
			.FileName = "MultiBaseCS-Etiketten.pdf"
			.InitialDirectory = SaveDir
			.Title = "Etiketten als PDF-Datei speichern"
			.CheckPathExists = True
			.RestoreDirectory = True
			.DefaultExt = "*.pdf"
			If .ShowDialog(Me) = DialogResult.OK Then
				SaveDir = .FileName
				If SaveDir = "" Then Exit Sub
			Else
				Exit Sub
			End If
		End With
		_App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSavePDFFile", SaveDir)

		' The layout values are copied into the collection just before SaveToPDF, so the export
		' uses the choices shown at that moment.
		Etiketten.Etikett_SizeMode = CInt(cboSizeMode.Value)
		Etiketten.Etikett_RowsMode = CInt(cboRowMode.Value)
		Etiketten.Etikett_Ausrichtung = CInt(cboAusrichtung.Value)
		If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtBreite.Value) = True Then Etiketten.Etikett_Width = CInt(txtBreite.Value)
		If Etiketten.SaveToPDF(SaveDir) = True Then
			MessageBox.Show("Die Etiketten wurden exportiert.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("Die Etiketten konnten nicht exportiert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Selection changes only affect the Delete button, which depends on the count of selected
    ''' records.
    ''' </summary>
    Private Sub GridGroupingControl_SelectedRecordsChanged() Handles GridGroupingControl.SelectionChanged
        RefreshButtonsIntern()
    End Sub
    ''' <summary>
    ''' Maps the edited row to a record by treating grid row 2 as the first record. If the index is
    ''' negative, the record or GUID is missing, or the item is unknown, the grid is rebound from
    ''' the collection instead.
    ''' </summary>
    Private Sub GridGroupingControl_TableControlCurrentCellEditingComplete(ByVal sender As Object, ByVal e As Grid.Grouping.GridTableControlEventArgs) Handles GridGroupingControl.TableControlCurrentCellEditingComplete
		Dim RowIndex As Integer = e.TableControl.CurrentCell.RowIndex
		RowIndex -= 2
        If RowIndex < 0 Then
            FillDataGrid()
            Return
        End If

        Dim Record As GridRecord = TryCast(e.TableControl.Table.Records(RowIndex), GridRecord)
        If Record Is Nothing Then
            FillDataGrid()
            Return
        End If

		Dim GUID_Item As String = (Record("GUID_Item").ToString).Trim
		If GUID_Item.Trim = "" Then
			FillDataGrid()
			Return
        End If

        ' _Etiketten already exists here, because grid records only appear after the Etiketten
        ' property has built the collection.
        Dim newEtikettItem As clsEtikettenItem = _Etiketten.Etikett(GUID_Item)
        If newEtikettItem Is Nothing Then
            FillDataGrid()
            Return
        End If

		' The stored Anzahl is kept unless the cell holds a number, so typing text into Anzahl
		' leaves the count unchanged. Empty line cells are passed as "".
		Dim Anzahl As Integer = newEtikettItem.Anzahl
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Record("Anzahl")) = True Then
            Anzahl = CInt(Record("Anzahl"))
        End If

		_Etiketten.UpdateItem(GUID_Item, Anzahl, NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Record("Zeile 1"), ""), NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Record("Zeile 2"), ""), _
			NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Record("Zeile 3"), ""), NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Record("Zeile 4"), ""), NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Record("Zeile 5"), ""))

		' The item is read back after UpdateItem and its values are written into the record, so
		' the grid shows exactly what the collection stored.
		newEtikettItem = _Etiketten.Etikett(GUID_Item)

		Record.SetValue("Anzahl", newEtikettItem.Anzahl)
		Record.SetValue("Zeile 1", newEtikettItem.Zeile1)
		Record.SetValue("Zeile 2", newEtikettItem.Zeile2)
		Record.SetValue("Zeile 3", newEtikettItem.Zeile3)
		Record.SetValue("Zeile 4", newEtikettItem.Zeile4)
		Record.SetValue("Zeile 5", newEtikettItem.Zeile5)
	End Sub
	''' <summary>
	''' The item is added to the collection first, then a grid row carrying its GUID_Item, so later
	''' edits of that row find the item by GUID. Column_DataBaseFieldName maps the data field to the
	''' grid's column name.
	''' </summary>
	Private Sub cmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
		With GridGroupingControl
			Dim NewEtiketteItem As New clsEtikettenItem
			NewEtiketteItem.Anzahl = 1

			Etiketten.AddItem(NewEtiketteItem)

			.Table.AddNewRecord.SetCurrent()
			.Table.AddNewRecord.BeginEdit()
			.Table.CurrentRecord.SetValue(GridGroupingControl.Column_DataBaseFieldName("GUID_Item"), NewEtiketteItem.GUID_Item)
			.Table.CurrentRecord.SetValue(GridGroupingControl.Column_DataBaseFieldName("Anzahl"), NewEtiketteItem.Anzahl)
			.Table.AddNewRecord.EndEdit()

			.Refresh()
		End With

		RefreshButtonsIntern()
	End Sub
	Private Sub cmdDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
		Dim GUID_Item As String

		If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
		If MessageBox.Show("Möchten Sie die ausgewählten Etiketten wirklich entfernen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
		' Runs from the last selected record to the first; rows with a blank GUID are skipped, and
		' the grid is rebound once after all removals.
		For i As Integer = GridGroupingControl.Table.SelectedRecords.Count - 1 To 0 Step -1
			GUID_Item = GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Item").ToString
			If GUID_Item.Trim = "" Then Continue For
			_Etiketten.RemoveItem(_Etiketten.Etikett(GUID_Item))
		Next
		FillDataGrid()
	End Sub
	''' <summary>
	''' A single frmSearchArt is kept in _App.Objects and created on first use. Because it is
	''' shared, all filters are set again on every call. On OK the chosen species is split like in
	''' Add_GUID_Daten, with the trimmed author in Zeile3 and Zeile4 and Zeile5 empty.
	''' </summary>
	Private Sub SearchArt()

        Dim frmSearchArt As frmSearchArt
		Dim objArt As clsArt
		Dim newEtikettItem As clsEtikettenItem
		Dim Wort() As String
        Dim GattungArt As String = ""
        Dim Rest As String = ""

        UseWaitCursor = True
        Cursor = Cursors.WaitCursor
        ' DoEvents lets the wait cursor appear before the search form is built or shown.
        System.Windows.Forms.Application.DoEvents()

		If Not _App.Objects.Exists(clsApplication_Objects.eObjects.SearchArt) Then
			frmSearchArt = New frmSearchArt(_App)
			_App.Objects.AddObject(clsApplication_Objects.eObjects.SearchArt, frmSearchArt)
		End If
		frmSearchArt = CType(_App.Objects.GetObject(clsApplication_Objects.eObjects.SearchArt), frmSearchArt)
		With frmSearchArt
			.UseFilterArtentyp = True
			.Kategorie_Init = BaseClasses.clsEnums.eKategorie.Pflanzen
			.Kategorie_Locked = True
			.Root_SystemCode = ""
			.Root_Gruppe = 0
			.Include_DummyArt = False
			.Include_Negativnachweis = False
			.Include_NichtKartiert = False
			.MultiSelect = False
			.RefreshForm()
			If .ShowDialog(_App.System.MainWindow) = DialogResult.OK Then
				objArt = New clsArt(_App, .Selected_ID_Art)

                Wort = objArt.Art_Wissenschaftlich.Trim.Split(" ")
                GattungArt = Wort(0)
                For i As Integer = 1 To Wort.Length - 1
                    Rest &= Wort(i) & " "
                Next
                Rest = Rest.Trim

                newEtikettItem = New clsEtikettenItem
                With newEtikettItem
                    .Anzahl = 1
                    .Zeile1 = GattungArt
                    .Zeile2 = Rest
                    .Zeile3 = objArt.Autor.Trim
                    .Zeile4 = ""
                    .Zeile5 = ""
                End With
                Etiketten.AddItem(newEtikettItem)

                FillDataGrid()
            End If
        End With

        UseWaitCursor = False
        Cursor = Cursors.Default
        ' The cursor is reset on both OK and Cancel, since this code follows the dialog whatever
        ' its result.
        System.Windows.Forms.Application.DoEvents()
    End Sub
	Private Sub cmdAddArt_Click(sender As Object, e As EventArgs) Handles cmdAddArt.Click
		Call SearchArt()
	End Sub

#End Region

End Class
