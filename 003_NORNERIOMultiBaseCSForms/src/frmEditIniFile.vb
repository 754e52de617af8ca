' Shows the application's INI settings in one dialog and writes them back as a new file. The
' constructor and the Application setter both call InitForm, which reads settings from
' _App.Version.INIFile into text boxes, check boxes, two combo boxes and a database list. Each
' list item keeps its caption as text and its connection string in Tag. The button handlers and
' the list handlers change only the controls, through connection-string dialogs. OK calls
' SaveIniFile, which deletes and rewrites MultiBaseCS.ini in the common documents folder from the
' current control values. Cancel closes the dialog without writing anything.
Imports System.Windows.Forms
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses.Enums
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.Standard.RessourcenFiles.eIcons16
Imports NORNERIO.MultiBaseCS.BaseClasses

Public Class frmEditIniFile


    ''' <summary>
    ''' The application object that supplies icons, the INI file paths and the error message box.
    ''' InitForm and every handler that sets an image read from it, so it must be set before
    ''' InitForm runs.
    ''' </summary>
    Private _App As clsApplication

    ''' <summary>
    ''' Assigning a new application re-runs InitForm. That re-reads the INI file, rebuilds the
    ''' database list and discards any unsaved edits in the dialog.
    ''' </summary>
    Public Property Application As clsApplication
        Get
            Application = _App
        End Get
        Set(value As clsApplication)
            _App = value
            InitForm()
        End Set
    End Property

    Private _Connections As SortedList(Of String, String)

    ''' <summary>
    ''' InitializeComponent must come first because InitForm writes into the designer-created
    ''' controls.
    ''' </summary>
    Public Sub New(App As clsApplication)
        InitializeComponent()


        _App = App
        InitForm()

    End Sub

    Private Sub InitForm()
        ' Scratch value that is reused for each setting. When a setting has several possible keys,
        ' each later key whose value is not blank replaces the earlier one.
        Dim Value As String = ""

        cmdAddDataBase.Image = _App.NetObjects.RessourcenFiles.GetImage(Add_Database)
        cmdRemoveDataBase.Image = _App.NetObjects.RessourcenFiles.GetImage(Delete)

        ' Every read below passes a section, a key, an empty default and 4096. A missing key
        ' therefore yields an empty string rather than Nothing, which the Trim comparisons rely
        ' on.
        Dim IniFile = New NORNERIO.Standard.BaseClasses.clsINIFile(_App.Version.INIFile)

        ' Default
        Value = IniFile.GetSetting("Default", "UDL-Datei", "", 4096)
        ' The "Verbindung Datenbank" key wins over "UDL-Datei" whenever it is not blank. For
        ' example, UDL-Datei=a.udl with Verbindung Datenbank=Provider=X shows Provider=X.
        ' SaveIniFile writes back only the "Verbindung" key.
        If IniFile.GetSetting("Default", "Verbindung Datenbank", "", 4096).Trim <> "" Then Value = IniFile.GetSetting("Default", "Verbindung Datenbank", "", 4096)
        txtDefaultConnectionString.Value = Value

        Value = IniFile.GetSetting("Default", "Lizenz UDL-Datei", "", 4096)
        If IniFile.GetSetting("Default", "Verbindung Lizenz", "", 4096).Trim <> "" Then Value = IniFile.GetSetting("Default", "Verbindung Lizenz", "", 4096)
        txtDefaultConnectionStringLicense.Value = Value

        Value = IniFile.GetSetting("Default", "Referenz UDL-Datei", "", 4096)
        If IniFile.GetSetting("Default", "Verbindung Referenz", "", 4096).Trim <> "" Then Value = IniFile.GetSetting("Default", "Verbindung Referenz", "", 4096)
        txtDefaultConnectionReferenz.Value = Value

        ' There are six candidate keys, and each later non-blank one overrides the earlier ones.
        ' So "Verbindung WebTileServerCacheEncrypted" has the highest priority and plain
        ' "WebTileServerCache" the lowest.
        Value = IniFile.GetSetting("Default", "WebTileServerCache", "", 4096)
        If IniFile.GetSetting("Default", "WebTileServerCache_Oracle", "", 4096).Trim <> "" Then Value = IniFile.GetSetting("Default", "WebTileServerCache_Oracle", "", 4096)
        If IniFile.GetSetting("Default", "Verbindung WebTileServerCache", "", 4096).Trim <> "" Then Value = IniFile.GetSetting("Default", "Verbindung WebTileServerCache", "", 4096)

        If IniFile.GetSetting("Default", "WebTileServerCacheEncrypted", "", 4096).Trim <> "" Then Value = IniFile.GetSetting("Default", "WebTileServerCacheEncrypted", "", 4096)
        If IniFile.GetSetting("Default", "WebTileServerCacheEncrypted_Oracle", "", 4096).Trim <> "" Then Value = IniFile.GetSetting("Default", "WebTileServerCacheEncrypted_Oracle", "", 4096)
        If IniFile.GetSetting("Default", "Verbindung WebTileServerCacheEncrypted", "", 4096).Trim <> "" Then Value = IniFile.GetSetting("Default", "Verbindung WebTileServerCacheEncrypted", "", 4096)

        txtDefaultConnectionWebTileCache.Value = Value

        txtDefaultPicturePath.Value = IniFile.GetSetting("Default", "Bilderverzeichnis", "", 4096)
        txtDefaultWebFileTileCache.Value = IniFile.GetSetting("Default", "WebTileFileCache", "", 4096)

        ' Admin
        Value = IniFile.GetSetting("Admin", "Referenz UDL-Datei", "", 4096)
        If IniFile.GetSetting("Admin", "Verbindung Referenz", "", 4096).Trim <> "" Then Value = IniFile.GetSetting("Admin", "Verbindung Referenz", "", 4096)
        txtAdminConnectionReferenz.Value = Value

        ' Same six-key priority chain as in the Default section, applied to the Admin section.
        Value = IniFile.GetSetting("Admin", "WebTileServerCache", "", 4096)
        If IniFile.GetSetting("Admin", "WebTileServerCache_Oracle", "", 4096).Trim <> "" Then Value = IniFile.GetSetting("Admin", "WebTileServerCache_Oracle", "", 4096)
        If IniFile.GetSetting("Admin", "Verbindung WebTileServerCache", "", 4096).Trim <> "" Then Value = IniFile.GetSetting("Admin", "Verbindung WebTileServerCache", "", 4096)

        If IniFile.GetSetting("Admin", "WebTileServerCacheEncrypted", "", 4096).Trim <> "" Then Value = IniFile.GetSetting("Admin", "WebTileServerCacheEncrypted", "", 4096)
        If IniFile.GetSetting("Admin", "WebTileServerCacheEncrypted_Oracle", "", 4096).Trim <> "" Then Value = IniFile.GetSetting("Admin", "WebTileServerCacheEncrypted_Oracle", "", 4096)
        If IniFile.GetSetting("Admin", "Verbindung WebTileServerCacheEncrypted", "", 4096).Trim <> "" Then Value = IniFile.GetSetting("Admin", "Verbindung WebTileServerCacheEncrypted", "", 4096)

        txtAdminConnectionWebTileCache.Value = Value
        txtAdminPicturePath.Value = IniFile.GetSetting("Admin", "Bilderverzeichnis", "", 4096)
        txtAdminWebFileTileCache.Value = IniFile.GetSetting("Admin", "WebTileFileCache", "", 4096)

        ' The boxes are cleared first so that a reload through the Application setter does not
        ' keep ticks from an earlier file.
        chkNoAutoCheckUpdate.Checked = False
        chkNoBrowserConnection.Checked = False
        chkNoDataBaseConnectionDialog.Checked = False
        chkNoLastDataBaseList.Checked = False
        chkNoShowServerName.Checked = False
        chkNoShowUserList.Checked = False
        chkNoSplashScreen.Checked = False

        ' A box is ticked only when the trimmed value is exactly "1". Values such as "true" or
        ' "yes" leave it unticked.
        If IniFile.GetSetting("Admin", "NoAutoCheckUpdate", "", 4096).Trim = "1" Then chkNoAutoCheckUpdate.Checked = True
        If IniFile.GetSetting("Admin", "NoBrowserConnection", "", 4096).Trim = "1" Then chkNoBrowserConnection.Checked = True
        If IniFile.GetSetting("Admin", "NoDataBaseConnectionDialog", "", 4096).Trim = "1" Then chkNoDataBaseConnectionDialog.Checked = True
        If IniFile.GetSetting("Admin", "NoLastDataBaseList", "", 4096).Trim = "1" Then chkNoLastDataBaseList.Checked = True
        If IniFile.GetSetting("Admin", "NoShowServerName", "", 4096).Trim = "1" Then chkNoShowServerName.Checked = True
        If IniFile.GetSetting("Admin", "NoShowUserList", "", 4096).Trim = "1" Then chkNoShowUserList.Checked = True
        If IniFile.GetSetting("Admin", "NoSplashScreen", "", 4096).Trim = "1" Then chkNoSplashScreen.Checked = True

        ' Proxy
        Value = IniFile.GetSetting("Proxy", "ProxyURL", "", 4096)
        ' A non-blank "ProxyAdresse" overrides "ProxyURL". SaveIniFile writes the address back
        ' under ProxyURL.
        If IniFile.GetSetting("Proxy", "ProxyAdresse", "", 4096).Trim <> "" Then Value = IniFile.GetSetting("Proxy", "ProxyAdresse", "", 4096)
        txtProxyAdresse.Value = Value
        txtProxyPort.Value = IniFile.GetSetting("Proxy", "ProxyPort", "", 4096)

        Dim dt As DataTable
        Dim dr As DataRow

        ' Kartemodi
        dt = New DataTable
        dt.Columns.Add("DisplayMember", Type.GetType("System.String"))
        dt.Columns.Add("ValueMember", Type.GetType("System.Int32"))

        dr = dt.NewRow
        dr.ItemArray = {"- keine Auswahl -", 0}
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.ItemArray = {"Dateibasierte Karten", 1}
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.ItemArray = {"WMS-Kartendienst", 4}
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.ItemArray = {"Web-Tile-Server-Kartenanzeige", 5}
        dt.Rows.Add(dr)

        cboDefaultMapMode.SetDataSource(dt, "ValueMember", "DisplayMember")
        ' The raw stored string is assigned to the combo box, so an empty or unknown Kartenmodus
        ' value matches none of the codes above.
        cboDefaultMapMode.Value = IniFile.GetSetting("Default", "Kartenmodus", "", 4096)

        ' Proxy
        dt = New DataTable
        dt.Columns.Add("DisplayMember", Type.GetType("System.String"))
        dt.Columns.Add("ValueMember", Type.GetType("System.Int32"))

        dr = dt.NewRow
        dr.ItemArray = {"- keine Auswahl -", 0}
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.ItemArray = {"kein Proxy", 1}
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.ItemArray = {"SystemProxy", 2}
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.ItemArray = {"BenutzerProxy", 6}
        dt.Rows.Add(dr)

        cboProxyModus.SetDataSource(dt, "ValueMember", "DisplayMember")
        cboProxyModus.Value = IniFile.GetSetting("Proxy", "ProxyModus", "", 4096)

        ' Datenbanken
        Dim UDL As NORNERIO.Standard.Components.clsUDLData
        Dim KeyName As String
        Dim KeyValue As String
        Dim Nr As Integer = 0
        Dim Ret As Integer
        Dim LI As KryptonListItem


        ' One UDL parser is reused for every entry. Each FromConnectionString call is followed by
        ' reading DBMS, which only picks the icon.
        UDL = New clsUDLData

        Nr = 0
        lstDataBase.Items.Clear()
        ' Entries are numbered 1, 2, 3 and so on. Reading stops at the first number whose value is
        ' blank, so any entries after a gap are never loaded.
        Do
            Nr = Nr + 1
            KeyValue = IniFile.GetSetting("ConnectionStrings", Nr, "", 4096)

            If KeyValue.Trim = "" Then Exit Do
            ' An entry without a separator is skipped, but its number still counts and the loop
            ' goes on with the next number.
            If KeyValue.Contains("|") = False Then Continue Do

            ' The value is split at the first "|" only. For example, "Main | Provider=P;Data
            ' Source=S" gives the caption "Main" and the connection string "Provider=P;Data
            ' Source=S". Any further "|" stays inside the connection string.
            Ret = KeyValue.IndexOf("|")
            KeyName = KeyValue.Substring(0, Ret).Trim
            KeyValue = KeyValue.Substring(Ret + 1).Trim

            LI = New KryptonListItem(KeyName)
            With LI

                UDL.FromConnectionString(KeyValue)


                Select Case UDL.DBMS

                    Case eDBMS.ePostGreSQL
                        .Image = _App.NetObjects.RessourcenFiles.GetImage(DataBase_PostGreSQL)

                    Case eDBMS.eOracle
                        .Image = _App.NetObjects.RessourcenFiles.GetImage(DataBase_Oracle)

                    Case eDBMS.eSQLServer
                        .Image = _App.NetObjects.RessourcenFiles.GetImage(DataBase_SQLServer)

                    Case Else
                        .Image = _App.NetObjects.RessourcenFiles.GetImage(Database_general_2B_16x16_72)

                End Select

                ' Tag holds the connection string, which lstDataBase_DoubleClick edits and
                ' SaveIniFile writes out.
                .Tag = KeyValue

            End With

            lstDataBase.Items.Add(LI)

        Loop

        ' Numbering restarts for the encrypted section, but the list is not cleared. These entries
        ' are appended after the plain ones in the same list.
        Nr = 0
        Do

            Nr = Nr + 1
            KeyValue = IniFile.GetSetting("ConnectionStringsEncrypted", Nr, "", 4096)

            If KeyValue.Trim = "" Then Exit Do
            If KeyValue.Contains("|") = False Then Continue Do

            Ret = KeyValue.IndexOf("|")
            KeyName = KeyValue.Substring(0, Ret).Trim
            KeyValue = KeyValue.Substring(Ret + 1).Trim

            LI = New KryptonListItem(KeyName)
            With LI

                UDL.FromConnectionString(KeyValue)


                Select Case UDL.DBMS

                    Case eDBMS.ePostGreSQL
                        .Image = _App.NetObjects.RessourcenFiles.GetImage(DataBase_PostGreSQL)

                    Case eDBMS.eOracle
                        .Image = _App.NetObjects.RessourcenFiles.GetImage(DataBase_Oracle)

                    Case eDBMS.eSQLServer
                        .Image = _App.NetObjects.RessourcenFiles.GetImage(DataBase_SQLServer)

                    Case Else
                        .Image = _App.NetObjects.RessourcenFiles.GetImage(Database_general_2B_16x16_72)

                End Select

                .Tag = KeyValue

            End With

            lstDataBase.Items.Add(LI)

        Loop

        ' InitForm can run more than once. Removing the handler before adding it keeps a single
        ' subscription, so one double-click opens only one edit dialog.
        RemoveHandler lstDataBase.ListBox.DoubleClick, AddressOf lstDataBase_DoubleClick
        AddHandler lstDataBase.ListBox.DoubleClick, AddressOf lstDataBase_DoubleClick

    End Sub


    ''' <summary>
    ''' The current text goes into the connection-string dialog, and only OK replaces it. Cancelling
    ''' leaves the field unchanged. The dialog is told to show its encrypted-OK option.
    ''' </summary>
    Private Sub txtDefaultConnectionString_ButtonClick(Sender As Object) Handles txtDefaultConnectionString.ButtonClick

        Dim Dialog As NORNERIO.Standard.Components.Forms.frmConnectionString = New NORNERIO.Standard.Components.Forms.frmConnectionString
        Dialog.SetConnectionString(txtDefaultConnectionString.Value)
        Dialog.IsOkEncryptedVisible = True
        If Dialog.ShowDialog(Me) = DialogResult.OK Then
            txtDefaultConnectionString.Value = Dialog.ConnectionString
        End If

    End Sub
    Private Sub txtDefaultConnectionReferenz_ButtonClick(Sender As Object) Handles txtDefaultConnectionReferenz.ButtonClick

        Dim Dialog As NORNERIO.Standard.Components.Forms.frmConnectionString = New NORNERIO.Standard.Components.Forms.frmConnectionString
        Dialog.SetConnectionString(txtDefaultConnectionReferenz.Value)
        Dialog.IsOkEncryptedVisible = True
        If Dialog.ShowDialog(Me) = DialogResult.OK Then
            txtDefaultConnectionReferenz.Value = Dialog.ConnectionString
        End If

    End Sub

    ''' <summary>
    ''' Whichever of the two license keys was loaded, the edited value is saved under "Verbindung
    ''' Lizenz".
    ''' </summary>
    Private Sub txtDefaultConnectionStringLicense_ButtonClick(Sender As Object) Handles txtDefaultConnectionStringLicense.ButtonClick

        Dim Dialog As NORNERIO.Standard.Components.Forms.frmConnectionString = New NORNERIO.Standard.Components.Forms.frmConnectionString
        Dialog.SetConnectionString(txtDefaultConnectionStringLicense.Value)
        Dialog.IsOkEncryptedVisible = True
        If Dialog.ShowDialog(Me) = DialogResult.OK Then
            txtDefaultConnectionStringLicense.Value = Dialog.ConnectionString
        End If

    End Sub

    ''' <summary>
    ''' The value shown may have come from any of the six web tile cache keys. After editing, it is
    ''' saved only as "Verbindung WebTileServerCache".
    ''' </summary>
    Private Sub txtDefaultConnectionWebTileCache_ButtonClick(Sender As Object) Handles txtDefaultConnectionWebTileCache.ButtonClick

        Dim Dialog As NORNERIO.Standard.Components.Forms.frmConnectionString = New NORNERIO.Standard.Components.Forms.frmConnectionString
        Dialog.SetConnectionString(txtDefaultConnectionWebTileCache.Value)
        Dialog.IsOkEncryptedVisible = True
        If Dialog.ShowDialog(Me) = DialogResult.OK Then
            txtDefaultConnectionWebTileCache.Value = Dialog.ConnectionString
        End If

    End Sub

    Private Sub txtAdminConnectionReferenz_ButtonClick(Sender As Object) Handles txtAdminConnectionReferenz.ButtonClick

        Dim Dialog As NORNERIO.Standard.Components.Forms.frmConnectionString = New NORNERIO.Standard.Components.Forms.frmConnectionString
        Dialog.SetConnectionString(txtAdminConnectionReferenz.Value)
        Dialog.IsOkEncryptedVisible = True
        If Dialog.ShowDialog(Me) = DialogResult.OK Then
            txtAdminConnectionReferenz.Value = Dialog.ConnectionString
        End If

    End Sub

    Private Sub txtAdminConnectionWebTileCache_ButtonClick(Sender As Object) Handles txtAdminConnectionWebTileCache.ButtonClick

        Dim Dialog As NORNERIO.Standard.Components.Forms.frmConnectionString = New NORNERIO.Standard.Components.Forms.frmConnectionString
        Dialog.SetConnectionString(txtAdminConnectionWebTileCache.Value)
        Dialog.IsOkEncryptedVisible = True
        If Dialog.ShowDialog(Me) = DialogResult.OK Then
            txtAdminConnectionWebTileCache.Value = Dialog.ConnectionString
        End If

    End Sub

    ''' <summary>
    ''' Adds a new list entry from the item dialog. The entry is appended at the end, so its number
    ''' in the saved file is its position in the list.
    ''' </summary>
    Private Sub cmdAddDataBase_Click(sender As Object, e As EventArgs) Handles cmdAddDataBase.Click

        Dim Dialog As frmEditIniFileConnectionItem
        Dim Item As KryptonListItem
        Dim Value As String = ""
        Dim Caption As String = ""

        Dialog = New frmEditIniFileConnectionItem()
        Dialog.KryptonHeader.Values.Heading = "Datenbankverbindung hinzufügen"

        If Dialog.ShowDialog(Me) <> DialogResult.OK Then Exit Sub

        Value = Dialog.ConnectionItem_ConnectionString
        Caption = Dialog.ConnectionItem_Caption

        ' A blank connection string or a blank caption discards the input silently, since an entry
        ' needs both parts for the "caption|connection" line.
        If Value.Trim = "" Then Exit Sub
        If Caption.Trim = "" Then Exit Sub

        Dim UDL As NORNERIO.Standard.Components.clsUDLData

        UDL = New clsUDLData

        Item = New KryptonListItem(Caption)
        With Item

            ' The icon is chosen from the parsed DBMS in the same way as when loading.
            UDL.FromConnectionString(Value)


            Select Case UDL.DBMS

                Case eDBMS.ePostGreSQL
                    .Image = _App.NetObjects.RessourcenFiles.GetImage(DataBase_PostGreSQL)

                Case eDBMS.eOracle
                    .Image = _App.NetObjects.RessourcenFiles.GetImage(DataBase_Oracle)

                Case eDBMS.eSQLServer
                    .Image = _App.NetObjects.RessourcenFiles.GetImage(DataBase_SQLServer)

                Case Else
                    .Image = _App.NetObjects.RessourcenFiles.GetImage(Database_general_2B_16x16_72)

            End Select

            .Tag = Value

        End With

        lstDataBase.Items.Add(Item)

    End Sub

    ''' <summary>
    ''' SelectedIndex is -1 when nothing is selected. Removing an entry shifts the later ones up,
    ''' and SaveIniFile numbers them again from 1.
    ''' </summary>
    Private Sub cmdRemoveDataBase_Click(sender As Object, e As EventArgs) Handles cmdRemoveDataBase.Click

        If lstDataBase.SelectedIndex < 0 Then Exit Sub
        lstDataBase.Items.RemoveAt(lstDataBase.SelectedIndex)

    End Sub

    ''' <summary>
    ''' Edits the selected entry in place and keeps its position in the list. Only OK with a
    ''' non-blank caption and a non-blank connection string changes anything.
    ''' </summary>
    Private Sub lstDataBase_DoubleClick(sender As Object, e As EventArgs)

        Dim Dialog As frmEditIniFileConnectionItem
        Dim Item As KryptonListItem
        Dim Value As String = ""
        Dim Caption As String = ""

        Item = lstDataBase.SelectedItem
        If Item Is Nothing Then Exit Sub
        ' Tag is the connection string stored when the item was loaded or added.
        Value = Item.Tag
        Caption = Item.ShortText

        Dialog = New frmEditIniFileConnectionItem()
        Dialog.KryptonHeader.Values.Heading = "Datenbankverbindung bearbeiten"
        Dialog.ConnectionItem_Caption = Caption
        Dialog.ConnectionItem_ConnectionString = Value

        If Dialog.ShowDialog(Me) <> DialogResult.OK Then Exit Sub

        Value = Dialog.ConnectionItem_ConnectionString
        Caption = Dialog.ConnectionItem_Caption

        If Value.Trim = "" Then Exit Sub
        If Caption.Trim = "" Then Exit Sub

        Dim UDL As NORNERIO.Standard.Components.clsUDLData

        UDL = New clsUDLData
        With Item

            ' Caption, icon and Tag are all updated on the same item object, so nothing is removed
            ' from or added to the list.
            .ShortText = Caption

            UDL.FromConnectionString(Value)

            Select Case UDL.DBMS

                Case eDBMS.ePostGreSQL
                    .Image = _App.NetObjects.RessourcenFiles.GetImage(DataBase_PostGreSQL)

                Case eDBMS.eOracle
                    .Image = _App.NetObjects.RessourcenFiles.GetImage(DataBase_Oracle)

                Case eDBMS.eSQLServer
                    .Image = _App.NetObjects.RessourcenFiles.GetImage(DataBase_SQLServer)

                Case Else
                    .Image = _App.NetObjects.RessourcenFiles.GetImage(Database_general_2B_16x16_72)

            End Select

            .Tag = Value

        End With

        ' The list is repainted so the changed caption and icon of the existing item show at once.
        lstDataBase.Invalidate()

    End Sub

    ''' <summary>
    ''' Rebuilds the file completely from the control values. Only the keys written below survive.
    ''' Older alternative keys such as "UDL-Datei" or "WebTileServerCache_Oracle" are not carried
    ''' over.
    ''' </summary>
    Private Sub SaveIniFile()

        Dim FileName As String
        Dim FSWriter As System.IO.StreamWriter
        Dim Item As KryptonListItem
        Dim Nr As Integer = 0

        FileName = _App.Version.INIFile_Folder_CommonDocuments & "MultiBaseCS.ini"

        If IO.File.Exists(FileName) = True Then
            IO.File.Delete(FileName)
        End If

        ' If the old file still exists after Delete, the method shows an error and returns without
        ' writing, so the old content stays on disk.
        If IO.File.Exists(FileName) = True Then
            _App.ShowMsgBox_Error("Die vorhandene Ini-Datei konnte nicht gelöscht werden.")
            Exit Sub
        End If

        FSWriter = New IO.StreamWriter(FileName)

        ' Default
        FSWriter.WriteLine("[Default]")
        ' Text fields are trimmed before writing. An empty field produces a key with an empty
        ' value rather than no key at all.
        FSWriter.WriteLine("Verbindung Datenbank=" & txtDefaultConnectionString.Value.Trim)
        FSWriter.WriteLine("Verbindung Lizenz=" & txtDefaultConnectionStringLicense.Value.Trim)
        FSWriter.WriteLine("Verbindung Referenz=" & txtDefaultConnectionReferenz.Value.Trim)
        FSWriter.WriteLine("Verbindung WebTileServerCache=" & txtDefaultConnectionWebTileCache.Value.Trim)
        FSWriter.WriteLine("WebTileFileCache=" & txtDefaultWebFileTileCache.Value.Trim)
        FSWriter.WriteLine("Bilderverzeichnis=" & txtDefaultPicturePath.Value.Trim)

        ' A map mode of 0, the "no choice" entry, is saved as an empty value.
        If cboDefaultMapMode.Value > 0 Then
            FSWriter.WriteLine("Kartenmodus=" & cboDefaultMapMode.Value)
        Else
            FSWriter.WriteLine("Kartenmodus=")
        End If

        FSWriter.WriteLine("")

        ' Admin
        FSWriter.WriteLine("[Admin]")
        FSWriter.WriteLine("Verbindung Referenz=" & txtAdminConnectionReferenz.Value.Trim)
        FSWriter.WriteLine("Verbindung WebTileServerCache=" & txtAdminConnectionWebTileCache.Value.Trim)
        FSWriter.WriteLine("WebTileFileCache=" & txtAdminWebFileTileCache.Value.Trim)
        FSWriter.WriteLine("Bilderverzeichnis=" & txtAdminPicturePath.Value.Trim)

        ' Only ticked options are written, each as "=1". An unticked option is left out, which
        ' InitForm reads back as unticked.
        If chkNoAutoCheckUpdate.Checked = True Then FSWriter.WriteLine("NoAutoCheckUpdate=1")
        If chkNoSplashScreen.Checked = True Then FSWriter.WriteLine("NoSplashScreen=1")
        If chkNoDataBaseConnectionDialog.Checked = True Then FSWriter.WriteLine("NoDataBaseConnectionDialog=1")
        If chkNoShowServerName.Checked = True Then FSWriter.WriteLine("NoShowServerName=1")
        If chkNoShowUserList.Checked = True Then FSWriter.WriteLine("NoShowUserList=1")
        If chkNoBrowserConnection.Checked = True Then FSWriter.WriteLine("NoBrowserConnection=1")
        If chkNoLastDataBaseList.Checked = True Then FSWriter.WriteLine("NoLastDataBaseList=1")

        FSWriter.WriteLine("")

        ' Proxy
        FSWriter.WriteLine("[Proxy]")
        ' Unlike the other sections, the proxy values are written without trimming. The proxy mode
        ' is written even when it is 0.
        FSWriter.WriteLine("ProxyURL=" & txtProxyAdresse.Value)
        FSWriter.WriteLine("ProxyModus=" & cboProxyModus.Value)
        FSWriter.WriteLine("ProxyPort=" & txtProxyPort.Value)

        FSWriter.WriteLine("")

        ' Datenbanken
        FSWriter.WriteLine("[ConnectionStrings]")

        For Each Item In lstDataBase.Items
            Nr = Nr + 1
            FSWriter.WriteLine(Nr & "=" & Item.ShortText.Trim & "|" & Item.Tag)
        Next

        ' Closing the writer flushes the buffered lines to the file.
        FSWriter.Close()
        FSWriter.Dispose()
        FSWriter = Nothing

    End Sub

    ''' <summary>
    ''' Closes the dialog without saving, so every edit made in it is lost.
    ''' </summary>
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick

        Me.DialogResult = DialogResult.Cancel
        Me.Close()

    End Sub

    ''' <summary>
    ''' The file is written before the dialog closes. SaveIniFile reports its own delete failure in
    ''' a message box and returns normally, after which the dialog still closes with OK.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick

        SaveIniFile()
        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub

End Class
