''' <summary>
''' Dialog that writes one .prj projection file, for the EPSG code chosen in cboEPSG, beside each
''' image or shapefile found under a chosen root directory. The constructor restores the last
''' choices from the registry through _Reg. OK first saves those choices, then hides the form, runs
''' CreatePRJ, and closes with DialogResult OK.
''' </summary>
Public Class frmPRJCreator
  ''' <summary>
  ''' Registry helper shared by RestoreFormData and SaveFormData. Both use the same application
  ''' title, section and key names, so keys renamed in one must be renamed in the other.
  ''' </summary>
  Private _Reg As Standard.BaseClasses.clsRegistry = New Standard.BaseClasses.clsRegistry
  Public Property Application() As clsApplication = New clsApplication

  Private Sub RestoreFormData()
    ' Falls back to EPSG 4326 and to checked image, shape and subdirectory boxes when nothing has
    ' been stored yet.
    cboEPSG.EPSG = Me._Reg.Get34uFormSetting(Application.Version.AppTitle, "frmPRJCreator", "LastEPSG", 4326)
    txtMainDirectory.Value = Me._Reg.Get34uFormSetting(Application.Version.AppTitle, "frmPRJCreator", "LastPath", "")
    ' A remembered root folder that no longer exists is dropped, so the dialog opens with an empty
    ' path.
    If Not IO.Directory.Exists(txtMainDirectory.Value) Then
      txtMainDirectory.Value = ""
    End If
    chkOverwrite.Checked = Me._Reg.Get34uFormSetting(Application.Version.AppTitle, "frmPRJCreator", "LastCheckOverwrite", False)
    chkImages.Checked = Me._Reg.Get34uFormSetting(Application.Version.AppTitle, "frmPRJCreator", "LastCheckImages", True)
    chkShapes.Checked = Me._Reg.Get34uFormSetting(Application.Version.AppTitle, "frmPRJCreator", "LastCheckShapes", True)
    chkSubDirectorys.Checked = Me._Reg.Get34uFormSetting(Application.Version.AppTitle, "frmPRJCreator", "LastCheckSubDirectorys", True)
  End Sub

  Private Sub SaveFormData()
    Me._Reg.Save34uFormSetting(Application.Version.AppTitle, "frmPRJCreator", "LastEPSG", CInt(cboEPSG.EPSG))
    Me._Reg.Save34uFormSetting(Application.Version.AppTitle, "frmPRJCreator", "LastPath", txtMainDirectory.Value)
    Me._Reg.Save34uFormSetting(Application.Version.AppTitle, "frmPRJCreator", "LastCheckOverwrite", chkOverwrite.Checked)
    Me._Reg.Save34uFormSetting(Application.Version.AppTitle, "frmPRJCreator", "LastCheckImages", chkImages.Checked)
    Me._Reg.Save34uFormSetting(Application.Version.AppTitle, "frmPRJCreator", "LastCheckShapes", chkShapes.Checked)
    Me._Reg.Save34uFormSetting(Application.Version.AppTitle, "frmPRJCreator", "LastCheckSubDirectorys", chkSubDirectorys.Checked)
  End Sub

  Private Sub CreatePRJ()

    ' The path is trimmed before the existence check and the search.
    Dim strSearchPath As String = txtMainDirectory.Value.Trim
    If Not IO.Directory.Exists(strSearchPath) Then
      MessageBox.Show("Das gewählte Stammverzeichnis ist nicht vorhanden.", Me.Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
      Exit Sub
    End If

    Dim oPRJ As New Standard.GIS.clsCoordinateSystem(cboEPSG.EPSG)
    Dim clsSearch As New Standard.BaseClasses.clsFileSearch(strSearchPath, "*.*", "*")
    clsSearch.IsSearchInSubDirectorys = chkSubDirectorys.Checked
    If chkImages.Checked Then
      ' Each extension gets its own Search call on the same search object. Files is read only
      ' once, after every chosen pattern has been searched.
      clsSearch.Search(New IO.DirectoryInfo(strSearchPath), "*.jpg", Nothing)
      clsSearch.Search(New IO.DirectoryInfo(strSearchPath), "*.png", Nothing)
      clsSearch.Search(New IO.DirectoryInfo(strSearchPath), "*.tif", Nothing)
      clsSearch.Search(New IO.DirectoryInfo(strSearchPath), "*.gif", Nothing)
      clsSearch.Search(New IO.DirectoryInfo(strSearchPath), "*.sid", Nothing)
      clsSearch.Search(New IO.DirectoryInfo(strSearchPath), "*.ecw", Nothing)
      clsSearch.Search(New IO.DirectoryInfo(strSearchPath), "*.bmp", Nothing)
    End If
    If chkShapes.Checked Then
      clsSearch.Search(New IO.DirectoryInfo(strSearchPath), "*.shp", Nothing)
    End If

    Dim x As Collections.ArrayList = clsSearch.Files
    For Each finfo As IO.FileInfo In x
      ' The .prj file keeps the data file's folder and base name, so C:\maps\tile.tif gives
      ' C:\maps\tile.prj. tile.tif and tile.shp in one folder share that target. With overwrite
      ' off, only the first match writes it.
      Dim strFile As String = finfo.DirectoryName & "\" & IO.Path.GetFileNameWithoutExtension(finfo.FullName) & ".prj"
      If (Not IO.File.Exists(strFile) Or chkOverwrite.Checked = True) Then
        oPRJ.WritePRJFile(strFile)
      End If
    Next
    ' Shown even when no matching files were found.
    MessageBox.Show("Die Projektionsdateien wurden erstellt.", Me.Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
  End Sub

  Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
    Me.DialogResult = Windows.Forms.DialogResult.Cancel
    Me.Close()
  End Sub

  Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
    ' Settings are saved before the path is checked, so an invalid path is stored too.
    ' RestoreFormData clears it on the next open.
    Me.SaveFormData()
    ' The form is hidden before the search and writing. The result is still OK if CreatePRJ stops
    ' early on a missing directory.
    Me.Hide()
    Me.CreatePRJ()
    Me.DialogResult = Windows.Forms.DialogResult.OK
    Me.Close()
  End Sub

  Public Sub New()
    InitializeComponent()
    ' Must run after InitializeComponent, because it writes into the controls.
    Me.RestoreFormData()
  End Sub

  Private Sub txtMainDirectory_ButtonClick() Handles txtMainDirectory.ButtonClick
    Dim x As New FolderBrowserDialog
    With x
      .RootFolder = Environment.SpecialFolder.Desktop
      ' Opens the browser at the current path.
      .SelectedPath = txtMainDirectory.Value
      .Description = "Stammverzeichnis auswählen"
      .ShowNewFolderButton = False
      If .ShowDialog = Windows.Forms.DialogResult.OK Then
        txtMainDirectory.Value = .SelectedPath
      End If
    End With
  End Sub
End Class
