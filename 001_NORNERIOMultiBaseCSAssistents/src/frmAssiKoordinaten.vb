''' <summary>
''' Dieser Assistent rechnet zwischen verschiedenen Koordinatensystemen 
''' und Rasterwerten um.
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmAssiKoordinaten
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "Felder/Eigenschaften"
    Private Const cRegistryName As String = "Assistents.frmAssiAnalysis"
    Private Const cApplicationName As String = "MultiBaseCS"

    Private _RasterTK25 As NORNERIO.Standard.GIS.clsRaster
    Private _RasterLAEA As NORNERIO.Standard.GIS.clsRaster
    Private _RasterUser As NORNERIO.Standard.GIS.clsRaster
    Private _Func As NORNERIO.Standard.GIS.clsFunctions
    Private _MTB As Integer
    Private _MTBQ As Integer
    Private _sMinutenRaster As String
#End Region

    ''' <summary>
    ''' The attribute lets the debugger step over this designer-generated method.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Owned components are released only on an explicit Dispose call, where disposing is
            ' True, and only if the designer created the container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Running in Finally lets the base form release its own resources even when disposing
            ' the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

End Class
