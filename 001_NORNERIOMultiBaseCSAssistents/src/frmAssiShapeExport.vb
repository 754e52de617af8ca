' Designer half of a Krypton-styled form that holds two name constants and a shape field list for
' the rest of the class, and frees the designer's component container when the form is disposed.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports ComponentFactory.Krypton.Toolkit
Imports DotSpatial.Data
Imports DotSpatial.Topology
Imports WinControls
Imports Syncfusion.Windows.Forms.Tools

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmAssiShapeExport
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Required by the Windows Form Designer

    Private Const cRegistryName As String = "Assistents.frmAssiShapeExport"
    Private Const cApplicationName As String = "MultiBaseCS"

    Private _Fields As clsShapeFieldList

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on an explicit Dispose call, not during finalization,
            ' and only if the designer created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sits in Finally so the base form is always disposed, even if releasing the
            ' components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
