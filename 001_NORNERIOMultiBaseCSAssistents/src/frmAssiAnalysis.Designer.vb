<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAssiAnalysis
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "Windows Form Designer generated code "
    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not components Is Nothing Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer
    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich
    'Es kann mit dem Windows Form-Designer modifiziert werden.
    'Das Bearbeiten ist mit dem Code-Editor nicht möglich.
    Friend WithEvents WizardControl As Syncfusion.Windows.Forms.Tools.WizardControl
    Friend WithEvents PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents GradientPanel As Syncfusion.Windows.Forms.Tools.GradientPanel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents WizardContainer As Syncfusion.Windows.Forms.Tools.WizardContainer
    Friend WithEvents Page_Datasource As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents Page_Rasterfrequenz As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents cboBundesland As NORNERIO.Standard.GIS.Combo_Bundesland
    Friend WithEvents txtStartZeitraum3 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtStartZeitraum2 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtStartZeitraum1 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents Page_GroupList As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents Page_RasterAuswertung As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents cboRasterGenauigkeit_Raster As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboRaster_Raster As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents Page_Orogramm As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents chkHeightShowNoValue As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkHeightShowHeigher As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkHeightShowLower As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents txtStepHeight As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtMaxHeight As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtMinHeight As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents Page_ShapeFile As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents Page_ShapeElements As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents Page_ShapeFields As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents txtShapeFile As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboEPSGShape As NORNERIO.Standard.GIS.Combo_EPSG
    Friend WithEvents cmdGebietsliste_ShapeElements_CheckAll As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdGebietsliste_ShapeElements_CheckNone As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents lstGebietsliste_ShapeElements As ComponentFactory.Krypton.Toolkit.KryptonCheckedListBox
    Friend WithEvents txtShapeField As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cmdGebietsliste_ShapeFields_CheckAll As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdGebietsliste_ShapeFields_CheckNone As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents lstGebietsliste_ShapeFields As ComponentFactory.Krypton.Toolkit.KryptonCheckedListBox
    Friend WithEvents cboArtenTyp As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtStartZeitraum4 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboRasterIntersectsMode As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboBundesland_Raster As NORNERIO.Standard.GIS.Combo_Bundesland
    Friend WithEvents panChartDrawMode As System.Windows.Forms.Panel
    Friend WithEvents Page_GroupListOptions As Syncfusion.Windows.Forms.Tools.WizardControlPage
#End Region
End Class
