' Declares the public events this list control exposes to subscribing code, grouped in one part of
' the partial class. Each event has its own named delegate type, and that delegate fixes the
' handler signature and arguments. In Visual Basic, raising an event that has no subscribers does
' nothing, so a subscriber can attach only the handlers it needs.
Imports NORNERIO.Commands
Imports NORNERIO.Standard.CanvasDrawing
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.Misc
Imports NORNERIO.Standard.Tools
Imports System.Drawing.Printing
Imports NORNERIO.Standard.GIS.GPX
Imports NORNERIO.Standard.GIS.Core
Imports NORNERIO.Standard.Forms.DevEx
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.Controls.Core
Imports NORNERIO.Standard.Core
Imports NORNERIO.Standard.Tools.Core
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList.Nodes.Operations
Imports DevExpress.XtraVerticalGrid
Imports DevExpress.XtraVerticalGrid.Rows
Imports DevExpress.Utils
Imports HTMLGeneration
Imports NORNERIO.MultiBaseCS.Tables.DevEx
Imports NORNERIO.MultiBaseCS.Tables.Core
Imports DevExpress.XtraVerticalGrid.Events
Imports System.Drawing.Imaging
Imports DevExpress.XtraEditors
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Forms

Namespace DevEx

    Partial Public Class Beobachtungen_List
        Inherits ctlBase

#Region " "

        ''' <summary>
        ''' Because the class is partial, any part of it can raise these events with RaiseEvent.
        ''' Renaming an event or changing its delegate breaks every Handles clause or AddHandler
        ''' call that uses it.
        ''' </summary>
        Public Event EditOrt As EditOrtEventHandler
        Public Event ShowOrt As ShowOrtEventHandler
        Public Event ShowInMap As ShowInMapEventHandler
        Public Event ShowInOverViewMap As ShowInOverViewMapEventHandler
        Public Event ShowInGmapMap As ShowInGmapMapEventHandler
        Public Event ListLoaded As ListLoadedEventHandler
        Public Event SetDescription As SetDescriptionEventHandler
        ''' <summary>
        ''' The four SQLStatement_ events share a prefix but have separate delegate types, so each
        ''' needs its own handler.
        ''' </summary>
        Public Event SQLStatement_Show As SQLStatement_ShowEventHandler
        Public Event SQLStatement_Save As SQLStatement_SaveEventHandler
        Public Event SQLStatement_Load As SQLStatement_LoadEventHandler
        Public Event SQLStatement_SyntaxClicked As SQLStatement_SyntaxClickedEventHandler
        Public Event SelectionChanged As SelectionChangedEventHandler
        Public Event AddToEtikettendruck As AddToEtikettendruckEventHandler
        Public Event EditBirdBaseItem As EditBirdBaseItemEventHandler
        Public Event DBFFileLoaded As DBFFileLoadedEventHandler
        ''' <summary>
        ''' ShowWaitBar and CloseWaitBar are separate events, so a subscriber must handle both to
        ''' keep its display in step.
        ''' </summary>
        Public Event ShowWaitBar As ShowWaitBarEventHandler
        Public Event CloseWaitBar As CloseWaitBarEventHandler
        Public Event RunUserCode As RunUserCodeEventHandler
        Public Event ShowLiteraturArt As ShowLiteraturArtEventHandler
        Public Event ShowLiteraturBeobachtung As ShowLiteraturBeobachtungEventHandler
        Public Event DeleteItems As DeleteItemsEventHandler


#End Region

    End Class

End Namespace
