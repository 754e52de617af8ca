' Declares fields and constants for a form derived from frmBase: layout items for a shape field
' list and its status, an application reference, fixed string keys, and a Vektorsatz field, with
' no methods yet.
Imports System.Text.Json
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.GIS.Controls.DevEx
Imports DevExpress.XtraWizard
Imports NetTopologySuite.Geometries

Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmAssiAnalysis
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    'Erforderlich für den Windows Form-Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents itemShapeFieldsListe As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemShapeFieldsStatus As DevExpress.XtraLayout.LayoutControlItem

#Region "Declarations"
    Private _App As clsApplication

    ''' <summary>
    ''' Both keys are constants, so every instance of the form uses the same two strings.
    ''' </summary>
    Private Const cRegistryName As String = "Assistents.frmAssiAnalysis"
    Private Const cApplicationName As String = "MultiBaseCS"

    ''' <summary>
    ''' These four strings pair an Alle and a Keine value for Elemente and for Felder.
    ''' </summary>
    Private Const cKnopfElementeAlle As String = "ElementeAlle"
    Private Const cKnopfElementeKeine As String = "ElementeKeine"
    Private Const cKnopfFelderAlle As String = "FelderAlle"
    Private Const cKnopfFelderKeine As String = "FelderKeine"

    ''' <summary>
    ''' _ShapeFile stays Nothing until assigned, so any code reading it must handle the case of no
    ''' Vektorsatz.
    ''' </summary>
    Private _ShapeFile As NORNERIO.Standard.GIS.Vektorsatz
#End Region

End Class
End Namespace
