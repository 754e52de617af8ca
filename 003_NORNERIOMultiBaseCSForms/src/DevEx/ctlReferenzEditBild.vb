Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.XtraLayout

Namespace DevEx
Public Class ctlReferenzEditBild : Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

   Private Const cRegistryName As String = "Forms.ctlReferenzEditBild"

   ''' <summary>
   ''' Picture size in logical units; ApplyLayoutMetrics scales it to device pixels for the current
   ''' DPI.
   ''' </summary>
   Const cBildbreite = 127
   Const cBildhoehe = 102

   Private _App As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
   Private _IsReadOnly As Boolean = False
   Private _IsChanged As Boolean = False

   Private _ImageFile As String = ""
   Private _NewImageFile As String = ""
   Private _ID_ArtenImage As Integer
   Private _Init_Copyright As String
   Private _Init_Bemerkung As String

   ''' <summary>
   ''' The buttons are created here without icons; their images are assigned once Application is
   ''' set.
   ''' </summary>
   Public Sub New()

      ' Dieser Aufruf ist für den Designer erforderlich.
      InitializeComponent()

      ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
      Kopfschaltflaechen.Anlegen(Root, Nothing, "Neue Bilddatei zuweisen", cKnopf_OpenFile)
      Kopfschaltflaechen.Anlegen(Root, Nothing, "Daten speichern", cKnopf_Save)
      Kopfschaltflaechen.Anlegen(Root, Nothing, "Bild löschen", cKnopf_Delete)
   End Sub

