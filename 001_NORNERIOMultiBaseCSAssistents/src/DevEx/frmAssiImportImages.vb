' A wizard dialog that collects JPG image paths and a category for an import. Three header buttons
' on the file group add files through a multi-select open dialog, remove the selected entries or
' clear the whole list. Each change updates the private path list and then rebuilds the list box
' from it. Init runs once from the constructor to create the buttons, fill the category combo and
' set the wizard header. Next requires at least one file and Finish requires a category other than
' Unbekannt; after OK a caller reads Files and ID_Kategorie.
Imports System.ComponentModel

Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.BaseClasses

Namespace DevEx
Public Class frmAssiImportImages

#Region "Eigenschaften"

    ''' <summary>
    ''' Registry section name; together with the application title it stores and restores the last
    ''' import directory.
    ''' </summary>
    Private Const cRegistryName As String = "Assistents.frmAssiImportImages"

    ''' <summary>
    ''' Button identifiers are passed to Kopfschaltflaechen.Anlegen in Init and matched again in the
    ''' click handler, so both places must use the same constants.
    ''' </summary>
    Private Const cKnopfAdd As String = "Add"
    Private Const cKnopfDelete As String = "Delete"
    Private Const cKnopfTrash As String = "Trash"

    Private _IsInit As Boolean = False

    Private _App As clsApplication = Nothing

    ''' <summary>
    ''' Eingestellte Kategorie
    ''' </summary>
    Public ReadOnly Property ID_Kategorie As clsEnums.eKategorie
        Get
            ' A value that is not numeric yields Unbekannt, for example an empty value. A numeric
            ' one is cast to the enum, so "3" returns category 3.
            If clsGlobalFunctions.IsNumber(txtKategorie.Value) Then
                Return CInt(txtKategorie.Value)
            Else
                Return clsEnums.eKategorie.Unbekannt
            End If
        End Get
    End Property

    ''' <summary>
    ''' Holds the full paths and is the only source for the list box. Files returns this same list
    ''' instance.
    ''' </summary>
    Private _Files As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Liste der Bilddateien
    ''' </summary>
    Public ReadOnly Property Files As List(Of String)
        Get
            Return _Files
        End Get
    End Property

#End Region

#Region "Initialisierung"

    Public Sub New(ByVal Application As clsApplication)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        _App = Application

        ' Init exits early when _App is Nothing, so _App must be assigned before this call.
        Init()

    End Sub

#End Region

#Region "Steuerelementereignisse"

    Private Sub grpDateien_CustomButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles grpDateien.CustomButtonClick

        ' Clicks on buttons whose identifier matches none of the three constants are ignored.
        Select Case Kopfschaltflaechen.KennungVon(e)
            Case cKnopfAdd
                BilddateienHinzufuegen()
            Case cKnopfDelete
                BilddateienEntfernen()
            Case cKnopfTrash
                BilddateienLeeren()
        End Select

    End Sub

#End Region

#Region "Bilddateien auswählen"

    Private Sub BilddateienHinzufuegen()

        Dim oDialogFiles As New OpenFileDialog
        With oDialogFiles
            ' Uses the last stored directory and falls back to C:\ when none has been saved.
            .InitialDirectory = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastImportImagesInitDirectory", "C:\")
            .Filter = "JPG-Bilddateien (*.jpg, *.jpeg)|*.jpg;*.jpeg"
            .FilterIndex = 1
            .Multiselect = True
            .Title = "Bilddateien auswählen"
        End With
        If oDialogFiles.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        If oDialogFiles.FileNames.Length = 0 Then Exit Sub
        ' Only the directory of the first selected file is stored for the next dialog.
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastImportImagesInitDirectory", System.IO.Path.GetDirectoryName(oDialogFiles.FileNames(0)))

        For Each filename As String In oDialogFiles.FileNames
            ' Duplicates are detected ignoring case, so C:\a.JPG and c:\A.jpg count as one file
            ' and only the first one added is kept.
            If Not _Files.Exists(Function(s As String) String.Equals(s, filename, StringComparison.OrdinalIgnoreCase)) Then

                _Files.Add(filename)

            End If
        Next

        RefreshList()

    End Sub

    Private Sub BilddateienEntfernen()

        If lstFiles.SelectedItems.Count = 0 Then Exit Sub

        ' Tag carries the full path set in RefreshList. List.Remove deletes the first equal entry,
        ' which the duplicate check keeps unique.
        For Each item As ListItem In lstFiles.SelectedItems
            _Files.Remove(CStr(item.Tag))
        Next

        RefreshList()

    End Sub

    Private Sub BilddateienLeeren()

        _Files.Clear()

        RefreshList()

    End Sub

