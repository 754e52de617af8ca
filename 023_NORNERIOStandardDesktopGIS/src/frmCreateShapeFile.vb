' Collects the inputs for a new shapefile in a modal dialog: a file name, a geometry type and a
' spatial reference code. The constructor fills the geometry choices and sets default values, and
' the caller reads FileName, FeatureType and EPSG after the dialog returns OK. The OK handler
' checks the three inputs in order and closes only when all of them pass, so on OK the name is
' non-empty and the EPSG code is nonzero.
Imports DotSpatial.Data
Public Class frmCreateShapeFile
    Dim _AppTitle As String = "DesktopGIS"

    Public Property AppTitle() As String
        Get
            Return _AppTitle
        End Get
        Set(ByVal value As String)
            _AppTitle = value
        End Set
    End Property
  
    Public ReadOnly Property FileName() As String
        Get
            Return txtFileName.Value.Trim
        End Get
    End Property

    Public ReadOnly Property FeatureType() As FeatureType
        Get
            ' The selected item's key (1, 2 or 3) is converted to an Integer and then to the
            ' FeatureType enum, so the key itself becomes the enum value.
            Return CInt(cboFeatureType.Value)
        End Get
    End Property

    Public Property EPSG() As Integer
        Get
            Return cboEPSG.EPSG
        End Get
        Set(ByVal Value As Integer)
            cboEPSG.EPSG = Value
        End Set
    End Property

    Public Sub New()
        InitializeComponent()


        ' Preselects EPSG code 4326, and a caller can still assign another code before showing the
        ' form.
        EPSG = 4326

        With cboFeatureType
            .Clear()
            .AddItem(1, "Punktthema", "", Nothing)
            .AddItem(2, "Linienthema", "", Nothing)
            .AddItem(3, "Flächenthema", "", Nothing)
            ' Unsorted keeps the items in the order they were added.
            .IsSorted = False
            ' Selects the default item by its key, not by its position in the list.
            .Value = 3
            .Refresh()
        End With

    End Sub

    Private Sub frmCreateShapeFile_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        txtFileName.Focus()
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ' On the first failing check the message names the missing input, focus moves to that
        ' control, and the form stays open with no DialogResult set.
        If txtFileName.Value.Trim = "" Then
            MessageBox.Show("Bitte geben Sie einen Dateinamen für die neue Shape-Datei an.", AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtFileName.Focus()
        ElseIf cboFeatureType.Value.Trim = "" Then
            MessageBox.Show("Bitte wählen Sie einen Geometrietyp für die neue Shape-Datei aus.", AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            cboFeatureType.Focus()
        ElseIf cboEPSG.EPSG = 0 Then
            MessageBox.Show("Bitte wählen Sie ein Referenzsystem für die neue Shape-Datei aus.", AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            cboEPSG.Focus()
        Else
            DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub txtFileName_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As NORNERIO.Standard.Controls.Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef sFileName As String, ByRef OverwritePromt As Boolean) Handles txtFileName.FileDialog
        ' The ByRef arguments configure the control's dialog: a save dialog that starts from the
        ' current text and lists only .shp files, while OverwritePromt is left as passed in.
        Cancel = False
        sFileName = txtFileName.Value
        DialogType = NORNERIO.Standard.Controls.Eingabe.eDialogType.SaveFileDialog
        Title = "Shape-Datei erzeugen ..."
        FileFilter = "ESRI Shape-Datei (*.shp)|*.shp"
        FilterIndex = 1
    End Sub

End Class
