' Holds part of the partial form class frmKoordinaten, which derives from frmBase. It declares the
' WithEvents references for the editors and layout items of a TK25 raster page and an LAEA raster
' page. It also defines constants for a settings name and four page positions, and private state
' fields. Its Dispose override frees the designer's component container before handing cleanup to
' the base form.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.GIS.Controls.DevEx
Imports DevExpress.XtraBars

Namespace DevEx
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Public Class frmKoordinaten
        Inherits frmBase

        'Wird vom Windows Form-Designer benötigt.
        Private components As System.ComponentModel.IContainer

        ''' <summary>
        ''' These LayoutControlItem fields place the TK25 page's editors in its layout. Because they
        ''' are declared WithEvents, handlers in the class can bind to them with Handles.
        ''' </summary>
        Friend WithEvents itemTK25MinutenrasterMTBQ As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemTK25MinutenRaster As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemTK25MinutenRasterModus As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemTK25Mattfeld As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemTK25MattfeldWert As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents leerTK25Raster As DevExpress.XtraLayout.EmptySpaceItem
        ''' <summary>
        ''' The LAEA page is a TabNavigationPage with its own LayoutControl, lcLAEARaster. Under its
        ''' root group sit a group for the value field and a Feinraster group.
        ''' </summary>
        Friend WithEvents Page_LAEARaster As DevExpress.XtraBars.Navigation.TabNavigationPage
        Friend WithEvents lcLAEARaster As DevExpress.XtraLayout.LayoutControl
        Friend WithEvents txtLAEAValue As NORNERIO.Standard.Controls.DevEx.Eingabe
        ''' <summary>
        ''' Three CheckEdit options, Kein, Quadrant and Raster, sit beside a quadrant combo and a
        ''' raster text box. Each of these controls has its own layout item declared below.
        ''' </summary>
        Friend WithEvents optLAEARasterKein As DevExpress.XtraEditors.CheckEdit
        Friend WithEvents optLAEARasterQuadrant As DevExpress.XtraEditors.CheckEdit
        Friend WithEvents cboLAEAQuadrant As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
        Friend WithEvents optLAEARasterRaster As DevExpress.XtraEditors.CheckEdit
        Friend WithEvents txtLAEARaster As NORNERIO.Standard.Controls.DevEx.EingabeText
        Friend WithEvents rootLAEARaster As DevExpress.XtraLayout.LayoutControlGroup
        Friend WithEvents grpLAEARaster As DevExpress.XtraLayout.LayoutControlGroup
        Friend WithEvents itemLAEAValue As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents grpLAEAFeinraster As DevExpress.XtraLayout.LayoutControlGroup
        Friend WithEvents itemLAEARasterKein As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemLAEARasterQuadrant As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemLAEAQuadrant As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemLAEARasterRaster As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemLAEARaster As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents leerLAEARaster As DevExpress.XtraLayout.EmptySpaceItem

        Private Const cRegistryName As String = "UserControls.frmKoordinaten"
        Private Const cApplicationName As String = "MultiBaseCS"

        ''' <summary>
        ''' The page positions run consecutively from 0 to 3.
        ''' </summary>
        Private Const cSeiteKoordinaten As Integer = 0
        Private Const cSeiteGeoKoordinaten As Integer = 1
        Private Const cSeiteTK25Raster As Integer = 2
        Private Const cSeiteLAEARaster As Integer = 3

        Private _App As clsApplication

        ''' <summary>
        ''' Until they are assigned, these integers hold 0 and the object fields hold Nothing.
        ''' </summary>
        Private _MTB As Integer
        Private _MTBQ As Integer

        Private _System As clsCoordinateSystem

        'Die Komponente überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            Try
                ' The check on components skips the call when the designer created no container.
                ' Skipping it when disposing is False avoids touching managed objects during
                ' finalization.
                If disposing AndAlso components IsNot Nothing Then
                    components.Dispose()
                End If
            Finally
                ' Because this call sits in Finally, the base form's cleanup still runs if
                ' components.Dispose throws.
                MyBase.Dispose(disposing)
            End Try
        End Sub
    End Class
End Namespace
