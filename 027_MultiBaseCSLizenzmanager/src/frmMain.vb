' Main window of a license manager that connects a clsDataBaseLicense object to a license
' database, shows its status in a text box and offers ribbon commands to change the connection,
' create tables, import and export license data, refresh the license, set the proxy and open help.
' The constructor builds the ribbon, then picks the connection from the INI connection string or
' else the registry, and runs CheckDataBaseStatus. Every ribbon button calls Menu_Clicked, which
' dispatches by the clicked item's numeric Tag and always ends in RefreshButtons. The handlers
' share three fields: _LizDataBase, the _CreateTables flag that CheckDataBaseStatus sets, and the
' _LicenseConnectionSource label that is printed in the status text. Messages from the handlers
' and from the database object's ShowLicenseMessage event all go through AddMessage, which appends
' them to txtDataBaseStatus.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.Xml
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.KryptonEx
Public Class frmMain
  ''' <summary>
  ''' Caption for the task dialogs opened by the command handlers.
  ''' </summary>
  Private Const cAppTitle = "MultiBaseCS Lizenzmanager"
  ''' <summary>
  ''' Supplies the version numbers, the INI file data with the default license connection string,
  ''' and the Oracle error translation used in ShowErrorMessage.
  ''' </summary>
  Private WithEvents _App As New clsApplication
  ''' <summary>
  ''' Declared WithEvents so that _LizDataBase_ShowMessage receives its ShowLicenseMessage event. It
  ''' stays Nothing if its constructor throws, and RefreshButtons then keeps all
  ''' connection-dependent buttons disabled.
  ''' </summary>
  Private WithEvents _LizDataBase As clsDataBaseLicense = Nothing
    ''' <summary>
    ''' Source of the 32- and 16-pixel button images used in CreateRibbon.
    ''' </summary>
    Private _Res As New clsRessourcen
    ''' <summary>
    ''' Used only by RefreshButtons to find the ribbon buttons again by their menu constant.
    ''' </summary>
    Private _Ribbon As New clsRibbon
  ''' <summary>
  ''' True only while the latest CheckDataBaseStatus or CreateTables call found the required
  ''' structure missing. RefreshButtons uses it as the enabled state of the create-structure button.
  ''' </summary>
  Private _CreateTables As Boolean = False
  ''' <summary>
  ''' Human-readable origin of the current connection. It is set whenever a connection is applied
  ''' and printed as the first line of the status report.
  ''' </summary>
  Private _LicenseConnectionSource As String = ""

  ''' <summary>
  ''' Builds the UI first and connects to the database second. Every failure is reported in the
  ''' status box or dropped, so the form opens even without a usable license database.
  ''' </summary>
  Public Sub New()
    InitializeComponent()
    ' Must run before the Finally block below, because RefreshButtons looks up the buttons that
    ' CreateRibbon adds.
    CreateRibbon()

    '-------------------------------------------------------------------
    '-- Versioninformationen setzen
    '-------------------------------------------------------------------
    '-- Versionsinformation aus dem aktuellen Appversion-Objekt holen
    _App.Version.Version_Major = My.Application.Info.Version.Major
    _App.Version.Version_Minor = My.Application.Info.Version.Minor
    _App.Version.Version_Build = My.Application.Info.Version.Build
    ' Shows the assembled version from the three numbers copied out of the running assembly's
    ' version just above.
    Me.TextExtra = "Version " & _App.Version.Version
    '-------------------------------------------------------------------
    '-- Lizenz-Datenbank erstellen
    '-------------------------------------------------------------------
    Try
      '-- Datenbank erstellen
      _LizDataBase = New clsDataBaseLicense("MultiBaseCS", 400)

      '-- Connection checken und gegebenenfalls setzen
      If _App.Version.INIFileData.Default_ConnectionString_License.Trim <> "" Then
        ' A non-blank connection string in the INI file wins over the registry. The False flag
        ' here differs from the True passed by the two manual connection handlers.
        _LizDataBase.SetConnectionFromConnectionString(_App.Version.INIFileData.Default_ConnectionString_License, False)
        _LicenseConnectionSource = "INI-Datei: " & _App.Version.INIFile
      Else
        ' Without an INI connection string the registry is read, and the label records that so the
        ' status report shows where the settings came from.
        _LizDataBase.SetConnectionFromRegistry()
        _LicenseConnectionSource = "Windows-Registry"
      End If

      '-- Datenbankstatus ausgeben
      CheckDataBaseStatus()
    Catch ex As Exception
      ' Exceptions whose message contains "Fehlercode -95", "-42", "-96" or "-98" are ignored
      ' without a message. For example, "Fehlercode -42" makes the first test False, so nothing is
      ' shown, while an error without any of these codes makes both tests True and its text is
      ' written to the status box.
      If Not (ex.Message.Contains("Fehlercode -95") OrElse _
              ex.Message.Contains("Fehlercode -42") OrElse _
              ex.Message.Contains("Fehlercode -96")) AndAlso _
         Not ex.Message.Contains("Fehlercode -98") Then
        AddMessage(ex.Message)
        Exit Sub
      End If
    Finally
      ' Runs on every path, including the Exit Sub in the Catch block, so the button states always
      ' match whether a connection was made.
      RefreshButtons()
    End Try

  End Sub

  ''' <summary>
  ''' Adds three groups to the license tab: configuration, import/export and help. Each button gets
  ''' one menu constant and Menu_Clicked as its click handler.
  ''' </summary>
  Private Sub CreateRibbon()
    Dim oGroup As ComponentFactory.Krypton.Ribbon.KryptonRibbonGroup
    Dim oGroupTriple As ComponentFactory.Krypton.Ribbon.KryptonRibbonGroupTriple
    ' A separate clsRibbon instance is used only to build the controls; lookups later go through
    ' _Ribbon against Me.KryptonRibbon.
    Dim ribbon As New clsRibbon


    ' Lets both Alt and F10 toggle the keyboard access keys of the ribbon.
    Me.KryptonRibbon.RibbonShortcuts.ToggleKeyboardAccess1 = Keys.Menu
    Me.KryptonRibbon.RibbonShortcuts.ToggleKeyboardAccess2 = Keys.F10

    '----------------------------------------------------------------
    '-- Einstellungen
    '----------------------------------------------------------------
    '-- Group erstellen
    oGroup = ribbon.Control_Create_KryptonRibbonGroup(clsEnums.eMenuConstants.cRibbon_Group_Config, "Konfiguration", "", False, Nothing, True, False)

    '-- GroupTriple erstellen
    oGroupTriple = New ComponentFactory.Krypton.Ribbon.KryptonRibbonGroupTriple
    ' Equal minimum and maximum sizes keep these buttons large at every ribbon width.
    oGroupTriple.MinimumSize = ComponentFactory.Krypton.Ribbon.GroupItemSize.Large
    oGroupTriple.MaximumSize = ComponentFactory.Krypton.Ribbon.GroupItemSize.Large
    ' The menu constant passed here is also what RefreshButtons searches for and what Menu_Clicked
    ' switches on, so a button's constant must stay the same in all three places.
    ribbon.Control_Create_KryptonRibbonGroupButton(oGroupTriple, _
                                            "Lizenzdatenbank", _
                                            "festlegen (UDL)", _
                                            _Res.GetImage(eIcons32.Folder_Database), _
                                            _Res.GetImage(eIcons16.Table_Pivot), _
                                            clsEnums.eMenuConstants.cMenu_SelectDataBase, _
                                            ComponentFactory.Krypton.Ribbon.GroupButtonType.Push, _
                                            "Lizenzdatenbank auswählen", _
                                            "Lizenzdatenbank über eine Datenverknüpfungsdatei festlegen", _
                                            Keys.None, _
                                            True, _
                                            True, _
                                            AddressOf Menu_Clicked)
    ribbon.Control_Create_KryptonRibbonGroupButton(oGroupTriple, _
                                            "Lizenzdatenbank", _
                                            "festlegen", _
                                            _Res.GetImage(eIcons32.Database_Key), _
                                            _Res.GetImage(eIcons16.Link_Chain), _
                                            clsEnums.eMenuConstants.cMenu_SelectDataBaseConnection, _
                                            ComponentFactory.Krypton.Ribbon.GroupButtonType.Push, _
                                            "Lizenzdatenbank festlegen", _
                                            "Lizenzdatenbank über Verbindungsinformationen festlegen", _
                                            Keys.None, _
                                            True, _
                                            True, _
                                            AddressOf Menu_Clicked)
    ' A triple is only shown once it is added to its group, and a group only once it is added to
    ' the tab below.
    oGroup.Items.Add(oGroupTriple)

    '-- GroupTriple erstellen
    oGroupTriple = New ComponentFactory.Krypton.Ribbon.KryptonRibbonGroupTriple
    oGroupTriple.MinimumSize = ComponentFactory.Krypton.Ribbon.GroupItemSize.Large
    oGroupTriple.MaximumSize = ComponentFactory.Krypton.Ribbon.GroupItemSize.Large
    ribbon.Control_Create_KryptonRibbonGroupButton(oGroupTriple, _
                                            "Datenbankstruktur", _
                                            "prüfen/ erstellen", _
                                            _Res.GetImage(eIcons32.Database), _
                                            _Res.GetImage(eIcons16.DataBase_Ok), _
                                            clsEnums.eMenuConstants.cMenu_CheckDataBase, _
                                            ComponentFactory.Krypton.Ribbon.GroupButtonType.Push, _
                                            "Datenbankstruktur prüfen/ erstellen", _
                                            "Prüft die Struktur der Datenbanksumme und passt diese gegebenenfalls an.", _
                                            Keys.None, _
                                            True, _
                                            True, _
                                            AddressOf Menu_Clicked)
    oGroup.Items.Add(oGroupTriple)

    '-- GroupTriple erstellen
    oGroupTriple = New ComponentFactory.Krypton.Ribbon.KryptonRibbonGroupTriple
    oGroupTriple.MinimumSize = ComponentFactory.Krypton.Ribbon.GroupItemSize.Large
    oGroupTriple.MaximumSize = ComponentFactory.Krypton.Ribbon.GroupItemSize.Large
    ribbon.Control_Create_KryptonRibbonGroupButton(oGroupTriple, _
                                            "Proxy-", _
                                            "Einstellungen", _
                                            _Res.GetImage(eIcons32.Inet_Proxy), _
                                            _Res.GetImage(eIcons16.Inet_Proxy), _
                                            clsEnums.eMenuConstants.cMenu_ProxySettings, _
                                            ComponentFactory.Krypton.Ribbon.GroupButtonType.Push, _
                                            "Proxy-Einstellungen", _
                                            "Öffnet den Dialog zur Konfiguration der Proxy-Einstellungen.", _
                                            Keys.None, _
                                            True, _
                                            True, _
                                            AddressOf Menu_Clicked)
    oGroup.Items.Add(oGroupTriple)

    ' Groups appear on the tab in the order they are added: configuration, import/export, then
    ' help.
    Me.TabLizenz.Groups.Add(oGroup)

    '----------------------------------------------------------------
    '-- Download-/ Import-Ordner auswählen
    '----------------------------------------------------------------
    '-- Group erstellen
    oGroup = ribbon.Control_Create_KryptonRibbonGroup(clsEnums.eMenuConstants.cRibbon_Group_ImExport, "Import/ Export", "", False, Nothing, True, False)

    '-- GroupTriple erstellen
    oGroupTriple = New ComponentFactory.Krypton.Ribbon.KryptonRibbonGroupTriple
    ' A Medium minimum lets the three import buttons shrink when the ribbon is narrow, unlike the
    ' other triples, which are fixed at Large.
    oGroupTriple.MinimumSize = ComponentFactory.Krypton.Ribbon.GroupItemSize.Medium
    oGroupTriple.MaximumSize = ComponentFactory.Krypton.Ribbon.GroupItemSize.Large
    ribbon.Control_Create_KryptonRibbonGroupButton(oGroupTriple, _
                                            "Lizenzinformationen exportieren", _
                                            "", _
                                            _Res.GetImage(eIcons32.Inet_Export), _
                                            _Res.GetImage(eIcons16.Inet_Export), _
                                            clsEnums.eMenuConstants.cMenu_ExportLizenzdaten, _
                                            ComponentFactory.Krypton.Ribbon.GroupButtonType.Push, _
                                            "Lizenzinformationen exportieren", _
                                            "Exportiert die Informationen der Lizenzdatenbank.", _
                                            Keys.None, _
                                            True, _
                                            True, _
                                            AddressOf Menu_Clicked)
    ribbon.Control_Create_KryptonRibbonGroupButton(oGroupTriple, _
                                            "Lizenzinformationen importieren", _
                                            "", _
                                            _Res.GetImage(eIcons32.Inet_Import), _
                                            _Res.GetImage(eIcons16.Inet_Import), _
                                            clsEnums.eMenuConstants.cMenu_ImportLizenzdatenWeb, _
                                            ComponentFactory.Krypton.Ribbon.GroupButtonType.Push, _
                                            "Lizenzinformationen importieren", _
                                            "Importiert die Lizenzinformationen mit Hilfe eines Lizenzschlüssels.", _
                                            Keys.None, _
                                            True, _
                                            True, _
                                            AddressOf Menu_Clicked)
    ribbon.Control_Create_KryptonRibbonGroupButton(oGroupTriple, _
                                            "Lizenzdatei importieren", _
                                            "", _
                                            _Res.GetImage(eIcons32.Upload_File), _
                                            _Res.GetImage(eIcons16.Upload_File), _
                                            clsEnums.eMenuConstants.cMenu_ImportLizenzdatenFile, _
                                            ComponentFactory.Krypton.Ribbon.GroupButtonType.Push, _
                                            "Lizenzdatei importieren", _
                                            "Importiert die Lizenzinformationen mit Hilfe einer Lizenzdatei.", _
                                            Keys.None, _
                                            True, _
                                            True, _
                                            AddressOf Menu_Clicked)
    oGroup.Items.Add(oGroupTriple)

    '-- GroupTriple erstellen
    oGroupTriple = New ComponentFactory.Krypton.Ribbon.KryptonRibbonGroupTriple
    oGroupTriple.MinimumSize = ComponentFactory.Krypton.Ribbon.GroupItemSize.Large
    oGroupTriple.MaximumSize = ComponentFactory.Krypton.Ribbon.GroupItemSize.Large
    ribbon.Control_Create_KryptonRibbonGroupButton(oGroupTriple, _
                                            "Lizenz", _
                                            "aktualisieren", _
                                            _Res.GetImage(eIcons32.Refresh), _
                                            _Res.GetImage(eIcons16.Refresh), _
                                            clsEnums.eMenuConstants.cMenu_RefreshLizenz, _
                                            ComponentFactory.Krypton.Ribbon.GroupButtonType.Push, _
                                            "Lizenz aktualisieren", _
                                            "Synchronisiert die Lizenzinformationen mit dem Lizenzserver.", _
                                            Keys.None, _
                                            True, _
                                            True, _
                                            AddressOf Menu_Clicked)
    oGroup.Items.Add(oGroupTriple)

    ' Adds the import/export group after the configuration group.
    Me.TabLizenz.Groups.Add(oGroup)
    '----------------------------------------------------------------
    '-- Hilfe
    '----------------------------------------------------------------
    '-- Group erstellen
    oGroup = ribbon.Control_Create_KryptonRibbonGroup(clsEnums.eMenuConstants.cRibbon_Group_ImExport, "Hilfe", "", False, Nothing, True, False)

    '-- GroupTriple erstellen
    oGroupTriple = New ComponentFactory.Krypton.Ribbon.KryptonRibbonGroupTriple
    oGroupTriple.MinimumSize = ComponentFactory.Krypton.Ribbon.GroupItemSize.Large
    oGroupTriple.MaximumSize = ComponentFactory.Krypton.Ribbon.GroupItemSize.Large
    ribbon.Control_Create_KryptonRibbonGroupButton(oGroupTriple, _
                                            "Hilfe", _
                                            "", _
                                            _Res.GetImage(eIcons32.Help), _
                                            _Res.GetImage(eIcons16.Help), _
                                            clsEnums.eMenuConstants.cMenu_Help, _
                                            ComponentFactory.Krypton.Ribbon.GroupButtonType.Push, _
                                            "Hilfe öffnen", _
                                            "Öffnet die Online-Hilfe für den MultiBaseCS Lizenzmanager.", _
                                            Keys.None, _
                                            True, _
                                            True, _
                                            AddressOf Menu_Clicked)
    oGroup.Items.Add(oGroupTriple)

    ' The help group is added last, so it is the rightmost group.
    Me.TabLizenz.Groups.Add(oGroup)

    ' At this point the constructor has not yet created _LizDataBase, so every
    ' connection-dependent button and the create-structure button start disabled.
    RefreshButtons()
  End Sub
  ''' <summary>
  ''' Derives button states from the current state only, so it can be called after any change
  ''' without regard to the previous state. The two connection buttons and Help are not touched here
  ''' and keep the state they were created with.
  ''' </summary>
  Private Sub RefreshButtons()
    ' Buttons aktualisieren
    _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, clsEnums.eMenuConstants.cMenu_CheckDataBase).Enabled = _CreateTables
    ' The null-conditional gives Nothing when _LizDataBase is Nothing, so the IsNot test is False
    ' and the button is disabled instead of throwing.
    _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, clsEnums.eMenuConstants.cMenu_ExportLizenzdaten).Enabled = _LizDataBase?.Connection IsNot Nothing
    _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, clsEnums.eMenuConstants.cMenu_ImportLizenzdatenFile).Enabled = _LizDataBase?.Connection IsNot Nothing
    _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, clsEnums.eMenuConstants.cMenu_ImportLizenzdatenWeb).Enabled = _LizDataBase?.Connection IsNot Nothing
    _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, clsEnums.eMenuConstants.cMenu_ProxySettings).Enabled = _LizDataBase?.Connection IsNot Nothing
    _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, clsEnums.eMenuConstants.cMenu_RefreshLizenz).Enabled = _LizDataBase?.Connection IsNot Nothing
  End Sub

  ''' <summary>
  ''' Shared click handler for all ribbon buttons. It first reads the command number from the
  ''' sender's Tag, then runs the matching handler inside a Try so that any exception becomes an
  ''' error dialog.
  ''' </summary>
  Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As EventArgs)
    Dim iMenu As Integer = 0
    Dim oTag As Object = Nothing
    ' Menu items are read as ToolStripMenuItem; other senders, such as ribbon buttons, leave oMenu
    ' at Nothing.
    Dim oMenu As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
    If oMenu IsNot Nothing Then
      oTag = oMenu.Tag
      ' Late-bound conversion of the menu item's Tag to the command number.
      iMenu = oTag
    End If
    ' When the menu item supplied no numeric Tag, the sender's own Tag is read late-bound. This
    ' path serves the ribbon buttons.
    If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oTag) Then
      '-- Versuch das Tag des ClickedButtons zu ermitteln
      If oTag Is Nothing Then oTag = sender.Tag
      ' A click with no usable command number does nothing except refresh the buttons.
      If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oTag) Then
        '-------------------------------------------------
        '-- Aktualisieren
        '-------------------------------------------------
        RefreshButtons()
        Exit Sub
      Else
        iMenu = oTag
      End If
    End If

    Try
      ' Command numbers that match no case fall through without action; the Finally block still
      ' refreshes the buttons.
      Select Case iMenu
        Case clsEnums.eMenuConstants.cMenu_SelectDataBase
          '-------------------------------------------------
          '-- Verbindung ändern
          '-------------------------------------------------
          Call ChangeConnection_UDL()

        Case clsEnums.eMenuConstants.cMenu_SelectDataBaseConnection
          '-------------------------------------------------
          '-- Verbindung ändern
          '-------------------------------------------------
          Call ChangeConnection_Properties()

        Case clsEnums.eMenuConstants.cMenu_CheckDataBase
          '-------------------------------------------------
          '-- Datenbank-Tabllen erstellen
          '-------------------------------------------------
          Call CreateTables()

        Case clsEnums.eMenuConstants.cMenu_ProxySettings
          '----------------------------------------------------------------------------
          '-- Proxy-Einstellungen
          '----------------------------------------------------------------------------
          Call ShowProxySettings()

        Case clsEnums.eMenuConstants.cMenu_ExportLizenzdaten
          '-------------------------------------------------
          '-- Informationen exportieren
          '-------------------------------------------------
          Call ExportDataBaseInformation()

        Case clsEnums.eMenuConstants.cMenu_ImportLizenzdatenWeb
          '-------------------------------------------------
          '-- Informationen importieren
          '-------------------------------------------------
          Call ImportLizenzdatenWeb()

        Case clsEnums.eMenuConstants.cMenu_ImportLizenzdatenFile
          '-------------------------------------------------
          '-- Informationen importieren
          '-------------------------------------------------
          Call ImportLizenzdatenFile()

        Case clsEnums.eMenuConstants.cMenu_RefreshLizenz
          '-------------------------------------------------
          '-- Lizenz aktualisieren
          '-------------------------------------------------
          Call UpdateLizenzData()

        Case clsEnums.eMenuConstants.cMenu_Help
          '-------------------------------------------------
          '-- Hilfe anzeigen
          '-------------------------------------------------
          Call ShowHelp()
      End Select
    Catch ex As Exception
      ' Handler exceptions are shown as a task dialog with cause and call list, not in the status
      ' box.
      ShowErrorMessage(ex)
    Finally
      ' Handlers change _CreateTables and the connection, so the buttons are recomputed after
      ' every command, whether it succeeded or failed.
      RefreshButtons()
    End Try


  End Sub

  ''' <summary>
  ''' Collects the messages of all inner exceptions as the cause and merges every stack trace into a
  ''' short list of method names, then shows both with the outer message in one task dialog. Any
  ''' exception thrown while doing this is caught and dropped, so no dialog appears.
  ''' </summary>
  Private Sub ShowErrorMessage(ByRef exc As Exception)
    '----------------------------------------------------------------
    ' Modul/ Funktion:   ShowErrorMessage
    ' 
    ' Beschreibung: 
    ' Error-Meldung anzeigen
    '
    ' Parameter:
    ' -
    '
    ' Übergabe-Parameter:
    ' -
    '
    ' Rückgabewert:      
    ' -
    '
    ' Aufrufe:           
    ' -
    '----------------------------------------------------------------
    Dim sCause As String = ""
    Dim sCallTraceList As String = ""
    Dim oActCauseMSG As New System.Text.StringBuilder
    Dim oAllStackTrace As New System.Text.StringBuilder
    Dim bStopExcLoop As Boolean = False
    Dim oException As Exception = exc
    Dim aStackLines() As String
    Dim sModuleFunc As String = ""
    Dim sTempModule As String


    Try

      ' The outer exception's trace goes in first; inner traces are put in front of it in the
      ' loop, so the deepest exception's frames end up at the top of the text.
      oAllStackTrace.Append(exc.StackTrace.ToString)
      ' Walks the InnerException chain one level per pass and ends at the first exception with no
      ' inner exception.
      While Not bStopExcLoop
        If oException IsNot Nothing Then
          If oException.InnerException IsNot Nothing Then
            '-------------------------------------------------------------------
            '-- Fehlermeldung sammeln.
            '--
            '-- Die Fehlermeldung kann zu Fehlern führen, deshalb wird diese
            '-- separiert gestartet
            '-------------------------------------------------------------------
            If Not oActCauseMSG.ToString.Contains(oException.InnerException.Message) Then
              '-- Probieren, ob es sich um einen Oracle-Error handelt
              If oActCauseMSG.Length > 0 Then oActCauseMSG.Append(vbNewLine)
              ' Each inner message goes through TranslateOracleError before it is added. A message
              ' that already appears in the collected text is skipped, so repeated causes are
              ' listed once.
              oActCauseMSG.Append(_App.NetObjects.Access.TranslateOracleError(oException.InnerException.Message))
            End If

            '-------------------------------------------------------------------
            '-- StackTrace hinzufügen
            '-------------------------------------------------------------------
            If oAllStackTrace.Length > 0 Then
              oAllStackTrace.Insert(0, vbNewLine)
            End If
            ' Putting each deeper trace in front keeps the order deepest exception first, outer
            ' exception last.
            oAllStackTrace.Insert(0, oException.InnerException.StackTrace)

            ' Moves one level deeper; the outer exception itself is never part of the cause text
            ' because the dialog shows its message separately.
            oException = oException.InnerException
          Else
            '-- kein InnerException mehr vorhanden, deshalb Schleife beenden
            Exit While
          End If
        Else
          '-- nix für Error vorhanden, deshalb Schleife beenden
          Exit While
        End If
      End While
      ' With no inner exceptions the cause stays empty and the dialog shows only the outer message
      ' and the call list.
      If oActCauseMSG.Length > 0 Then
        sCause = "Ursache:" & vbNewLine & oActCauseMSG.ToString
      End If

      If oAllStackTrace.Length > 0 Then
        '-- Den StackTrace zerlegen
        aStackLines = Split(oAllStackTrace.ToString, vbNewLine)
        oAllStackTrace.Clear()
        ' Reads the lines bottom-up, so the list starts with the outermost caller of the outer
        ' exception and ends at the frame where the deepest exception was thrown.
        For iStackLine As Integer = aStackLines.GetUpperBound(0) To aStackLines.GetLowerBound(0) Step -1
          '-- Modulname des aktuellen Stack-Levels holen
          If aStackLines(iStackLine).IndexOf("(") < 1 Then Continue For
          ' Drops the first character and everything from "(" on. For a trace line "   bei
          ' A.B.C(String s)" this yields "bei A.B.C", and the next step strips the localized "bei
          ' " prefix to leave "A.B.C".
          sTempModule = aStackLines(iStackLine).ToString.Substring(1, aStackLines(iStackLine).IndexOf("(") - 1).Trim
          If sTempModule.StartsWith("bei ") Then
            sTempModule = sTempModule.Substring(4).Trim
          End If

          '-- Zeile nur hinzufügen, wenn der Modulname noch nicht in sModuleFunc steht
          If sModuleFunc <> sTempModule Then
            '-- Aufrufliste schreiben
            If oAllStackTrace.Length > 0 Then
              oAllStackTrace.Append(vbNewLine)
            End If
            ' A name is added only when it differs from the line just before, so consecutive
            ' frames of the same method appear once; the same method reached again later is listed
            ' again.
            oAllStackTrace.Append(sTempModule)
          End If

          '-- Modulnamen umsetzen
          sModuleFunc = sTempModule
        Next
      End If
      If oAllStackTrace.Length > 0 Then
        ' The call list is passed as the dialog's extra information together with a fixed hint
        ' about contacting support.
        sCallTraceList = "Aufrufliste: " & vbNewLine & _
                          oAllStackTrace.ToString
      End If

      '-- Errormeldung anzeigen
      Call NORNERIO.Standard.Components.clsGlobalFunctions.ShowTaskDialog(Me, _
                                             "MultiBaseCS", _
                                             exc.Message, _
                                             Microsoft.Samples.TaskDialogIcon.Warning, _
                                             sCause, _
                                             Microsoft.Samples.TaskDialogCommonButtons.OK, _
                                             sCallTraceList, _
                                             270, _
                                             "Falls Sie den Fehler nicht selber eingrenzen können, geben Sie bitte diese Informationen an den Anwender-Support weiter.", _
                                             Microsoft.Samples.TaskDialogIcon.Information)

    Catch ex2 As Exception
      '-- Fehler bitte nicht hier abfangen (wahrscheinlich darf der User die Fehlermeldung nicht sehen)

    End Try

  End Sub

  ''' <summary>
  ''' Applies a connection string typed into frmConnectionString. Cancel or a blank result leaves
  ''' the current connection unchanged.
  ''' </summary>
  Private Sub ChangeConnection_Properties()
    Dim oConForm As frmConnectionString
    Dim sConnection As String = ""

    Try
      oConForm = New frmConnectionString
      ' Only OK proceeds; any other result ends the method without touching the connection.
      If oConForm.ShowDialog = DialogResult.OK Then
        sConnection = oConForm.ConnectionString
        If sConnection.Trim = "" Then
          Exit Sub
        End If

        ' Unlike the INI path in the constructor, this call passes True.
        Call _LizDataBase.SetConnectionFromConnectionString(sConnection, True)
        ' The label is set only after the call returns, so a failed call leaves the previous label
        ' in place.
        _LicenseConnectionSource = "Windows-Registry (manuell konfiguriert)"

        '-- Datenbankstatus ausgeben
        Call CheckDataBaseStatus()
      End If

    Catch ex As Exception
      ' Errors go to the status box; Menu_Clicked then refreshes the buttons.
      AddMessage(ex.Message)

    End Try

  End Sub
  ''' <summary>
  ''' Lets the user pick a connection file and applies it to the license database, then reports the
  ''' resulting status.
  ''' </summary>
  Private Sub ChangeConnection_UDL()
    Dim FDlg As New OpenFileDialog
    Dim sFilePath As String = ""

    Try
      With FDlg
        ' Accepts .udl, .postgresql and .connectionstring files in one filter entry.
        .Filter = "Datenbank-Verbindungsdateien (*.UDL, *.PostgreSQL, *.ConnectionString)|*.udl;*.postgresql;*.connectionstring"
        .FilterIndex = 1
        ' Starts browsing in the application folder.
        .InitialDirectory = Application.StartupPath
        .Title = "Verbindungsdatei zur Lizenzdatenbank auswählen"
        .CheckPathExists = True
        .RestoreDirectory = False
        ' Cancel or an empty name leaves the current connection untouched.
        If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        sFilePath = .FileName
        If sFilePath = "" Then Exit Sub
      End With

      ' The chosen path is recorded as the connection source only after this call succeeds.
      Call _LizDataBase.SetConnectionFromFile(sFilePath, True)
      _LicenseConnectionSource = "Verbindungsdatei: " & sFilePath

      '-- Datenbankstatus ausgeben
      Call CheckDataBaseStatus()

    Catch ex As Exception
      AddMessage(ex.Message)
    End Try
  End Sub
  ''' <summary>
  ''' Opens the help topic for setting up license management.
  ''' </summary>
  Private Sub ShowHelp()
    Dim oApp As New NORNERIO.MultiBaseCS.BaseClasses.clsApplication

    ' The second argument is passed empty.
    oApp.System.ShowHelp(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eHelpContext.Installation_Einrichten_Lizenzverwaltung, "")
  End Sub
  ''' <summary>
  ''' Writes a report to the status box: connection source, connection string with the password
  ''' masked, structure check result and license status. It also sets _CreateTables, which drives
  ''' the create-structure button. Returns at the first failed stage.
  ''' </summary>
  Private Sub CheckDataBaseStatus()
    '----------------------------------------------------------------
    ' Modul/ Funktion:   CheckDataBaseStatus
    ' 
    ' Beschreibung: 
    ' Prüft, ob die Verbindung zur Lizenz-Datenbank hergestellt werden kann
    '
    ' Parameter:
    ' -
    '
    ' Übergabe-Parameter:
    ' -
    '
    ' Rückgabewert:      
    ' -
    '
    ' Aufrufe:           
    ' -
    '----------------------------------------------------------------
    Dim sResult As New System.Text.StringBuilder
    Dim sTemp As String
    Dim PWStart As Integer
    Dim PWEnd As Integer

    ' Does nothing when the database object was never created.
    If _LizDataBase Is Nothing Then Exit Sub

    Try
      '-- Wartecursor anzeigen
      System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

      '-- Per Default auf False setzen
      _CreateTables = False
      ' Reset first so that only a failed structure check in this run can leave the create button
      ' enabled.
      If _LizDataBase.ConnectionString.Trim = "" Then
        Call AddMessage("Es wurde keine Verbindung zu einer Lizenz-Datenbank konfiguriert.")
        Exit Sub
      End If

      '-- Benutzerinformationen aus dem Connection-String Loggen
      sTemp = _LizDataBase.ConnectionString.Trim
      ' A trailing ";" guarantees that the IndexOf below always finds the end of the password
      ' value.
      If Not sTemp.EndsWith(";") Then sTemp = sTemp & ";"
      If sTemp.ToLower.Contains("password=") Then
        PWStart = sTemp.ToLower.IndexOf("password=")
        PWEnd = sTemp.ToLower.IndexOf(";", PWStart)
        ' Replaces only the first password value. For "Server=s;Password=abc" the code appends
        ' ";", finds "password=" at 9, keeps 9+9=18 characters, adds "****" and the rest from the
        ' next ";", giving "Server=s;Password=****;". The search runs on a lower-cased copy, whose
        ' indexes match the original.
        sTemp = sTemp.Substring(0, PWStart + 9) & "****" & sTemp.Substring(PWEnd)
      End If

      sResult.Append("Quelle der Lizenzverbindung: " & _LicenseConnectionSource & vbNewLine)
      sResult.Append("-------------------------------------" & vbNewLine)
      sResult.Append("Datenbank-Verbindunginformationen: " & vbNewLine & _
                     sTemp & vbNewLine)
      sResult.Append("-------------------------------------" & vbNewLine)

      ' Without a live connection the report stops here and is appended under earlier messages,
      ' because the box is not cleared on this path.
      If _LizDataBase.Connection Is Nothing Then
        sResult.Append("Es konnte keine Verbindung zu der konfigurierten Lizenz-Datenbank hergestellt werden.")
        sResult.Append(vbNewLine & vbNewLine & _
                       "Bitte prüfen Sie die angegebene Datenbankverbindung!")
        Call AddMessage(sResult.ToString)
        Exit Sub
      End If

      ' The structure is checked only while the object reports the connection as not yet checked;
      ' once it is checked, this stage is skipped.
      If Not _LizDataBase.ConnectionChecked Then
        If Not _LizDataBase.CheckDataBaseStructure(False) Then
          sResult.Append("Die konfigurierte Lizenz-Datenbank weist nicht die erforderliche Datenbankstruktur auf.")
          sResult.Append(vbNewLine & vbNewLine & _
                         "Bitte prüfen und erstellen Sie die benötigte Datenbankstruktur!")
          ' Clearing before AddMessage makes this report replace all earlier text in the box.
          Me.txtDataBaseStatus.Text = ""
          Call AddMessage(sResult.ToString)
          '-- Tabellen erstellen
          _CreateTables = True
          ' Leaving with _CreateTables True enables the create-structure button on the next
          ' RefreshButtons.
          Exit Sub
        End If
      End If

      ' Reached either after a passed structure check or when the connection was already checked.
      sResult.Append("Datenbank-Struktur: geprüft, benötigte Datenbank-Struktur vorhanden" & vbNewLine)


      '-- Lizenzstatus ermitteln und ausgeben
      sTemp = _LizDataBase.License_Status.Trim

      sResult.Append(sTemp)

      ' The full report replaces the previous contents of the status box.
      Me.txtDataBaseStatus.Text = ""
      Call AddMessage(sResult.ToString)

    Catch ex As Exception
      Call AddMessage(ex.Message)

    Finally
      '-- Wartecursor ausblenden
      System.Windows.Forms.Cursor.Current = Cursors.Default

      ' Runs on every exit, including the early returns, which also restore the cursor.
      Me.txtDataBaseStatus.TabStop = False

    End Try
  End Sub

  ''' <summary>
  ''' Creates the license tables after a Yes/No confirmation, then reports the status again so that
  ''' _CreateTables and the text match the new state.
  ''' </summary>
  Private Sub CreateTables()
    Dim oRetValue As NORNERIO.Standard.Components.clsGlobalFunctions.AKTaskDialogCommonButtons
    Dim sErrorMessage As String = "Die Datenbankstruktur konnte nicht erstellt werden."

    '-- Abfrage der Benutzerrückmeldung -ob- ein Updatevorgang gestartet werden soll
    If Not _LizDataBase.CheckDataBaseStructure(False) Then
      ' If the structure is already complete, the flag is cleared and nothing is asked, which
      ' disables the button after Menu_Clicked refreshes.
      _CreateTables = True
    Else
      _CreateTables = False
      Exit Sub
    End If
    oRetValue = NORNERIO.Standard.Components.clsGlobalFunctions.ShowTaskDialog(Me, _
                                                  cAppTitle, _
                                                  "Datenbankstruktur erstellen?", _
                                                  Microsoft.Samples.TaskDialogIcon.Information, _
                                                  "Möchten Sie die benötigten Tabellen für die Lizenz-Datenbank in der angegebenen Datenbank erstellen?", _
                                                  Microsoft.Samples.TaskDialogCommonButtons.Yes Or Microsoft.Samples.TaskDialogCommonButtons.No, _
                                                  "", _
                                                  200, _
                                                  "", _
                                                  Microsoft.Samples.TaskDialogIcon.Information)
    ' Any answer other than Yes leaves without changes, and _CreateTables stays True, so the
    ' button stays enabled.
    If oRetValue = NORNERIO.Standard.Components.clsGlobalFunctions.AKTaskDialogCommonButtons.Yes Then
      ' Writes the pre-creation report, so the status box shows the state before the tables are
      ' made.
      Call CheckDataBaseStatus()
    Else
      Exit Sub
    End If

    '-- Tabellen erstellen
    If Not _LizDataBase.CreateBataBaseStructure Then
      ' A failed creation shows a dialog; the status check below still runs and shows the
      ' resulting state.
      NORNERIO.Standard.Components.clsGlobalFunctions.ShowTaskDialog(Me, _
                                        cAppTitle, _
                                        "Fehler beim Erstellen der Datenbankstruktur.", _
                                        Microsoft.Samples.TaskDialogIcon.Warning, _
                                        sErrorMessage, _
                                        Microsoft.Samples.TaskDialogCommonButtons.OK, _
                                        "", _
                                        200, _
                                        "", _
                                        Microsoft.Samples.TaskDialogIcon.Information)
    End If
    ' Recomputes _CreateTables: after a successful creation a passed structure check leaves it
    ' False.
    Call CheckDataBaseStatus()
  End Sub

  ''' <summary>
  ''' Writes host, instance, database and checksum of the current connection to an XML file the user
  ''' picks. Only runs with a connection whose ConnectionChecked is not False.
  ''' </summary>
  Private Sub ExportDataBaseInformation()
    Dim FDlg As New SaveFileDialog
    Dim sFilePath As String = ""
    Dim oXMLobj As System.Xml.XmlTextWriter = Nothing


    ' Guards against a missing object or connection even though RefreshButtons already disables
    ' the button in that case.
    If _LizDataBase?.Connection Is Nothing Then Exit Sub


    ' Compares with False, so this also exits when ConnectionChecked is explicitly False after a
    ' failed check.
    If _LizDataBase?.ConnectionChecked = False Then
      Exit Sub
    End If

    Try
      With FDlg
        .Filter = "Extensible Markup Language-Datei (*.xml)|*.xml"
        .FilterIndex = 1
        .Title = "Lizenz-Datenbank-Informationen exportieren"
        .CheckPathExists = True
        .RestoreDirectory = True
        .DefaultExt = "*.xml"
        .FileName = "Lizenzinformationen"
        If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        sFilePath = .FileName
        If sFilePath = "" Then Exit Sub
      End With

      '-- Löschen der vorhanden Datei
      If IO.File.Exists(sFilePath) Then
        ' An existing file is deleted first so that the writer below starts from a new file.
        IO.File.Delete(sFilePath)
      End If

      ' If the file still exists after deleting, it could not be replaced, so nothing is written.
      If IO.File.Exists(sFilePath) Then
        Call NORNERIO.Standard.Components.clsGlobalFunctions.ShowTaskDialog(Me, _
                                               cAppTitle, _
                                               "Fehler beim Ersetzen", _
                                               Microsoft.Samples.TaskDialogIcon.Warning, _
                                               "Die vorhandenen Lizenz-Datenbank-Informationen konnten nicht ersetzt werden.", _
                                               Microsoft.Samples.TaskDialogCommonButtons.OK, _
                                               "", _
                                               200, _
                                               "", _
                                               Microsoft.Samples.TaskDialogIcon.Information)
        Me.txtDataBaseStatus.TabStop = False
        Exit Sub
      End If


      '-- Der File-Stream wird bei erfolgreicher Erstellung der Datei direkt als XmlTextWriter Stream zurückgegeben:
      oXMLobj = New System.Xml.XmlTextWriter(sFilePath, System.Text.Encoding.GetEncoding("ISO-8859-1"))
      ' The writer creates the file and writes ISO-8859-1 text, indented by four spaces per level.
      With oXMLobj
        .Formatting = Formatting.Indented
        .Indentation = 4

        'Basisdaten schreiben
        .WriteStartDocument()
        ' Declares a DOCTYPE named after the root element "data", with no public or system id and
        ' no internal subset.
        .WriteDocType("data", vbNullString, vbNullString, vbNullString)
        .WriteStartElement("data")

        ' Layout: data > LicenseDataBase > one child element per non-empty value.
        .WriteStartElement("LicenseDataBase")

        '-- Name der zu verwendenden Datenbank
        Call WriteElement(oXMLobj, "Host", _LizDataBase.ConnectionHost)
        Call WriteElement(oXMLobj, "Instance", _LizDataBase.ConnectionInstance)
        Call WriteElement(oXMLobj, "DataBase", _LizDataBase.ConnectionDataBase)
        Call WriteElement(oXMLobj, "CheckSum", _LizDataBase.CheckSum)
        ' Passing an empty value means WriteElement never writes this element.
        Call WriteElement(oXMLobj, "CheckSumCluster", "")

        .WriteEndElement()

        .WriteEndElement()
        ' Closes the two open elements in reverse order, then closes the writer and the file.
        .Close()
      End With


      ' Success is judged only by the file being present after the writer is closed.
      If IO.File.Exists(sFilePath) Then
        Call NORNERIO.Standard.Components.clsGlobalFunctions.ShowTaskDialog(Me, _
                                               cAppTitle, _
                                               "Export erfolgreich", _
                                               Microsoft.Samples.TaskDialogIcon.Information, _
                                               "Die Lizenz-Datenbank-Informationen wurden erfolgreich exportiert.", _
                                               Microsoft.Samples.TaskDialogCommonButtons.OK, _
                                               "", _
                                               150, _
                                               "", _
                                               Microsoft.Samples.TaskDialogIcon.Information)
      Else
        Call NORNERIO.Standard.Components.clsGlobalFunctions.ShowTaskDialog(Me, _
                                               cAppTitle, _
                                               "Fehler beim Export", _
                                               Microsoft.Samples.TaskDialogIcon.Warning, _
                                               "Die Lizenz-Datenbank-Informationen konnten nicht exportiert werden.", _
                                               Microsoft.Samples.TaskDialogCommonButtons.OK, _
                                               "", _
                                               200, _
                                               "", _
                                               Microsoft.Samples.TaskDialogIcon.Information)
      End If
    Catch ex As Exception

    Finally
      ' Errors from the dialog or the writer end in the empty Catch without a message; this line
      ' still runs.
      Me.txtDataBaseStatus.TabStop = False
    End Try
  End Sub
  ''' <summary>
  ''' Writes one element holding text, or nothing at all when the tag name is empty or the value is
  ''' empty or whitespace.
  ''' </summary>
  Private Sub WriteElement(ByRef oXMLobj As XmlTextWriter, ByVal TagName As String, ByVal Value As String)
    If TagName.Trim = "" Then Exit Sub
    ' Skipping empty values keeps empty elements out of the export.
    If Value.Trim = "" Then Exit Sub

    With oXMLobj
      .WriteStartElement(TagName)
      ' XmlTextWriter.WriteString escapes characters such as "<" and "&", so values are stored as
      ' text, not markup.
      .WriteString(Value)
      .WriteEndElement()
    End With
  End Sub

  ''' <summary>
  ''' Asks for a license key, checks that it has GUID format and imports the license data for it
  ''' through the database object, then reports the status.
  ''' </summary>
  Private Sub ImportLizenzdatenWeb()
    Dim oImportFrm As Forms.frmInputExt
    Dim sLicenseNumber As String = ""

    oImportFrm = New Forms.frmInputExt(cAppTitle, _
                                       "Bitte geben Sie den Lizenzschlüssel an.", _
                                       "")
    With oImportFrm
      .Height = 150
      .Width = 400
      .HeaderText = "Bitte geben Sie den Lizenzschlüssel an."
      .IsMultiLine = False
      .IsShowCaption = False
      .IsShowHeader = True
      ' Input is limited to braces, hyphen, upper-case letters and digits; the GUID test below
      ' decides whether the key is accepted.
      .AllowedChars = "{" & "-ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789" & "}"
      If .ShowDialog() = Windows.Forms.DialogResult.OK Then
        sLicenseNumber = .Value
      End If
    End With
    ' Cancel leaves the key empty, which ends the method below without any message.
    sLicenseNumber = sLicenseNumber.Trim

    If sLicenseNumber.ToString = "" Then Exit Sub

    ' A key that fails the GUID test is rejected with a warning and nothing is imported.
    If Not NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(sLicenseNumber.Trim) Then
      NORNERIO.Standard.Components.clsGlobalFunctions.ShowTaskDialog(Me, _
                                        cAppTitle, _
                                        "Falsches Format", _
                                        Microsoft.Samples.TaskDialogIcon.Warning, _
                                        "Der angegebene Lizenzschlüssel besitzt kein gültiges Format.", _
                                        Microsoft.Samples.TaskDialogCommonButtons.OK, _
                                        "", _
                                        200, _
                                        "", _
                                        Microsoft.Samples.TaskDialogIcon.Information)
    Else
      ' Unlike the file import, there is no connection guard here; the button is enabled only when
      ' RefreshButtons finds a connection.
      If _LizDataBase.ImportLicenseDataToServer(sLicenseNumber) Then
        NORNERIO.Standard.Components.clsGlobalFunctions.ShowTaskDialog(Me, _
                                          cAppTitle, _
                                          "Import erfolgreich", _
                                          Microsoft.Samples.TaskDialogIcon.Information, _
                                          "Die Lizenz wurde erfolgreich importiert.", _
                                          Microsoft.Samples.TaskDialogCommonButtons.OK, _
                                          "", _
                                          150, _
                                          "", _
                                          Microsoft.Samples.TaskDialogIcon.Information)
      Else
        NORNERIO.Standard.Components.clsGlobalFunctions.ShowTaskDialog(Me, _
                                          cAppTitle, _
                                          "Fehler beim Import", _
                                          Microsoft.Samples.TaskDialogIcon.Warning, _
                                          "Die Lizenz konnte nicht importiert werden.", _
                                          Microsoft.Samples.TaskDialogCommonButtons.OK, _
                                          "", _
                                          150, _
                                          "", _
                                          Microsoft.Samples.TaskDialogIcon.Information)
      End If
      ' Runs after success and failure, so the status box shows the license state after the
      ' attempt.
      Call CheckDataBaseStatus()
    End If
  End Sub
  ''' <summary>
  ''' Imports a license file chosen by the user into the license database and reports the new
  ''' status. Uses the same connection guards as the export.
  ''' </summary>
  Private Sub ImportLizenzdatenFile()
    Dim FDlg As New OpenFileDialog
    Dim sFilePath As String = ""
    Dim sError As String = "Die Lizenzinformationen konnten nicht importiert werden."


    ' Guards against a missing object or connection.
    If _LizDataBase?.Connection Is Nothing Then Exit Sub


    ' Skips the import when the connection is marked as not checked.
    If _LizDataBase?.ConnectionChecked = False Then
      Exit Sub
    End If


    Try
      With FDlg
        ' Only files with the .melrevikLicense extension are offered.
        .Filter = "melrevik-Lizenz Datei (*.melrevikLicense)|*.melrevikLicense"
        .FilterIndex = 1
        .Title = "Lizenzdatei importieren"
        .CheckPathExists = True
        .RestoreDirectory = True
        .DefaultExt = "*.melrevikLicense"
        If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        sFilePath = .FileName
        If sFilePath = "" Then Exit Sub
      End With

      ' The result of the import alone picks the success or failure dialog.
      If _LizDataBase.Import_LicenseFile(sFilePath) Then
        Call NORNERIO.Standard.Components.clsGlobalFunctions.ShowTaskDialog(Me, _
                                               cAppTitle, _
                                               "Import erfolgreich", _
                                               Microsoft.Samples.TaskDialogIcon.Information, _
                                               "Die Lizenz wurde erfolgreich importiert.", _
                                               Microsoft.Samples.TaskDialogCommonButtons.OK, _
                                               "", _
                                               200, _
                                               "", _
                                               Microsoft.Samples.TaskDialogIcon.Information)
      Else
        Call NORNERIO.Standard.Components.clsGlobalFunctions.ShowTaskDialog(Me, _
                                               cAppTitle, _
                                               "Fehler beim Import", _
                                               Microsoft.Samples.TaskDialogIcon.Warning, _
                                               sError, _
                                               Microsoft.Samples.TaskDialogCommonButtons.OK, _
                                               "", _
                                               200, _
                                               "", _
                                               Microsoft.Samples.TaskDialogIcon.Information)
      End If
      ' The status is refreshed after both outcomes. Exceptions here are dropped in the empty
      ' Catch without any message.
      Call CheckDataBaseStatus()

    Catch ex As Exception

    End Try
  End Sub

  ''' <summary>
  ''' Synchronizes the stored license with the license server and shows the status report before the
  ''' result dialog.
  ''' </summary>
  Private Sub UpdateLizenzData()
    If _LizDataBase Is Nothing Then Exit Sub

    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

    '-- Prüfen, ob vollständiger Datenabgleich notwendig ist
    If NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(_LizDataBase.GUID_License) Then
      ' When a valid GUID license key is stored, the data for that key is imported again before
      ' the update. The return value of this call is not checked.
      _LizDataBase.ImportLicenseDataToServer(_LizDataBase.GUID_License)
    End If
    ' The outcome of the server update alone decides which dialog follows; the status report is
    ' written on both paths first.
    If _LizDataBase.UpdateLicenseDataFromServer Then
      '-- Datenbankstatus ausgeben
      CheckDataBaseStatus()
      NORNERIO.Standard.Components.clsGlobalFunctions.ShowTaskDialog(Me, _
                                        cAppTitle, _
                                        "Aktualisierung erfolgreich", _
                                        Microsoft.Samples.TaskDialogIcon.Information, _
                                        "Die Lizenzinformationen wurden erfolgreich aktualisiert.", _
                                        Microsoft.Samples.TaskDialogCommonButtons.OK, _
                                        "", _
                                        180, _
                                        "", _
                                        Microsoft.Samples.TaskDialogIcon.Information)
    Else
      '-- Datenbankstatus ausgeben
      CheckDataBaseStatus()
      NORNERIO.Standard.Components.clsGlobalFunctions.ShowTaskDialog(Me, _
                                        cAppTitle, _
                                        "Aktualisierung nicht erfolgreich", _
                                        Microsoft.Samples.TaskDialogIcon.Warning, _
                                        "Die Lizenzinformationen konnten nicht aktualisiert werden.", _
                                        Microsoft.Samples.TaskDialogCommonButtons.OK, _
                                        "", _
                                        200, _
                                        "", _
                                        Microsoft.Samples.TaskDialogIcon.Information)
    End If

    ' Reached only when no exception occurs; exceptions propagate to Menu_Clicked, which shows
    ' them as an error dialog.
    System.Windows.Forms.Cursor.Current = Cursors.Default

    Me.txtDataBaseStatus.TabStop = False
  End Sub

  ''' <summary>
  ''' Opens frmProxy with the current proxy settings and hands the settings from the dialog back to
  ''' the database object.
  ''' </summary>
  Private Sub ShowProxySettings()
    Dim ProxyDlg As NORNERIO.Standard.Components.Forms.frmProxy

    '-- Prüfung _LizDataBase vorhanden
    If _LizDataBase Is Nothing Then Exit Sub
    ProxyDlg = New NORNERIO.Standard.Components.Forms.frmProxy
    ' The dialog starts from the database object's current proxy.
    ProxyDlg.Proxy = _LizDataBase.Proxy
    ProxyDlg.ShowDialog()
    ' Applied after the dialog closes, whatever button closed it.
    Call _LizDataBase.SetProxyProperties(ProxyDlg.Proxy)

    ' A form shown with ShowDialog is not disposed when it closes, so it is released here.
    ProxyDlg.Dispose()
    Me.txtDataBaseStatus.TabStop = False
  End Sub

  ''' <summary>
  ''' Forwards every message the license database raises, including those raised during the
  ''' constructor's connection calls, into the status box.
  ''' </summary>
  Private Sub _LizDataBase_ShowMessage(ByVal Message As String) Handles _LizDataBase.ShowLicenseMessage
    AddMessage(Message)
  End Sub
  ''' <summary>
  ''' Appends a message to the status box, separated from earlier text by a line of underscores and
  ''' a blank line. The first message goes in without a separator.
  ''' </summary>
  Private Sub AddMessage(ByVal sMessage As String)
    Dim oMSG As New System.Text.StringBuilder()

    oMSG.Append(Me.txtDataBaseStatus.Text)
    ' For box text "A" and message "B" the result is "A", the underscore line, an empty line, then
    ' "B".
    If oMSG.ToString <> "" Then
      oMSG.Append(vbNewLine)
      oMSG.Append("_______________________________________________________________________________________________________________________________________________________")
      oMSG.Append(vbNewLine)
      oMSG.Append(vbNewLine)
    End If

    oMSG.Append(sMessage)
    ' Writing Text replaces the whole box content with the combined text; callers that want a
    ' fresh report clear the box first.
    Me.txtDataBaseStatus.Text = oMSG.ToString
    Me.txtDataBaseStatus.TabStop = False
  End Sub

End Class
