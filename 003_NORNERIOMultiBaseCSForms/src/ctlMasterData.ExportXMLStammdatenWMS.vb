' Lets the user pick a target folder and writes one file per WMS service listed in the grid. The
' folder dialog opens at the path remembered in the registry. Only a confirmed, existing folder is
' saved back and used. GUIDs are read from the grid's selected or filtered rows, looked up in the
' application's WMS services and written with ToFile. Cancelling or choosing an invalid folder
' returns False.
Imports NORNERIO.Standard.Components

Partial Public Class ctlMasterData
  Inherits System.Windows.Forms.UserControl

  Public Function ExportToXMLStammdatenWMS(
    ByVal OnlySelected As Boolean
  ) As Boolean

    Dim mResult As Boolean = False

    Dim mStammdatenFolderBrowserDialog As FolderBrowserDialog = Nothing
    Dim mStammdatenDirectory As String = ""
    Dim mWMSListe As List(Of String) = Nothing
    mStammdatenFolderBrowserDialog = New FolderBrowserDialog()
    Dim mWMSServices As Global.NORNERIO.Standard.GIS.clsWMSServices
    Dim mWMSService As Global.NORNERIO.Standard.GIS.clsWMSService
    With mStammdatenFolderBrowserDialog
      .SelectedPath = _App.NetObjects.Registry.Get34uFormSetting(
        _App.Version.AppTitle,
        cRegistryName,
        "LastExportXMLStammdatenWMS",
        "")
      .ShowNewFolderButton = True
    End With
    ' If showing the dialog with the remembered path throws, it is shown once more with an empty
    ' path; a second exception is not caught here.
    Try
      If Not (mStammdatenFolderBrowserDialog.ShowDialog(Me) = DialogResult.OK) Then
        mResult = False
        GoTo lblExit
      End If
    Catch ex As Exception
      mStammdatenFolderBrowserDialog.SelectedPath = ""
      If Not (mStammdatenFolderBrowserDialog.ShowDialog(Me) = DialogResult.OK) Then
        mResult = False
        GoTo lblExit
      End If
    End Try
    With mStammdatenFolderBrowserDialog
      mStammdatenDirectory = .SelectedPath
      If mStammdatenDirectory = "" Then
        mResult = False
        GoTo lblExit
      End If
    End With
    If Not System.IO.Directory.Exists(mStammdatenDirectory) Then
      mResult = False
      GoTo lblExit
    End If
    ' The trailing backslash lets file names be appended directly when the files are written.
    If Not mStammdatenDirectory.EndsWith("\") Then
      mStammdatenDirectory &= "\"
    End If

    _App.NetObjects.Registry.Save34uFormSetting(
      _App.Version.AppTitle,
      cRegistryName,
      "LastExportXMLStammdatenWMS",
      mStammdatenDirectory)

    If OnlySelected Then
      mWMSListe = GridGroupingEx.SelectedValuesList("GUID_WMS")
    Else
      mWMSListe = GridGroupingEx.FilteredValuesList("GUID_WMS")
    End If

    mWMSServices = Application.NetObjects.GetWMSServices()

    ' A GUID with no matching service is skipped without any message.
    For Each mWMSGUID As String In mWMSListe
      mWMSService = mWMSServices.GetWMSServiceByGUID(mWMSGUID)
      If mWMSService Is Nothing Then
        Continue For
      End If

      ' For example, Bundesland 5 and Layer "roads" give "5_roads.mwsx" before GetValidFileName is
      ' applied, so services sharing both values get the same file name.
      mWMSService.ToFile(mStammdatenDirectory & clsGlobalFunctions.GetValidFileName(CStr(mWMSService.Bundesland) & "_" & mWMSService.Layer & ".mwsx"))

    Next

    ' True is returned even when the list was empty or every GUID was skipped.
    mResult = True

lblExit:
    ExportToXMLStammdatenWMS = mResult
  End Function

End Class
