' Declares the controls of a user control for map display options: colour and size inputs for four
' numbered periods, a label per period, three period checkboxes, column labels, a header and a
' legend checkbox. It also holds the map view settings and the application object the control
' works with. Disposal releases the designer component container before the base control.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls
Imports NORNERIO.TourExplorer.Map
Imports ComponentFactory.Krypton.Toolkit

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ctlFundpunktanzeige
  Inherits System.Windows.Forms.UserControl

  'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    ' Try/Finally makes the base Dispose run even if disposing the component container throws.
    Try
      ' Components are released only on an explicit Dispose (disposing True). The container stays
      ' Nothing when no components were created.
      If disposing AndAlso components IsNot Nothing Then
        components.Dispose()
      End If
    Finally
      ' The base UserControl releases its window handle and child controls.
      MyBase.Dispose(disposing)
    End Try
  End Sub

  'Wird vom Windows Form-Designer benötigt.
  Private components As System.ComponentModel.IContainer

  ''' <summary>
  ''' WithEvents lets Handles clauses in the class subscribe to these controls' events.
  ''' </summary>
  Friend WithEvents cboColorZeitraum4 As NORNERIO.Standard.Controls.EingabeStyle
  Friend WithEvents lblZeitraumEx4 As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents cboSizeZeitraum4 As NORNERIO.Standard.Controls.EingabeStyle
  Friend WithEvents chkVerlaufZeitraum3 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
  Friend WithEvents cboColorZeitraum3 As NORNERIO.Standard.Controls.EingabeStyle
  Friend WithEvents lblZeitraumEx3 As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents cboSizeZeitraum3 As NORNERIO.Standard.Controls.EingabeStyle
  Friend WithEvents chkVerlaufZeitraum2 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
  Friend WithEvents cboColorZeitraum2 As NORNERIO.Standard.Controls.EingabeStyle
  Friend WithEvents lblZeitraumEx2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents cboSizeZeitraum2 As NORNERIO.Standard.Controls.EingabeStyle
  Friend WithEvents chkVerlaufZeitraum1 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
  Friend WithEvents lblZeitraumVerlauf As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents cboColorZeitraum1 As NORNERIO.Standard.Controls.EingabeStyle
  Friend WithEvents lblZeitraumColor As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents lblZeitraumEx1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents cboSizeZeitraum1 As NORNERIO.Standard.Controls.EingabeStyle
  Friend WithEvents lblZeitraumSize As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents Header4 As ComponentFactory.Krypton.Toolkit.KryptonHeader
  Friend WithEvents chkLegende As ComponentFactory.Krypton.Toolkit.KryptonCheckBox

#Region "Members"

  ''' <summary>
  ''' Both fields default to Nothing until assigned.
  ''' </summary>
  Private _Options As clsMapViewSettings
  Private _App As clsApplication

#End Region

End Class
