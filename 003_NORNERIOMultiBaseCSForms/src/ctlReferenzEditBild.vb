Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.RessourcenFiles

Public Class ctlReferenzEditBild
    ''' <summary>
    ''' Used as the form name under which the last opened image path is stored and read back.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.ctlReferenzEditBild"

    ''' <summary>
    ''' ImageFile carries NewImageFile, which is an empty string when only the texts were edited.
    ''' </summary>
    Public Event SaveData(ByVal ID_ArtenImage As Integer, ByVal ImageFile As String, ByVal Copyright As String, ByVal Bemerkung As String)
    Public Event DeleteData(ByVal ID_ArtenImage As Integer)
    Public Event RefreshButtons()

    Private _App As clsApplication
    Private _IsReadOnly As Boolean = False
    Private _IsChanged As Boolean = False

    Private _ImageFile As String = ""
    Private _NewImageFile As String = ""
    Private _ID_ArtenImage As Integer
    Private _Init_Copyright As String
    Private _Init_Bemerkung As String

    Private ReadOnly Property HasChanges() As Boolean
        Get
            If Me._NewImageFile.Trim <> "" Then Return True
            If Me._Init_Bemerkung <> Me.txtBemerkungen.Value Then Return True
            If Me._Init_Copyright <> Me.txtCopyright.Value Then Return True
            Return False
        End Get
    End Property

    <Browsable(False)> _
     Public Property Application() As clsApplication
        Get
            Return Me._App
        End Get
        Set(ByVal value As clsApplication)
            ' A Nothing value is ignored, so the previous application and button icons stay in
            ' place.
            If value Is Nothing Then Return
            Me._App = value
            Me.cmdSave.Image = Me._App.NetObjects.RessourcenFiles.GetImage(eIcons16.insert2)
            Me.cmdOpenFile.Image = Me._App.NetObjects.RessourcenFiles.GetImage(eIcons16.openfile)
            Me.cmdDelete.Image = Me._App.NetObjects.RessourcenFiles.GetImage(eIcons16.delete)
        End Set
    End Property

    Public Property Title() As String
        Get
            Return Me.Header.Values.Heading
        End Get
        Set(ByVal value As String)
            Me.Header.Values.Heading = value
        End Set
    End Property

    Public Property ID_ArtenImage() As Integer
        Get
            Return Me._ID_ArtenImage
        End Get
        Set(ByVal value As Integer)
            ' Clears everything tied to the previous entry, so any values set before this call are
            ' lost.
            Me._ID_ArtenImage = value
            Me._Init_Bemerkung = ""
            Me._Init_Copyright = ""
            Me._NewImageFile = ""
            Me._ImageFile = ""
            Me.ImageURL_Big = ""
            Me.ImageURL_Thumb = ""
        End Set
    End Property

    Public Property IsChanged() As Boolean
        Get
            IsChanged = Me._IsChanged
        End Get
        Set(ByVal value As Boolean)
            Me._IsChanged = value
            ' The flag is stored even without an application, but the header icon is only updated
            ' once one is set.
            If Me._App Is Nothing Then Return
            If Me.IsChanged Then
                Me.Header.Values.Image = Me._App.NetObjects.RessourcenFiles.GetImage(eIcons16.save)
            Else
                Me.Header.Values.Image = Nothing
            End If
        End Set
    End Property

    Public Property ImageFile() As String
        Get
            Return Me._ImageFile
        End Get
        Set(ByVal value As String)
            ' Assigning the stored file discards any pending picked file, which also makes
            ' HasChanges stop counting it.
            Me._ImageFile = value
            Me._NewImageFile = ""
        End Set
    End Property

    Public ReadOnly Property NewImageFile() As String
        Get
            Return Me._NewImageFile
        End Get
    End Property

    Public Property ImageURL_Thumb() As String = ""

    Public Property ImageURL_Big() As String = ""

    Public Property IsReadOnly() As Boolean
        Get
            Return Me._IsReadOnly
        End Get
        Set(ByVal value As Boolean)
            Me._IsReadOnly = value
            RefreshDesign()
        End Set
    End Property

    Public Property Bemerkung() As String
        Get
            Return Me.txtBemerkungen.Value
        End Get
        Set(ByVal value As String)
            Me.txtBemerkungen.Value = value
            ' Captures the baseline by reading back from the text box rather than from the value
            ' passed in.
            Me._Init_Bemerkung = Me.Bemerkung
        End Set
    End Property

    Public Property Copyright() As String
        Get
            Return Me.txtCopyright.Value
        End Get
        Set(ByVal value As String)
            Me.txtCopyright.Value = value
            Me._Init_Copyright = value
        End Set
    End Property

    ''' <summary>
    ''' Called by the IsReadOnly setter; all three buttons are switched together with the text
    ''' fields.
    ''' </summary>
    Public Sub RefreshDesign()
        Me.txtBemerkungen.IsReadOnly = Me._IsReadOnly
        Me.txtCopyright.IsReadOnly = Me._IsReadOnly

        If Me.IsReadOnly Then
            Me.cmdOpenFile.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            Me.cmdDelete.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            Me.cmdSave.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
        Else
            Me.cmdOpenFile.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
            Me.cmdDelete.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
            Me.cmdSave.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
        End If

    End Sub

    Public Sub RefreshImage()
        Dim oImage As Image = Nothing


        ' Source priority: the picked file, then the stored file, then the thumbnail URL; if none
        ' applies, the picture box is cleared.
        If IO.File.Exists(Me._NewImageFile) Then
            oImage = Image.FromFile(Me._NewImageFile)
        ElseIf IO.File.Exists(Me._ImageFile) Then
            oImage = Image.FromFile(Me._ImageFile)
        ElseIf Me.ImageURL_Thumb.Trim <> "" Then
            oImage = NORNERIO.Standard.Components.clsGlobalFunctions.DownloadWebImage(Me.ImageURL_Thumb, Nothing, "")
        End If

        With Me.PictureBox
            .SizeMode = PictureBoxSizeMode.Zoom
            ' The previous image is disposed only after it has been replaced, so the box never
            ' shows a disposed image.
            Dim oOldImage As Image = .Image
            .Image = oImage
            .Refresh()
            If oOldImage IsNot Nothing Then oOldImage.Dispose()
        End With

    End Sub

    Private Function OpenNewFile() As Boolean
        Dim sFile As String
        Using oDlg As New OpenFileDialog

        With oDlg
            .Filter = "Portable Network Graphics-Dateien (*.png)|*.png|Graphics Interchange Format (*.gif)|*.gif|JPEG File Interchange Format (*.jpg)|*.jpg|Alle unterstützten Bildformate|*.png;*.gif;*.jpg"
            ' FilterIndex counts from 1, so 4 selects the combined filter for all supported
            ' formats.
            .FilterIndex = 4

            'Initialverzeichnis bestimmen
            sFile = Me._App.NetObjects.Registry.Get34uFormSetting(Me._App.Version.AppTitle, ctlReferenzEditBild.cRegistryName, "LastOpenImageFile", "")

            ' The stored last file is reduced to its folder to serve as the starting directory.
            If sFile <> "" Then
                Dim oFil As New IO.FileInfo(sFile)
                sFile = oFil.DirectoryName
            End If

            .InitialDirectory = sFile
            .Title = "Bild hinzufügen"
            .CheckPathExists = True
            .RestoreDirectory = True

            If oDlg.ShowDialog(Me) <> DialogResult.OK Then Return False

            sFile = .FileName
        End With
        End Using

        If sFile = "" Then Return False

        ' The path is remembered before it is checked for existence.
        Me._App.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, ctlReferenzEditBild.cRegistryName, "LastOpenImageFile", sFile)

        ' Only an existing file becomes the pending new image; RefreshButtons then lets the host
        ' update its own buttons.
        If Not IO.File.Exists(sFile) Then Return False
        Me._NewImageFile = sFile
        RefreshImage()

        RaiseEvent RefreshButtons()

        Return True
    End Function

    Private Sub cmdOpenFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOpenFile.Click
        'Neue Bilddatei suchen
        If Not OpenNewFile() Then Return

    End Sub

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSave.Click
        ' Without changes no event is raised, so the host never receives an empty save.
        If Not Me.HasChanges Then Return
        RaiseEvent SaveData(Me.ID_ArtenImage, Me.NewImageFile, Me.Copyright, Me.Bemerkung)
        RaiseEvent RefreshButtons()
    End Sub

    Private Sub cmdDelete_Click(sender As Object, e As EventArgs) Handles cmdDelete.Click
        ' Raised without any check; the host decides whether and how the entry is removed.
        RaiseEvent DeleteData(Me.ID_ArtenImage)
        RaiseEvent RefreshButtons()
    End Sub

    Private Sub PictureBox_DoubleClick(sender As Object, e As EventArgs) Handles PictureBox.DoubleClick
        Dim oImage As Image = Nothing
        Dim oSize As New Size

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor

        ' Same priority as RefreshImage, but falls back to the large URL and does not check it for
        ' being blank.
        If IO.File.Exists(Me._NewImageFile) Then
            oImage = Image.FromFile(Me._NewImageFile)
        ElseIf IO.File.Exists(Me._ImageFile) Then
            oImage = Image.FromFile(Me._ImageFile)
        Else
            oImage = NORNERIO.Standard.Components.clsGlobalFunctions.DownloadWebImage(Me.ImageURL_Big, Nothing, "")
        End If

        ' A failed download leaves nothing to show, so the wait cursor is reset before returning.
        If oImage Is Nothing Then
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            Return
        End If

        ' Images smaller than 1000 by 800 get a window of their size plus 8 wide and 69 high, e.g.
        ' 640x480 gives 648x549; anything larger gets a fixed 1008x869.
        If oImage.Width < 1000 And oImage.Height < 800 Then
            oSize = New Size(oImage.Width + 8, oImage.Height + 69)
        Else
            oSize = New Size(1000 + 8, 800 + 69)
        End If
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default

        ' Opens the image viewer modally with editing switched off and disposes the form once it
        ' closes.
        With New NORNERIO.Standard.Components.Forms.frmEditImageItemsPosition
            .Text = Me._App.Version.AppTitle
            .DisableFunctions = True
            .Image = oImage
            .Size = oSize
            .ShowDialog()
            .Dispose()
        End With
        ' The loaded image is disposed after the viewer closes.
        oImage.Dispose()

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default

    End Sub
End Class
