' Fills and drives a wizard that empties selected MultiBaseCS databases, gathering candidates from
' INI connection strings and from the local MultiBaseCS SQL Server instance. Init runs first: it
' sets the German page texts, fills lstDataBases with items whose Tag holds a connection string,
' and restores the option checkboxes from the registry. WizardControl_BeforeNext checks each page
' before it is left; on the database page it connects to every checked database to fill
' txtDataBase and collect existing picture directories into _DocumentPaths. The options page then
' reads _DocumentPaths to build the work list, and RefreshProperties reads txtDataBase.Value to
' show row counts of one database in GridGrouping.
Imports System.ComponentModel

Imports NORNERIO.Standard.Components
Imports ComponentFactory.Krypton.Toolkit

Imports Microsoft.SqlServer.Management.Smo
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports Syncfusion.Windows.Forms.Tools


Partial Public Class frmAssiInitDataBase
  Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

  ''' <summary>
  ''' Must run before the wizard is shown, because the later page handlers read lstDataBases, the
  ''' checkboxes and txtStammdatenFile as set here.
  ''' </summary>
  Private Sub Init()

    ' Flags from the service scan below; ServerIsRunning starts True so that only a found service
    ' in a stopped or pausing state turns it off.
    Dim ServerExist As Boolean = False
    Dim ServerIsRunning As Boolean = True
    Dim ServerDisplayName As String = ""

#Region " Wortlaute "
    CType(Page_SelectDataBase, WizardPage).Title = "MultiBaseCS Datenbank initialisieren"
    CType(Page_SummaryDB, WizardPage).Title = "MultiBaseCS Datenbank initialisieren"
    CType(Page_Optionen, WizardPage).Title = "MultiBaseCS Datenbank initialisieren"
    CType(Page_Result, WizardPage).Title = "MultiBaseCS Datenbank initialisieren"
    CType(Page_Summary, WizardPage).Title = "MultiBaseCS Datenbank initialisieren"

    Page_SelectDataBase.Description = "Legen Sie hier fest, welche Datenbanken Sie initialisieren möchten."
    Page_SummaryDB.Description = "Prüfen Sie hier, dass die Datenbanken keine benötigten Daten mehr enthalten."
    Page_Optionen.Description = "Legen Sie hier weitere Optionen für das Initialisieren der Datenbanken fest."
    Page_Summary.Description = "Prüfen Sie den Arbeitsumfang für das Initialisieren der Datenbanken."
    Page_Result.Description = "MultiBaseCS Datenbanken initialisieren"

    grpSelectDataBase.ValuesPrimary.Heading = "Zu initialisierende Datenbanken festlegen"
    grpSummaryDB.ValuesPrimary.Heading = "Eigenschaften der zu initialisierenden Datenbanken"
    grpOptionen.ValuesPrimary.Heading = "Weitere Optionen"
    grpSummary.ValuesPrimary.Heading = "Arbeitsumfang"
    grpResult.ValuesPrimary.Heading = "Ergebnis"
