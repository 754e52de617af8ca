' Declares two public enumerations nested in the editor form, one for a work status and one for a
' tile-loading choice, each numbered from 1.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.ClassModuleCS
Imports NORNERIO.MultiBaseCS.DataModuleCS
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.Ressourcen16
Imports NORNERIO.Standard.TourExplorer
Imports DotSpatial.Projections
Imports DotSpatial.Symbology
Imports DotSpatial.Controls
Imports DotSpatial.Topology
Imports DotSpatial.Data
Imports DotSpatial.Serialization
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports NORNERIO.MultiBaseCS.Options.modGlobalOptions
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.DATA
Imports NORNERIO.MultiBaseCS.Options

Partial Public Class frmGMapEditor
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    ''' <summary>
    ''' Members start at 1, so a field of this type left at its default of 0 matches no named state.
    ''' </summary>
    Public Enum eWorkStatus
        NoWork = 1
        InProgress = 2
        CancelQuery = 3
    End Enum

    ''' <summary>
    ''' Also numbered 1 to 3, so a default 0 value falls outside the named choices.
    ''' </summary>
    Public Enum eLoadTiles
        AllTiles = 1
        AgeTiles = 2
        NewTiles = 3
    End Enum

End Class
