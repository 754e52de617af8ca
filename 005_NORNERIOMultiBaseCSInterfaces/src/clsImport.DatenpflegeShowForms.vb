Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.Data.SqlClient
Imports System.Drawing
Imports NORNERIO.MultiBaseCS.Assistents

Partial Public Class clsImport

  ''' <summary>
  ''' Datenpflege auslösen um ggf. Abhängigkeiten zu korrigieren oder Sachen zu erneuern
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub DoDatenpflege()

    ' This skips every branch below, including the reference maintenance for the default types.
    If SkipDataMaintenance Then Exit Sub

    ' SteineXHaltungBoehnSMP imports get no data maintenance at all. This check runs before the
    ' second Select, so none of its branches is reached for that type.
    Select Case Type
      ' set aside: eImportTypes declares no member SteineXHaltungBoehnSMP (type of another product): Case clsEnums.eImportTypes.SteineXHaltungBoehnSMP
        ' ' keine Datenpflege
        ' Exit Sub
    End Select

    Select Case Type
      ' set aside: eImportTypes declares no member RohreReparaturYESAPro (type of another product): Case clsEnums.eImportTypes.RohreReparaturYESAPro
        ' ' ClearWorkItems and IsDoAllWorkItems = False restrict the run to explicitly enabled
        ' ' items. No item is enabled here; DoWorkAfterReferenzUpdate runs instead of DoWork.
        ' With New clsDataMaintenance(Application)
          ' .ClearWorkItems()
          ' .IsDoAllWorkItems = False
          ' .IsShowProgress = ShowProgress
          ' .IsShowResult = False
          ' .DoWorkAfterReferenzUpdate()
        ' End With

      ' set aside: eImportTypes declares no member RohrReparaturSIA (type of another product): Case clsEnums.eImportTypes.RohrReparaturSIA
        ' With New clsDataMaintenance(Application)
          ' .ClearWorkItems()
          ' .IsDoAllWorkItems = False
          ' .IsShowProgress = ShowProgress
          ' .IsShowResult = False
          ' .SetWorkItemEnabled(clsDataMaintenance.eWorkItems.DoPflegeAufmassdaten, True)
          ' .DoWork()
        ' End With

      Case Else
        ' 5.3.4 #3307
        Application.Database.DataMaintenanceRequired = True
        With New clsDataMaintenance(Application)
          .ClearWorkItems()
          .IsDoAllWorkItems = False
          .IsShowProgress = ShowProgress
          .IsShowResult = False
          .SetWorkItemEnabled(clsDataMaintenance.eWorkItems.AfterImportDataBase, True)
          .DoWork()
        End With

    End Select

  End Sub

  ''' <summary>
  ''' importerrors anzeigen
  ''' </summary>
  ''' <remarks></remarks>
  Public Sub ShowImportErrorsForm()

    With New Standard.Components.Forms.DevEx.frmShowLogs()
      .AppTitle = Application.Version.AppTitle
      .LogType = Standard.Components.Forms.DevEx.frmShowLogs.eLogType.Import_Errors
      .LogItems = ImportErrors
      .FileName = FileName
      .IsShowGrid2Farbig = Application.Optionen.AppSettings.IsShowGrid2Farbig

      .IsShowGridLines = Application.Optionen.AppSettings.IsShowGridLines
      .ListItemSize = Application.Optionen.ViewSettings.ListItemSize
      .ListItemFont = Application.Optionen.ViewSettings.ListItemFont

      .ShowDialog()
    End With

  End Sub

  ''' <summary>
  ''' statistikform anzeigen
  ''' </summary>
  ''' <remarks></remarks>
  Public Function ShowImportStatForm() As Boolean

    With New Standard.Components.Forms.DevEx.frmShowLogs()
      .AppTitle = Application.Version.AppTitle
      .LogType = Standard.Components.Forms.DevEx.frmShowLogs.eLogType.Import_Logs
      .DatasetLogs = ImportStat_Dataset
      .DatasetDetails = ImportStatDetails_Dataset
      .DatasetChangedItems = ImportStatChangedItems_Dataset
      .DatasetInfoItems = ImportStatInfoItems_Dataset
      .FileName = FileName
      .HasTransaction = Application.Database.HasTransaction
      .Size = New Size(1000, 600)

      .IsShowGrid2Farbig = Application.Optionen.AppSettings.IsShowGrid2Farbig

      .IsShowGridLines = Application.Optionen.AppSettings.IsShowGridLines
      .ListItemSize = Application.Optionen.ViewSettings.ListItemSize
      .ListItemFont = Application.Optionen.ViewSettings.ListItemFont

      ' Returns True only when the dialog closes with OK. Cancel or closing the window returns
      ' False.
      If .ShowDialog(Application.System.MainWindow) = Windows.Forms.DialogResult.OK Then Return True
      Return False

    End With

  End Function

End Class
