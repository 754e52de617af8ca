' Dialog that collects a target shape file path, a coordinate system and a buffer distance for an
' export. The caller sets the properties before showing the form and reads them back after a
' DialogResult of OK. The footer buttons only set the result and close the form. The file name box
' opens a save dialog filtered to .shp files, starting from the current text. WGS 84 is the
' default coordinate system and is restored on Shown if the system is unknown.
Imports System.Windows.Forms
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.BaseClasses

Public Class frmExportShapeFile

#Region "Properties"

    ''' <summary>
    ''' Both the getter and the setter trim, so leading or trailing blanks never reach the caller.
    ''' </summary>
    Public Property FileName() As String
        Get
            Return txtFileName.Value.Trim
        End Get
        Set(ByVal Value As String)
            txtFileName.Value = Value.Trim
        End Set
    End Property

    Public Property EPSG() As clsCoordinateSystems.eKnownEPSGSystems
        Get
            Return cboEPSG.EPSG
        End Get
        Set(ByVal value As clsCoordinateSystems.eKnownEPSGSystems)
            cboEPSG.EPSG = value
        End Set
    End Property

    Public Property Buffer As Double
        Get
            ' Commas become dots and the text is parsed independently of the culture, so "2,5"
            ' and "2.5" both read as 2.5. Empty or non-numeric text gives 0.
            Dim dValue As Double
            If Double.TryParse(txtBuffer.Value.Replace(",", "."), System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, dValue) = False Then
                Return 0
            Else
                Return dValue
            End If
        End Get
        Set(ByVal value As Double)
            ' The value is written with the invariant culture so the getter parses it back to the
            ' same number, e.g. 2.5 becomes "2.5" and reads as 2.5.
            txtBuffer.Value = value.ToString(System.Globalization.CultureInfo.InvariantCulture).Replace(",", ".")
        End Set
    End Property

#End Region

#Region "Konstruktor"

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        cboEPSG.EPSG = clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84

    End Sub

#End Region

#Region "Methoden"

    Private Sub frmCreateShapeFile_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Shown runs after the caller may have assigned EPSG, so an Unbekannt value set from
        ' outside is replaced by WGS 84 before the user sees it.
        If cboEPSG.EPSG = clsCoordinateSystems.eKnownEPSGSystems.Unbekannt Then cboEPSG.EPSG = clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84
        txtFileName.Focus()
    End Sub

#End Region

#Region "Events"

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' The save dialog's settings are filled in through the ByRef parameters, and setting Cancel to
    ''' False lets the dialog open.
    ''' </summary>
    Private Sub txtFileName_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef sFileName As String, ByRef OverwritePromt As Boolean) Handles txtFileName.FileDialog
        Cancel = False

        sFileName = txtFileName.Value
        DialogType = Eingabe.eDialogType.SaveFileDialog

        Title = "Shape-Datei exportieren ..."
        FileFilter = "ESRI Shape-Datei (*.shp)|*.shp"
        FilterIndex = 1
    End Sub

#End Region

End Class
