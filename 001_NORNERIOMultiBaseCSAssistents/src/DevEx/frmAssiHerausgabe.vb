' Holds the private state of a form derived from frmBase: fixed text keys, search dialog
' references, the application object, a mode value, a list of NetTopologySuite geometries and two
' export flags.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Modules.Common
Imports NORNERIO.MultiBaseCS.Modules.Tabellen
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components.Forms.DevEx
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.GIS.Tables
Imports DevExpress.XtraEditors.DXErrorProvider
Imports NetTopologySuite.Geometries

Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmAssiHerausgabe
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

#Region "Objekte für die Übergabe mit dem Dialog alles ausverzeichnen"
#End Region
    ''' <summary>
    ''' Both strings have no initializer, so they are Nothing until assigned.
    ''' </summary>
    Private _ShapeFile_Geprueft As String
    Private _Ausgabedatei_Bestaetigt As String

#Region "Objekte zum Verbinden der Dialoge und Buttons"
    ''' <summary>
    ''' Five string constants, each with a distinct value, which the region heading ties to
    ''' connecting dialogs and buttons.
    ''' </summary>
    Private Const cKnopfSpatialSet = "SpatialSet"
    Private Const cKnopfSpatialDelete = "SpatialDelete"
    Private Const cKnopfSpatialPaste = "SpatialPaste"
    Private Const cKnopfMTBDelete = "MTBDelete"
    Private Const cKnopfMTBClear = "MTBClear"
    ''' <summary>
    ''' Four separate frmListSearch fields, so up to four search dialogs can be referenced at the
    ''' same time.
    ''' </summary>
    Private _frmSearchArt As frmListSearch
    Private _frmSearchGruppe As frmListSearch
    Private _frmSearchSpezGruppe As frmListSearch
    Private _frmSearchSchutzstatus As frmListSearch
#End Region

#Region "Allgemeine interne Objekte"
    Private _App As clsApplication
    Private _Modus As eModus_Herausgabe
    ''' <summary>
    ''' No initializer, so the list is Nothing until a list is assigned.
    ''' </summary>
    Private _Geometries As List(Of Geometry)
    ''' <summary>
    ''' Both Boolean flags start as False until assigned.
    ''' </summary>
    Private _AllowExportMBCX As Boolean
    Private _AllowExportShape As Boolean
#End Region 'Interne Objekte


End Class
End Namespace
