Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraLayout

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen
Imports NORNERIO.Standard.RessourcenFiles

Namespace DevEx
''' <summary>
''' Dialog zum Bearbeiten der Konfigurationsdatei MultiBaseCS.ini: Die Werte aus dem Programmordner (die allenfalls
''' geltenden Werte aus MultiBaseCS_Admin.ini bleiben unberührt) werden übernommen, geändert und unter
''' %PUBLIC%\melrevik GmbH\MultiBaseCS\MultiBaseCS.ini geschrieben. Statt direkt die Ini-Datei abzuändern, wird dieser
''' Dialog aufgerufen.
''' </summary>
''' <remarks></remarks>
Public Class frmEditIniFile
    Inherits Standard.Controls.DevEx.frmBase
    ''' <summary>
    ''' die Ini-Datei MultiBaseCS.ini
    ''' </summary>
    ''' <remarks></remarks>
    Const cIniName As String = "MultiBaseCS.ini"

#Region "Kopfschaltflächen"

    ''' <summary>
    ''' IDs of the header buttons. grpDatenbanken_CustomButtonClick compares them against
    ''' KennungVon(e), so they must stay distinct.
    ''' </summary>
    Const cKnopf_Add = "DatenbankHinzufuegen"
    Const cKnopf_Remove = "DatenbankEntfernen"

#End Region

#Region "Private Objekte"
    ''' <summary>
    ''' aktuelle Applikation
    ''' </summary>
    ''' <remarks></remarks>
    Private _App As clsApplication

    Private _Geladen As Boolean = False

    ''' <summary>
    ''' Set while reading, one flag per section, and used on saving to choose between the encoded
    ''' and the plain WebTileCache key.
    ''' </summary>
    Private _WebTileKodiertDefault As Boolean = False
    Private _WebTileKodiertAdmin As Boolean = False

    ' Schlüssel in der Ini-Datei, Aliase können in der Ini-Datei vorkommen und jetzt geändert werden
    Private Shared ReadOnly cWebTileKlartext() As String = {"WebTileServerCache", "WebTileServerCache_Oracle", "Verbindung WebTileServerCache"}
    ''' <summary>
    ''' Within each array, the last spelling has the highest read precedence in LiesWert.
    ''' SchreibeWebTileCache writes that same spelling.
    ''' </summary>
    Private Shared ReadOnly cWebTileKodiert() As String = {"WebTileServerCacheEncrypted", "WebTileServerCacheEncrypted_Oracle", "Verbindung WebTileServerCacheEncrypted"}

#End Region

#Region "Public Properties"

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As clsApplication)
            _App = Value

            ' This loads only if the constructor received Nothing; once loaded, a new value does
            ' not reload the form.
            InitForm()
        End Set
    End Property

#End Region

    Public Sub New(ByVal App As clsApplication)
        InitializeComponent()

        _App = App
        Mindesthoehe_Liste()
        Tooltips_Init()

        ' Initialisierungen durchführen
        InitForm()
    End Sub

    ''' <summary>
    ''' Mindesthöhe der Datenbankliste festlegen
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Mindesthoehe_Liste()
        ' Custom is required; otherwise the layout ignores MinSize and MaxSize.
        itemDataBase.SizeConstraintsType = SizeConstraintsType.Custom
        ' The minimum height scales with DPI: 100 logical pixels become 150 at 144 DPI. Size.Empty
        ' sets no upper limit, so the list takes the remaining height.
        itemDataBase.MinSize = New System.Drawing.Size(0, LogicalToDeviceUnits(100))
        itemDataBase.MaxSize = System.Drawing.Size.Empty
    End Sub

    ''' <summary>
    ''' Die fixe Höhe des Proxy-Feldes ermitteln: Nach dem Laden sind die Koordinaten des Proxy-Feldes vorhanden.
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnLoad(e As EventArgs)
        ' The base load runs first so the layout of ctlProxy is built before its minimum height is
        ' read.
        MyBase.OnLoad(e)
        ' Without padding, the item height equals the inner content height.
        itemProxy.Padding = New DevExpress.XtraLayout.Utils.Padding(0)

        ' Only the first nested LayoutControl is used. Its root minimum height, with padding
        ' removed, becomes the fixed height of itemProxy.
        For Each c As Control In ctlProxy.Controls
            Dim Zeilen As LayoutControl = TryCast(c, LayoutControl)
            If Zeilen Is Nothing Then Continue For
            Zeilen.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(0)            ' Umrahmung des Steuerelements abschaffen
            clsLayoutZeilen.SetItemHeight(itemProxy, Zeilen.Root.MinSize.Height)
            Exit For
        Next
    End Sub

    Private Sub Kopfschaltflaechen_Init()
        Dim Icons As clsRessourcen = _App.NetObjects.RessourcenFiles

        ' The last argument is the ID that grpDatenbanken_CustomButtonClick dispatches on.
        Anlegen(grpDatenbanken, Icons.GetImage(eIcons16.new_22), "Datenbank hinzufügen", cKnopf_Add)
        Anlegen(grpDatenbanken, Icons.GetImage(eIcons16.delete_22), "ausgewählte Datenbanken entfernen", cKnopf_Remove)
    End Sub

    ''' <summary>
    ''' Tooltips an die Einstellungen hängen: Was der Schalter bewirkt.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Tooltips_Init()
        Tooltip(chkNoAutoCheckUpdate, "NoAutoCheckUpdate", "MultiBaseCS sucht weder beim Start noch später im Hintergrund selbsttätig nach einer neuen Version – auch dann nicht, wenn der Anwender die Suche in seinen Optionen eingeschaltet hat.")
        Tooltip(chkNoSplashScreen, "NoSplashScreen", "Das Startbild wird geschlossen, sobald das Hauptfenster aufgebaut wird, statt bis zum Ende des Starts stehen zu bleiben.")
        Tooltip(chkNoDataBaseConnectionDialog, "NoDataBaseConnectionDialog", "Beim Start erscheint kein Dialog zur Auswahl der Datenbank. MultiBaseCS verbindet mit »Connection-String (Datenbank)« aus der Gruppe Default; scheitert die Verbindung, endet der Start. Eine Datenbank auf der Kommandozeile hat weiter Vorrang.")
        Tooltip(chkNoShowServerName, "NoShowServerName", "Statusleiste und Kopf des Hauptfensters zeigen nur den Namen der Datenbank, nicht den Datenbankserver.")
        Tooltip(chkNoShowUserList, "NoShowUserList", "Die Anmeldung bietet keine Liste der Benutzer an; der Benutzername muss eingegeben werden.")
        Tooltip(chkNoBrowserConnection, "NoBrowserConnection", "Das Modul Browser öffnet keine Webseite, sondern eine Hinweisseite vom eigenen Rechner. Gedacht für Rechner ohne Internetzugang.")
        Tooltip(chkNoLastDataBaseList, "NoLastDataBaseList", "Das Anwendungsmenü zeigt keine Liste der zuletzt geöffneten Datenbanken.")

        grpProxy.OptionsToolTip.ToolTip = "Ohne Auswahl gilt die Proxy-Einstellung des Anwenders. Benutzername und Kennwort stehen unverschlüsselt in der Ini-Datei."

        itemDefaultWebFileTileCache.OptionsToolTip.ToolTipTitle = "Verzeichnis für Kartenkacheln"
        itemDefaultWebFileTileCache.OptionsToolTip.ToolTip = "Lokaler Zwischenspeicher der Kartenkacheln (Datenbank TileDBv3\Data.db in diesem Verzeichnis). Er wird nur benutzt, " _
            & "wenn kein Kachelspeicher auf einem Datenbankserver (Connection-String WebTileCache-DB) erreichbar ist." & ControlChars.NewLine _
            & ControlChars.NewLine _
            & "Gilt, wenn weder die Datenbank noch die Gruppe Admin noch die Optionen des Anwenders ein Verzeichnis vorgeben. " _
            & "Leer: %PUBLIC%\melrevik GmbH\MultiBaseCS\WebTileCache." & ControlChars.NewLine _
            & ControlChars.NewLine _
            & "Ini-Datei: [Default] WebTileFileCache"

        itemAdminWebFileTileCache.OptionsToolTip.ToolTipTitle = "Verzeichnis für Kartenkacheln (Admin)"
        itemAdminWebFileTileCache.OptionsToolTip.ToolTip = "Lokaler Zwischenspeicher der Kartenkacheln (Datenbank TileDBv3\Data.db in diesem Verzeichnis). Er wird nur benutzt, " _
            & "wenn kein Kachelspeicher auf einem Datenbankserver (Connection-String WebTileCache-DB) erreichbar ist." & ControlChars.NewLine _
            & ControlChars.NewLine _
            & "Geht den Optionen des Anwenders und der Gruppe Default vor; nur ein Verzeichnis, das in der Datenbank vorgegeben ist, " _
            & "hat Vorrang." & ControlChars.NewLine _
            & ControlChars.NewLine _
            & "Ini-Datei: [Admin] WebTileFileCache"
    End Sub

    ''' <summary>
    ''' ein Kontrollkästchen mit Tooltip versehen: Überschrift, Erläuterung der Wirkung, Fundort in der Ini-Datei
    ''' </summary>
    ''' <param name="Feld"></param>
    ''' <param name="Schluessel"></param>
    ''' <param name="Wirkung"></param>
    ''' <remarks></remarks>
    Private Shared Sub Tooltip(Feld As DevExpress.XtraEditors.CheckEdit, Schluessel As String, Wirkung As String)
        Dim Tip As New DevExpress.Utils.SuperToolTip

        Tip.Items.AddTitle(Feld.Properties.Caption)
        Tip.Items.Add(Wirkung)
        Tip.Items.AddSeparator()
        Tip.Items.Add("Ini-Datei: [Admin] " & Schluessel & "=1")
        Feld.SuperTip = Tip

        ' This replaces the designer's AccessibleDescription, so screen readers announce the same
        ' effect text as the tooltip.
        Feld.AccessibleDescription = Wirkung
    End Sub

    ''' <summary>
    ''' die aktuellen Einstellungen laden und die Überschrift setzen
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitForm()
        ' The constructor and the Application setter both call this. The flag stops a second run
        ' from adding the header buttons and list entries twice. Nothing is loaded while _App is
        ' Nothing.
        If _Geladen OrElse _App Is Nothing Then Return
        _Geladen = True

        Kopfschaltflaechen_Init()
        LeseIni(New clsINIFile(_App.Version.INIFile))

        Dim Ueberschrift As String = "Datei: " & Beschriftung.Wortgetreu(Zieldatei())
        If Not System.IO.File.Exists(Zieldatei()) Then Ueberschrift &= " (wird beim Speichern angelegt)"
        If _App.Version.INIFile_Admin <> "" Then Ueberschrift &= " – Werte aus MultiBaseCS_Admin.ini im Programmordner haben Vorrang"
        Root.Text = Ueberschrift
    End Sub

    ''' <summary>
    ''' Die Zieldatei liegt im gemeinsamen Dokumentenordner, unabhängig davon, woher Werte gelesen wurden.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Zieldatei() As String
        ' The folder is concatenated directly, so INIFile_Folder_CommonDocuments must end with a
        ' path separator.
        Return _App.Version.INIFile_Folder_CommonDocuments & cIniName
    End Function

    ''' <summary>
    ''' Die Werte aus der Ini-Datei laden; nur die Sektionen, die dieser Dialog bearbeitet.
    ''' </summary>
    ''' <param name="oIni"></param>
    ''' <remarks></remarks>
    Private Sub LeseIni(ByVal oIni As clsINIFile)
        txtDefaultConnectionString.Value = LiesWert(oIni, "Default", "UDL-Datei", "Verbindung Datenbank")
        txtDefaultConnectionStringLicense.Value = LiesWert(oIni, "Default", "Lizenz UDL-Datei", "Verbindung Lizenz")
        txtDefaultConnectionReferenz.Value = LiesWert(oIni, "Default", "Referenz UDL-Datei", "Verbindung Referenz")
        txtDefaultConnectionWebTileCache.Value = LiesWebTileCache(oIni, "Default", _WebTileKodiertDefault)
        txtDefaultPicturePath.Value = oIni.GetSetting("Default", "Bilderverzeichnis", "", 4096)
        txtDefaultWebFileTileCache.Value = oIni.GetSetting("Default", "WebTileFileCache", "", 4096)

        txtAdminConnectionReferenz.Value = LiesWert(oIni, "Admin", "Referenz UDL-Datei", "Verbindung Referenz")
        txtAdminConnectionWebTileCache.Value = LiesWebTileCache(oIni, "Admin", _WebTileKodiertAdmin)
        txtAdminPicturePath.Value = oIni.GetSetting("Admin", "Bilderverzeichnis", "", 4096)
        txtAdminWebFileTileCache.Value = oIni.GetSetting("Admin", "WebTileFileCache", "", 4096)

        chkNoAutoCheckUpdate.Checked = IstGesetzt(oIni, "NoAutoCheckUpdate")
        chkNoBrowserConnection.Checked = IstGesetzt(oIni, "NoBrowserConnection")
        chkNoDataBaseConnectionDialog.Checked = IstGesetzt(oIni, "NoDataBaseConnectionDialog")
        chkNoLastDataBaseList.Checked = IstGesetzt(oIni, "NoLastDataBaseList")
        chkNoShowServerName.Checked = IstGesetzt(oIni, "NoShowServerName")
        chkNoShowUserList.Checked = IstGesetzt(oIni, "NoShowUserList")
        chkNoSplashScreen.Checked = IstGesetzt(oIni, "NoSplashScreen")

        Dim WertTxt As String = oIni.GetSetting("Proxy", "ProxyModus", "", 4096).Trim
        ctlProxy.Modus = If(IsNumeric(WertTxt), CInt(WertTxt), 0)
        ctlProxy.Adresse = LiesWert(oIni, "Proxy", "ProxyURL", "ProxyAdresse")
        WertTxt = oIni.GetSetting("Proxy", "ProxyPort", "", 4096).Trim
        ' A port is taken only if it is positive; otherwise the control keeps its own value.
        If IsNumeric(WertTxt) AndAlso CInt(WertTxt) > 0 Then ctlProxy.Port = CInt(WertTxt)
        ctlProxy.Benutzer = oIni.GetSetting("Proxy", "ProxyUsername", "", 4096)
        ctlProxy.Passwort = oIni.GetSetting("Proxy", "ProxyPassword", "", 4096)

        LeseVerbindungen(oIni, "ConnectionStrings", False)
        LeseVerbindungen(oIni, "ConnectionStringsEncrypted", True)
    End Sub

    ''' <summary>
    ''' den letzten nicht leeren Wert, der für einen Schlüssel/dessen Aliasse in der Sektion steht; sonst ""
    ''' </summary>
    ''' <param name="oIni"></param>
    ''' <param name="Sektion"></param>
    ''' <param name="Schluessel"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function LiesWert(ByVal oIni As clsINIFile, ByVal Sektion As String, ParamArray Schluessel() As String) As String
        ' With no key set, or only blank values, the result is "".
        Dim Wert As String = ""

        For Each Einzel In Schluessel
            Dim WertTxt As String = oIni.GetSetting(Sektion, Einzel, "", 4096)
            ' The key listed last wins, because later non-empty values overwrite earlier ones.
            ' With "UDL-Datei=a" and "Verbindung Datenbank=b", the result is "b". A blank value
            ' never overwrites, and a non-blank value is kept untrimmed.
            If WertTxt.Trim <> "" Then Wert = WertTxt
        Next
        Return Wert
    End Function

    ''' <summary>
    ''' Die WebTileCache-Verbindung aus der Ini-Datei holen. Gibt es eine kodierte Verbindung, ist sie maßgebend und in Klartext
    ''' zurückzugeben.
    ''' </summary>
    ''' <param name="oIni"></param>
    ''' <param name="Sektion"></param>
    ''' <param name="Kodiert"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function LiesWebTileCache(ByVal oIni As clsINIFile, ByVal Sektion As String, ByRef Kodiert As Boolean) As String
        Dim Wert As String = LiesWert(oIni, Sektion, cWebTileKlartext)
        Dim WertK As String = LiesWert(oIni, Sektion, cWebTileKodiert)

        Kodiert = WertK.Trim <> ""
        ' A non-empty encoded key takes precedence over any plain-text key and is shown decoded.
        ' The ByRef flag keeps this state until saving, so SchreibeWebTileCache writes the same
        ' form back.
        If Kodiert Then Wert = Standard.Components.clsGlobalFunctions.FromBase64(WertK.Trim)
        Return Wert
    End Function

    ''' <summary>
    ''' Ob ein Schlüssel in der Sektion [Admin] mit einem von Null verschiedenen Wert gesetzt ist.
    ''' </summary>
    ''' <param name="oIni"></param>
    ''' <param name="Schluessel"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function IstGesetzt(ByVal oIni As clsINIFile, ByVal Schluessel As String) As Boolean
        Dim WertTxt As String = oIni.GetSetting("Admin", Schluessel, "", 4096).Trim

        ' Any non-zero number counts as set, such as "1", "2" or "-1". Empty or non-numeric text
        ' counts as off.
        Return IsNumeric(WertTxt) AndAlso CDbl(WertTxt) <> 0
    End Function

    ''' <summary>
    ''' die Verbindungsliste aus der Ini-Datei lesen
    ''' </summary>
    ''' <param name="oIni"></param>
    ''' <param name="Sektion"></param>
    ''' <param name="Kodiert"></param>
    ''' <remarks></remarks>
    Private Sub LeseVerbindungen(ByVal oIni As clsINIFile, ByVal Sektion As String, ByVal Kodiert As Boolean)
        ' Must match the limit in SchreibeVerbindungen, or entries above the smaller limit are
        ' lost or left stale.
        Const Anzahl As Integer = 500

        ' Gaps are allowed, so "1" and "3" both load. A value without "|" is not loaded, and since
        ' saving deletes indexes 1 to 500 first, it does not survive a save.
        For Index As Integer = 1 To Anzahl
            Dim Wert As String = oIni.GetSetting(Sektion, CStr(Index), "", 4096)
            If Wert.Trim = "" Then Continue For

            If Not Wert.Contains("|") Then Continue For
            ' Only the first "|" separates; the rest is the connection string. For example, "A |
            ' x|y" gives the caption "A" and the connection "x|y".
            Dim Grenze As Integer = Wert.IndexOf("|")
            Dim Bezeichnung As String = Wert.Substring(0, Grenze).Trim
            Dim ConnectionString As String = Wert.Substring(Grenze + 1).Trim

            ' Encoded entries are decoded for editing. The True flag passed on makes
            ' SchreibeVerbindungen encode them again.
            If Kodiert Then ConnectionString = Standard.Components.clsGlobalFunctions.FromBase64(ConnectionString)
            lstDataBase.Items.Add(Listeneintrag(Bezeichnung, ConnectionString, Kodiert))
        Next
    End Sub

    ''' <summary>
    ''' Einen Eintrag für die Datenbankliste zubereiten: den Connection-String samt Datenbanksymbol dahinhängen.
    ''' </summary>
    ''' <param name="Bezeichnung"></param>
    ''' <param name="ConnectionString"></param>
    ''' <param name="Kodiert"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Listeneintrag(ByVal Bezeichnung As String, ByVal ConnectionString As String, Optional Kodiert As Boolean = False) As ListItem
        Listeneintrag = New ListItem(Bezeichnung)
        Listeneintrag.Tag = ConnectionString
        Listeneintrag.Value = Kodiert
        Listeneintrag.Image = Datenbanksymbol(ConnectionString)
    End Function

    ''' <summary>
    ''' das Symbol für Oracle, MSSQL bzw. Postgres; sonst irgendein Datenbank-Symbol
    ''' </summary>
    ''' <param name="ConnectionString"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Datenbanksymbol(ByVal ConnectionString As String) As Image
        Dim UDL As New Standard.Components.clsUDLData

        ' Without an application, the entry gets no image.
        If _App Is Nothing Then Return Nothing
        UDL.FromConnectionString(ConnectionString)

        ' An unrecognised DBMS falls through to the generic database icon.
        Select Case UDL.DBMS
            Case Standard.BaseClasses.Enums.eDBMS.eOracle : Return _App.NetObjects.RessourcenFiles.GetImage(eIcons16.light_bulb_16x16)
            Case Standard.BaseClasses.Enums.eDBMS.eSQLServer : Return _App.NetObjects.RessourcenFiles.GetImage(eIcons16.vs_database_server_16x16)
            Case Standard.BaseClasses.Enums.eDBMS.ePostGreSQL : Return _App.NetObjects.RessourcenFiles.GetImage(eIcons16.volks_database_server_16x16)
            Case Else : Return _App.NetObjects.RessourcenFiles.GetImage(eIcons16.dataset_16x16)
        End Select
    End Function

    Private Sub ZeigeVerbindungsdialog(ByVal Feld As EingabeTextButton)
        Using Dlg As New Standard.Components.Forms.DevEx.frmConnectionString
            Dlg.SetConnectionString(Feld.Value)
            Dlg.IsOkEncryptedVisible = True

            ' The field changes only on OK.
            If Dlg.ShowDialog(Me) = DialogResult.OK Then Feld.Value = Dlg.ConnectionString
        End Using
    End Sub

    ''' <summary>
    ''' Verbindungsdialog über die Schaltfläche aufrufen, für Artendatenbank, Lizenz, Referenz, WebTileCache
    ''' </summary>
    ''' <param name="Sender"></param>
    ''' <remarks></remarks>
    Private Sub txtDefaultConnectionString_ButtonClick(ByVal Sender As Object) Handles txtDefaultConnectionString.ButtonClick
        ZeigeVerbindungsdialog(txtDefaultConnectionString)
    End Sub

    Private Sub txtDefaultConnectionReferenz_ButtonClick(ByVal Sender As Object) Handles txtDefaultConnectionReferenz.ButtonClick
        ZeigeVerbindungsdialog(txtDefaultConnectionReferenz)
    End Sub

    Private Sub txtDefaultConnectionStringLicense_ButtonClick(ByVal Sender As Object) Handles txtDefaultConnectionStringLicense.ButtonClick
        ZeigeVerbindungsdialog(txtDefaultConnectionStringLicense)
    End Sub

    Private Sub txtDefaultConnectionWebTileCache_ButtonClick(ByVal Sender As Object) Handles txtDefaultConnectionWebTileCache.ButtonClick
        ZeigeVerbindungsdialog(txtDefaultConnectionWebTileCache)
    End Sub

    Private Sub txtAdminConnectionReferenz_ButtonClick(ByVal Sender As Object) Handles txtAdminConnectionReferenz.ButtonClick
        ZeigeVerbindungsdialog(txtAdminConnectionReferenz)
    End Sub

    Private Sub txtAdminConnectionWebTileCache_ButtonClick(ByVal Sender As Object) Handles txtAdminConnectionWebTileCache.ButtonClick
        ZeigeVerbindungsdialog(txtAdminConnectionWebTileCache)
    End Sub

    ''' <summary>
    ''' Die Kopfschaltflächen auswerten: Verbindung hinzufügen und Verbindung löschen
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub grpDatenbanken_CustomButtonClick(sender As Object, e As BaseButtonEventArgs) Handles grpDatenbanken.CustomButtonClick
        Select Case KennungVon(e)
            Case cKnopf_Add : DatenbankHinzufuegen()
            Case cKnopf_Remove : DatenbankEntfernen()
        End Select
    End Sub

    ''' <summary>
    ''' Verbindung hinzufügen
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DatenbankHinzufuegen()
        Dim ConnectionString As String = ""
        Dim Caption As String = ""

        Using Dlg As New frmEditIniFileConnectionItem
            Dlg.Text = "Datenbankverbindung hinzufügen"
            Dlg.Ueberschrift = "Neue Datenbankverbindung"

            If Dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            ConnectionString = Dlg.ConnectionItem_ConnectionString
            Caption = Dlg.ConnectionItem_Caption
        End Using

        ' A blank caption or connection drops the new entry without a message.
        If ConnectionString.Trim = "" Then Exit Sub
        If Caption.Trim = "" Then Exit Sub

        lstDataBase.Items.Add(Listeneintrag(Caption, ConnectionString))
    End Sub

    ''' <summary>
    ''' Die selektierte Verbindung entfernen
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DatenbankEntfernen()
        ' Without a selection, nothing is removed.
        If lstDataBase.SelectedIndex < 0 Then Exit Sub
        lstDataBase.Items.RemoveAt(lstDataBase.SelectedIndex)
    End Sub

    ''' <summary>
    ''' mit Doppelklick die Verbindung editieren
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub lstDataBase_DoubleClick(sender As Object, e As EventArgs) Handles lstDataBase.DoubleClick
        Dim ConnectionString As String = ""
        Dim Caption As String = ""
        Dim Artverbindung As ListItem = DirectCast(lstDataBase.SelectedItem, ListItem)

        If Artverbindung Is Nothing Then Exit Sub
        ConnectionString = CStr(Artverbindung.Tag)
        Caption = Artverbindung.ShortText

        Using Dlg As New frmEditIniFileConnectionItem
            Dlg.Text = "Datenbankverbindung bearbeiten"
            Dlg.Ueberschrift = "Datenbankverbindung: " & Beschriftung.Wortgetreu(Caption)
            Dlg.ConnectionItem_Caption = Caption
            Dlg.ConnectionItem_ConnectionString = ConnectionString

            If Dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            ConnectionString = Dlg.ConnectionItem_ConnectionString
            Caption = Dlg.ConnectionItem_Caption
        End Using

        ' Blank results leave the entry unchanged.
        If ConnectionString.Trim = "" Then Exit Sub
        If Caption.Trim = "" Then Exit Sub

        ' The item is changed in place, so the list is repainted explicitly.
        Artverbindung.ShortText = Caption
        Artverbindung.Tag = ConnectionString
        Artverbindung.Image = Datenbanksymbol(ConnectionString)
        lstDataBase.Invalidate()
    End Sub

    ''' <summary>
    ''' Die Ini-Datei anlegen bzw. speichern. Die Datei im Programmordner wird nicht geschrieben; eine bereits in den
    ''' Dokumenten bestehende Datei wird als Sicherheitskopie gesichert, bevor gespeichert wird. Ist noch keine
    ''' vorhanden, übernehmen wir jene aus dem Programmordner: Man nehme das Vorhandene, ändere und speichere.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SaveIniFile() As Boolean
        Dim Zieldatei As String = Me.Zieldatei()
        ' Values are read from this file, so the dialog shows program-folder values, not those of
        ' the target.
        Dim Vorlage As String = _App.Version.INIFile            ' die Datei im Programmordner, als Besitzstand für noch nicht angelegte Werte

        Try
            ' The program-folder file is copied only when no target exists, so keys this dialog
            ' does not manage are carried over. An existing target is never overwritten by the
            ' copy.
            If Not System.IO.File.Exists(Zieldatei) AndAlso System.IO.File.Exists(Vorlage) Then System.IO.File.Copy(Vorlage, Zieldatei)

            Dim oIni As New clsINIFile(Zieldatei)
            ' The backup is taken before any value is written. If neither the target nor the
            ' template exists, no backup is made.
            If System.IO.File.Exists(Zieldatei) Then oIni.SaveBackup(Zieldatei & ".bak")
            ' Exceptions from the copy, the backup or the writing all reach the message box. A
            ' False result from SchreibeIni returns without a message.
            Return SchreibeIni(oIni)
        Catch ex As Exception
            _App.ShowMsgBox_Error("Ini-Datei nicht gespeichert", "Die Ini-Datei konnte nicht gespeichert werden." & ControlChars.NewLine _
                            & ControlChars.NewLine _
                            & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' die Werte aus dem Formular in die Ini-Datei, logisch passende Sektionen, restliche Werte werden nicht angetastet.
    ''' </summary>
    ''' <param name="oIni"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SchreibeIni(ByVal oIni As clsINIFile) As Boolean
        Dim Status As Boolean = True

        ' The non-short-circuit And keeps writing every remaining value after one write fails, and
        ' Status still ends up False. AndAlso would skip all writes after the first failure.
        Status = Status And SchreibeWert(oIni, "Default", "Verbindung Datenbank", txtDefaultConnectionString.Value.Trim, "UDL-Datei")
        Status = Status And SchreibeWert(oIni, "Default", "Verbindung Lizenz", txtDefaultConnectionStringLicense.Value.Trim, "Lizenz UDL-Datei")
        Status = Status And SchreibeWert(oIni, "Default", "Verbindung Referenz", txtDefaultConnectionReferenz.Value.Trim, "Referenz UDL-Datei")
        Status = Status And SchreibeWebTileCache(oIni, "Default", txtDefaultConnectionWebTileCache.Value.Trim, _WebTileKodiertDefault)
        Status = Status And SchreibeWert(oIni, "Default", "WebTileFileCache", txtDefaultWebFileTileCache.Value.Trim)
        Status = Status And SchreibeWert(oIni, "Default", "Bilderverzeichnis", txtDefaultPicturePath.Value.Trim)

        Status = Status And SchreibeWert(oIni, "Admin", "Verbindung Referenz", txtAdminConnectionReferenz.Value.Trim, "Referenz UDL-Datei")
        Status = Status And SchreibeWebTileCache(oIni, "Admin", txtAdminConnectionWebTileCache.Value.Trim, _WebTileKodiertAdmin)
        Status = Status And SchreibeWert(oIni, "Admin", "WebTileFileCache", txtAdminWebFileTileCache.Value.Trim)
        Status = Status And SchreibeWert(oIni, "Admin", "Bilderverzeichnis", txtAdminPicturePath.Value.Trim)

        Status = Status And SchreibeSchalter(oIni, "NoAutoCheckUpdate", chkNoAutoCheckUpdate.Checked)
        Status = Status And SchreibeSchalter(oIni, "NoSplashScreen", chkNoSplashScreen.Checked)
        Status = Status And SchreibeSchalter(oIni, "NoDataBaseConnectionDialog", chkNoDataBaseConnectionDialog.Checked)
        Status = Status And SchreibeSchalter(oIni, "NoShowServerName", chkNoShowServerName.Checked)
        Status = Status And SchreibeSchalter(oIni, "NoShowUserList", chkNoShowUserList.Checked)
        Status = Status And SchreibeSchalter(oIni, "NoBrowserConnection", chkNoBrowserConnection.Checked)
        Status = Status And SchreibeSchalter(oIni, "NoLastDataBaseList", chkNoLastDataBaseList.Checked)

        ' A mode or port of 0 is written as empty. On reading, an empty or non-numeric mode
        ' becomes 0.
        Status = Status And SchreibeWert(oIni, "Proxy", "ProxyModus", If(ctlProxy.Modus > 0, CStr(ctlProxy.Modus), ""))
        Status = Status And SchreibeWert(oIni, "Proxy", "ProxyURL", ctlProxy.Adresse, "ProxyAdresse")
        Status = Status And SchreibeWert(oIni, "Proxy", "ProxyPort", If(ctlProxy.Port > 0, CStr(ctlProxy.Port), ""))
        Status = Status And SchreibeWert(oIni, "Proxy", "ProxyUsername", ctlProxy.Benutzer)
        Status = Status And SchreibeWert(oIni, "Proxy", "ProxyPassword", ctlProxy.Passwort)

        Status = Status And SchreibeVerbindungen(oIni)
        Return Status
    End Function

    ''' <summary>
    ''' den Wert in der Sektion mit dem Schlüssel schreiben, alle gelisteten Aliasse leeren
    ''' </summary>
    ''' <param name="oIni"></param>
    ''' <param name="Sektion"></param>
    ''' <param name="Schluessel"></param>
    ''' <param name="Wert"></param>
    ''' <param name="Aliasse">alte Schreibweisen, welche beim Schreiben geleert werden</param>
    ''' <remarks></remarks>
    Private Shared Function SchreibeWert(ByVal oIni As clsINIFile, ByVal Sektion As String, ByVal Schluessel As String, ByVal Wert As String, ParamArray Aliasse() As String) As Boolean
        For Each Alias1 In Aliasse
            ' Only keys holding a value are cleared, so absent keys are left as they are. Clearing
            ' matters most when the new value is empty: a leftover alias would otherwise be read
            ' back on the next load.
            If oIni.GetSetting(Sektion, Alias1, "", 4096).Trim <> "" Then
                oIni.SaveSetting(Sektion, Alias1, "")
            End If
        Next

        ' The result reflects only the main key; results of clearing aliases are ignored.
        Return oIni.SaveSetting(Sektion, Schluessel, Wert)
    End Function

    ''' <summary>
    ''' Die Schaltereinstellung im Formular wird nicht als »0« geschrieben.
    ''' </summary>
    ''' <param name="oIni"></param>
    ''' <param name="Schluessel"></param>
    ''' <param name="Gesetzt"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function SchreibeSchalter(ByVal oIni As clsINIFile, ByVal Schluessel As String, ByVal Gesetzt As Boolean) As Boolean
        ' Off is written as empty, not "0". IstGesetzt reads empty as off, and the tooltip names
        ' "=1" as the value.
        Return oIni.SaveSetting("Admin", Schluessel, If(Gesetzt, "1", ""))
    End Function

    ''' <summary>
    ''' die WebTileCache-Verbindung schreiben und passend kodieren: War die Verbindung kodiert gespeichert, wird sie
    ''' wieder kodiert geschrieben, sonst im Klartext.
    ''' </summary>
    ''' <param name="oIni"></param>
    ''' <param name="Sektion"></param>
    ''' <param name="Wert"></param>
    ''' <param name="Kodiert"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function SchreibeWebTileCache(ByVal oIni As clsINIFile, ByVal Sektion As String, ByVal Wert As String, ByVal Kodiert As Boolean) As Boolean
        ' An empty value always goes to the plain key, so clearing a connection also ends its
        ' encoded form. Both branches clear every other spelling, so exactly one key holds the
        ' connection. A leftover encoded key would otherwise beat the plain one in
        ' LiesWebTileCache.
        If Kodiert AndAlso Wert <> "" Then
            Return SchreibeWert(oIni, Sektion, "Verbindung WebTileServerCacheEncrypted",
                            Standard.Components.clsGlobalFunctions.ToBase64(Wert),
                            "WebTileServerCache", "WebTileServerCache_Oracle", "Verbindung WebTileServerCache",
                            "WebTileServerCacheEncrypted", "WebTileServerCacheEncrypted_Oracle")
        Else
            ' "Verbindung WebTileServerCache" is the last plain spelling, so it takes precedence
            ' when read back.
            Return SchreibeWert(oIni, Sektion, "Verbindung WebTileServerCache",
                            Wert,
                            "WebTileServerCache", "WebTileServerCache_Oracle",
                            "WebTileServerCacheEncrypted", "WebTileServerCacheEncrypted_Oracle", "Verbindung WebTileServerCacheEncrypted")
        End If
    End Function

    ''' <summary>
    ''' Die Verbindungsliste neu schreiben: Bestehende Einträge werden gelöscht und die Einträge der Liste lückenlos
    ''' durchnummeriert, kodierte und unkodierte getrennt.
    ''' </summary>
    ''' <param name="oIni"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SchreibeVerbindungen(ByVal oIni As clsINIFile) As Boolean
        Dim Status As Boolean = True
        ' Must match the limit in LeseVerbindungen.
        Const Anzahl As Integer = 500
        Dim Index As Integer = 0
        Dim KodiertIndex As Integer = 0

        ' Indexes 1 to 500 of both sections are deleted before renumbering. Otherwise entries
        ' removed from the list would survive above the new count. Entries beyond 500 are neither
        ' read nor deleted.
        For i = 1 To Anzahl                                 ' Einträge leeren
            If oIni.GetSetting("ConnectionStrings", CStr(i), "", 4096) <> "" Then oIni.DeleteKey("ConnectionStrings", CStr(i))
            If oIni.GetSetting("ConnectionStringsEncrypted", CStr(i), "", 4096) <> "" Then oIni.DeleteKey("ConnectionStringsEncrypted", CStr(i))
        Next

        For Each Listeneintrag As ListItem In lstDataBase.Items
            ' Value holds the encoding flag set in Listeneintrag. Entries added in the dialog get
            ' False and go to the plain section. Editing an entry keeps its flag.
            If TypeOf (Listeneintrag.Value) Is Boolean AndAlso CBool(Listeneintrag.Value) Then
                KodiertIndex += 1
                ' Each section has its own counter and is numbered from 1 without gaps. The list
                ' is sorted, so numbering follows caption order, not the old file order. For
                ' example, [plain, encoded, plain] gives ConnectionStrings 1 and 2 and
                ' ConnectionStringsEncrypted 1.
                Status = Status And oIni.SaveSetting("ConnectionStringsEncrypted", CStr(KodiertIndex), Listeneintrag.ShortText.Trim & "|" & Standard.Components.clsGlobalFunctions.ToBase64(CStr(Listeneintrag.Tag)))
            Else
                Index += 1
                Status = Status And oIni.SaveSetting("ConnectionStrings", CStr(Index), Listeneintrag.ShortText.Trim & "|" & CStr(Listeneintrag.Tag))
            End If
        Next

        Return Status
    End Function

    ''' <summary>
    ''' Eingaben prüfen: Die angegebenen Verzeichnisse für Kartenkacheln und für Bilder und Dokumente müssen gültig sein.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function VerzeichnisseGueltig() As Boolean
        Dim Ueberschrift As String = _App.Version.AppTitle

        If Not txtDefaultWebFileTileCache.PfadGueltig("Das Verzeichnis für Kartenkacheln (Default) ist nicht vorhanden.", Ueberschrift, "") Then Return False
        If Not txtDefaultPicturePath.PfadGueltig("Das Verzeichnis für Bilder und Dokumente (Default) ist nicht vorhanden.", Ueberschrift, "") Then Return False
        If Not txtAdminWebFileTileCache.PfadGueltig("Das Verzeichnis für Kartenkacheln (Admin) ist nicht vorhanden.", Ueberschrift, "") Then Return False
        If Not txtAdminPicturePath.PfadGueltig("Das Verzeichnis für Bilder und Dokumente (Admin) ist nicht vorhanden.", Ueberschrift, "") Then Return False
        Return True
    End Function

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        ' Cancel writes nothing; the file stays as it was.
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ' Folders are checked before anything is copied or written, so an invalid folder leaves
        ' the file and its backup untouched.
        If Not VerzeichnisseGueltig() Then Exit Sub

        ' On failure the dialog stays open, keeping the edits for another attempt.
        If Not SaveIniFile() Then Exit Sub
        clsTaskDialog.ZeigeMeldung(Nothing, "Ini-Datei gespeichert", "Die Ini-Datei ist gespeichert. Die Änderungen werden beim nächsten Programmstart wirksam.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class
End Namespace
