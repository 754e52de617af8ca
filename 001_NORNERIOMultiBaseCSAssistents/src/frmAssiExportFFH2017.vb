' Runs a wizard that collects the settings for an FFH monitoring XML export and hands them back
' through read-only properties once the dialog closes with OK. The settings are species, reporting
' period, biogeographic region, the federal-monitoring-only flag, the GrundAbweichung text and the
' target file. The constructor fills every control from per-form registry settings, and _IsLoading
' holds back the change handlers while it does. After that, any change of species, period, region
' or checkbox reruns UpdateAnzahlFlaechen. It counts the matching sites in the chosen region and
' rewrites the file name to a default name in the current folder. BeforeNext validates the file
' name page, and Finish writes the choices back to the registry.
Imports NORNERIO.MultiBaseCS.Utilities
Imports NORNERIO.MultiBaseCS.DatenPrüfung
Imports System.IO
Imports NORNERIO.Standard.GIS

Public Class frmAssiExportFFH2017
   Inherits ComponentFactory.Krypton.Toolkit.KryptonForm


#Region "Deklarationen"
   ''' <summary>
   ''' Registry section under which every setting of this form is read and written, including the
   ''' last folder used by the save dialog.
   ''' </summary>
   Const cRegistryName As String = "Assistents.frmAssiExportFFH2017"

   Private _App As BaseClasses.clsApplication = Nothing
   ''' <summary>
   ''' True only while InitForm fills the controls, so the ValueChanged handlers skip their query
   ''' until one explicit UpdateAnzahlFlaechen call at the end.
   ''' </summary>
   Private _IsLoading As Boolean = False

#End Region

#Region "Properties"
   Public ReadOnly Property Filename As String
     Get
        Return txtFileName.Value
     End Get
   End Property

   ''' <summary>
   ''' Returning Nothing from an Integer property yields 0, so an empty or non-numeric species
   ''' selection reads as 0; UpdateAnzahlFlaechen treats 0 as "not chosen".
   ''' </summary>
   Public ReadOnly Property ID_Art As Integer
      Get
         If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtArt.Value) = False Then Return Nothing Else Return CInt(txtArt.Value)
      End Get
   End Property

   Public ReadOnly Property Year As Integer
      Get
         If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboJahr.Value) = False Then Return Nothing Else Return CInt(cboJahr.Value)
      End Get
   End Property

   ''' <summary>
   ''' Nothing converts to the enum's zero value; the combo's "- keine Auswahl -" entry carries key
   ''' 0.
   ''' </summary>
   Public ReadOnly Property BioReg As clsData.eGeometrys
      Get
         If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboBioGeoRegion.Value) = False Then Return Nothing Else Return CInt(cboBioGeoRegion.Value)
      End Get
   End Property

   Public ReadOnly Property Grund_Abweichung As String
      Get
         Return txtGrundAbweichung.Value
      End Get
   End Property

   Public ReadOnly Property OnlyBundesmonitoring As Boolean
      Get
         Return chkBundesmonitoring.Checked
      End Get
   End Property

