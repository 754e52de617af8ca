' Sets up an export wizard form. It reads the FFH evaluation year range from two tables to decide
' whether the FFH pages are offered and which page mode applies, fills the year pickers, restores
' saved options from the per-form registry settings, supplies default output file names and counts
' the non-deleted master-data rows. InitForm leaves its results in class fields (_HasFFHData,
' _AssiPageModus and the _Count_All_* totals). RefreshButtons then turns those totals, or the
' sizes of the application's GUID export collections, into the master-data checkbox captions. The
' counts must be loaded before RefreshButtons runs, and InitForm does this by calling it only at
' its very end.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
Partial Public Class frmAssiExportMBCS
  Inherits frmBase

#Region " Initialisierung des Formulars "

  ''' <summary>
  ''' Runs the whole first-time setup in a fixed order: FFH range and page mode, page texts,
  ''' restored settings, default file names, master-data totals, and finally the caption and
  ''' enabled-state refresh.
  ''' </summary>
  Private Sub InitForm()
    Dim _Min_Jahr_FFH As Integer = 0
    Dim _Max_Jahr_FFH As Integer = 0
    Dim _Min_Jahr_FFHLRTBewertung As Integer = 0
    Dim _Max_Jahr_FFHLRTBewertung As Integer = 0
    Dim FFH_Jahr_von As Integer = 0
    Dim FFH_Jahr_bis As Integer = 0
    Dim _Temp_FFH_Jahr_von As String = ""

    KopfschaltflaechenBelegen()

    ' Gets the earliest and latest Jahr over all rows of tblFFHBewertung, with empty criteria. The
    ' results go through CInt, and the later steps treat 0 or less as "no year found".
    _Min_Jahr_FFH = CInt(_App.NetObjects.Access.DMin(_App.Database.OLEDBConnection, "Jahr", "tblFFHBewertung", "", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True))
    _Max_Jahr_FFH = CInt(_App.NetObjects.Access.DMax(_App.Database.OLEDBConnection, "Jahr", "tblFFHBewertung", "", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True))

    ' Gets the same bounds from tblFFHLRTBewertung, so that the two tables can be merged into one
    ' year range below.
    _Min_Jahr_FFHLRTBewertung = CInt(_App.NetObjects.Access.DMin(_App.Database.OLEDBConnection, "Jahr", "tblFFHLRTBewertung", "", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True))
    _Max_Jahr_FFHLRTBewertung = CInt(_App.NetObjects.Access.DMax(_App.Database.OLEDBConnection, "Jahr", "tblFFHLRTBewertung", "", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True))

    ' A positive LRT minimum replaces the FFH minimum when that one is missing (0 or less) or
    ' later. Example: FFH 2008 and LRT 2005 give 2005, and FFH 0 with LRT 2005 also gives 2005.
    If _Min_Jahr_FFHLRTBewertung > 0 Then
      If _Min_Jahr_FFH <= 0 OrElse _Min_Jahr_FFH > _Min_Jahr_FFHLRTBewertung Then _Min_Jahr_FFH = _Min_Jahr_FFHLRTBewertung
    End If
    ' A positive LRT maximum wins only when it is later. A missing FFH maximum is 0 or less, so
    ' any positive LRT maximum replaces it.
    If _Max_Jahr_FFHLRTBewertung > 0 Then
      If _Max_Jahr_FFH < _Max_Jahr_FFHLRTBewertung Then _Max_Jahr_FFH = _Max_Jahr_FFHLRTBewertung
    End If

    ' Not applies only to the bracketed group. The flag is therefore true when the merged minimum,
    ' the merged maximum, the LRT minimum or the LRT maximum is positive, which means either table
    ' gave a year. It must be set here: the clamping below lifts both bounds to at least 2000,
    ' after which this test could no longer tell that no data exists.
    _HasFFHData = Not (_Min_Jahr_FFH <= 0 AndAlso _Max_Jahr_FFH <= 0 AndAlso _Min_Jahr_FFHLRTBewertung <= 0) OrElse (_Max_Jahr_FFHLRTBewertung > 0)

    ' Clamps the range to the span from 2000 to the period end that GetFFHDataPeriodEndJahr gives
    ' for the current year. With no data, both bounds become 2000. Example: a merged range of
    ' 1998..2005 becomes 2000..2005, as long as the period end is 2005 or later.
    If _Min_Jahr_FFH < 2000 Then
      _Min_Jahr_FFH = 2000
    End If
    If _Max_Jahr_FFH < 2000 Then
      _Max_Jahr_FFH = 2000
    End If
    ' A bound beyond the period end for the current year is pulled back to that end, for the
    ' minimum and the maximum alike.
    If _Min_Jahr_FFH > _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(Now.Year) Then
      _Min_Jahr_FFH = _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(Now.Year)
    End If
    If _Max_Jahr_FFH > _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(Now.Year) Then
      _Max_Jahr_FFH = _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(Now.Year)
    End If
    ' Makes sure the year loop below runs at least once: when the maximum falls below the minimum,
    ' it is raised to the minimum, giving a single-year range.
    If _Max_Jahr_FFH < _Min_Jahr_FFH Then
      _Max_Jahr_FFH = _Min_Jahr_FFH
    End If

    ' There are four page modes, from two flags. With FFH data, ExcludeNone applies if the user
    ' may lock items, otherwise ExcludeLockStatus. Without FFH data, ExcludeFFH or
    ' ExcludeFFHAndLockStatus applies in the same way.
    If _HasFFHData = True Then
      If _App.UserRights.AllowLockItems = True Then
        _AssiPageModus = eAssiPageModus.ExcludeNone
      Else
        _AssiPageModus = eAssiPageModus.ExcludeLockStatus
      End If
    Else
      If _App.UserRights.AllowLockItems = True Then
        _AssiPageModus = eAssiPageModus.ExcludeFFH
      Else
        _AssiPageModus = eAssiPageModus.ExcludeFFHAndLockStatus
      End If
    End If

    Me.WizardControl.HilfeSichtbar = True
    Me.WizardControl.FertigSelbstSteuern = True

    Page_Datasource.DescriptionText = "Wählen Sie den Exportmodus."
    Page_Filename.DescriptionText = "Legen Sie den Pfad zur Ausgabedatei fest."
    Page_OnlineData.DescriptionText = "Geben Sie weitere Informationen zu Ihrem Datenexport an."
    Page_Properties.DescriptionText = "Legen Sie die gewünschten Exportoptionen fest."
    Page_MasterData.DescriptionText = "Legen Sie den Exportumfang der Stammdaten fest."
    Page_FFHDaten.DescriptionText = "Legen Sie fest, ob Sie FFH-Monitoring-Daten exportieren möchten."
    Page_FFHDaten_Arten.DescriptionText = "Legen Sie fest, für welche Arten FFH-Monitoring-Daten" & vbNewLine & "exportiert werden sollen."
    Page_FFHDaten_LRT.DescriptionText = "Legen Sie fest, für welche LRT-Typen FFH-Monitoring-Daten" & vbNewLine & "exportiert werden sollen."
    Page_LockStatus.DescriptionText = "Legen Sie fest, ob ein bestehender Änderungsschutz exportiert werden soll."
    Page_RemoveItems.DescriptionText = "Legen Sie fest, welche Informationen beim Export entfernt werden sollen."

    RefreshDesign()

    ' Only the two modes set when _HasFFHData is true fill the year lists and restore the FFH
    ' settings. In the other modes these controls keep whatever state they had before.
    Select Case _AssiPageModus
      Case eAssiPageModus.ExcludeLockStatus, eAssiPageModus.ExcludeNone
        ' Sorting is switched off before the lists are cleared and filled, and the loop below adds
        ' the years in ascending order.
        Me.cboFFHZeitraumVon.IsSorted = False
        Me.cboFFHZeitraumBis.IsSorted = False

        Me.cboFFHZeitraumVon.Clear()
        Me.cboFFHZeitraumBis.Clear()

        ' Adds one entry per year, using the year string as both key and text. For the range
        ' 2000..2003, each list gets four entries.
        For t As Integer = _Min_Jahr_FFH To _Max_Jahr_FFH
          cboFFHZeitraumVon.AddItem(t.ToString, t.ToString, "")
          cboFFHZeitraumBis.AddItem(t.ToString, t.ToString, "")
        Next t

        ' A saved year falls back to the computed bound when no setting exists. It is then forced
        ' into the current range, because the stored value can lie outside the years now
        ' available. Example: with a range of 2000..2010, a saved Von of 1995 becomes 2000 and a
        ' saved Bis of 2015 becomes 2010.
        FFH_Jahr_bis = CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "FFHZeitraumBis", CStr(_Max_Jahr_FFH)))
        FFH_Jahr_von = CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "FFHZeitraumVon", CStr(_Min_Jahr_FFH)))

        If FFH_Jahr_von < _Min_Jahr_FFH Then FFH_Jahr_von = _Min_Jahr_FFH
        If FFH_Jahr_von > _Max_Jahr_FFH Then FFH_Jahr_von = _Max_Jahr_FFH
        If FFH_Jahr_bis < _Min_Jahr_FFH Then FFH_Jahr_bis = _Min_Jahr_FFH
        If FFH_Jahr_bis > _Max_Jahr_FFH Then FFH_Jahr_bis = _Max_Jahr_FFH

        Me.cboFFHZeitraumVon.Value = CStr(FFH_Jahr_von)
        Me.cboFFHZeitraumBis.Value = CStr(FFH_Jahr_bis)
        ' Settings are stored as strings and converted with CBool. A missing key yields "0", so
        ' that box starts unchecked.
        Me.chkFFHBundesland.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "FFHBundesland", "0"))
        Me.chkFFHZeitraum.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "FFHZeitraum", "0"))
        Me.chkFFHArten.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "FFHArten", "0"))
        Me.chkFFHLRT.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "FFHLRT", "0"))
        Me.chkExportFFHData.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ExportFFHData", "0"))
        Me.chkExportFFHBeobachtungen.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ExportFFHBeobachtungen", "0"))
        Me.chkExportFFHSelectedOrte.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ExportFFHSelectedOrte", "0"))
        ' The stored state value goes through CInt and is cast to eBundeslaender. The default
        ' string is used when nothing was saved.
        Me.cboBundesland.Bundesland = CType(CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "FFHBundeslandValue", "20016")), eBundeslaender)
    End Select

    ' These removal options, like everything else from here on, are restored in every page mode,
    ' unlike the FFH block above.
    Me.chkRemoveItems_Bemerkung.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "RemoveItems_Bemerkung", "0"))
    Me.chkRemoveItems_Beobachter.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "RemoveItems_Beobachter", "0"))
    Me.chkRemoveItems_Bestimmer.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "RemoveItems_Bestimmer", "0"))
    Me.chkRemoveItems_Ortsbezeichnung.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "RemoveItems_Ortsbezeichnung", "0"))

    ' The checkbox and the Nein/Ja selector below both read ExportDocuments_ToFile, so the two
    ' agree when the form opens.
    Me.chkExportDocuments_Files.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ExportDocuments_ToFile", "0"))
    ' Clearing first leaves exactly two entries: key "0" for Nein and key "1" for Ja. A stored
    ' true selects "1", and anything else selects "0".
    With txtExportDocuments_FilesOnline
      .Clear()
      .Type = Eingabe.eType.Textbox
      .AddItem("0", "Nein")
      .AddItem("1", "Ja")
      .Value = If(CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ExportDocuments_ToFile", "0")) = True, "1", "0")
    End With

    Me.chkExportDeleted.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ExportDeleted", "0"))
    Me.chkExportDeletedMasterdata.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ExportDeletedMasterdata", "0"))
    Me.chkExportKorrekturElemente.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ExportKorrekturElemente", "0"))

    ' Both branches start with chkNoIntern checked and chkExportBehoerdenintern unchecked,
    ' regardless of any saved setting. CanDisableHerausgabe only decides whether the user may
    ' change the two boxes.
    If _App.User.CanDisableHerausgabe = False Then
      chkNoIntern.Checked = True
      chkExportBehoerdenintern.Checked = False
      chkNoIntern.Enabled = False
      chkExportBehoerdenintern.Enabled = False
    Else
      chkNoIntern.Checked = True
      chkExportBehoerdenintern.Checked = False
      chkNoIntern.Enabled = True
      chkExportBehoerdenintern.Enabled = True
    End If

    ' The master-data boxes always start unchecked, so RefreshButtons first shows the marked
    ' counts rather than the table totals.
    chkMasterDataAtlas.Checked = False
    chkMasterDataBeobachter.Checked = False
    chkMasterDataHerkunft.Checked = False
    chkMasterDataOrte.Checked = False
    chkMasterDataSammlung.Checked = False
    chkMasterDataRegionen.Checked = False
    chkMasterDataLiteratur.Checked = False

    ' These are stored strings, empty when never saved. An empty or whitespace-only output or
    ' documents name is replaced by a default below.
    Me.txtFileName.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "FileName", "")
    Me.txtDocuments_FilesOnline.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ExportDocumentsFileName", "")
    Me.txtStorageEMail.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "StorageEMail", "")
    Me.txtStorageUserName.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "StorageUserName", "")

    ' The default file name is the Documents folder plus yyyy-MM-dd_MBCS_Export.mbce, with month
    ' and day zero-padded. A trailing path separator is added only when the folder path lacks one.
    If txtFileName.Value.Trim = "" Then
      ' _Temp_FFH_Jahr_von serves here only as a string buffer for building the path.
      _Temp_FFH_Jahr_von = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
      If Not _Temp_FFH_Jahr_von.EndsWith(IO.Path.DirectorySeparatorChar) Then _Temp_FFH_Jahr_von = _Temp_FFH_Jahr_von & IO.Path.DirectorySeparatorChar
      _Temp_FFH_Jahr_von = _Temp_FFH_Jahr_von & Now.Year & "-" & Now.Month.ToString("00") & "-" & Now.Day.ToString("00") & "_MBCS_Export.mbce"
      txtFileName.Value = _Temp_FFH_Jahr_von
    End If

    ' The documents file gets the same kind of default with the .mbfilesx extension. The check
    ' here looks for a literal backslash as the trailing separator.
    If txtDocuments_FilesOnline.Value.Trim = "" Then
      _Temp_FFH_Jahr_von = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
      If Not _Temp_FFH_Jahr_von.EndsWith("\") Then _Temp_FFH_Jahr_von = _Temp_FFH_Jahr_von & "\"
      _Temp_FFH_Jahr_von = _Temp_FFH_Jahr_von & Now.Year & "-" & Now.Month.ToString("00") & "-" & Now.Day.ToString("00") & "_MBCS_Export.mbfilesx"
      txtDocuments_FilesOnline.Value = _Temp_FFH_Jahr_von
    End If

    ' A stored name ending in .mbcex is switched to .mbce before the format is chosen.
    ' This keeps the option buttons from meeting an extension they do not cover.
    If txtFileName.Value.ToLower.EndsWith(".mbce") = True OrElse
       txtFileName.Value.ToLower.EndsWith(".mbcex") = True Then
      txtFileName.Value = IO.Path.ChangeExtension(txtFileName.Value, ".mbce")
    End If

    ' The check is case-insensitive because of ToLower. Only .xml selects optXML; every other
    ' name, including .mbce, selects optMBS.
    If txtFileName.Value.ToLower.EndsWith(".xml") = True Then
      optXML.Checked = True
    Else
      optMBS.Checked = True
    End If

    ' Counts the rows with Flag_Deleted=0 in each master-data table and keeps the totals in fields
    ' that RefreshButtons reads. They must be set before its call at the end of this method. The
    ' place total comes from tblGeometrie.
    _Count_All_Beobachter = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblBeobachter", "Flag_Deleted=0", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False)
    _Count_All_Atlas = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblAtlas", "Flag_Deleted=0", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False)
    _Count_All_Herkunft = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblHerkunft", "Flag_Deleted=0", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False)
    _Count_All_Literatur = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblLiteratur", "Flag_Deleted=0", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False)
    _Count_All_Orte = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblGeometrie", "Flag_Deleted=0", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False)
    _Count_All_Regionen = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblRegionen", "Flag_Deleted=0", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False)
    _Count_All_Sammlung = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblSammlung", "Flag_Deleted=0", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False)

    ' The captions are built first, then RefreshEnabled runs; both work on the state restored
    ' above.
    RefreshButtons()
    RefreshEnabled()
  End Sub

#End Region

#Region " Daten in den Assi eintragen "

  ''' <summary>
  ''' Builds the caption of each of the seven master-data checkboxes from that box's own state. A
  ''' checked box shows the total of non-deleted rows counted in InitForm ("enthaltene"). An
  ''' unchecked box shows the size of the matching Application.GUID_*_Export collection
  ''' ("markierte"). Counts of 0 and 1 get fixed wording with the right grammatical number, and
  ''' every other count goes through FormatTausendertrennzeichen. The method reads only fields,
  ''' checkbox states and DataSourceModus, so running it again rebuilds every caption from the
  ''' current values.
  ''' </summary>
  Private Sub RefreshButtons()
    Dim _MarkedText As String = ""

    ' Outside DataBase mode, the marked-count captions get the prefix "verwendete und ", while the
    ' total captions never do. Example: an unchecked Beobachter box with one marked entry in
    ' another mode reads "(verwendete und 1 markierter Beobachter)".
    If DataSourceModus = clsEnums.eDataSourceMode.DataBase Then
      _MarkedText = ""
    Else
      _MarkedText = "verwendete und "
    End If

    ' Example: when checked with _Count_All_Beobachter = 1, the caption ends in "(1 enthaltener
    ' Beobachter)". With 0 it uses the plural form.
    If chkMasterDataBeobachter.Checked Then
      Select Case _Count_All_Beobachter
        Case 0 : chkMasterDataBeobachter.Text = "Alle enthaltenen &Beobachter exportieren (0 enthaltene Beobachter)"
        Case 1 : chkMasterDataBeobachter.Text = "Alle enthaltenen &Beobachter exportieren (1 enthaltener Beobachter)"
        Case Else : chkMasterDataBeobachter.Text = "Alle enthaltenen &Beobachter exportieren (" & clsGlobalFunctions.FormatTausendertrennzeichen(_Count_All_Beobachter) & " enthaltene Beobachter)"
      End Select
    Else
      ' When the box is unchecked, the number shown is the entry count of
      ' Application.GUID_Beobachter_Export, not a database count.
      Select Case Application.GUID_Beobachter_Export.Count
        Case 0 : chkMasterDataBeobachter.Text = "Alle enthaltenen &Beobachter exportieren (" & _MarkedText & "0 markierte Beobachter)"
        Case 1 : chkMasterDataBeobachter.Text = "Alle enthaltenen &Beobachter exportieren (" & _MarkedText & "1 markierter Beobachter)"
        Case Else : chkMasterDataBeobachter.Text = "Alle enthaltenen &Beobachter exportieren (" & _MarkedText & clsGlobalFunctions.FormatTausendertrennzeichen(Application.GUID_Beobachter_Export.Count) & " markierte Beobachter)"
      End Select
    End If

    ' Follows the same two-way pattern using _Count_All_Herkunft or GUID_Herkunft_Export; only the
    ' nouns differ.
    If chkMasterDataHerkunft.Checked Then
      Select Case _Count_All_Herkunft
        Case 0 : chkMasterDataHerkunft.Text = "Alle enthaltenen &Herkünfte exportieren (0 enthaltene Herkünfte)"
        Case 1 : chkMasterDataHerkunft.Text = "Alle enthaltenen &Herkünfte exportieren (1 enthaltene Herkunft)"
        Case Else : chkMasterDataHerkunft.Text = "Alle enthaltenen &Herkünfte exportieren (" & clsGlobalFunctions.FormatTausendertrennzeichen(_Count_All_Herkunft) & " enthaltene Herkünfte)"
      End Select
    Else
      Select Case Application.GUID_Herkunft_Export.Count
        Case 0 : chkMasterDataHerkunft.Text = "Alle enthaltenen &Herkünfte exportieren (" & _MarkedText & "0 markierte Herkünfte)"
        Case 1 : chkMasterDataHerkunft.Text = "Alle enthaltenen &Herkünfte exportieren (" & _MarkedText & "1 markierte Herkunft)"
        Case Else : chkMasterDataHerkunft.Text = "Alle enthaltenen &Herkünfte exportieren (" & _MarkedText & clsGlobalFunctions.FormatTausendertrennzeichen(Application.GUID_Herkunft_Export.Count) & " markierte Herkünfte)"
      End Select
    End If

    ' Follows the same pattern using _Count_All_Atlas or GUID_Atlas_Export.
    If chkMasterDataAtlas.Checked Then
      Select Case _Count_All_Atlas
        Case 0 : chkMasterDataAtlas.Text = "Alle enthaltenen &Atlanten exportieren (0 enthaltene Atlanten)"
        Case 1 : chkMasterDataAtlas.Text = "Alle enthaltenen &Atlanten exportieren (1 enthaltener Atlas)"
        Case Else : chkMasterDataAtlas.Text = "Alle enthaltenen &Atlanten exportieren (" & clsGlobalFunctions.FormatTausendertrennzeichen(_Count_All_Atlas) & " enthaltene Atlanten)"
      End Select
    Else
      Select Case Application.GUID_Atlas_Export.Count
        Case 0 : chkMasterDataAtlas.Text = "Alle enthaltenen &Atlanten exportieren (" & _MarkedText & "0 markierte Atlanten)"
        Case 1 : chkMasterDataAtlas.Text = "Alle enthaltenen &Atlanten exportieren (" & _MarkedText & "1 markierter Atlas)"
        Case Else : chkMasterDataAtlas.Text = "Alle enthaltenen &Atlanten exportieren (" & _MarkedText & clsGlobalFunctions.FormatTausendertrennzeichen(Application.GUID_Atlas_Export.Count) & " markierte Atlanten)"
      End Select
    End If

    ' Follows the same pattern using _Count_All_Sammlung or GUID_Sammlung_Export.
    If chkMasterDataSammlung.Checked Then
      Select Case _Count_All_Sammlung
        Case 0 : chkMasterDataSammlung.Text = "Alle enthaltenen &Sammlungen exportieren (0 enthaltene Sammlungen)"
        Case 1 : chkMasterDataSammlung.Text = "Alle enthaltenen &Sammlungen exportieren (1 enthaltene Sammlung)"
        Case Else : chkMasterDataSammlung.Text = "Alle enthaltenen &Sammlungen exportieren (" & clsGlobalFunctions.FormatTausendertrennzeichen(_Count_All_Sammlung) & " enthaltene Sammlungen)"
      End Select
    Else
      Select Case Application.GUID_Sammlung_Export.Count
        Case 0 : chkMasterDataSammlung.Text = "Alle enthaltenen &Sammlungen exportieren (" & _MarkedText & "0 markierte Sammlungen)"
        Case 1 : chkMasterDataSammlung.Text = "Alle enthaltenen &Sammlungen exportieren (" & _MarkedText & "1 markierte Sammlung)"
        Case Else : chkMasterDataSammlung.Text = "Alle enthaltenen &Sammlungen exportieren (" & _MarkedText & clsGlobalFunctions.FormatTausendertrennzeichen(Application.GUID_Sammlung_Export.Count) & " markierte Sammlungen)"
      End Select
    End If

    ' Follows the same pattern, where the total comes from the non-deleted rows of tblGeometrie
    ' and the marked count from GUID_Orte_Export.
    If chkMasterDataOrte.Checked Then
      Select Case _Count_All_Orte
        Case 0 : chkMasterDataOrte.Text = "Alle enthaltenen &Orte und Gebiete exportieren (0 enthaltene Orte)"
        Case 1 : chkMasterDataOrte.Text = "Alle enthaltenen &Orte und Gebiete exportieren (1 enthaltener Ort)"
        Case Else : chkMasterDataOrte.Text = "Alle enthaltenen &Orte und Gebiete exportieren (" & clsGlobalFunctions.FormatTausendertrennzeichen(_Count_All_Orte) & " enthaltene Orte)"
      End Select
    Else
      Select Case Application.GUID_Orte_Export.Count
        Case 0 : chkMasterDataOrte.Text = "Alle enthaltenen &Orte und Gebiete exportieren (" & _MarkedText & "0 markierte Orte)"
        Case 1 : chkMasterDataOrte.Text = "Alle enthaltenen &Orte und Gebiete exportieren (" & _MarkedText & "1 markierter Ort)"
        Case Else : chkMasterDataOrte.Text = "Alle enthaltenen &Orte und Gebiete exportieren (" & _MarkedText & clsGlobalFunctions.FormatTausendertrennzeichen(Application.GUID_Orte_Export.Count) & " markierte Orte)"
      End Select
    End If

    ' Follows the same pattern using _Count_All_Regionen or GUID_Regionen_Export.
    If chkMasterDataRegionen.Checked Then
      Select Case _Count_All_Regionen
        Case 0 : chkMasterDataRegionen.Text = "Alle enthaltenen &räumlichen Einheiten exportieren (0 enthaltene räumliche Einheiten)"
        Case 1 : chkMasterDataRegionen.Text = "Alle enthaltenen &räumlichen Einheiten exportieren (1 enthaltene räumliche Einheit)"
        Case Else : chkMasterDataRegionen.Text = "Alle enthaltenen &räumlichen Einheiten exportieren (" & clsGlobalFunctions.FormatTausendertrennzeichen(_Count_All_Regionen) & " enthaltene räumliche Einheiten)"
      End Select
    Else
      Select Case Application.GUID_Regionen_Export.Count
        Case 0 : chkMasterDataRegionen.Text = "Alle enthaltenen &räumlichen Einheiten exportieren (" & _MarkedText & "0 markierte räumliche Einheiten)"
        Case 1 : chkMasterDataRegionen.Text = "Alle enthaltenen &räumlichen Einheiten exportieren (" & _MarkedText & "1 markierte räumliche Einheit)"
        Case Else : chkMasterDataRegionen.Text = "Alle enthaltenen &räumlichen Einheiten exportieren (" & _MarkedText & clsGlobalFunctions.FormatTausendertrennzeichen(Application.GUID_Regionen_Export.Count) & " markierte räumliche Einheiten)"
      End Select
    End If

    ' Follows the same pattern using _Count_All_Literatur or GUID_Literatur_Export.
    If chkMasterDataLiteratur.Checked Then
      Select Case _Count_All_Literatur
        Case 0 : chkMasterDataLiteratur.Text = "Alle enthaltenen &Literaturangaben exportieren (0 enthaltene Literaturangaben)"
        Case 1 : chkMasterDataLiteratur.Text = "Alle enthaltenen &Literaturangaben exportieren (1 enthaltene Literaturangabe)"
        Case Else : chkMasterDataLiteratur.Text = "Alle enthaltenen &Literaturangaben exportieren (" & clsGlobalFunctions.FormatTausendertrennzeichen(_Count_All_Literatur) & " enthaltene Literaturangaben)"
      End Select
    Else
      ' This is the last caption. The unchecked case again takes the prefix chosen at the top of
      ' the method.
      Select Case Application.GUID_Literatur_Export.Count
        Case 0 : chkMasterDataLiteratur.Text = "Alle enthaltenen &Literaturangaben exportieren (" & _MarkedText & "0 markierte Literaturangaben)"
        Case 1 : chkMasterDataLiteratur.Text = "Alle enthaltenen &Literaturangaben exportieren (" & _MarkedText & "1 markierte Literaturangabe)"
        Case Else : chkMasterDataLiteratur.Text = "Alle enthaltenen &Literaturangaben exportieren (" & _MarkedText & clsGlobalFunctions.FormatTausendertrennzeichen(Application.GUID_Literatur_Export.Count) & " markierte Literaturangaben)"
      End Select
    End If
  End Sub

#End Region

End Class
End Namespace
