' A wizard dialog that collects WinArt data files (dBASE, Excel or OpenDocument) into the list box
' lstFiles, tagging each list item with a clsWinArtFile, and then hands the chosen files,
' category, origin and import mode to its caller through read-only properties. Files come in
' through a header button that opens a file dialog; each one is parsed by the clsWinArtFile
' constructor and is turned away if a file of the same known data type is already listed. Adding
' an ObsDat file also sets the category combo box. Next on the files page, and Finish, are refused
' until an ObsDat file is listed, and Finish also needs a category other than Kein. Finish saves
' the import mode to the registry before closing with OK. A progress sink is pushed when the form
' is shown and popped when it closes.
Option Explicit On

Imports System.ComponentModel
Imports System.IO
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms.DevEx
Imports NORNERIO.Standard.Controls.DevEx


Namespace DevEx
''' <summary>
'''   Assistent zum Importieren von Daten aus einer WinArt-Datenbank
''' </summary>
Partial Public Class frmAssiImportWinArt
  Inherits frmBase


#Region "Formular - Member"

  ''' <summary>
  ''' Registry section key under which both the last chosen import file and the import mode are
  ''' stored and read back.
  ''' </summary>
  Private Const cRegistryName As String = "Assistents.frmAssiImportWinArt"

  ' Namen der Befehle
  Private Const cKnopfFilesAdd As String = "FilesAdd"
  ''' <summary>
  ''' These identifiers are registered with the header buttons in InitForm and compared in
  ''' grpFiles_CustomButtonClick, so both places must use the same constants.
  ''' </summary>
  Private Const cKnopfFilesDelete As String = "FilesDelete"
  Private Const cKnopfFilesClear As String = "FilesClear"

  ' Verweis auf Applikation
  Private _App As clsApplication = Nothing

  ' Dialog für Statusanzeige
  Private _ProgressSenke As clsProgressSinkDialog = Nothing

#End Region


#Region "Zugriff auf Eigenschaften"

  ''' <summary>
  '''   Liste der gewählten Dateien
  ''' </summary>
  Public ReadOnly Property Files() As List(Of clsWinArtFile)
    Get
      ' Builds a new list on each call, keeping only entries whose type was recognised. Unknown
      ' files stay visible in the list but are never handed to the caller.
      Dim oRet As New List(Of clsWinArtFile)

      For Each oListItem As ListItem In Eintraege()
        If Not (TypeOf (oListItem.Tag) Is clsWinArtFile) Then
          Continue For
        End If

        ' Skips entries of type Unbekannt. The icon for this type is set in RefreshFiles.
        If CType(oListItem.Tag, clsWinArtFile).DataType = clsWinArtFile.eDataType.Unbekannt Then
          Continue For
        End If

        oRet.Add(CType(oListItem.Tag, clsWinArtFile))
      Next oListItem

      Return oRet
    End Get
  End Property

  ''' <summary>
  '''   Anzahl verschiedener Datentypen
  ''' </summary>
  Public ReadOnly Property DataFilesCount() As Integer
    Get
      ' Counts entries with a known type. For example, ObsDat plus Personal plus one unknown file
      ' gives 2. Because DateienHinzufuegen admits one file per known type, this number equals the
      ' number of distinct known types in the list.
      Dim iRet As Integer = 0

      For Each oListItem As ListItem In Eintraege()
        If Not (TypeOf (oListItem.Tag) Is clsWinArtFile) Then
          Continue For
        End If

        If (CType(oListItem.Tag, clsWinArtFile).DataType <> clsWinArtFile.eDataType.Unbekannt) Then
          iRet = iRet + 1
        End If
      Next oListItem

      Return iRet
    End Get
  End Property

  ''' <summary>
  '''   Anzahl bestimmter Dateitypen
  ''' </summary>
  Public ReadOnly Property DataFilesCount(ByVal DataType As clsWinArtFile.eDataType) As Integer
    Get
      ' Counts entries of exactly the given type, and passing Unbekannt counts the unknown files.
      ' DateienHinzufuegen uses it for the duplicate check, and both wizard handlers use it to
      ' require an ObsDat file.
      Dim iRet As Integer = 0

      For Each oListItem As ListItem In Eintraege()
        If Not (TypeOf (oListItem.Tag) Is clsWinArtFile) Then
          Continue For
        End If

        If (CType(oListItem.Tag, clsWinArtFile).DataType = DataType) Then
          iRet = iRet + 1
        End If
      Next oListItem

      Return iRet
    End Get
  End Property

  ''' <summary>
  '''   Guid der Herkunft
  ''' </summary>
  Public ReadOnly Property GUID_Herkunft As String
    Get
      ' Normalises the selected value with FormatGUID_Std and returns it only if IsGUID accepts
      ' the result. Otherwise it returns an empty string, so callers never get a malformed key.
      Dim sRet As String = CStr(txtHerkunft.Value)

      sRet = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(sRet)
      If (NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(sRet) = True) Then
        Return sRet
      Else
        Return ""
      End If
    End Get
  End Property

  ''' <summary>
  '''   Importmodus
  ''' </summary>
  Public ReadOnly Property ImportMode As clsEnums.eImport_WinArt_Modus
    Get
      ' The mapping combo stores the enum's integer value as text. An empty or non-numeric value
      ' falls back to Std. A number outside the enum is still cast, because a VB enum conversion
      ' does not check the range.
      Dim sWert As String = txtMapping.Value

      If (NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sWert) = True) Then
        Return CType(CInt(sWert), clsEnums.eImport_WinArt_Modus)
      Else
        Return clsEnums.eImport_WinArt_Modus.Std
      End If
    End Get
  End Property

  ''' <summary>
  '''   Name der Herkunft
  ''' </summary>
  Public ReadOnly Property Herkunft_Text As String
    Get
      ' Returns an empty string while the selection equals the empty GUID, which is the preset
      ' value from InitForm. Otherwise it returns the text shown in the box.
      Dim sRet As String = CStr(txtHerkunft.Value)

      sRet = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(sRet)
      If (NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(sRet, System.Guid.Empty.ToString()) = True) Then
        Return ""
      Else
        Return txtHerkunft.Text
      End If
    End Get
  End Property

  ''' <summary>
  '''   Kategorie des Imports
  ''' </summary>
  Public ReadOnly Property ID_Kategorie As clsEnums.eKategorie
    Get
      ' The value starts as Kein (set in InitForm), and AddFile can overwrite it with the category
      ' of an ObsDat file.
      Return CType(txtKategorie.Value, clsEnums.eKategorie)
    End Get
  End Property

  ''' <summary>
  '''   gibt an, ob die Datei bereits in der Liste vorhanden ist
  ''' </summary>
  Private ReadOnly Property ContainsFile(ByVal FileName As String) As Boolean
    Get
      ' Compares trimmed, lower-cased paths, so the same file picked again with different letter
      ' case or surrounding blanks counts as already present.
      For Each oListItem As ListItem In Eintraege()
        If Not (TypeOf (oListItem.Tag) Is clsWinArtFile) Then
          Continue For
        End If

        If CType(oListItem.Tag, clsWinArtFile).FileName.ToString().Trim().ToLower() = FileName.Trim().ToLower() Then
          Return True
        End If
      Next oListItem

      Return False
    End Get
  End Property

#End Region


#Region "Konstruktor und Initialisierung"

  ''' <summary>
  '''   Konstruktor.
  ''' </summary>
  Public Sub New(ByVal Application As clsApplication)
    ' Aufruf, um Designer zu unterstützen.
    InitializeComponent()

    ' Verweis merken
    _App = Application

    ' InitForm reads resources and settings through _App, so the reference must be stored before
    ' this call.
    InitForm()
  End Sub


  ''' <summary>
  ''' Sämtliche Einträge auslesen
  ''' </summary>
  Private Function Eintraege() As List(Of ListItem)
    ' Returns a fresh snapshot of lstFiles.Items without non-ListItem entries. RemoveFile relies
    ' on this, since it removes items from lstFiles while looping over the snapshot.
    Dim oRet As New List(Of ListItem)

    For Each oItem In lstFiles.Items
      If (TypeOf (oItem) Is ListItem) = True Then
        oRet.Add(CType(oItem, ListItem))
      End If
    Next oItem

    Return oRet
  End Function


  ''' <summary>
  '''   Neue Datei anhängen
  ''' </summary>
  Private Sub AddFile(ByVal oFile As clsWinArtFile)
    Dim oEintrag As ListItem

    ' A path that is already listed is ignored silently, and no refresh happens.
    If (ContainsFile(oFile.FileName) = True) Then
      Exit Sub
    End If

    oEintrag = New ListItem()

    With oEintrag
      ' This file-name text is temporary: the RefreshFiles call at the end of this method replaces
      ' it with the file's Caption.
      .ShortText = IO.Path.GetFileName(oFile.FileName)
      .Tag = oFile
    End With

    lstFiles.Items.Add(oEintrag)

    ' Only an ObsDat file sets the category, taking it from the category stored in the file. Other
    ' types leave the combo box unchanged.
    Select Case oFile.DataType
      Case clsWinArtFile.eDataType.ObsDat
        txtKategorie.Value = CStr(CInt(oFile.ID_Kategorie))
    End Select

    RefreshFiles()
  End Sub

  ''' <summary>
  '''   Datei entfernen
  ''' </summary>
  Private Sub RemoveFile(ByVal FileName As String)
    For Each oListItem As ListItem In Eintraege()
      If Not (TypeOf (oListItem.Tag) Is clsWinArtFile) Then
        Continue For
      End If

      ' Removes only the first entry whose trimmed, lower-cased path matches, then returns at
      ' once. DateienEntfernen calls RefreshFiles itself after all removals.
      If (CType(oListItem.Tag, clsWinArtFile).FileName.Trim().ToLower() = FileName.Trim().ToLower()) Then
        lstFiles.Items.Remove(oListItem)
        Exit Sub
      End If
    Next oListItem

    RefreshFiles()
  End Sub

  ''' <summary>
  '''   Dateienliste leeren
  ''' </summary>
  Private Sub ClearFiles()
    ' Empties only the list. The category already chosen in txtKategorie, possibly set by a
    ' removed ObsDat file, stays as it is.
    Call lstFiles.Items.Clear()
    Call lstFiles.Refresh()
  End Sub

  ''' <summary>
  '''   Initialisierung der Darstellung
  ''' </summary>
  Private Sub InitForm()
    Dim oPropertyList As Generic.List(Of String) = New Generic.List(Of String)()

    ' Shows the wizard's help button, whose click is handled in WizardControl_Help.
    Me.WizardControl.HilfeSichtbar = True

    ' Befehle zu Titel
    Call Kopfschaltflaechen.Anlegen(Me.grpFiles, _App.NetObjects.RessourcenFiles.GetImage(7562), "Dateien hinzufügen", cKnopfFilesAdd)
    ' The last argument is the identifier that Kopfschaltflaechen.KennungVon returns when the
    ' button is clicked. The numbers are image ids from the resource files.
    Call Kopfschaltflaechen.Anlegen(Me.grpFiles, _App.NetObjects.RessourcenFiles.GetImage(7024), "Auswahl entfernen", cKnopfFilesDelete)
    Call Kopfschaltflaechen.Anlegen(Me.grpFiles, _App.NetObjects.RessourcenFiles.GetImage(7446), "Liste leeren", cKnopfFilesClear)

    ' Combobox: Kategorie setzen
    With Me.txtKategorie
      .Clear()
      ' The table, value member and display member all come from the same Kategorien dataset type,
      ' so the combo value is the category's numeric key as text.
      .SetDataSource(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Kategorien, True),
                     _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Kategorien),
                     _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Kategorien))
      ' Starting at Kein makes WizardControl_BeforeFinish refuse to finish until the user picks a
      ' category or an ObsDat file supplies one.
      .Value = CStr(clsEnums.eKategorie.Kein)
      .Refresh()
    End With


    ' Combobox: Herkunft einstellen
    If (Me.txtHerkunft.DataTable Is Nothing = True OrElse
        _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Herkunft) = False) Then
      ' Loads the origin table only when the box has none or the dataset cache does not hold it.
      ' Otherwise the branch below clears the values of the existing table. oPropertyList carries
      ' the display member as the one property column.
      oPropertyList.Clear()
      oPropertyList.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft))

      With Me.txtHerkunft
        .Type = FilterTextBox.eType.Herkunft
        .OwnerForm = Me.ParentForm
        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Herkunft, True),
                      _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft),
                      _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft),
                      oPropertyList)
      End With
    Else
      With Me.txtHerkunft
        _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herkunft)
      End With
    End If

    ' Refreshes only when the filter box reports it is needed, which avoids a second reload.
    If (Me.txtHerkunft.MustRefresh = True) Then
      Me.txtHerkunft.Refresh()
    End If

    ' Preselects the empty GUID, so Herkunft_Text returns an empty string until the user picks an
    ' origin.
    Me.txtHerkunft.Value =
      NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(System.Guid.Empty.ToString())

    ' Combobox: Mapping-Modus
    With Me.txtMapping
      .Clear()
      .AddItem(CInt(clsEnums.eImport_WinArt_Modus.Std), "Standard")
      .AddItem(CInt(clsEnums.eImport_WinArt_Modus.ber_SH), "Schleswig-Holstein")

      ' Restores the mode that WizardControl_Finish last saved under the same registry key. When
      ' nothing is stored, it defaults to Std as text, which ImportMode parses back.
      .Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ImportWinArtModus", CStr(clsEnums.eImport_WinArt_Modus.Std))
      .Refresh()
    End With
  End Sub


#End Region


#Region "Dateiverwaltung"

  ''' <summary>
  '''   Dateiliste aktualisieren
  ''' </summary>
  Private Sub RefreshFiles()
    ' For each tagged entry, sets the text to the file's Caption and picks an icon by data type.
    ' The numbers are image ids from the resource files.
    For Each oListItem As ListItem In Eintraege()
      If Not (TypeOf (oListItem.Tag) Is clsWinArtFile) Then
        Continue For
      End If

      oListItem.ShortText = CType(oListItem.Tag, clsWinArtFile).Caption

      Select Case CType(oListItem.Tag, clsWinArtFile).DataType
        Case clsWinArtFile.eDataType.Flaechen
          oListItem.Image = _App.NetObjects.RessourcenFiles.GetImage(7107)

        Case clsWinArtFile.eDataType.ObsDat
          oListItem.Image = _App.NetObjects.RessourcenFiles.GetImage(7008)

        Case clsWinArtFile.eDataType.Personal
          oListItem.Image = _App.NetObjects.RessourcenFiles.GetImage(7160)

        Case clsWinArtFile.eDataType.Projekte
          oListItem.Image = _App.NetObjects.RessourcenFiles.GetImage(7125)

        Case clsWinArtFile.eDataType.Unbekannt
          oListItem.Image = _App.NetObjects.RessourcenFiles.GetImage(7006)

      End Select
    Next oListItem

    Call lstFiles.Refresh()
  End Sub


  ''' <summary>
  ''' Anzeigekopf anklicken
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  Private Sub grpFiles_CustomButtonClick(ByVal sender As Object,
                                         ByVal e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) _
                                         Handles grpFiles.CustomButtonClick

    ' Maps the clicked header button back to the identifier registered in InitForm. Any other
    ' identifier is ignored.
    Select Case Kopfschaltflaechen.KennungVon(e)

      Case cKnopfFilesAdd
        Call DateienHinzufuegen()

      Case cKnopfFilesDelete
        Call DateienEntfernen()

      Case cKnopfFilesClear
        Call DateienLeeren()

    End Select
  End Sub


  ''' <summary>
  '''   Datei(en) hinzufügen
  ''' </summary>
  Private Sub DateienHinzufuegen()
    Dim oDialog As New OpenFileDialog()
    Dim oInfo As FileInfo
    Dim sLastFile As String = ""
    Dim oFile As clsWinArtFile

    With oDialog
      ' The seventh filter entry, selected by FilterIndex 7 below, is the combined one. It also
      ' accepts .db3, .db4 and .db8, which have no entry of their own.
      .Filter = "dBASE Datenbank Datei (*.dbf)|*.dbf|" &
                "dBASE 5 Datenbank Datei (*.db5)|*.db5|" &
                "dBASE 6 Datenbank Datei (*.db6)|*.db6|" &
                "dBASE 7 Datenbank Datei (*.db7)|*.db7|" &
                "Microsoft Excel-Dateien (*.xlsx)|*.xlsx|" &
                "OpenDocument Spreadsheet (*.ods)|*.ods|" &
                "Alle unterstützten Dateiformate|*.dbf;*.db3;*.db4;*.db5;*.db6;*.db7;*.db8;*.xlsx;*.ods"
      .Title = "WinArt-Datei auswählen"
      .DefaultExt = "*.dbf"
      .FilterIndex = 7
      .Multiselect = True

      ' The setting holds a full file path, and only its folder is used as the start directory. An
      ' empty setting leaves InitialDirectory empty.
      sLastFile = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastImportWinArtFile", "")
      If sLastFile <> "" Then
        oInfo = New FileInfo(sLastFile)
        sLastFile = oInfo.DirectoryName
      End If

      .InitialDirectory = sLastFile
      .CheckPathExists = True
      .RestoreDirectory = True

      If (.ShowDialog(Me) = DialogResult.OK) Then
        Cursor.Current = Cursors.WaitCursor

        ' Collects the names of files turned away because their data type is already listed, so
        ' they can be reported after the loop.
        Dim oChecked As List(Of String) = New List(Of String)

        ' The form stays disabled and a marquee progress is shown while each file is parsed. The
        ' Finally block re-enables the form even when parsing throws, but the exception still
        ' leaves this method.
        Me.Enabled = False
        Dim oPS As IProgressTask = ProgressService.Start(New clsProgressInfo With {
                                            .Title = _App.Version.AppTitle,
                                            .AllowCancel = False,
                                            .InfoText = "Kategorie der Import-Datenbank wird ermittelt... Bitte warten...",
                                            .IsShowMarquee = True})
        Try
          For Each sFilename As String In .FileNames
            ' Datei vorhanden?
            If (File.Exists(sFilename) = False) Then
              Continue For
            End If

            ' Saved for every existing file before the duplicate check, so afterwards the setting
            ' holds the last existing file selected, even if it was then skipped.
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastImportWinArtFile", sFilename)

            ' Datei bereits in der Liste?
            If (ContainsFile(sFilename) = True) Then
              Continue For
            End If

            ' Datei lesen
            oFile = New clsWinArtFile(_App, sFilename)

            ' Kategorien/Herkunft-Dateien /Tabellenstämme nur 1-mal erlaubt
            If (oFile.DataType <> clsWinArtFile.eDataType.Unbekannt AndAlso Me.DataFilesCount(oFile.DataType) > 0) Then
              ' Only a known type that is already present is turned away. Unknown files are added
              ' whenever their path is new, so several unknown entries can coexist.
              oChecked.Add(IO.Path.GetFileName(sFilename))

            Else
              ' AddFile repeats the path check and refreshes the list itself. The refresh after
              ' the loop therefore repeats work when at least one file was added.
              AddFile(oFile)

            End If
          Next sFilename

        Finally
          ' Runs whether or not parsing failed: it re-enables input, closes the progress display
          ' and brings the wizard back to the front.
          Me.Enabled = True
          If oPS IsNot Nothing Then
            oPS.Finish()
          End If
          oPS = Nothing
          Me.Activate()
        End Try

        ' Dateiliste aktualisieren
        Call RefreshFiles()

        Cursor.Current = Cursors.Default

        ' Nicht übernommene Dateien anzeigen
        If (oChecked.Count > 0) Then
          ' Lists the rejected file names, one per line, after the progress display has been
          ' closed.
          Call clsTaskDialog.ZeigeMeldung(Nothing, "Dateien nicht übernommen",
                                        "Je Datenart kann nur eine Datei importiert werden. " &
                                        "Nicht übernommen:" & vbCrLf & vbCrLf &
                                        String.Join(vbCrLf, oChecked),
                                        _App.Version.AppTitle, MessageBoxButtons.OK,
                                        MessageBoxIcon.Information)
        End If

      End If

    End With

  End Sub

  ''' <summary>
  '''   Plausibilitätsprüfung vor dem Übernehmen
  ''' </summary>
  ''' <param name="sender">sendendes Objekt</param>
  ''' <param name="e">Parameter</param>
  Private Sub WizardControl_BeforeFinish(ByVal sender As Object, ByVal e As CancelEventArgs) _
                                         Handles WizardControl.BeforeFinish

    ' prüfen ob wenigstens Kategorien-Datei gewählt ist
    If (Me.DataFilesCount(clsWinArtFile.eDataType.ObsDat) = 0) Then
      ' keine Kategoriendatei -> Abbruch
      Call clsTaskDialog.ZeigeMeldung(Nothing, "Keine WinArt-Datendatei",
                                      "Es wurde bisher keine importierbare WinArt-Datendatei angegeben." & vbCrLf & vbCrLf &
                                         "Bitte geben Sie mindestens eine WinArt-Datendatei mit Beobachtungsdaten an.",
                                      _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
      ' The same ObsDat check as in WizardControl_BeforeNext, run again before finishing. Setting
      ' Cancel keeps the wizard from finishing.
      e.Cancel = True
      Exit Sub
    End If

    ' Kein is the preset from InitForm, so this fails unless the user chose a category or an
    ' ObsDat file set one.
    If (Me.ID_Kategorie = clsEnums.eKategorie.Kein) Then
      Call clsTaskDialog.ZeigeMeldung(Nothing, "Keine Kategorie angegeben",
                                      "Es wurde bisher keine Kategorie angegeben." & vbCrLf & vbCrLf &
                                         "Bitte geben Sie eine Kategorie für die zu importierenden Beobachtungsdaten an.",
                                      _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
      e.Cancel = True
      Exit Sub
    End If
  End Sub

  ''' <summary>
  '''   Dateiliste leeren
  ''' </summary>
  Private Sub DateienLeeren()
    ' Dateiliste leeren
    Call ClearFiles()
  End Sub

  ''' <summary>
  '''   ausgewählte Datei(en) aus Liste entfernen
  ''' </summary>
  Private Sub DateienEntfernen()
    ' Collects trimmed, lower-cased names first, without duplicates, so lstFiles is not changed
    ' while its SelectedItems are being enumerated.
    Dim oRemove As New List(Of String)()

    ' Liste der zu löschenden Dateien aufbauen
    For Each oItem As Object In Me.lstFiles.SelectedItems
      If Not (TypeOf (oItem) Is ListItem) Then
        Continue For
      End If

      With CType(oItem, ListItem)
        If Not (TypeOf (.Tag) Is clsWinArtFile) Then
          Continue For
        End If

        If Not (oRemove.Contains(CType(.Tag, clsWinArtFile).FileName.Trim().ToLower())) Then
          oRemove.Add(CType(.Tag, clsWinArtFile).FileName.Trim().ToLower())
        End If
      End With
    Next oItem

    ' Alle Dateien aus Liste löschen
    For Each oFilename As String In oRemove
      ' Each call removes one matching entry by comparing lower-cased paths.
      RemoveFile(oFilename)
    Next

    Me.RefreshFiles()
  End Sub

#End Region


#Region "Assistentverwaltung"

  ''' <summary>
  '''   Schritte überprüfen
  ''' </summary>
  ''' <param name="sender">sendendes Objekt</param>
  ''' <param name="e">Parameter</param>
  Private Sub WizardControl_BeforeNext(ByVal sender As Object, ByVal e As CancelEventArgs) _
                                       Handles WizardControl.BeforeNext

    ' Only the files page is validated. Moving on from any other page is never cancelled here.
    Dim sPageName As String = Me.WizardControl.SelectedPage.Name

    If (sPageName = Me.PageFiles.Name) Then
      ' prüfen ob wenigstens Kategorien-Datei gewählt ist
      If (Me.DataFilesCount(clsWinArtFile.eDataType.ObsDat) = 0) Then
        ' keine Kategoriendatei -> Abbruch
        Call clsTaskDialog.ZeigeMeldung(Nothing, "Keine WinArt-Datendatei",
                                        "Es wurde bisher keine importierbare WinArt-Datendatei angegeben." & vbCrLf & vbCrLf &
                                           "Bitte geben Sie mindestens eine WinArt-Datendatei mit Beobachtungsdaten an.",
                                        _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)

        e.Cancel = True
        Exit Sub
      End If

    End If

  End Sub

  ''' <summary>
  '''   abbrechen, wenn der Benutzer frühzeitig ein Ende wünscht
  ''' </summary>
  ''' <param name="sender">sendendes Objekt</param>
  ''' <param name="e">Parameter</param>
  Private Sub WizardControl_Cancel(ByVal sender As Object, ByVal e As EventArgs) Handles WizardControl.Cancel
    ' The caller sees Cancel and should ignore the properties.
    Me.DialogResult = DialogResult.Cancel
    Me.Close()
  End Sub

  ''' <summary>
  '''   Daten übernehmen und Assistenten beenden
  ''' </summary>
  ''' <param name="sender">sendendes Objekt</param>
  ''' <param name="e">Parameter</param>
  Private Sub WizardControl_Finish(ByVal sender As Object, ByVal e As EventArgs) Handles WizardControl.Finish
    ' Modus für nächstes Mal merken
    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ImportWinArtModus", CStr(CInt(Me.ImportMode)))

    ' Assi schließen
    Me.DialogResult = DialogResult.OK
    ' After OK the caller reads Files, ID_Kategorie, GUID_Herkunft and ImportMode. The mode has
    ' just been written to the registry for the next InitForm.
    Me.Close()
  End Sub


  ''' <summary>
  '''   Aufruf der Hilfe aus dem Assistenten heraus abfangen
  ''' </summary>
  ''' <param name="sender">sendendes Objekt</param>
  ''' <param name="e">Parameter</param>
  Private Sub WizardControl_Help(ByVal sender As Object, ByVal e As EventArgs) Handles WizardControl.Help
    ' Opens the help topic for the WinArt import, called through the help button enabled in
    ' InitForm.
    Call _App.System.ShowHelp(clsEnums.eHelpContext.Import_WinArt, "")
  End Sub


  ''' <summary>
  '''   Status anmelden
  ''' </summary>
  ''' <param name="sender">sendendes Objekt</param>
  ''' <param name="e">Parameter</param>
  Private Sub Assistent_ProgressAnmelden(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
    ' The guard keeps a repeated Shown event from pushing a second sink. Each push is matched by
    ' the Pop in Assistent_ProgressAbmelden.
    If _ProgressSenke IsNot Nothing Then Exit Sub

    _ProgressSenke = New clsProgressSinkDialog(Me, False)
    ProgressService.Push(_ProgressSenke)
  End Sub

  ''' <summary>
  '''   Status abmelden
  ''' </summary>
  ''' <param name="sender">sendendes Objekt</param>
  ''' <param name="e">Parameter</param>
  Private Sub Assistent_ProgressAbmelden(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
    If _ProgressSenke Is Nothing Then Exit Sub

    ' Popping the same instance that was pushed, then clearing the field, keeps the push and pop
    ' paired even if FormClosed fires again.
    ProgressService.Pop(_ProgressSenke)
    _ProgressSenke = Nothing
  End Sub


#End Region

End Class
End Namespace
