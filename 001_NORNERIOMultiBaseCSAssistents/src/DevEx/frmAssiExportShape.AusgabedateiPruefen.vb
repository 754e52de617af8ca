' Validates the export target before the export wizard may finish, and also handles the wizard's
' help and cancel buttons. BeforeFinish runs AusgabedateiPruefen only on the shape-file page and
' cancels finishing when it returns False. The checks depend on Type. They share
' _FileName_ReplaceConfirmed, which is set both after an overwrite confirmation and when the file
' dialog finishes, so an already accepted path is not asked about again. For MDB exports the check
' also sets _AppendDatabase, which records whether to append to an existing database or overwrite
' it.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components

Namespace DevEx
Partial Public Class frmAssiExportShape
  Inherits NORNERIO.Standard.Controls.DevEx.frmBase

  ''' <summary>
  ''' Runs the checks in order and stops at the first one that fails. The order is: an empty path,
  ''' the GeoPackage rules, whether the folder exists, and whether the file already exists. Every
  ''' failure shows a warning and returns False. True means the export may proceed.
  ''' </summary>
  Private Function AusgabedateiPruefen() As Boolean
    Dim path As String = txtShapeFile.Value.Trim

    ' The path is trimmed first, so a path made only of spaces counts as empty.
    If path = "" Then
      Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Keine Ausgabedatei angegeben", "Bitte geben Sie eine Ausgabedatei an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
      Return False
    End If

    ' Geo-Packages nicht auf Netzlaufwerk exportieren
    Select Case Type
      Case eExportAssiType.GeoPackage_Beobachtungen, eExportAssiType.GeoPackage_Orte
        If clsGlobalFunctions.IsOnNetworkDrive(path) Then
          Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Export auf Netzlaufwerk nicht möglich", "Der Export von Geo-Packages auf Netzlaufwerke ist nicht möglich.", _App.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
          Return False
        End If

        If txtLayerName.Value.Trim = "" Then
          Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Kein Layername angegeben", "Bitte geben Sie einen Layernamen für den Export an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
          Return False
        End If

        If Asc(txtLayerName.Value.Substring(0, 1).ToUpper) < 65 Or Asc(txtLayerName.Value.Substring(0, 1).ToUpper) > 90 Then
          Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiger Layername", "Der Layername für den Export muss mit einem Buchstaben beginnen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
          Return False
        End If
    End Select

    ' Ordner prüfen ...
    Dim folder As String = System.IO.Path.GetDirectoryName(path)
    ' GetDirectoryName returns an empty value for a bare file name such as "out.shp", and Nothing
    ' for a drive root. Both cases are rejected here.
    If String.IsNullOrEmpty(folder) OrElse Not System.IO.Directory.Exists(folder) Then
      Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Ordner nicht gefunden", "Der Ordner der Ausgabedatei ist nicht vorhanden." & vbCrLf & vbCrLf & folder, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
      Return False
    End If

    ' Soll die bestehende Datei überschrieben werden?
    Dim result As System.Windows.Forms.DialogResult

    Dim exestiert As Boolean = System.IO.File.Exists(path)

    ' A Shape_Orte export writes three files with the suffixes _PKT, _LIN and _PLY. For example,
    ' C:\x\orte.shp also checks C:\x\orte_PKT.shp and the other two. If any one of them exists,
    ' the overwrite handling below applies.
    If Type = eExportAssiType.Shape_Orte Then
      ' Bei Orten gibt es mehr als eine Ausgabedatei, werden auch geprüft ...
      Dim list() As String = {"_PKT", "_LIN", "_PLY"}
      For Each s In list
        Dim file As String = System.IO.Path.Combine(folder, System.IO.Path.GetFileNameWithoutExtension(path) & s & ".shp")

        If System.IO.File.Exists(file) Then
          exestiert = True
        End If
      Next
    End If

    ' When no target file exists, there is no prompt and _AppendDatabase keeps its previous value.
    If Not exestiert Then
      Return True
    End If

    Select Case Type
      Case eExportAssiType.MDB_Beobachtungen
        Dim msg As String = "Die ausgewählte Microsoft Access-Datenbank ist bereits vorhanden." & vbCrLf & _
                            vbCrLf & _
                            "Möchten Sie diesen Export zu der vorhandenen Datenbank hinzufügen?" & vbCrLf & _
                            vbCrLf & _
                            "Andernfalls wird die bestehende Datenbank überschrieben."

        result = Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Zur vorhandenen Datenbank hinzufügen?", msg, _App.Version.AppTitle, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)

        ' Yes appends to the database and No overwrites it. Cancel, or closing the dialog, aborts
        ' finishing.
        Select Case result
          Case System.Windows.Forms.DialogResult.Yes
            _AppendDatabase = True
          Case System.Windows.Forms.DialogResult.No
            _AppendDatabase = False
          Case Else
            Return False
        End Select

      Case eExportAssiType.GeoPackage_Beobachtungen, eExportAssiType.GeoPackage_Orte

        ' An existing GeoPackage is accepted without asking.
        Return True ' hier wird die Datei auch nicht überschrieben...

      Case Else
        ' Der Benutzer hat die Datei zu überschrieben bereits bestätigt
        If String.Equals(path, _FileName_ReplaceConfirmed, System.StringComparison.OrdinalIgnoreCase) Then
          Return True
        End If

        Dim msg As String = "Die angegebene Ausgabedatei ist bereits vorhanden." & vbCrLf & _
                            vbCrLf & _
                            "Möchten Sie die Ausgabedatei wirklich überschreiben?"

        result = Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Ausgabedatei überschreiben?", msg, _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)

        If result <> System.Windows.Forms.DialogResult.Yes Then
          Return False
        End If

        ' Dateinamen merken
        _FileName_ReplaceConfirmed = path
    End Select

    Return True

  End Function

  '--------------------------------------------------------------------

  Private Sub WizardControl_BeforeFinish(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeFinish

    ' Wizzard abbrechen?
    If WizardControl.SelectedPage.Name <> Page_ShapeFile.Name Then Exit Sub
    ' Setting e.Cancel keeps the wizard open on the current page, so the user can correct the
    ' input.
    If Not AusgabedateiPruefen() Then
      e.Cancel = True
    End If
  End Sub

  Private Sub txtShapeFile_FileDialogFinished() Handles txtShapeFile.FileDialogFinished
    _FileName_ReplaceConfirmed = txtShapeFile.Value.Trim
  End Sub


  Private Sub WizardControl_Help(sender As Object, e As EventArgs) Handles WizardControl.Help
    ' Help does nothing when no application object is available.
    If _App Is Nothing Then Exit Sub

    Select Case Type
      Case eExportAssiType.Excel_Beobachtungen
        _App.System.ShowHelp(BaseClasses.clsEnums.eHelpContext.Export_Microsoft_Excel, "")
      Case eExportAssiType.MDB_Beobachtungen
        _App.System.ShowHelp(BaseClasses.clsEnums.eHelpContext.Export_Microsoft_Access, "")
      Case eExportAssiType.XML_Beobachtungen_GML
        _App.System.ShowHelp(BaseClasses.clsEnums.eHelpContext.Export_GML_Datei, "")
      Case eExportAssiType.XML_Beobachtungen_KML
        _App.System.ShowHelp(BaseClasses.clsEnums.eHelpContext.Export_KML_Datei, "")
      Case eExportAssiType.XML_Beobachtungen_XML
        _App.System.ShowHelp(BaseClasses.clsEnums.eHelpContext.Export_XML_Datei, "")
      Case eExportAssiType.XML_Beobachtungen_FloraMV
        _App.System.ShowHelp(BaseClasses.clsEnums.eHelpContext.Export_FloraMV, "")
      Case eExportAssiType.XML_Beobachtungen_FlorWin
        _App.System.ShowHelp(BaseClasses.clsEnums.eHelpContext.Export_FlorWin, "")
      Case eExportAssiType.XML_Beobachtungen_Ornitho
        _App.System.ShowHelp(BaseClasses.clsEnums.eHelpContext.Export_Ornitho_XML, "")
      Case eExportAssiType.Shape_Raster
        _App.System.ShowHelp(BaseClasses.clsEnums.eHelpContext.Export_Raster_Shape_Datei, "")
      Case eExportAssiType.Shape_BatBase
        _App.System.ShowHelp(BaseClasses.clsEnums.eHelpContext.Export_Shape_Datei_BatBase, "")
      ' GPX, Samson, picture-document and GeoPackage exports all share the location-export help
      ' topic. Every other unlisted type falls through to the general export topic.
      Case eExportAssiType.XML_Beobachtungen_GPX, eExportAssiType.XML_Beobachtungen_Samson, _
           eExportAssiType.PictureDocuments, eExportAssiType.GeoPackage_Beobachtungen, _
           eExportAssiType.GeoPackage_Orte
        _App.System.ShowHelp(BaseClasses.clsEnums.eHelpContext.Orte_exportieren, "")
      Case Else
        _App.System.ShowHelp(BaseClasses.clsEnums.eHelpContext.Exportfunktionen, "")
    End Select
  End Sub

  Private Sub WizardControlPage1_CancelClick(sender As Object, e As System.EventArgs) Handles WizardControl.Cancel
    ' Nur unter Vista. Bug im Framework. Bleibt sonst immer "Ignore" nach Fortschritt Druckseite.
    Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    ' The form is closed only after DialogResult has been set, so the caller reads Cancel rather
    ' than an older value.
    Me.Close()
  End Sub

End Class
End Namespace
