' Designer-side part of a user control that declares its child controls and releases its component
' container on disposal. Krypton labels, headers and check boxes sit beside NORNERIO Eingabe
' inputs, grouped into five numbered Zeitraum rows and a legend check box. Two private fields keep
' a clsMapViewSettings and a clsApplication reference for the rest of the class.
Imports NORNERIO.Standard.Controls.StringExpressionEditor
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.Standard.BaseClasses.clsStandardKonstanten
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ctlFundpunktanzeige
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if releasing the component container throws.
        Try
            ' Components are released only on an explicit Dispose (disposing True), not from
            ' finalization, and only if the designer created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs on every path so the control's own resources are freed regardless of the branch
            ' above.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods of this class attach to these controls' events through Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents lblLineSize As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lblColorTKGitter As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Header1 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    ''' <summary>
    ''' Rows 0 to 4 each combine a Verlauf check box, a colour input, an example label and a size
    ''' input; row 1 shares the column labels declared among its fields.
    ''' </summary>
    Friend WithEvents chkVerlaufZeitraum0 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents cboColorZeitraum0 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents lblZeitraumEx5 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents cboSizeZeitraum0 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents chkVerlaufZeitraum4 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents cboColorZeitraum4 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents lblZeitraumEx4 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents cboSizeZeitraum4 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents chkVerlaufZeitraum3 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents cboColorZeitraum3 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents lblZeitraumEx3 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents cboSizeZeitraum3 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents chkVerlaufZeitraum2 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents cboColorZeitraum2 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents lblZeitraumEx2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents cboSizeZeitraum2 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents chkVerlaufZeitraum1 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents lblZeitraumVerlauf As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents cboColorZeitraum1 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents lblZeitraumColor As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lblZeitraumEx1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents cboSizeZeitraum1 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents lblZeitraumSize As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Header4 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents chkLegende As ComponentFactory.Krypton.Toolkit.KryptonCheckBox

    ''' <summary>
    ''' Both fields start as Nothing, since they have no initializer here.
    ''' </summary>
    Private _Options As clsMapViewSettings
    Private _App As clsApplication
End Class