#End Region

   ''' <summary>
   ''' The application object must be set before InitForm, because InitForm reads the registry and
   ''' database through it.
   ''' </summary>
   Public Sub New(ByVal Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
      ' Dieser Aufruf ist für den Designer erforderlich.
      InitializeComponent()

      ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
      _App = Application
      InitForm()
   End Sub

   ''' <summary>
   ''' Shared by all wizard pages; closing with Cancel tells the caller to ignore the properties.
   ''' </summary>
   Private Sub WizardControlPage1_CancelClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Page_Begründung.CancelClick, Page_Auswahl.CancelClick, Page_FileName.CancelClick
      Me.DialogResult = Windows.Forms.DialogResult.Cancel
      Me.Close()
   End Sub

   ''' <summary>
   ''' Only reachable from the last page, after BeforeNext has already checked the file name.
   ''' </summary>
   Private Sub WizardControlPage3_FinishClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Page_Begründung.FinishClick

     With _App.NetObjects.Registry
       ' Einstellungen speichern
       .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "GrundAbweichung", txtGrundAbweichung.Value)
       ' Integers are stored as text; InitForm reads them back through CInt, so a 0 saved here
       ' restores as "no selection".
       .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ID_Art", CStr(ID_Art))
       .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Year", CStr(Year))
       .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "BioGeoRegion", CStr(BioReg))
       .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Filename", Filename)
       ' Stored as "1"/"0" because InitForm reads it back with CBool, which accepts these numeric
       ' strings.
       .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "OnlyBundesmonitoring", IIf(OnlyBundesmonitoring, "1", "0"))

       Me.DialogResult = Windows.Forms.DialogResult.OK
       Me.Close()
     End With

   End Sub

    ''' <summary>
    ''' Order matters: the species and year controls need their lists and values before the final
    ''' UpdateAnzahlFlaechen call can count sites or build the file name.
    ''' </summary>
    Private Sub InitForm()
      Dim Aktjahr As Integer
      Dim V_von As Integer
      Dim v_bis As Integer

      ' Set before any control value changes, so filling the combos does not start one query per
      ' change.
      _IsLoading = True
      With WizardControl

        .CancelButton.Text = "&Abbrechen"
        .FinishButton.Text = "&Fertigstellen"
        .NextButton.Text = "&Weiter"
        .BackButton.Text = "&Zurück"

      End With

      With _App.NetObjects.Registry
         ' Einstellungen auslesen
         txtFileName.Value = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "FileName", "")
         txtGrundAbweichung.Value = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "GrundAbweichung", "")

         ' The CInt/CStr round trip turns the stored text into a plain integer string before
         ' CheckCombo loads the species list and selects it.
         CheckCombo(txtArt, CStr(CInt(.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ID_Art", "0"))))
         chkBundesmonitoring.Checked = CBool(.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "OnlyBundesmonitoring", "0"))

         ' Berichtszeiträume eintragen
         cboJahr.Clear()
         cboJahr.IsSorted = True
         ' Period numbers from 3 up to the period that contains the current year are listed; if sp
         ' is below 3 the combo stays empty.
         Dim sp As Integer = _App.NetObjects.Functions.GetFFHDataPeriodNumber(Now.Year)
         Dim a As Integer = 3

       Do While a <= sp
         V_von = _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(a)
         v_bis = _App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(a)
         ' Each item's key is the period's end year. For example, start 2012 and end 2017 give key
         ' 2017 with the label "2013 bis 2018". The Year property therefore returns an end year.
         cboJahr.AddItem(v_bis, CStr(V_von + 1) & " bis " & CStr(v_bis + 1))
         ' If no listed period contains the current year, Aktjahr stays 0 and the default year
         ' selects nothing; if several do, the last one wins.
         If V_von <= Now.Year And v_bis >= Now.Year Then Aktjahr = v_bis
         a = a + 1
       Loop

      ' The saved year wins over the current period; Aktjahr is only the default when nothing is
      ' stored.
      cboJahr.Value = CStr(CInt(.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Year", CStr(Aktjahr))))
     End With
      ' With IsSorted set, the combo orders the entries itself; the keys are what BioReg compares
      ' against eGeometrys values.
      With cboBioGeoRegion
         .Clear()
         .IsSorted = True
         .AddItem(0, "- keine Auswahl -")
         .AddItem(1, "Alpin")
         .AddItem(3, "Atlantisch")
         .AddItem(2, "Kontinental")
         .Value = CStr(CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "BioGeoRegion", CStr(clsData.eGeometrys.None))))
      End With

      ' One explicit refresh after loading, since the handlers ignore the changes made above.
      UpdateAnzahlFlaechen()

      _IsLoading = False
    End Sub

    ''' <summary>
    ''' Recomputes the number of sites that match species, period, federal flag and region, then
    ''' replaces txtFileName with the default name in the same folder. Called on load, on every
    ''' selection change and when leaving the selection page.
    ''' </summary>
    Private Sub UpdateAnzahlFlaechen()
      Dim sb As New System.Text.StringBuilder
      Dim ds As DataSet
      Dim Count As Integer = 0

      ' Aktuelle Auswahl
      txtSichprobenflaechen.Value = "keine Untersuchungsgebiete"
      ' An early exit leaves the "none" text and keeps the current file name untouched.
      If ID_Art = 0 Then Exit Sub
      If Year = 0 Then Exit Sub
      If BioReg = clsData.eGeometrys.None Then Exit Sub

      ' Anzahl Stichprobenflächen
      sb.Append("SELECT xWGS84 AS xWGS84, yWGS84 AS yWGS84, ID_Ort_FFH_BFN AS ID_Ort_FFH_BFN FROM tblGeometrie ")
      ' The WHERE clause below requires a matching Ortstyp row, so this outer join only keeps
      ' sites of that type.
      sb.Append("LEFT OUTER JOIN tblGeometrieOrtstypen ON tblGeometrie.GUID_Ort=tblGeometrieOrtstypen.GUID_Ort AND tblGeometrieOrtstypen.ID_Ortstyp=" & (12).ToString & " ")
      sb.Append("LEFT OUTER JOIN tblGeometrieDetails ON tblGeometrie.GUID_Ort=tblGeometrieDetails.GUID_Ort AND tblGeometrieDetails.ID_Zusatzinfo=42 ")
      sb.Append("WHERE NOT tblGeometrieOrtstypen.GUID_Ort IS NULL AND tblGeometrie.ID_Art_FFH_BfN=" & ID_Art & " AND ")
      ' The helper supplies the name of the flag column for the period that Year falls in; only
      ' sites flagged 1 there are counted.
      sb.Append(_App.NetObjects.Functions.GetFFHDataPeriodNumberFlagField(Year) & "=1 ")
      sb.Append("AND NOT tblGeometrie.ID_Ort_FFH_BfN IS NULL AND tblGeometrie.ID_Ort_FFH_BfN <> '' ")

      ' Requiring ID_Referenz=1 on the details join also drops sites that have no details row at
      ' all.
      If OnlyBundesmonitoring Then
         sb.Append("AND tblGeometrieDetails.ID_Referenz=1 ")

      End If

      ds = _App.Database.GetDataset(sb.ToString)
      Dim BioregStr As String
      Dim BioRegENum As clsData.eGeometrys

      ' The region is decided per row in client code, from the site ID text or else from
      ' coordinates, because the query itself does not filter by region.
      For Each r As DataRow In ds.Tables(0).Rows

         BioRegENum = clsData.eGeometrys.None
         BioregStr = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(r.Item("ID_Ort_FFH_BFN"), ""))

         ' CDbl throws on DBNull, so a site whose ID names no region needs both coordinates.
         Dim x As Double
         Dim y As Double



         ' The checks run in sequence, so an ID containing several tokens ends with the last
         ' match; "KON" beats "ATL", which beats "ALP".
         If BioregStr.ToUpper.Contains("ALP") Then BioRegENum = clsData.eGeometrys.Alpin
         If BioregStr.ToUpper.Contains("ATL") Then BioRegENum = clsData.eGeometrys.Atlantisch
         If BioregStr.ToUpper.Contains("KON") Then BioRegENum = clsData.eGeometrys.Kontinental

         ' Only IDs without a region token fall back to the coordinate lookup.
         If BioRegENum = clsData.eGeometrys.None Then
            x = CDbl(r.Item("xWGS84"))
            y = CDbl(r.Item("yWGS84"))
            BioRegENum = _App.NetObjects.Functions.GetFFHBioReg(x, y)
         End If
         ' Only rows whose region equals the combo selection are counted, so "- keine Auswahl -"
         ' never gets this far.
         If BioRegENum = BioReg Then Count += 1

      Next

      ' The string cases convert to Integer for the comparison, so Count 0 gives "keine
      ' Untersuchungsgebiete", 1 the singular and 5 gives "5 Untersuchungsgebiete".
      Select Case Count
         Case "0"
            txtSichprobenflaechen.Value = "keine Untersuchungsgebiete"

         Case "1"
            txtSichprobenflaechen.Value = "1 Untersuchungsgebiet"

         Case Else
            txtSichprobenflaechen.Value = CStr(Count) & " Untersuchungsgebiete"
      End Select

      ' Default Dateiname
      sb.Clear()
      ' Example: Monitoring_<species code>_<taxon type>_BY.xml for Bayern; the code and type come
      ' from the application helpers for the chosen species.
      sb.Append("Monitoring_")
      sb.Append(_App.NetObjects.Functions.GetFFHBFNArtCode(_App, ID_Art) & "_")
      sb.Append(_App.NetObjects.Functions.GetFFHBFNTaxTyp(_App, ID_Art) & "_")

      Dim String_MK As String

      ' Maps the configured federal state to its two-letter code in the file name; any other value
      ' gives "TEMP".
      Select Case _App.System.Bundesland
         Case BaseClasses.Enums.eBundeslaender.Baden_Württemberg
            String_MK = "BW"
         Case BaseClasses.Enums.eBundeslaender.Bayern
            String_MK = "BY"
         Case BaseClasses.Enums.eBundeslaender.Berlin
            String_MK = "BE"
         Case BaseClasses.Enums.eBundeslaender.Brandenburg
            String_MK = "BB"
         Case BaseClasses.Enums.eBundeslaender.Bremen
            String_MK = "HB"
            BioRegENum = clsData.eGeometrys.Atlantisch
         Case BaseClasses.Enums.eBundeslaender.Hessen
            String_MK = "HE"
            BioRegENum = clsData.eGeometrys.Kontinental
         Case BaseClasses.Enums.eBundeslaender.Hamburg
            String_MK = "HH"
            BioRegENum = clsData.eGeometrys.Atlantisch
         Case BaseClasses.Enums.eBundeslaender.Mecklenburg_Vorpommern
            String_MK = "MV"
         Case BaseClasses.Enums.eBundeslaender.Niedersachsen
            String_MK = "NI"
         Case BaseClasses.Enums.eBundeslaender.Nordrhein_Westfalen
            String_MK = "NW"
         Case BaseClasses.Enums.eBundeslaender.Rheinland_Psfalz
            String_MK = "RP"
         Case BaseClasses.Enums.eBundeslaender.Schleswig_Holstein
            String_MK = "SH"
         Case BaseClasses.Enums.eBundeslaender.Saarland
            String_MK = "SL"
         Case BaseClasses.Enums.eBundeslaender.Sachsen
            String_MK = "SN"
            BioRegENum = clsData.eGeometrys.Kontinental
         Case BaseClasses.Enums.eBundeslaender.Sachsen_Anhalt
            String_MK = "ST"
         Case BaseClasses.Enums.eBundeslaender.Thüringen
            String_MK = "TH"
            BioRegENum = clsData.eGeometrys.Kontinental
         Case BaseClasses.Enums.eBundeslaender.Allwg
            String_MK = "AW"

         Case Else
            String_MK = "TEMP"

      End Select

      sb.Append(String_MK & ".xml")

      ' Dateiname am Speicherort sicherstellen, default ist der Desktop
      Dim BasePfad As String
      Dim FFHPfad As String

      ' An empty box means no folder is known yet, so the default name lands on the desktop.
      If txtFileName.Value = "" Then
         BasePfad = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
      Else
         ' GetDirectoryName returns Nothing for a root path such as "C:\", and If() then falls
         ' back to the root itself.
         BasePfad = If(System.IO.Path.GetDirectoryName(txtFileName.Value), System.IO.Path.GetPathRoot(txtFileName.Value))
      End If

      ' GetDirectoryName returns "C:\" for a root file but "C:\Daten" otherwise, so the separator
      ' is added only when missing. A bare name with no folder yields "" and stays without one.
      If BasePfad <> "" AndAlso BasePfad.EndsWith("\") = False Then BasePfad = BasePfad & "\"
      FFHPfad = BasePfad & sb.ToString

      ' This overwrites any name the user typed; only the folder survives each update.
      txtFileName.Value = FFHPfad

    End Sub

    ''' <summary>
    ''' Only acts when Control is txtArt; any other control is ignored. It loads the species list
    ''' into the filter box if needed and then selects sValue.
    ''' </summary>
    Private Sub CheckCombo(ByVal Control As Object, ByVal sValue As String)
      Dim AHListColumn As New List(Of String)()
      Dim strDisplay As String = ""

      If Control Is txtArt Then
        strDisplay = "Art_User_Display"
        ' An empty value becomes "0", the same key the species property reports as "not chosen".
        If sValue.Trim() = "" Then sValue = "0"

        ' The full list is attached when the box has no table yet or the species cache has been
        ' dropped; otherwise the existing table is reused and only its values are cleared.
        If (txtArt.DataTable Is Nothing) Or (_App.NetObjects.ComboBoxDatasets.InCache(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.eArt) = False) Then
          With txtArt
            AHListColumn.Clear()
            AHListColumn.Add(strDisplay)
            .Type = Standard.Controls.FilterTextBox.eType.OnlyCompleteSelectAllowed

            .OwnerForm = Me.ParentForm

            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.eArt, True, 0, BaseClasses.clsEnums.eAddInType.None, ""), strDisplay,
                          CStr(_App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.eArt)),
                          AHListColumn)

            .IsShowAllIfOnlyOneLeft = True
          End With
        Else
          AHListColumn.Clear()
          AHListColumn.Add(strDisplay)
          txtArt.VisibleColumns = AHListColumn
          _App.NetObjects.ComboBoxDatasets.ClearValues(txtArt.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.eArt)
        End If
        If txtArt.DisplayMember <> strDisplay Then txtArt.DisplayMember = strDisplay
        With txtArt
          ' Refresh runs before Value is set, so the selection is looked up in current data.
          If .MustRefresh Then .Refresh()
          .Value = sValue.ToString
        End With
      End If
    End Sub

    ''' <summary>
    ''' Lets the user pick the target file. The starting folder comes from the last file saved
    ''' through this dialog, not from the text box.
    ''' </summary>
    Private Sub txtFileName_ButtonClick() Handles txtFileName.ButtonClick
      Using dlgSaveFile As New SaveFileDialog()
      Dim dyvioFileInfo As FileInfo
      Dim strPath As String

      ' Set filter options and filter index.
      With dlgSaveFile
        .Filter = "FFH-Monitoring-Export-Dateien|*.xml"
        .FilterIndex = 1

        ' Only the folder of the remembered path is used; an empty setting leaves InitialDirectory
        ' empty.
        strPath = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveFFHXML", "")
        If strPath <> "" Then
          dyvioFileInfo = New FileInfo(strPath)
          strPath = dyvioFileInfo.DirectoryName
        End If
        .InitialDirectory = strPath

        .Title = "FFH-Monitoring-Export"
        .CheckPathExists = True
        .RestoreDirectory = True
        .DefaultExt = "*.xml"

        ' On cancel, neither the registry nor the text box changes.
        If .ShowDialog(Me) <> DialogResult.OK Then  'aborted by user
          Exit Sub
        Else
          strPath = .FileName
          If strPath = "" Then Exit Sub  'no file specified (should not happen)
        End If

        ' save in registry
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveFFHXML", strPath)
      End With

      ' Setting the box does not trigger UpdateAnzahlFlaechen, so the chosen name stays until the
      ' next selection change replaces it.
      txtFileName.Value = strPath
      End Using

    End Sub
   ''' <summary>
   ''' Runs before the wizard moves forward; setting e.Cancel keeps the current page.
   ''' </summary>
   Private Sub WizardControl_BeforeNext(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeNext
      Select Case WizardControl.SelectedPage.Name
        Case Page_Auswahl.Name
          ' Leaving the selection page refreshes the count and the default file name before the
          ' file name page shows.
          UpdateAnzahlFlaechen()

        Case Page_FileName.Name
          If txtFileName.Value.Trim = "" Then
            MsgBox("Bitte geben Sie einen Dateinamen an.", MsgBoxStyle.Exclamation, _App.Version.AppTitle)
            e.Cancel = True
            Return
          End If

          ' A bare name such as "export.xml" has the directory "", which Directory.Exists rejects,
          ' so a full path is required.
          If Directory.Exists(System.IO.Path.GetDirectoryName(txtFileName.Value)) = False Then
            MsgBox("Bitte geben Sie einen gültigen Dateinamen (einschließlich Pfadangabe) an.", MsgBoxStyle.Exclamation, _App.Version.AppTitle)
            e.Cancel = True
          Else

          End If

        Case Else
          ' Page_Begründung

      End Select
    End Sub

   ''' <summary>
   ''' The ValueChanged and CheckedChanged handlers of the four selection controls share one
   ''' pattern. Each ignores changes made during InitForm and otherwise recomputes the count and
   ''' file name.
   ''' </summary>
   Private Sub cboBioGeoRegion_ValueChanged(ByVal Sender As Object) Handles cboBioGeoRegion.ValueChanged
      If _IsLoading Then Return
      UpdateAnzahlFlaechen()
   End Sub


   Private Sub txtArt_ValueChanged(ByVal Sender As Object) Handles txtArt.ValueChanged
      If _IsLoading Then Return
      UpdateAnzahlFlaechen()
   End Sub

   Private Sub cboJahr_ValueChanged(ByVal Sender As Object) Handles cboJahr.ValueChanged
      If _IsLoading Then Return
      UpdateAnzahlFlaechen()
   End Sub

   Private Sub chkBundesmonitoring_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBundesmonitoring.CheckedChanged
      If _IsLoading Then Return
      UpdateAnzahlFlaechen()
   End Sub


End Class
