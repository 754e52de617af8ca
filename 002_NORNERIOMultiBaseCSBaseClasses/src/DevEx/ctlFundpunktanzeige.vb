' Declares part of an options-page control derived from ctlOptionsseite, made of DevExpress layout
' items and a few private state fields. The layout items form a grid: three header items for the
' Size, Color and Verlauf columns, then for each Zeitraum index a row of Size, Color and Verlauf
' items, with numbered label items between rows and an empty space item at the end.
Imports DevExpress.XtraLayout
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.GIS

Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class ctlFundpunktanzeige
    Inherits ctlOptionsseite

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Stands apart from the per-index Size/Color/Verlauf items declared below.
    ''' </summary>
    Friend WithEvents itemZeitraum4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemColorDiagramm As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemLegende As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Column headers, in the same Size, Color, Verlauf order the rows use.
    ''' </summary>
    Friend WithEvents itemKopfZeitraumSize As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemKopfZeitraumColor As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemKopfZeitraumVerlauf As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemlblZeitraumEx1 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Each row has exactly three items in fixed order; label Ex5 is followed by the index 0 row,
    ''' so labels run 1 to 5 while rows run 1 to 4, then 0.
    ''' </summary>
    Friend WithEvents itemSizeZeitraum1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemColorZeitraum1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemVerlaufZeitraum1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemlblZeitraumEx2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSizeZeitraum2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemColorZeitraum2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemVerlaufZeitraum2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemlblZeitraumEx3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSizeZeitraum3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemColorZeitraum3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemVerlaufZeitraum3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemlblZeitraumEx4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSizeZeitraum4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemColorZeitraum4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemVerlaufZeitraum4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemlblZeitraumEx5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSizeZeitraum0 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemColorZeitraum0 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemVerlaufZeitraum0 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Takes up the layout space the rows leave free.
    ''' </summary>
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem

#Region "Eigenschaften"

    Private _Options As clsMapViewSettings
    Private _ControlFilled As Boolean

    ''' <summary>
    ''' ReadOnly only stops the field being reassigned after construction; the entries can still be
    ''' added or changed.
    ''' </summary>
    Private ReadOnly _Farbindizes As Generic.Dictionary(Of Integer, Integer)

#End Region

End Class
End Namespace