#Region "Konstruktor und Eigenschaften"
   Const cKnopf_OpenFile As String = "Datei"
   Const cKnopf_Save As String = "Speichern"
   Const cKnopf_Delete As String = "Loeschen"

   Private ReadOnly Property HasChanges As Boolean
      Get
         If _NewImageFile.Trim <> "" Then Return True
         If _Init_Bemerkung <> txtBemerkungen.Value Then Return True
         If _Init_Copyright <> txtCopyright.Value Then Return True

         Return False
      End Get
   End Property

   <ComponentModel.Browsable(False)>
   Public Property Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
      Get
         Return _App
      End Get
      Set(value As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
         ' Nothing is ignored, so the previous application and button icons stay in place.
         If IsNothing(value) Then Exit Property

         _App = value
         With _App.NetObjects.RessourcenFiles
            Me(cKnopf_OpenFile) = .GetImage(RessourcenFiles.eIcons16.Bildbibliothek_divers_Bild_hinzufuegen)
            Me(cKnopf_Save) = .GetImage(RessourcenFiles.eIcons16.Diskette)
            Me(cKnopf_Delete) = .GetImage(RessourcenFiles.eIcons16.Loeschen)
         End With
      End Set
   End Property

   ''' <summary>
   ''' Default indexer, used as Me(key) = image; a key with no matching header button is silently
   ''' ignored.
   ''' </summary>
   Default WriteOnly Property Sinnbild(Kennung As String) As Image
      Set
         Dim Knopf = Kopfschaltflaechen.Knopf(Root, Kennung)
         If IsNothing(Knopf) Then Exit Property
         Knopf.ImageOptions.Image = Value
      End Set
   End Property

   Public Property Title As String
      Get
         Return Root.Text
      End Get

      Set(Value As String)
         Root.Text = Value
      End Set
   End Property

   Public Property ID_ArtenImage As Integer
      Get
         Return _ID_ArtenImage
      End Get

      Set(Value As Integer)
         _ID_ArtenImage = Value
         _Init_Bemerkung = ""
         _Init_Copyright = ""
         _NewImageFile = ""
         _ImageFile = ""
         ImageURL_Big = ""
         ImageURL_Thumb = ""
      End Set
   End Property

   ''' <summary>
   ''' Zeigt an, dass in den Steuerelementen eine Änderung durch den Benutzer und damit auch in der Datenbank aktualisiert wurde
   ''' </summary>
   Public Property IsChanged As Boolean
      Get
         Return _IsChanged
      End Get
      Set(value As Boolean)
         ' The flag is stored even without an application, but the caption icon only changes once
         ' _App is set: a red disk while changed, no icon otherwise.
         _IsChanged = value
         If IsNothing(_App) Then Exit Property

         If IsChanged Then
            With _App.NetObjects.RessourcenFiles
               Root.CaptionImageOptions.Image = .GetImage(RessourcenFiles.eIcons16.Diskette_Rot)
            End With
         Else
            Root.CaptionImageOptions.Image = Nothing
         End If

      End Set
   End Property

   Public Property ImageFile As String
      Get
         Return _ImageFile
      End Get

      Set(Value As String)
         ' Assigning the stored file discards any file the user picked but did not save.
         _ImageFile = Value
         _NewImageFile = ""
      End Set
   End Property

   Public ReadOnly Property NewImageFile As String
      Get
         Return _NewImageFile
      End Get
   End Property

   Public Property ImageURL_Thumb As String = ""
   Public Property ImageURL_Big As String = ""

   '''<summary>
   ''' Zeigt an, ob der Inhalt der Maske änderbar ist
   ''' </summary>
   Public Property IsReadOnly As Boolean
      Get
         Return _IsReadOnly
      End Get
      Set(Value As Boolean)
         _IsReadOnly = Value
         ' Applies the new state at once to both text boxes and all header buttons.
         RefreshDesign()
      End Set
   End Property

   Public Property Bemerkung As String
      Get
         Return txtBemerkungen.Value
      End Get

      Set(Value As String)
         txtBemerkungen.Value = Value
         ' Records the value read back from the editor rather than the raw argument, so HasChanges
         ' compares like with like.
         _Init_Bemerkung = Bemerkung
      End Set
   End Property

   Public Property Copyright As String
      Get
         Return txtCopyright.Value
      End Get

      Set(Value As String)
         txtCopyright.Value = Value
         _Init_Copyright = Value
      End Set
   End Property
#End Region

#Region "Anzeigemethoden"
   Protected Overrides Sub ApplyLayoutMetrics()
      MyBase.ApplyLayoutMetrics()

      Dim Bildgroesse As New Size(LogicalToDeviceUnits(cBildbreite), LogicalToDeviceUnits(cBildhoehe))
      itemBild.MinSize = Bildgroesse
      itemBild.MaxSize = Bildgroesse

      ' Spalte bis zur Bildunterkante ausfüllen
      Dim Zeilenhoehe = clsLayoutZeilen.Zeilenhoehe(Me.Font)
      ' Stretches the remarks item so the text column ends level with the picture, e.g. a 102
      ' pixel picture and a 20 pixel row leave a minimum height of 82; if the row is taller than
      ' the picture, nothing changes.
      Dim Resthoehe = Bildgroesse.Height - Zeilenhoehe
      If Resthoehe > 0 Then
         itemBemerkungen.SizeConstraintsType = SizeConstraintsType.Custom
         itemBemerkungen.MinSize = New Size(0, Resthoehe)
         itemBemerkungen.MaxSize = Size.Empty
      End If

      Dim LayoutControl = FindLayoutControl(Me)
      If IsNothing(LayoutControl) Then Exit Sub

      ' The control's height follows the layout's preferred height and is only set when it is
      ' positive and differs, to avoid needless resizing.
      Dim psize As Size = LayoutControl.GetPreferredSize(Size.Empty)
      If psize.Height > 0 AndAlso Height <> psize.Height Then
         Height = psize.Height
      End If
   End Sub

   Public Sub RefreshDesign()
      txtBemerkungen.IsReadOnly = _IsReadOnly
      txtCopyright.IsReadOnly = _IsReadOnly

      Dim Kennungfelder() = {cKnopf_OpenFile, cKnopf_Save, cKnopf_Delete}
      For Each Kennung In Kennungfelder
         Kopfschaltflaechen.Freigeben(Root, Kennung, Not _IsReadOnly)
      Next
   End Sub

   Public Sub RefreshImage()

      Dim Bild As Image = Nothing

      ' Source priority is picked file, then stored file, then thumbnail URL; if none applies,
      ' Bild stays Nothing and the picture box is cleared.
      If IO.File.Exists(_NewImageFile) Then
         ' Neues Bild aus einer Datei
         Bild = Image.FromFile(_NewImageFile)
      ElseIf IO.File.Exists(_ImageFile) Then
         ' aus lokaler Datei
         Bild = Image.FromFile(_ImageFile)
      ElseIf ImageURL_Thumb.Trim <> "" Then
         ' Aus dem Web herunterladen
         Bild = clsGlobalFunctions.DownloadWebImage(ImageURL_Thumb, Nothing, "")
      End If

      With picBild
         .Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Zoom
         ' The previous image is disposed only after the new one is shown, which also releases the
         ' file lock that Image.FromFile holds.
         Dim AltesBild As Image = .Image
         .Image = Bild

         .Refresh()
         AltesBild?.Dispose()
      End With
   End Sub

   Private Function OpenNewFile() As Boolean
      Dim DateiAdresse As String
      Using fs As New OpenFileDialog
      With fs
         .Filter = "Portable Network Graphics-Dateien (*.png)|*.png|Graphics Interchange Format (*.gif)|*.gif|JPEG File Interchange Format (*.jpg)|*.jpg|Alle unterstützten Bildformate|*.png;*.gif;*.jpg"
         ' FilterIndex is 1-based, so 4 selects the combined filter for all three formats.
         .FilterIndex = 4

         ' Only the folder of the last chosen file is used as the start directory; the setting is
         ' kept per application title.
         DateiAdresse = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastOpenImageFile", "")
         If DateiAdresse <> "" Then
            Dim fi As New IO.FileInfo(DateiAdresse)
            DateiAdresse = fi.DirectoryName
         End If
         .InitialDirectory = DateiAdresse

         .Title = "Bild hinzufügen"
         .CheckPathExists = True
         .RestoreDirectory = True

         If .ShowDialog(Me) <> DialogResult.OK Then Return False

         DateiAdresse = .FileName
         If DateiAdresse = "" Then Return False
         _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastOpenImageFile", DateiAdresse)
      End With
      End Using

      ' The file could vanish after the dialog closes, so it is checked again before it is
      ' accepted.
      If Not IO.File.Exists(DateiAdresse) Then Return False

      ' The pick only becomes pending here; it reaches the host through SaveData when the save
      ' button is clicked.
      _NewImageFile = DateiAdresse
      RefreshImage()

      RaiseEvent RefreshButtons()

      Return True
   End Function
#End Region

#Region "Events"
   ''' <summary>
   ''' Wird aktiviert, sobald ein Bild zugewiesen werden soll
   ''' </summary>
   Public Event SaveData(ID_ArtenImage As Integer, ImageFile As String, Copyright As String, Bemerkung As String)
   Public Event DeleteData(ID_ArtenImage As Integer)

   Public Event RefreshButtons()

   Private Sub Root_CustomButtonClick(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles Root.CustomButtonClick
      ' Each button is recognised by the key it was created with in the constructor.
      Select Case Kopfschaltflaechen.KennungVon(e)
         Case cKnopf_OpenFile
            OpenNewFile()

         Case cKnopf_Save
            ' Saving with no pending file and unchanged texts raises no event at all.
            If Not HasChanges Then Exit Sub

            ' NewImageFile is "" when only the texts changed, so handlers must accept an empty
            ' path.
            RaiseEvent SaveData(ID_ArtenImage, NewImageFile, Copyright, Bemerkung)
            RaiseEvent RefreshButtons()

         Case cKnopf_Delete
            ' Delete is raised at once, without a confirmation prompt and whatever HasChanges
            ' reports.
            RaiseEvent DeleteData(ID_ArtenImage)
            RaiseEvent RefreshButtons()

      End Select

   End Sub

   ''' <summary>
   ''' Opens a larger preview; unlike RefreshImage it falls back to the big URL rather than the
   ''' thumbnail.
   ''' </summary>
   Private Sub picBild_DoubleClick(sender As Object, e As EventArgs) Handles picBild.DoubleClick

      Dim Bild As Image = Nothing
      Dim Formgroesse As New Size

      UseWaitCursor = True
      Me.Cursor = Cursors.WaitCursor

      If IO.File.Exists(_NewImageFile) Then
         ' Neues Bild aus einer Datei
         Bild = Image.FromFile(_NewImageFile)
      ElseIf IO.File.Exists(_ImageFile) Then
         ' aus lokaler Datei
         Bild = Image.FromFile(_ImageFile)
      Else
         ' Aus dem Web herunterladen
         Bild = clsGlobalFunctions.DownloadWebImage(ImageURL_Big, Nothing, "")
      End If

      UseWaitCursor = False
      Me.Cursor = Cursors.Default

      ' Nothing is shown when no image could be loaded or downloaded.
      If IsNothing(Bild) Then Exit Sub

      ' Small images get their own size plus an 8 by 69 pixel frame, e.g. 640x480 gives 648x549;
      ' once an image reaches 1000 wide or 800 high the form is fixed at 1008x869, the same frame
      ' around a 1000x800 area.
      If Bild.Width < 1000 And Bild.Height < 800 Then
         Formgroesse = New Size(Bild.Width + 8, Bild.Height + 69)
      Else
         Formgroesse = New Size(1008, 869)
      End If

      Using frm As New NORNERIO.Standard.Components.Forms.DevEx.frmEditImageItemsPosition
         With frm
            .Text = "Bildvorschau"
            .DisableFunctions = True
            .Image = Bild
            .Size = Formgroesse
            .ShowDialog(Me)
         End With
      End Using
      ' Disposing the preview image releases any file lock taken by Image.FromFile.
      Bild.Dispose()

   End Sub
#End Region


End Class
End Namespace