#End Region

#Region "Fenster- und Wizard-Ereignisse"

    Private Sub WizardControl_Cancel(ByVal sender As Object, ByVal e As EventArgs) Handles WizardControl.Cancel

        Me.DialogResult = DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub WizardControl_Finish(ByVal sender As Object, ByVal e As EventArgs) Handles WizardControl.Finish

        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub

    Private Sub WizardControl_BeforeFinish(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeFinish

        ' While the category is still Unbekannt, finishing is refused with a warning. Setting
        ' e.Cancel keeps the wizard open.
        If ID_Kategorie = clsEnums.eKategorie.Unbekannt Then

            clsTaskDialog.ZeigeMeldung(Nothing, "Keine Kategorie ausgewählt", "Bitte wählen Sie eine Kategorie für die Arten der zu importierenden Bilddateien aus.", _App.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning, System.Windows.Forms.MessageBoxDefaultButton.Button1)
            e.Cancel = True

        End If

    End Sub

    Private Sub WizardControl_BeforeNext(ByVal sender As Object, ByVal e As CancelEventArgs) Handles WizardControl.BeforeNext

        ' This check runs on every Next step, so no page can be passed with an empty file list.
        If _Files.Count = 0 Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Keine Bilddateien ausgewählt", "Bitte wählen Sie die Bilddateien für Ihren Import aus.", _App.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning, System.Windows.Forms.MessageBoxDefaultButton.Button1)
            e.Cancel = True
        End If

    End Sub

    Private Sub WizardControl_Help(ByVal sender As Object, ByVal e As EventArgs) Handles WizardControl.Help

        _App.System.ShowHelp(clsEnums.eHelpContext.Import_Bilder, "")

    End Sub

#End Region

#Region "Allgemeine Funktionen"

    Private Sub Init()

        If _IsInit Then Exit Sub
        If _App Is Nothing Then Exit Sub

        Kopfschaltflaechen.Anlegen(grpDateien, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Add_Blue_2019), "Bilddateien hinzufügen", cKnopfAdd)
        Kopfschaltflaechen.Anlegen(grpDateien, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Delete), "Bilddateien entfernen", cKnopfDelete)
        Kopfschaltflaechen.Anlegen(grpDateien, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Trash), "Liste leeren", cKnopfTrash)

        _Files.Clear()
        RefreshList()

        With txtKategorie
            .SetDataSource(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Kategorie, True, 0, clsEnums.eAddInType.Unbekannt, "", ""), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Kategorie))
            ' The combo starts at Unbekannt, so the user must actively pick a category before
            ' Finish is accepted.
            .Value = CStr(clsEnums.eKategorie.Unbekannt)
            .Refresh()
        End With

        WizardControl.HilfeSichtbar = True
        WizardControl.KopfsymbolSetzen(_App.NetObjects.RessourcenFiles.GetImage(eIcons32.Photo_Landscape))

        ' The flag is set only at the end, so the early exits above leave Init callable again.
        _IsInit = True

    End Sub

    ''' <summary>
    ''' Aktualisiert die Einträge im Listenfeld.
    ''' </summary>
    Private Sub RefreshList()

        lstFiles.Items.Clear()

        For Each filename As String In _Files
            ' Only the file name is displayed while Tag keeps the full path. Two files with the
            ' same name from different folders therefore look identical in the list but stay
            ' distinct.
            Dim li = New ListItem(IO.Path.GetFileName(filename))
            li.Tag = filename
            lstFiles.Items.Add(li)
        Next

        lstFiles.Refresh()

    End Sub

#End Region

End Class
End Namespace
