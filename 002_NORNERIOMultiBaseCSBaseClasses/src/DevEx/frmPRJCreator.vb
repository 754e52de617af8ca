' A dialog that writes a .prj projection file next to each image or shape file found under a
' chosen root directory, using the coordinate system selected by EPSG code. The constructor
' restores the last used EPSG code, directory and checkbox states from the registry. The OK
' handler checks the input, saves those settings and runs CreatePRJ under a wait cursor. CreatePRJ
' collects the files through several searches on one search object, writes or skips each .prj
' file, counts the outcomes and reports them in a single task dialog.
Imports System.Text

Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.GIS

Namespace DevEx
Public Class frmPRJCreator

    ''' <summary>
    ''' Registry helper shared by RestoreFormData and SaveFormData; both use the application title
    ''' and the section "frmPRJCreator" as the key path.
    ''' </summary>
    Private _Reg As New clsRegistry

    ''' <summary>
    ''' Erzeugt dieses Formular.
    ''' </summary>
    ''' <param name="Application">Die Anwendung, von der das Formular gestartet wurde.</param>
    Public Sub New(Application As clsApplication)
        MyBase.New()
        InitializeComponent()
        ' The field must be set before RestoreFormData runs, because that method reads
        ' Application.Version.AppTitle to find the registry keys.
        _Application = Application
        Call RestoreFormData()
    End Sub

    ''' <summary>
    ''' Stellt die Werte aus der Registry am Formular wieder her.
    ''' </summary>
    Private Sub RestoreFormData()

        ' Defaults are passed as strings and converted back with CInt or CBool, so a stored value
        ' that is not a number or boolean makes the conversion throw here.
        cboEPSG.EPSG = CInt(_Reg.Get34uFormSetting(Application.Version.AppTitle, "frmPRJCreator", "LastEPSG", CStr(4326)))
        txtMainDirectory.Value = _Reg.Get34uFormSetting(Application.Version.AppTitle, "frmPRJCreator", "LastPath", "")
        ' A remembered folder that no longer exists is cleared, so the OK check asks for a new
        ' root directory.
        If Not IO.Directory.Exists(txtMainDirectory.Value) Then txtMainDirectory.Value = ""
        chkOverwrite.Checked = CBool(_Reg.Get34uFormSetting(Application.Version.AppTitle, "frmPRJCreator", "LastCheckOverwrite", CStr(False)))
        chkImages.Checked = CBool(_Reg.Get34uFormSetting(Application.Version.AppTitle, "frmPRJCreator", "LastCheckImages", CStr(True)))
        chkShapes.Checked = CBool(_Reg.Get34uFormSetting(Application.Version.AppTitle, "frmPRJCreator", "LastCheckShapes", CStr(True)))
        chkSubDirectorys.Checked = CBool(_Reg.Get34uFormSetting(Application.Version.AppTitle, "frmPRJCreator", "LastCheckSubDirectorys", CStr(True)))

    End Sub

    ''' <summary>
    ''' Speichert die aktuellen Einstellungen.
    ''' </summary>
    Private Sub SaveFormData()

        ' Key names and string forms must match those read in RestoreFormData; renaming a key on
        ' only one side loses the stored value.
        _Reg.Save34uFormSetting(Application.Version.AppTitle, "frmPRJCreator", "LastEPSG", CStr(CInt(cboEPSG.EPSG)))
        _Reg.Save34uFormSetting(Application.Version.AppTitle, "frmPRJCreator", "LastPath", txtMainDirectory.Value)
        _Reg.Save34uFormSetting(Application.Version.AppTitle, "frmPRJCreator", "LastCheckOverwrite", CStr(chkOverwrite.Checked))
        _Reg.Save34uFormSetting(Application.Version.AppTitle, "frmPRJCreator", "LastCheckImages", CStr(chkImages.Checked))
        _Reg.Save34uFormSetting(Application.Version.AppTitle, "frmPRJCreator", "LastCheckShapes", CStr(chkShapes.Checked))
        _Reg.Save34uFormSetting(Application.Version.AppTitle, "frmPRJCreator", "LastCheckSubDirectorys", CStr(chkSubDirectorys.Checked))

    End Sub

    ''' <summary>
    ''' Erstellt die gewünschten PRJ-Dateien.
    ''' </summary>
    Private Sub CreatePRJ()

        Dim MainDirectory As String = txtMainDirectory.Value.Trim
        ' One coordinate system object is built and reused to write every .prj file.
        Dim PRJ As New clsCoordinateSystem(cboEPSG.EPSG)

        Dim FileSearch As New clsFileSearch(MainDirectory, "*.*", "*")
        ' Set before any Search call, so the subdirectory choice applies to every pattern below.
        FileSearch.IsSearchInSubDirectorys = chkSubDirectorys.Checked

        If chkImages.Checked Then
            FileSearch.Search(New IO.DirectoryInfo(MainDirectory), "*.jpg", Nothing)
            FileSearch.Search(New IO.DirectoryInfo(MainDirectory), "*.png", Nothing)
            FileSearch.Search(New IO.DirectoryInfo(MainDirectory), "*.tif", Nothing)
            FileSearch.Search(New IO.DirectoryInfo(MainDirectory), "*.gif", Nothing)
            FileSearch.Search(New IO.DirectoryInfo(MainDirectory), "*.sid", Nothing)
            FileSearch.Search(New IO.DirectoryInfo(MainDirectory), "*.ecw", Nothing)
            FileSearch.Search(New IO.DirectoryInfo(MainDirectory), "*.bmp", Nothing)
        End If

        If chkShapes.Checked Then FileSearch.Search(New IO.DirectoryInfo(MainDirectory), "*.shp", Nothing)
        ' The files are read only after all selected patterns have been searched.
        Dim Files = FileSearch.Files
        Dim PRJFile As String
        Dim AnzahlDateien As Integer = 0
        Dim AnzahlBereitsVorhanden As Integer = 0
        Dim AnzahlFehler As Integer = 0

        For Each F As IO.FileInfo In Files
            ' For example, C:\Maps\a.tif gives C:\Maps\a.prj. A.tif and a.shp in the same folder
            ' map to the same .prj, so with overwrite off the second file is counted as already
            ' present.
            PRJFile = F.DirectoryName & "\" & IO.Path.GetFileNameWithoutExtension(F.FullName) & ".prj"
            If (Not IO.File.Exists(PRJFile)) Or chkOverwrite.Checked Then
                Try
                    PRJ.WritePRJFile(PRJFile)
                    AnzahlDateien += 1
                Catch ex As Exception
                    AnzahlFehler += 1
                End Try
            Else
                AnzahlBereitsVorhanden += 1
            End If
        Next

        Dim sb = New StringBuilder()

        ' Example: 3 files found, 2 written, 1 already present gives the creation sentence
        ' followed by the skipped-file sentence, separated by a blank line.
        If Files.Count = 0 Then
            sb.Append("Im Stammverzeichnis wurden keine passenden Dateien gefunden; es wurde keine Projektionsdatei erstellt.")
        Else
            sb.Append(If(AnzahlDateien = 1, "Es wurde 1 Projektionsdatei erstellt.", "Es wurden " & AnzahlDateien.ToString("N0") & " Projektionsdateien erstellt."))

            If AnzahlBereitsVorhanden > 0 Then
                sb.Append(vbCrLf & vbCrLf & If(AnzahlBereitsVorhanden = 1, "1 Datei hatte schon eine und wurde nicht überschrieben.", AnzahlBereitsVorhanden.ToString("N0") & " Dateien hatten schon eine und wurden nicht überschrieben."))
            End If

            If AnzahlFehler > 0 Then
                sb.Append(vbCrLf & vbCrLf & If(AnzahlFehler = 1, "1 Projektionsdatei konnte nicht geschrieben werden.", AnzahlFehler.ToString("N0") & " Projektionsdateien konnten nicht geschrieben werden."))
            End If
        End If

        ' The title shows a warning if any write failed. Otherwise it says none were created when
        ' nothing was written, for example when every file already had a .prj.
        clsTaskDialog.ZeigeMeldung(Nothing, If(AnzahlFehler > 0, "Nicht alle Projektionsdateien erstellt", If(AnzahlDateien = 0, "Keine Projektionsdatei erstellt", "Projektionsdateien erstellt")), sb.ToString, Text, MessageBoxButtons.OK, If(AnzahlFehler > 0, MessageBoxIcon.Warning, MessageBoxIcon.Information), MessageBoxDefaultButton.Button1)

    End Sub


#Region "Propertys"

    Private _Application As clsApplication

    Public ReadOnly Property Application As clsApplication
        Get
            Return _Application
        End Get
    End Property

#End Region

#Region "Event Handler"

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick

        Dim MainDirectory As String = txtMainDirectory.Value.Trim

        ' The checks run in order (empty path, missing folder, no file type) and return at the
        ' first failure, leaving the dialog open with focus on the field to correct.
        If MainDirectory = "" Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Kein Stammverzeichnis ausgewählt", "Bitte wählen Sie ein Stammverzeichnis aus.", Text, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            txtMainDirectory.Focus()
            Exit Sub
        End If

        If Not IO.Directory.Exists(MainDirectory) Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Stammverzeichnis nicht gefunden", "Das gewählte Stammverzeichnis ist nicht vorhanden.", Text, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            txtMainDirectory.Focus()
            Exit Sub
        End If

        If Not chkImages.Checked AndAlso Not chkShapes.Checked Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Keine Dateien ausgewählt", "Bitte wählen Sie Bilddateien, Shape-Dateien oder beides aus.", Text, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            chkImages.Focus()
            Exit Sub
        End If

        ' Settings are saved before the run, so they persist even if CreatePRJ throws.
        SaveFormData()
        UseWaitCursor = True
        ' DoEvents lets the wait cursor appear before the possibly long search starts.
        System.Windows.Forms.Application.DoEvents()

        Try
            CreatePRJ()
        Finally
            UseWaitCursor = False
        End Try

        DialogResult = DialogResult.OK
        Close()

    End Sub

    Private Sub txtMainDirectory_ButtonClick() Handles txtMainDirectory.ButtonClick

        With New FolderBrowserDialog
            .RootFolder = Environment.SpecialFolder.Desktop
            ' Starts at the current path; cancelling leaves the text unchanged.
            .SelectedPath = txtMainDirectory.Value
            .Description = "Stammverzeichnis auswählen"
            .ShowNewFolderButton = False
            If .ShowDialog(Me) = DialogResult.OK Then txtMainDirectory.Value = .SelectedPath
        End With

    End Sub

#End Region

End Class
End Namespace
