' Collects the settings for exporting master data, either to a file or to online storage, in a
' wizard dialog, and hands them back through read-only properties once the dialog closes with OK.
' The export mode picks which first page is shown. Both routes then go on to the master data page
' and, for users allowed to lock items, to the lock status page. Setup reads saved values from the
' registry section cRegistryName and counts the non-deleted rows of seven master data tables,
' which feed the checkbox captions. Leaving the first page validates its input, and Finish writes
' the choices back to the same registry section before closing.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports System.IO

Public Class frmAssiExportMBCSMasterData

    ''' <summary>
    ''' Section name passed to every Get34uFormSetting and Save34uFormSetting call, so all values
    ''' this dialog restores and stores sit under one key; renaming it loses the settings saved so
    ''' far.
    ''' </summary>
    Private Const cRegistryName As String = "Assistents.frmAssiExportMBCSMasterData"


    Private _Storage As clsStorage = Nothing

    ''' <summary>
    ''' Created on first read and bound to the application's proxy; _App must already be set,
    ''' otherwise the getter fails on _App.Proxy. Later reads return the same instance.
    ''' </summary>
    Private ReadOnly Property Storage As clsStorage
        Get
            If _Storage Is Nothing Then
                _Storage = New clsStorage()
                _Storage.Proxy = _App.Proxy.Proxy
            End If

            Return _Storage
        End Get
    End Property

    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Defaults to File, so a form built through the constructor starts on the file name page until
    ''' the caller assigns MBCEExportModus.
    ''' </summary>
    Private _MBCEExportModus As eMBCEExportModus = eMBCEExportModus.File
    ''' <summary>
    ''' Path for which overwriting an existing file has already been accepted, either in the
    ''' overwrite prompt of BeforeNext or by picking it in the file dialog. BeforeNext skips the
    ''' prompt while the entered path matches it case-insensitively. It is cleared each time the
    ''' form is shown.
    ''' </summary>
    Private _FileName_ReplaceConfirmed As String = ""
    ''' <summary>
    ''' Numbers of rows with Flag_Deleted=0 in each master data table, read once in InitForm and
    ''' shown in a checkbox caption while that category is set to export everything.
    ''' </summary>
    Private _Count_All_Beobachter As Integer = 0
    Private _Count_All_Sammlung As Integer = 0
    Private _Count_All_Herkunft As Integer = 0
    Private _Count_All_Atlas As Integer = 0
    Private _Count_All_Orte As Integer = 0
    Private _Count_All_Regionen As Integer = 0
    Private _Count_All_Literatur As Integer = 0

    ''' <summary>
    ''' Setting the mode re-links the wizard pages and selects the mode's first page, so assigning
    ''' it while the user is on a later page jumps back to the start.
    ''' </summary>
    Public Property MBCEExportModus As eMBCEExportModus
        Get
            Return _MBCEExportModus
        End Get
        Set(value As eMBCEExportModus)
            _MBCEExportModus = value
            RefreshDesign()
            RefreshEnabled()
        End Set
    End Property

    ''' <summary>
    ''' Assigning a new application reruns InitForm, which reloads the registry values, clears the
    ''' master data checkboxes and re-counts the tables, discarding anything already entered.
    ''' </summary>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
            InitForm()
        End Set
    End Property

    Public ReadOnly Property FileName As String
        Get
            Return txtFileName.Value
        End Get
    End Property

    Public ReadOnly Property StorageDescription As String
        Get
            Return txtStorageDescription.Value
        End Get
    End Property

    Public ReadOnly Property StorageUserName As String
        Get
            Return txtStorageUserName.Value
        End Get
    End Property

    Public ReadOnly Property StorageEMail As String
        Get
            Return txtStorageEMail.Value
        End Get
    End Property

    Public ReadOnly Property StoragePassword As String
        Get
            Return txtStoragePassword.Value
        End Get
    End Property

    ''' <summary>
    ''' Its last value is restored from the registry in InitForm and saved again on Finish.
    ''' </summary>
    Public ReadOnly Property ExportDeleted_Masterdata As Boolean
        Get
            Return chkExportDeletedMasterdata.Checked
        End Get
    End Property

    ''' <summary>
    ''' A checked box means export every row of the category, so this returns True, meaning restrict
    ''' to used entries, when the box is cleared. The six properties that follow work the same way.
    ''' </summary>
    Public ReadOnly Property MasterData_OnlyUsed_Literatur As Boolean
        Get
            Return Not chkMasterDataLiteratur.Checked
        End Get
    End Property

    Public ReadOnly Property MasterData_OnlyUsed_Atlas As Boolean
        Get
            Return Not chkMasterDataAtlas.Checked
        End Get
    End Property

    Public ReadOnly Property MasterData_OnlyUsed_Regionen As Boolean
        Get
            Return Not chkMasterDataRegionen.Checked
        End Get
    End Property

    Public ReadOnly Property MasterData_OnlyUsed_Beobachter As Boolean
        Get
            Return Not chkMasterDataBeobachter.Checked
        End Get
    End Property

    Public ReadOnly Property MasterData_OnlyUsed_Herkunft As Boolean
        Get
            Return Not chkMasterDataHerkunft.Checked
        End Get
    End Property

    Public ReadOnly Property MasterData_OnlyUsed_Orte As Boolean
        Get
            Return Not chkMasterDataOrte.Checked
        End Get
    End Property

    Public ReadOnly Property MasterData_OnlyUsed_Sammlung As Boolean
        Get
            Return Not chkMasterDataSammlung.Checked
        End Get
    End Property

    ''' <summary>
    ''' The three lock status flags are read straight from their checkboxes and are not written to
    ''' the registry; without lock rights their page stays hidden, so the user cannot change them.
    ''' </summary>
    Public ReadOnly Property LockStatusOrteUndGebiete As Boolean
        Get
            Return chkExportLockStatusOrteUndGebiete.Checked
        End Get
    End Property

    Public ReadOnly Property LockStatusBeobachter As Boolean
        Get
            Return chkExportLockStatusBeobachter.Checked
        End Get
    End Property

    Public ReadOnly Property LockStatusHerkunft As Boolean
        Get
            Return chkExportLockStatusHerkunft.Checked
        End Get
    End Property

    ''' <summary>
    ''' _App is assigned before InitForm because InitForm dereferences it for registry reads,
    ''' database counts and user rights; passing Nothing makes construction throw.
    ''' </summary>
    Public Sub New(Application As clsApplication)
        InitializeComponent()
        _App = Application

        Me.WizardControl.CancelButton.Text = "&Abbrechen"
        Me.WizardControl.FinishButton.Text = "&Fertigstellen"
        InitForm()
    End Sub

    ''' <summary>
    ''' Prepares all pages and restores the user's previous choices. RefreshDesign runs first to
    ''' link the pages for the current mode, the checkboxes and text fields are filled next, and
    ''' RefreshButtons runs only after the counts are loaded, since the captions read them.
    ''' </summary>
    Private Sub InitForm()
        Dim SpecialPath As String = ""

        With WizardControl

            With .HelpButton
                .Text = "&Hilfe"
                .Visible = True
                .Enabled = True
            End With

        End With

        ' All four pages share one title but get their own description; help is shown and enabled
        ' on each page so the wizard's Help event can fire from any of them.
        With Page_Filename
            .Description = "Legen Sie den Pfad zur Ausgabedatei fest."
            .Title = "Export als MultiBaseCS-Datenbank"
        End With

        With Page_OnlineData
            .Description = "Geben Sie weitere Informationen zu Ihrem Datenexport an."
            .Title = "Export als MultiBaseCS-Datenbank"
        End With

        With Page_MasterData
            .Description = "Legen Sie den Exportumfang der Stammdaten fest."
            .Title = "Export als MultiBaseCS-Datenbank"
        End With

        With Page_LockStatus
            .Description = "Legen Sie fest, ob ein bestehender Änderungsschutz exportiert werden soll."
            .Title = "Export als MultiBaseCS-Datenbank"
        End With

        Page_Filename.HelpVisible = True
        Page_LockStatus.HelpVisible = True
        Page_MasterData.HelpVisible = True
        Page_OnlineData.HelpVisible = True

        Page_Filename.HelpEnabled = True
        Page_LockStatus.HelpEnabled = True
        Page_MasterData.HelpEnabled = True
        Page_OnlineData.HelpEnabled = True


        RefreshDesign()

        ' The setting is stored as the string "1" or "0" and CBool converts it back; the "0"
        ' default leaves deleted rows out on first use.
        chkExportDeletedMasterdata.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ExportDeletedMasterdata", "0"))

        ' Every category starts cleared, meaning only used or marked entries are exported. Each
        ' change raises CheckedChanged and so RefreshButtons, which runs again below once the
        ' counts are known.
        chkMasterDataAtlas.Checked = False
        chkMasterDataBeobachter.Checked = False
        chkMasterDataHerkunft.Checked = False
        chkMasterDataOrte.Checked = False
        chkMasterDataSammlung.Checked = False
        chkMasterDataRegionen.Checked = False
        chkMasterDataLiteratur.Checked = False

        txtFileName.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "FileName", "")
        txtStorageEMail.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "StorageEMail", "")
        txtStorageUserName.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "StorageUserName", "")

        ' Without a saved path the default is the user's documents folder plus a date-stamped
        ' name. Month and day are padded to two digits, so month 3 becomes 03, and the .mbce
        ' extension matches the default format option.
        If txtFileName.Value.Trim = "" Then
            SpecialPath = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            If Not SpecialPath.EndsWith("\") Then SpecialPath &= "\"
            SpecialPath &= Now.Year & "-" & Now.Month.ToString("00") & "-" & Now.Day.ToString("00") & "_MBCS_Export.mbce"

            txtFileName.Value = SpecialPath
        End If


        ' The format option is taken from the saved path by a substring search over the whole
        ' lower-cased path, with .mbcex tested before .xml. Any other path, including one ending
        ' in .mbcx, selects the .mbce option.
        If txtFileName.Value.ToLower.Contains(".mbcex") Then
            optMBCEX.Checked = True
        ElseIf txtFileName.Value.ToLower.Contains(".xml") Then
            optXML.Checked = True
        Else
            optMBCE.Checked = True
        End If

        ' Counts use the application's open OLE DB connection and transaction and leave out rows
        ' flagged as deleted; they are taken once per InitForm call and are not refreshed when the
        ' checkboxes change.
        _Count_All_Beobachter = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblBeobachter", "Flag_Deleted=0", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False)
        _Count_All_Atlas = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblAtlas", "Flag_Deleted=0", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False)
        _Count_All_Herkunft = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblHerkunft", "Flag_Deleted=0", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False)
        _Count_All_Literatur = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblLiteratur", "Flag_Deleted=0", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False)
        _Count_All_Orte = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblGeometrie", "Flag_Deleted=0", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False)
        _Count_All_Regionen = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblRegionen", "Flag_Deleted=0", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False)
        _Count_All_Sammlung = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblSammlung", "Flag_Deleted=0", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False)

        ' Captions are built from the counts just loaded, then the lock page visibility is set
        ' from the user's rights.
        RefreshButtons()
        RefreshEnabled()
    End Sub

    ''' <summary>
    ''' Rewrites the caption of each of the seven master data checkboxes. A checked box shows the
    ''' table count from InitForm; a cleared box shows how many entries of that category the
    ''' application has marked for export, read from its GUID_*_Export collections. Counts of 0 and
    ''' 1 get fixed singular or plural wording, and larger counts go through
    ''' clsGlobalFunctions.FormatTausendertrennzeichen. For example, one marked observer with the
    ''' box cleared gives a caption ending in "(1 markierter Beobachter)".
    ''' </summary>
    Private Sub RefreshButtons()
        If chkMasterDataBeobachter.Checked Then
            Select Case _Count_All_Beobachter
                Case 0
                    chkMasterDataBeobachter.Text = "Alle enthaltenen Beobachter exportieren (0 enthaltene Beobachter)"

                Case 1
                    chkMasterDataBeobachter.Text = "Alle enthaltenen Beobachter exportieren (1 enthaltener Beobachter)"

                Case Else
                    chkMasterDataBeobachter.Text = "Alle enthaltenen Beobachter exportieren (" & clsGlobalFunctions.FormatTausendertrennzeichen(_Count_All_Beobachter) & " enthaltene Beobachter)"

            End Select
        Else
            ' Reads through the Application property, which returns _App, so _App must be set
            ' before any checkbox event fires.
            Select Case Application.GUID_Beobachter_Export.Count
                Case 0
                    chkMasterDataBeobachter.Text = "Alle enthaltenen Beobachter exportieren (0 markierte Beobachter)"

                Case 1
                    chkMasterDataBeobachter.Text = "Alle enthaltenen Beobachter exportieren (1 markierter Beobachter)"

                Case Else
                    chkMasterDataBeobachter.Text = "Alle enthaltenen Beobachter exportieren (" & clsGlobalFunctions.FormatTausendertrennzeichen(Application.GUID_Beobachter_Export.Count) & " markierte Beobachter)"

            End Select
        End If

        If chkMasterDataHerkunft.Checked Then
            Select Case _Count_All_Herkunft
                Case 0
                    chkMasterDataHerkunft.Text = "Alle enthaltenen Herkünfte exportieren (0 enthaltene Herkünfte)"

                Case 1
                    chkMasterDataHerkunft.Text = "Alle enthaltenen Herkünfte exportieren (1 enthaltene Herkunft)"

                Case Else
                    chkMasterDataHerkunft.Text = "Alle enthaltenen Herkünfte exportieren (" & clsGlobalFunctions.FormatTausendertrennzeichen(_Count_All_Herkunft) & " enthaltene Herkünfte)"

            End Select
        Else
            Select Case Application.GUID_Herkunft_Export.Count
                Case 0
                    chkMasterDataHerkunft.Text = "Alle enthaltenen Herkünfte exportieren (0 markierte Herkünfte)"

                Case 1
                    chkMasterDataHerkunft.Text = "Alle enthaltenen Herkünfte exportieren (1 markierte Herkunft)"

                Case Else
                    chkMasterDataHerkunft.Text = "Alle enthaltenen Herkünfte exportieren (" & clsGlobalFunctions.FormatTausendertrennzeichen(Application.GUID_Herkunft_Export.Count) & " markierte Herkünfte)"

            End Select
        End If

        If chkMasterDataAtlas.Checked Then
            Select Case _Count_All_Atlas
                Case 0
                    chkMasterDataAtlas.Text = "Alle enthaltenen Atlanten exportieren (0 enthaltene Atlanten)"

                Case 1
                    chkMasterDataAtlas.Text = "Alle enthaltenen Atlanten exportieren (1 enthaltener Atlas)"

                Case Else
                    chkMasterDataAtlas.Text = "Alle enthaltenen Atlanten exportieren (" & clsGlobalFunctions.FormatTausendertrennzeichen(_Count_All_Atlas) & " enthaltene Atlanten)"

            End Select
        Else
            Select Case Application.GUID_Atlas_Export.Count
                Case 0
                    chkMasterDataAtlas.Text = "Alle enthaltenen Atlanten exportieren (0 markierte Atlanten)"

                Case 1
                    chkMasterDataAtlas.Text = "Alle enthaltenen Atlanten exportieren (1 markierter Atlas)"

                Case Else
                    chkMasterDataAtlas.Text = "Alle enthaltenen Atlanten exportieren (" & clsGlobalFunctions.FormatTausendertrennzeichen(Application.GUID_Atlas_Export.Count) & " markierte Atlanten)"

            End Select
        End If

        If chkMasterDataSammlung.Checked Then
            Select Case _Count_All_Sammlung
                Case 0
                    chkMasterDataSammlung.Text = "Alle enthaltenen Sammlungen exportieren (0 enthaltene Sammlungen)"

                Case 1
                    chkMasterDataSammlung.Text = "Alle enthaltenen Sammlungen exportieren (1 enthaltene Sammlung)"

                Case Else
                    chkMasterDataSammlung.Text = "Alle enthaltenen Sammlungen exportieren (" & clsGlobalFunctions.FormatTausendertrennzeichen(_Count_All_Sammlung) & " enthaltene Sammlungen)"

            End Select
        Else
            Select Case Application.GUID_Sammlung_Export.Count
                Case 0
                    chkMasterDataSammlung.Text = "Alle enthaltenen Sammlungen exportieren (0 markierte Sammlungen)"

                Case 1
                    chkMasterDataSammlung.Text = "Alle enthaltenen Sammlungen exportieren (1 markierte Sammlung)"

                Case Else
                    chkMasterDataSammlung.Text = "Alle enthaltenen Sammlungen exportieren (" & clsGlobalFunctions.FormatTausendertrennzeichen(Application.GUID_Sammlung_Export.Count) & " markierte Sammlungen)"

            End Select
        End If

        ' The place count shown here comes from tblGeometrie, counted in InitForm.
        If chkMasterDataOrte.Checked Then
            Select Case _Count_All_Orte
                Case 0
                    chkMasterDataOrte.Text = "Alle enthaltenen Orte und Gebiete exportieren (0 enthaltene Orte)"

                Case 1
                    chkMasterDataOrte.Text = "Alle enthaltenen Orte und Gebiete exportieren (1 enthaltener Ort)"

                Case Else
                    chkMasterDataOrte.Text = "Alle enthaltenen Orte und Gebiete exportieren (" & clsGlobalFunctions.FormatTausendertrennzeichen(_Count_All_Orte) & " enthaltene Orte)"

            End Select
        Else
            Select Case Application.GUID_Orte_Export.Count
                Case 0
                    chkMasterDataOrte.Text = "Alle enthaltenen Orte und Gebiete exportieren (0 markierte Orte)"

                Case 1
                    chkMasterDataOrte.Text = "Alle enthaltenen Orte und Gebiete exportieren (1 markierter Ort)"

                Case Else
                    chkMasterDataOrte.Text = "Alle enthaltenen Orte und Gebiete exportieren (" & clsGlobalFunctions.FormatTausendertrennzeichen(Application.GUID_Orte_Export.Count) & " markierte Orte)"

            End Select
        End If

        If chkMasterDataRegionen.Checked Then
            Select Case _Count_All_Regionen
                Case 0
                    chkMasterDataRegionen.Text = "Alle enthaltenen räumlichen Einheiten exportieren (0 enthaltene räumliche Einheiten)"

                Case 1
                    chkMasterDataRegionen.Text = "Alle enthaltenen räumlichen Einheiten exportieren (1 enthaltene räumliche Einheit)"

                Case Else
                    chkMasterDataRegionen.Text = "Alle enthaltenen räumlichen Einheiten exportieren (" & clsGlobalFunctions.FormatTausendertrennzeichen(_Count_All_Regionen) & " enthaltene räumliche Einheiten)"
            End Select
        Else
            Select Case Application.GUID_Regionen_Export.Count
                Case 0
                    chkMasterDataRegionen.Text = "Alle enthaltenen räumlichen Einheiten exportieren (0 markierte räumliche Einheiten)"

                Case 1
                    chkMasterDataRegionen.Text = "Alle enthaltenen räumlichen Einheiten exportieren (1 markierte räumliche Einheit)"

                Case Else
                    chkMasterDataRegionen.Text = "Alle enthaltenen räumlichen Einheiten exportieren (" & clsGlobalFunctions.FormatTausendertrennzeichen(Application.GUID_Regionen_Export.Count) & " markierte räumliche Einheiten)"
            End Select
        End If

        If chkMasterDataLiteratur.Checked Then
            Select Case _Count_All_Literatur
                Case 0
                    chkMasterDataLiteratur.Text = "Alle enthaltenen Literaturangaben exportieren (0 enthaltene Literaturangaben)"

                Case 1
                    chkMasterDataLiteratur.Text = "Alle enthaltenen Literaturangaben exportieren (1 enthaltene Literaturangabe)"

                Case Else
                    chkMasterDataLiteratur.Text = "Alle enthaltenen Literaturangaben exportieren (" & clsGlobalFunctions.FormatTausendertrennzeichen(_Count_All_Literatur) & " enthaltene Literaturangaben)"

            End Select
        Else
            Select Case Application.GUID_Literatur_Export.Count
                Case 0
                    chkMasterDataLiteratur.Text = "Alle enthaltenen Literaturangaben exportieren (0 markierte Literaturangaben)"

                Case 1
                    chkMasterDataLiteratur.Text = "Alle enthaltenen Literaturangaben exportieren (1 markierte Literaturangabe)"

                Case Else
                    chkMasterDataLiteratur.Text = "Alle enthaltenen Literaturangaben exportieren (" & clsGlobalFunctions.FormatTausendertrennzeichen(Application.GUID_Literatur_Export.Count) & " markierte Literaturangaben)"
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Shows and enables the lock status page only for users with AllowLockItems. RefreshDesign
    ''' sets the same two properties, but this shorter method also runs before every Next, so the
    ''' page keeps following the current rights.
    ''' </summary>
    Private Sub RefreshEnabled()

        If _App.UserRights.AllowLockItems Then
            Page_LockStatus.Visible = True
            Page_LockStatus.Enabled = True
        Else
            Page_LockStatus.Visible = False
            Page_LockStatus.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Links the pages into the route for the current mode: File gives file name, master data, lock
    ''' status, and Online gives online data, master data, lock status. The other mode's first page
    ''' is hidden and disabled, and this mode's first page becomes the selected one. A mode value
    ''' outside the enum's two members leaves the first page untouched, but the master data and lock
    ''' status links are still set.
    ''' </summary>
    Private Sub RefreshDesign()

        Select Case _MBCEExportModus
            Case eMBCEExportModus.File
                WizardControl.SelectedPage = Page_Filename
                Page_Filename.NextPage = Page_MasterData
                Page_MasterData.PreviousPage = Page_Filename

                Page_OnlineData.Visible = False
                Page_Filename.Visible = True
                Page_OnlineData.Enabled = False
                Page_Filename.Enabled = True

            Case eMBCEExportModus.Online
                WizardControl.SelectedPage = Page_OnlineData
                Page_OnlineData.NextPage = Page_MasterData
                Page_MasterData.PreviousPage = Page_OnlineData

                Page_Filename.Visible = False
                Page_OnlineData.Visible = True
                Page_Filename.Enabled = False
                Page_OnlineData.Enabled = True

        End Select

        Page_MasterData.NextPage = Page_LockStatus
        Page_LockStatus.PreviousPage = Page_MasterData

        ' Finish sits on the last visible page. With lock rights it moves from the master data
        ' page to the lock status page, and Next is enabled on the master data page instead.
        ' Without them the master data page finishes and the lock page is hidden.
        If _App.UserRights.AllowLockItems Then
            Page_MasterData.FinishEnabled = False
            Page_MasterData.NextEnabled = True
            Page_LockStatus.FinishEnabled = True
            Page_LockStatus.NextEnabled = False

            Page_LockStatus.Visible = True
            Page_LockStatus.Enabled = True
        Else
            Page_MasterData.FinishEnabled = True
            Page_MasterData.NextEnabled = False

            Page_LockStatus.Visible = False
            Page_LockStatus.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Closes with Cancel and writes nothing to the registry, so a cancelled run leaves the stored
    ''' settings unchanged.
    ''' </summary>
    Private Sub WizardControl_CancelClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl.Cancel
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' No checks run here; Finish is only offered on the master data and lock status pages, which
    ''' are reached by Next from a first page that BeforeNext has validated. Every choice is stored
    ''' as a string, with checkboxes turned into "1" or "0" through IIf. The description and
    ''' password are not stored. DialogResult is set before Close so the caller sees OK.
    ''' </summary>
    Private Sub WizardControl_FinishClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl.Finish
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

        With _App.NetObjects.Registry
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "MasterDataAtlas", IIf(chkMasterDataAtlas.Checked, "1", "0"))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "MasterDataBeobachter", IIf(chkMasterDataBeobachter.Checked, "1", "0"))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "MasterDataHerkunft", IIf(chkMasterDataHerkunft.Checked, "1", "0"))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "MasterDataOrte", IIf(chkMasterDataOrte.Checked, "1", "0"))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "MasterDataSammlung", IIf(chkMasterDataSammlung.Checked, "1", "0"))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "MasterDataRegionen", IIf(chkMasterDataRegionen.Checked, "1", "0"))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "MasterDataLiteratur", IIf(chkMasterDataLiteratur.Checked, "1", "0"))

            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "FileName", FileName)
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "StorageEMail", StorageEMail)
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "StorageUserName", StorageUserName)

            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ExportDeletedMasterdata", IIf(ExportDeleted_Masterdata, "1", "0"))
        End With

        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs when Next is pressed, before the page changes; setting e.Cancel keeps the user on the
    ''' current page. Only the file name page and the online data page are checked, and each check
    ''' stops at the first failure with a message.
    ''' </summary>
    Private Sub WizardControl_BeforeNext(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeNext
        RefreshEnabled()

        Select Case WizardControl.SelectedPage.Name
            Case Page_Filename.Name
                With txtFileName
                    If .Value.Trim = "" Then
                        MessageBox.Show("Bitte geben Sie eine Ausgabe-Datei an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        e.Cancel = True
                        Exit Sub
                    End If

                    ' Order of checks is empty value, path syntax through CheckFilePath, allowed
                    ' extension, write access to the folder, and then the overwrite prompt. The
                    ' prompt therefore only appears for a path that passed every earlier test.
                    If Not clsGlobalFunctions.CheckFilePath(.Value.Trim) Then
                        MessageBox.Show("Bitte geben Sie gültige Ausgabe-Datei an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        e.Cancel = True
                        Exit Sub
                    End If

                    ' The extension is compared trimmed and lower-cased, so "Export.MBCE" passes;
                    ' .mbcx is accepted here even though none of the format options produces it.
                    Select Case System.IO.Path.GetExtension(.Value).Trim.ToLower
                        Case ".mbce", ".mbcx", ".mbcex", ".xml"
                        Case Else
                            MessageBox.Show("Bitte geben Sie gültige Ausgabe-Datei an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            e.Cancel = True
                            Exit Sub
                    End Select

                    If Not clsGlobalFunctions.CanWrite(System.IO.Path.GetDirectoryName(.Value)) Then
                        MessageBox.Show("Bitte prüfen Sie, ob Sie Schreibrechte im Ausgabeverzeichnis haben.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        e.Cancel = True
                        Exit Sub
                    End If

                    ' An existing file is asked about once per path. After Yes the path is
                    ' remembered in _FileName_ReplaceConfirmed, so going Back and pressing Next
                    ' again does not ask a second time. Both sides are trimmed and lower-cased, so
                    ' "C:\Out\a.mbce" and "c:\out\A.MBCE" count as the same confirmed file.
                    If IO.File.Exists(.Value) AndAlso .Value.Trim.ToLower <> _FileName_ReplaceConfirmed.Trim.ToLower Then
                        If MessageBox.Show("Die angegebene Ausgabedatei ist bereits vorhanden." & vbNewLine & _
                                           vbNewLine & _
                                           "Möchten Sie die Ausgabedatei wirklich überschreiben?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> System.Windows.Forms.DialogResult.Yes Then
                            e.Cancel = True
                            Exit Sub
                        Else
                            _FileName_ReplaceConfirmed = .Value
                        End If
                    End If
                End With

            ' Name, e-mail and description are required, and each is only checked for being
            ' non-blank; the password field is not checked here.
            Case Page_OnlineData.Name
                With txtStorageUserName
                    If .Value.Trim = "" Then
                        MessageBox.Show("Bitte geben Sie Ihren Namen an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        e.Cancel = True
                        Exit Sub
                    End If
                End With

                With txtStorageEMail
                    If .Value.Trim = "" Then
                        MessageBox.Show("Bitte geben Sie Ihre E-Mail-Adresse an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        e.Cancel = True
                        Exit Sub
                    End If
                End With


                With txtStorageDescription
                    If .Value.Trim = "" Then
                        MessageBox.Show("Bitte geben Sie eine Beschreibung zum Inhalt Ihres Datenpaketes an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        e.Cancel = True
                        Exit Sub
                    End If
                End With


        End Select
        ' Reached only when no check failed, since each failure leaves with Exit Sub before this
        ' line.
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Fills the ByRef arguments that txtFileName uses to open its file dialog. The result is a
    ''' save dialog whose start path is the current value, or the same date-stamped default as
    ''' InitForm when blank, and whose single filter follows the selected format option.
    ''' OverwritePromt is left as passed in.
    ''' </summary>
    Private Sub txtFileName_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef sFileName As String, ByRef OverwritePromt As Boolean) Handles txtFileName.FileDialog
        Cancel = False

        sFileName = txtFileName.Value

        If sFileName.Trim = "" Then
            sFileName = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            If Not sFileName.EndsWith("\") Then sFileName &= "\"
            ' Now.ToString("yyyy-MM-dd") yields the same zero-padded stamp that InitForm builds
            ' from its parts.
            sFileName &= Now.ToString("yyyy-MM-dd") & "_MBCS_Export.mbce"
        End If

        DialogType = Eingabe.eDialogType.SaveFileDialog
        Title = "MultiBaseCS-Datenbank exportieren ..."

        ' Each filter string holds a single entry, so index 1 is the only valid choice.
        If optMBCEX.Checked Then
            FileFilter = "MultiBaseCS Austauschformat (*.mbcex)|*.mbcex"
        ElseIf optXML.Checked Then
            FileFilter = "Extensible Markup Language-Datei (*.xml)|*.xml"
        Else
            FileFilter = "MultiBaseCS Datenbank (*.mbce)|*.mbce"
        End If

        If sFileName.Trim <> "" Then
            FilterIndex = 1
        End If

    End Sub

    ''' <summary>
    ''' Keeps the file extension in step with the chosen format. The path is rebuilt from its
    ''' directory, or from its root when GetDirectoryName returns Nothing, plus the file name
    ''' without extension and the new extension. For example, D:\Export\data.mbce becomes
    ''' D:\Export\data.xml when XML is chosen. A bare name has an empty directory, so no backslash
    ''' is added and data.mbce becomes data.xml.
    ''' </summary>
    Private Sub optFormatVersion4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optMBCE.CheckedChanged, optMBCEX.CheckedChanged, optXML.CheckedChanged
        Dim FilePath As String = ""

        ' A blank path stays blank instead of becoming a bare extension.
        If txtFileName.Value.Trim = "" Then Exit Sub

        FilePath = If(System.IO.Path.GetDirectoryName(txtFileName.Value), System.IO.Path.GetPathRoot(txtFileName.Value))

        If FilePath <> "" AndAlso Not FilePath.EndsWith("\") Then FilePath &= "\"

        FilePath &= System.IO.Path.GetFileNameWithoutExtension(txtFileName.Value)

        ' The handler serves all three options and reads their current state rather than the
        ' sender, so running it for both the cleared and the newly set option gives the same path.
        If optMBCEX.Checked Then
            txtFileName.Value = FilePath & ".mbcex"
        ElseIf optXML.Checked Then
            txtFileName.Value = FilePath & ".xml"
        Else
            txtFileName.Value = FilePath & ".mbce"
        End If
    End Sub

    ''' <summary>
    ''' Checking all switches every category to exporting all its rows; the matching button below
    ''' switches back to used or marked entries only.
    ''' </summary>
    Private Sub cmdCheckAllStammdaten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCheckAllStammdaten.Click
        SetCheckStatus_Used(True)
    End Sub

    Private Sub cmdUncheckAllStammdaten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUncheckAllStammdaten.Click
        SetCheckStatus_Used(False)
    End Sub

    ''' <summary>
    ''' Each assignment that changes a checkbox raises CheckedChanged and so calls RefreshButtons,
    ''' so the captions can be rebuilt up to seven times in one call.
    ''' </summary>
    Private Sub SetCheckStatus_Used(bCheckStatus As Boolean)
        chkMasterDataBeobachter.Checked = bCheckStatus
        chkMasterDataHerkunft.Checked = bCheckStatus
        chkMasterDataSammlung.Checked = bCheckStatus
        chkMasterDataAtlas.Checked = bCheckStatus
        chkMasterDataOrte.Checked = bCheckStatus
        chkMasterDataRegionen.Checked = bCheckStatus
        chkMasterDataLiteratur.Checked = bCheckStatus
    End Sub

    ''' <summary>
    ''' Opens the help topic for the current mode; any mode other than Online falls back to the file
    ''' export topic. Does nothing while _App is unset.
    ''' </summary>
    Private Sub WizardControl_Help(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WizardControl.Help
        If _App Is Nothing Then Exit Sub

        Select Case MBCEExportModus
            Case eMBCEExportModus.File
                _App.System.ShowHelp(clsEnums.eHelpContext.Export_MultiBaseCS_Datenbank, "")

            Case eMBCEExportModus.Online
                _App.System.ShowHelp(clsEnums.eHelpContext.Export_MultiBaseCS_Online_Speicher, "")

            Case Else
                _App.System.ShowHelp(clsEnums.eHelpContext.Export_MultiBaseCS_Datenbank, "")
        End Select

    End Sub

    ''' <summary>
    ''' Sends the title bar help button to the same topic as the wizard's help button; e.Cancel
    ''' stops the form's own help handling.
    ''' </summary>
    Private Sub frmAssiExportMBCS_HelpButtonClicked(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        WizardControl_Help(Nothing, Nothing)
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' A path picked in the dialog counts as confirmed, so BeforeNext does not ask again about
    ''' overwriting it.
    ''' </summary>
    Private Sub txtFileName_FileDialogFinished() Handles txtFileName.FileDialogFinished
        _FileName_ReplaceConfirmed = txtFileName.Value
    End Sub

    ''' <summary>
    ''' Sizes the description label to the gradient panel width minus 30 logical pixels and to 35
    ''' logical pixels high, with LogicalToDeviceUnits scaling both values for the screen's DPI.
    ''' Clearing the confirmed path makes each showing of the form ask again before overwriting.
    ''' </summary>
    Private Sub frmAssiExportMBCS_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        lblDescription.Size = New System.Drawing.Size(Me.GradientPanel.Width - Me.LogicalToDeviceUnits(30), Me.LogicalToDeviceUnits(35))

        _FileName_ReplaceConfirmed = ""
    End Sub

    ''' <summary>
    ''' A change to any of the seven master data checkboxes rebuilds all captions, since a caption
    ''' switches between table count and marked count with its box state.
    ''' </summary>
    Private Sub chkMasterDataAtlas_CheckedChanged(sender As Object, e As EventArgs) Handles chkMasterDataAtlas.CheckedChanged, chkMasterDataBeobachter.CheckedChanged, chkMasterDataHerkunft.CheckedChanged, chkMasterDataLiteratur.CheckedChanged, chkMasterDataOrte.CheckedChanged, chkMasterDataRegionen.CheckedChanged, chkMasterDataSammlung.CheckedChanged
        RefreshButtons()
    End Sub

    ''' <summary>
    ''' File and Online choose the wizard route in RefreshDesign and the help topic in
    ''' WizardControl_Help.
    ''' </summary>
    Public Enum eMBCEExportModus As Integer
        File = 1
        Online = 2
    End Enum
End Class