#End Region

    ' Stays False (the Boolean default) unless one of the two SQL Server passes below finishes its
    ' whole loop.
    Dim Successfull As Boolean

    With WizardControl
      .CancelButton.Text = "&Abbrechen"
      .FinishButton.Text = "&Fertigstellen"
      .NextButton.Text = "&Weiter"
      .BackButton.Text = "&Zurück"
    End With

    lblProgress.Text = ""

    ' INI entries are listed first, so their count becomes the fixed prefix that ItemCount guards
    ' later.
    If _App.Version.INIFileData.ConnectionStrings.Count > 0 Then
      With lstDataBases
        .Items.Clear()

        For Each DataBaseKey As String In _App.Version.INIFileData.ConnectionStrings.Keys
          ' Entries with a blank connection string or blank key are skipped, and so is the
          ' database the application has open now, first by a case-insensitive text match and then
          ' by IsCnnStringEqual.
          If _App.Version.INIFileData.ConnectionStrings(DataBaseKey).ConnectionString.Trim = "" Then Continue For
          If DataBaseKey.Trim = "" Then Continue For
          If _App.Version.INIFileData.ConnectionStrings(DataBaseKey).ConnectionString.Trim.ToLower = _App.Database.ConnectionString.Trim.ToLower Then Continue For

          ' The visible text marks the source; the Tag carries the raw connection string that
          ' every later step connects with.
          Dim lstItem As New KryptonListItem(DataBaseKey & " (INI-Datei)")
          lstItem.Tag = _App.Version.INIFileData.ConnectionStrings(DataBaseKey).ConnectionString
          If _App.NetObjects.Access.IsCnnStringEqual(lstItem.Tag.ToString, _App.Database.ConnectionString) Then Continue For
          .Items.Add(lstItem)
        Next

      End With
    End If

    Dim Services As ServiceProcess.ServiceController() = {}
    Try : Services = ServiceProcess.ServiceController.GetServices() : Catch ex As NotImplementedException : End Try ' Mono on Linux lists no Windows services.
    ' Only the service whose display name matches "SQL Server (MultiBaseCS)" regardless of case is
    ' taken, and the loop stops at the first match.
    For Each Service As ServiceProcess.ServiceController In Services
      If Service.DisplayName.Trim.ToUpper = "SQL Server (MultiBaseCS)".Trim.ToUpper Then

        ServerDisplayName = Service.ServiceName
        ServerExist = True
        ' Running, StartPending and ContinuePending leave ServerIsRunning True; the four listed
        ' states count as not running.
        Select Case Service.Status
          Case ServiceProcess.ServiceControllerStatus.Stopped, ServiceProcess.ServiceControllerStatus.StopPending, ServiceProcess.ServiceControllerStatus.PausePending, ServiceProcess.ServiceControllerStatus.Paused
            ServerIsRunning = False
        End Select

        Exit For
      End If
    Next

    Dim SQLServer As Server
    Dim Database As Microsoft.SqlServer.Management.Smo.Database

    If ServerExist Then
      ' A stopped service is only started if the user agrees; the database scan below runs either
      ' way and fails into the fallback if the server is still down.
      If Not ServerIsRunning Then
        If MessageBox.Show("Der Dienst «SQL Server (MultiBaseCS)» wird derzeit nicht ausgeführt." & vbCrLf & vbCrLf & "Möchten Sie, dass MultiBaseCS versucht, den Dienst zu starten?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
          ' ServerDisplayName holds the ServiceName taken above, not the display name.
          clsGlobalFunctions.StartService(ServerDisplayName)
        End If
      End If

      ' Remembers how many INI items are listed so that a failed pass can remove just the items it
      ' added.
      Dim ItemCount As Integer = lstDataBases.Items.Count
      Try

        ' The target is the named instance MultiBaseCS on this machine, first tried with the sa
        ' login.
        SQLServer = New Server(System.Environment.MachineName & "\MultiBaseCS")
        With SQLServer.ConnectionContext
          .LoginSecure = False
          .Login = "sa"
          .Password = "<sa-password>"
        End With

        ' A database is offered only if it is accessible, has a non-blank name and contains a
        ' table named MultiBaseCS; the two known names get a descriptive label, any other keeps
        ' its own name.
        For Each Database In SQLServer.Databases
          If Not Database.IsAccessible Then Continue For
          If Database.Name.Trim = "" Then Continue For
          If Not Database.Tables.Contains("MultiBaseCS") Then Continue For
          If Database.Tables.Contains("MultiBaseCS_Home") And Database.Name.Trim = "MultiBaseCS_Home" Then
            ' Each branch builds the same SQLOLEDB connection string for the home user login and
            ' skips the database when it matches the open one, so the current database can never
            ' be picked for emptying.
            If ("Provider=SQLOLEDB.1;Password=<home-user-password>;User ID=MultiBaseCS_HomeUser;Initial Catalog=" & Database.Name.Trim & ";Data Source=Localhost\MultiBaseCS").Trim.ToLower = _App.Database.ConnectionString.Trim.ToLower Then Continue For
            Dim lstItem As New KryptonListItem("MultiBaseCS Home-Datenbank (Lokaler SQL-Server)")
            lstItem.Tag = "Provider=SQLOLEDB.1;Password=<home-user-password>;User ID=MultiBaseCS_HomeUser;Initial Catalog=" & Database.Name.Trim & ";Data Source=Localhost\MultiBaseCS"
            If _App.NetObjects.Access.IsCnnStringEqual(lstItem.Tag.ToString, _App.Database.ConnectionString) Then Continue For
            lstDataBases.Items.Add(lstItem)
          ElseIf Database.Tables.Contains("MultiBaseCS_BirdBaseBeringer") And Database.Name.Trim = "MultiBaseCS_BirdBaseBeringer" Then
            If ("Provider=SQLOLEDB.1;Password=<home-user-password>;User ID=MultiBaseCS_HomeUser;Initial Catalog=" & Database.Name.Trim & ";Data Source=Localhost\MultiBaseCS").Trim.ToLower = _App.Database.ConnectionString.Trim.ToLower Then Continue For
            Dim lstItem As New KryptonListItem("MultiBaseCS BirdBase-Beringer-Datenbank (Lokaler SQL-Server)")
            lstItem.Tag = "Provider=SQLOLEDB.1;Password=<home-user-password>;User ID=MultiBaseCS_HomeUser;Initial Catalog=" & Database.Name.Trim & ";Data Source=Localhost\MultiBaseCS"
            If _App.NetObjects.Access.IsCnnStringEqual(lstItem.Tag.ToString, _App.Database.ConnectionString) Then Continue For
            lstDataBases.Items.Add(lstItem)
          Else
            If ("Provider=SQLOLEDB.1;Password=<home-user-password>;User ID=MultiBaseCS_HomeUser;Initial Catalog=" & Database.Name.Trim & ";Data Source=Localhost\MultiBaseCS").Trim.ToLower = _App.Database.ConnectionString.Trim.ToLower Then Continue For
            Dim lstItem As New KryptonListItem(Database.Name & " (Lokaler SQL-Server)")
            lstItem.Tag = "Provider=SQLOLEDB.1;Password=<home-user-password>;User ID=MultiBaseCS_HomeUser;Initial Catalog=" & Database.Name.Trim & ";Data Source=Localhost\MultiBaseCS"
            If _App.NetObjects.Access.IsCnnStringEqual(lstItem.Tag.ToString, _App.Database.ConnectionString) Then Continue For
            lstDataBases.Items.Add(lstItem)
          End If


        Next

        ' Reached only if enumeration finishes without an exception; any exception leaves
        ' Successfull False and triggers the second pass.
        Successfull = True
      Catch ex As Exception
      End Try

      ' Rolls back a partly filled list, for example 3 INI items plus 2 server items added before
      ' a failure: the loop removes items until the count is back to 3, so the retry cannot
      ' produce duplicates.
      If Not Successfull Then
        While lstDataBases.Items.Count > ItemCount
          lstDataBases.Items.RemoveAt(lstDataBases.Items.Count - 1)
        End While
        Try
          ' Second attempt with the MultiBaseCS_HomeUser login; it applies the same table filters
          ' but checks for the open database only through IsCnnStringEqual.
          SQLServer = New Server(System.Environment.MachineName & "\MultiBaseCS")
          With SQLServer.ConnectionContext
            .LoginSecure = False
            .Login = "MultiBaseCS_HomeUser"
            .Password = "<home-user-password>"
          End With

          For Each Database In SQLServer.Databases
            If Not Database.IsAccessible Then Continue For
            If Database.Name.Trim = "" Then Continue For
            If Not Database.Tables.Contains("MultiBaseCS") Then Continue For

            If Database.Tables.Contains("MultiBaseCS_Home") And Database.Name.Trim = "MultiBaseCS_Home" Then
              Dim lstItem As New KryptonListItem("MultiBaseCS Home-Datenbank (Lokaler SQL-Server)")
              lstItem.Tag = "Provider=SQLOLEDB.1;Password=<home-user-password>;User ID=MultiBaseCS_HomeUser;Initial Catalog=" & Database.Name.Trim & ";Data Source=Localhost\MultiBaseCS"
              If _App.NetObjects.Access.IsCnnStringEqual(lstItem.Tag.ToString, _App.Database.ConnectionString) Then Continue For
              lstDataBases.Items.Add(lstItem)
            ElseIf Database.Tables.Contains("MultiBaseCS_BirdBaseBeringer") And Database.Name.Trim = "MultiBaseCS_BirdBaseBeringer" Then
              Dim lstItem As New KryptonListItem("MultiBaseCS BirdBase-Beringer-Datenbank (Lokaler SQL-Server)")
              lstItem.Tag = "Provider=SQLOLEDB.1;Password=<home-user-password>;User ID=MultiBaseCS_HomeUser;Initial Catalog=" & Database.Name.Trim & ";Data Source=Localhost\MultiBaseCS"
              If _App.NetObjects.Access.IsCnnStringEqual(lstItem.Tag.ToString, _App.Database.ConnectionString) Then Continue For
              lstDataBases.Items.Add(lstItem)
            Else
              Dim lstItem As New KryptonListItem(Database.Name & " (Lokaler SQL-Server)")
              lstItem.Tag = "Provider=SQLOLEDB.1;Password=<home-user-password>;User ID=MultiBaseCS_HomeUser;Initial Catalog=" & Database.Name.Trim & ";Data Source=Localhost\MultiBaseCS"
              If _App.NetObjects.Access.IsCnnStringEqual(lstItem.Tag.ToString, _App.Database.ConnectionString) Then Continue For
              lstDataBases.Items.Add(lstItem)
            End If
          Next

          ' Nothing reads Successfull after this point, and an exception here just leaves the list
          ' with the INI items only.
          Successfull = True

        Catch ex As Exception
        End Try
      End If

    End If

    ' Settings are stored as strings; the default "0" converts to False, and a stored "1" converts
    ' to True.
    chkAktivateUserManagement.Checked = CType(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "AktivateUserManagement", "0"), Boolean)
    chkUseUserFromDataBase.Checked = CType(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseUserFromDataBase", "0"), Boolean)
    chkUseUserSQLFromDataBase.Checked = CType(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseUserSQLFromDataBase", "0"), Boolean)
    chkClearDokuments.Checked = CType(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ClearDokuments", "0"), Boolean)
    chkClearDokumentsDataBase.Checked = CType(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ClearDokumentsDataBase", "0"), Boolean)
    chkImportStammdatenFromFile.Checked = CType(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ImportStammdatenFromFile", "0"), Boolean)
    ' The master-data file path is restored as text; it is checked only when the options page is
    ' left.
    txtStammdatenFile.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "StammdatenFile", "")

  End Sub

  ''' <summary>
  ''' Cancel on Page_SummaryDB closes the form with DialogResult.Cancel so that the caller can tell
  ''' it from a finish.
  ''' </summary>
  Private Sub WizardControlPage1_CancelClick(sender As Object, e As EventArgs) Handles Page_SummaryDB.CancelClick

    Me.DialogResult = DialogResult.Cancel
    Me.Close()

  End Sub


  ''' <summary>
  ''' Finish on Page_SummaryDB closes with DialogResult.OK.
  ''' </summary>
  Private Sub WizardControlPage1_FinishClick(sender As Object, e As EventArgs) Handles Page_SummaryDB.FinishClick

    Me.DialogResult = DialogResult.OK
    Me.Close()

  End Sub

  ''' <summary>
  ''' Shows key row counts and the configured picture directory of the database in
  ''' txtDataBase.Value, so the user can see what would be lost before emptying it.
  ''' </summary>
  Private Sub RefreshProperties()
    Dim Properties As clsPropertiesDataTable
    Dim Objekt As Object
    Dim sTemp As String = ""

    Properties = New clsPropertiesDataTable

    ' Without a selected database, or when the connection below returns Nothing, the method
    ' returns before touching the grid, which keeps its previous content.
    If txtDataBase.Value = "" Then Exit Sub

    Objekt = _App.NetObjects.Access.ConnectDataBase_ConnectionString(txtDataBase.Value, False)

    If Objekt Is Nothing Then Exit Sub

    ' Each entry counts all rows of one table on the open connection with the application's
    ' command timeout, formatted with thousands separators.
    Properties.AddItem("Anzahl Beobachtungen", clsGlobalFunctions.FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(Objekt, "*", "tblDaten", "", _App.Database.CommandTimeOut, Nothing, False)))
    Properties.AddItem("Anzahl Beobachtungen (im Papierkorb)", clsGlobalFunctions.FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(Objekt, "*", "tblTrash", "", _App.Database.CommandTimeOut, Nothing, False)))
    Properties.AddItem("Anzahl Zusatzfelder", clsGlobalFunctions.FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(Objekt, "*", "tblDetails", "", _App.Database.CommandTimeOut, Nothing, False)))
    Properties.AddItem("Anzahl Orte und Gebiete", clsGlobalFunctions.FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(Objekt, "*", "tblGeometrie", "", _App.Database.CommandTimeOut, Nothing, False)))
    Properties.AddItem("Anzahl Ortsdetails", clsGlobalFunctions.FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(Objekt, "*", "tblGeometrieDetails", "", _App.Database.CommandTimeOut, Nothing, False)))
    Properties.AddItem("Anzahl FFH-Bewertungen (Arten)", clsGlobalFunctions.FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(Objekt, "*", "tblFFHBewertung", "", _App.Database.CommandTimeOut, Nothing, False)))
    Properties.AddItem("Anzahl FFH-Bewertungen (LRT)", clsGlobalFunctions.FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(Objekt, "*", "tblFFHLRTBewertung", "", _App.Database.CommandTimeOut, Nothing, False)))
    Properties.AddItem("Anzahl Atlanten", clsGlobalFunctions.FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(Objekt, "*", "tblAtlas", "", _App.Database.CommandTimeOut, Nothing, False)))
    Properties.AddItem("Anzahl Beobachter", clsGlobalFunctions.FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(Objekt, "*", "tblBeobachter", "", _App.Database.CommandTimeOut, Nothing, False)))
    Properties.AddItem("Anzahl Herkünfte", clsGlobalFunctions.FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(Objekt, "*", "tblHerkunft", "", _App.Database.CommandTimeOut, Nothing, False)))
    Properties.AddItem("Anzahl Sammlungen", clsGlobalFunctions.FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(Objekt, "*", "tblSammlung", "", _App.Database.CommandTimeOut, Nothing, False)))

    sTemp = ""
    ' The directory comes from the Wert column of the tblParameter row with ID_Parameter 57, and
    ' is read only when table and column exist, so older databases without them show the
    ' placeholder text.
    If _App.NetObjects.Access.ExistTable(Objekt, "tblParameter", Nothing, False) Then
      If _App.NetObjects.Access.ExistField(Objekt, "tblParameter", "Wert", Nothing) Then sTemp = CStr(clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(Objekt, "Wert", "tblParameter", "ID_Parameter=" & CStr(57), 30, Nothing, True), ""))
    End If
    If sTemp.Trim = "" Then sTemp = "[kein Bilderverzeichnis in der Datenbank konfiguriert]"
    Properties.AddItem("Bilderverzeichnins", sTemp)
    ' The connection is closed before binding, since the grid only needs the filled DataTable.
    _App.NetObjects.Access.CloseConnection(Objekt, True)

    GridGrouping.SetDataSource(Properties.DataTable, True, True)
    ' The fixed widths of 200 and 323 pixels make up 523 pixels together, and scrolling is turned
    ' off, so the two columns are meant to fit the grid without scrolling.
    GridGrouping.TableDescriptor.Columns(0).Width = 200
    GridGrouping.TableDescriptor.Columns(1).Width = 323
    GridGrouping.TableControl.HScrollBar.Enabled = False
    GridGrouping.TableControl.VScrollBar.Enabled = False
  End Sub

  ''' <summary>
  ''' Validates the page being left; setting e.Cancel keeps the wizard on that page, and every error
  ''' path exits right after the message.
  ''' </summary>
  Private Sub WizardControl_BeforeNext(sender As Object, e As CancelEventArgs) Handles WizardControl.BeforeNext
    Dim Z As Integer = 0
    Dim Objekt As Object = Nothing
    Dim sPath As String = ""
    Dim ImageBaseList As New List(Of String)

    Select Case WizardControl.SelectedPage.Name

      Case Page_SelectDataBase.Name
        If lstDataBases.CheckedItems.Count = 0 Then
          _App.ShowMsgBox_Error("Bitte wählen Sie mindestens eine zu initialisierende Datenbank aus.")
          e.Cancel = True
          Exit Sub
        End If

        ' Both collections are cleared so that going back and forward again rebuilds them from the
        ' current check marks instead of adding to old entries.
        txtDataBase.Clear()
        _DocumentPaths.Clear()

        For Each DataBase As KryptonListItem In lstDataBases.CheckedItems
          Try
            ' A connection error stops navigation and names the database, so the user can uncheck
            ' it before continuing.
            Objekt = _App.NetObjects.Access.ConnectDataBase_ConnectionString(CType(DataBase.Tag, String), False)
          Catch ex As Exception
            _App.ShowMsgBox_Error("Es konnte keine Verbindung zur Datenbank [" & DataBase.ShortText & "] hergestellt werden." & vbCrLf & vbCrLf & ex.Message & vbCrLf & vbCrLf & "Bitte entfernen Sie diese Datenbank aus der Liste der zu initialisierenden Datenbanken.")
            e.Cancel = True
            Exit Sub
          End Try

          ' txtDataBase gets one item per checked database, with the connection string as value
          ' and the list text as caption.
          txtDataBase.AddItem(DataBase.Tag, DataBase.ShortText, "", Nothing)

          sPath = ""
          If _App.NetObjects.Access.ExistTable(Objekt, "tblParameter", Nothing, False) Then
            If _App.NetObjects.Access.ExistField(Objekt, "tblParameter", "Wert", Nothing) Then sPath = CStr(clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(Objekt, "Wert", "tblParameter", "ID_Parameter=" & CStr(57), 30, Nothing, True), ""))
          End If
          ' Only directories that exist right now are collected, and a path already in
          ' _DocumentPaths is not added a second time.
          If System.IO.Directory.Exists(sPath.Trim) Then
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.Contains(_DocumentPaths, sPath.Trim, True) Then _DocumentPaths.Add(sPath.Trim)
          End If

          _App.NetObjects.Access.CloseConnection(Objekt, True)
        Next

        ' Selects the first checked database; at least one exists because the check at the top of
        ' this case returned early otherwise.
        txtDataBase.Value = CStr(txtDataBase.Items(0).Tag)

      Case Page_Optionen.Name
        If chkImportStammdatenFromFile.Checked Then
          ' The file is checked only when importing master data is enabled; otherwise the path may
          ' stay empty or invalid.
          If Not System.IO.File.Exists(txtStammdatenFile.Value.Trim) Then
            _App.ShowMsgBox_Error("Die angegebene Datei füt die Stammdaten ist nicht vorhanden." & vbCrLf & vbCrLf & "Bitte wählen Sie eine gültige Datei für die Stammdaten aus.")
            e.Cancel = True
            Exit Sub
          End If
        End If

        ' Chooses singular or plural button text from the number of checked databases.
        If lstDataBases.CheckedItems.Count > 1 Then
          cmdInitDataBase.Text = "Datenbanken initialisieren"
        Else
          cmdInitDataBase.Text = "Datenbank initialisieren"
        End If

        ' The work list is rebuilt on every pass, one line per database and one per enabled
        ' option, so it matches the final choices.
        lstWorkItems.Items.Clear()

        For Each DataBase As KryptonListItem In lstDataBases.CheckedItems
          lstWorkItems.Items.Add("Leere Datenbank: " & DataBase.ShortText)
        Next

        If chkImportStammdatenFromFile.Checked Then lstWorkItems.Items.Add("Stammdaten werden übertragen aus: " & txtStammdatenFile.Value.Trim)
        If chkUseUserFromDataBase.Checked Then lstWorkItems.Items.Add("Benutzer werden übertragen")
        If chkUseUserSQLFromDataBase.Checked Then lstWorkItems.Items.Add("Benutzer-SQLs werden übertragen")
        If chkAktivateUserManagement.Checked Then lstWorkItems.Items.Add("Benutzerverwaltung wird aktiviert")

        ' Directories stored in the selected databases, gathered when the database page was left,
        ' are listed only when that option is checked.
        If chkClearDokumentsDataBase.Checked Then
          For Each sDocumentPath As String In _DocumentPaths
            ImageBaseList.Add(sDocumentPath)
          Next
        End If

        If chkClearDokuments.Checked Then
          ' The application's own picture directory is added only if it exists, and is skipped
          ' when it is already in the list from a database.
          sPath = _App.Parameter.PicturePath.Value
          If System.IO.Directory.Exists(sPath) Then If Not ImageBaseList.Contains(sPath.Trim) Then ImageBaseList.Add(sPath.Trim)
        End If

        For Each sImagePath As String In ImageBaseList
          lstWorkItems.Items.Add("Verzeichnis wird geleert: " & sImagePath)
        Next
    End Select

  End Sub

  ''' <summary>
  ''' Opens a file picker for the master-data source; it does nothing while importing from a file is
  ''' switched off.
  ''' </summary>
  Private Sub txtStammdatenFile_ButtonClick(Sender As Object) Handles txtStammdatenFile.ButtonClick
    Dim dlgOpen As New OpenFileDialog
    Dim InitDir As String = ""

    If chkImportStammdatenFromFile.Checked = False Then Exit Sub

#Region " Show OpenFiledialog  "

    With dlgOpen
      ' The registry stores the last chosen file, so the dialog opens in that file's folder; with
      ' no stored file the initial directory stays empty.
      InitDir = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastImportFile", "")
      If InitDir <> "" Then
        Dim oFile As New System.IO.FileInfo(InitDir)
        InitDir = oFile.DirectoryName
      End If
      .InitialDirectory = InitDir

      .Filter = "MultiBaseCS Datenbanken|*.mbce;*.mbcs;*.mbcx;*.mbcex;*.udl;*.xml"
      .FilterIndex = 1
      .Title = "MultiBaseCS-Datenbank auswählen"
      .CheckPathExists = True
      .RestoreDirectory = False
      .CheckFileExists = True
      .Multiselect = False

      ' A cancelled dialog or an empty file name leaves both the registry and the text box
      ' unchanged.
      If Not (.ShowDialog() = DialogResult.OK) Then Exit Sub
      InitDir = .FileName
      If InitDir = "" Then Exit Sub

      ' The chosen file is saved before it is shown, so the next call starts in its folder.
      _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastImportFile", InitDir)
      txtStammdatenFile.Value = InitDir
    End With
#End Region

  End Sub

End Class
