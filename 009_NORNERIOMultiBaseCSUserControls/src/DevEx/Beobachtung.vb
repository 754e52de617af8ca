' Declares the public events that the Beobachtung control, derived from ctlBase, exposes to the
' code hosting it. The shown part of the class holds only these declarations, so a host subscribes
' with AddHandler or a Handles clause, and the class signals through RaiseEvent.
Imports NORNERIO.MultiBaseCS.Types
Imports NORNERIO.MultiBaseCS.Combos
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
Partial Public Class Beobachtung
    Inherits ctlBase

    ''' <summary>
    ''' Each event uses its own named delegate type instead of EventHandler, so every handler must
    ''' match that delegate's signature exactly, and changing a delegate breaks all its subscribers.
    ''' </summary>
    Public Event BeobachtungChanged As BeobachtungChangedEventHandler
    Public Event ShowInMap As ShowInMapEventHandler
    Public Event FilterArt As FilterArtEventHandler
    Public Event MapTypeChanged As MapTypeChangedEventHandler
    Public Event ResetMapControl As ResetMapControlEventHandler
    Public Event DisplayEPSGChange As DisplayEPSGChangeEventHandler
    Public Event EditOrt As EditOrtEventHandler
    Public Event ShowArtensteckbrief As ShowArtensteckbriefEventHandler
    Public Event ShowLiteraturArt As ShowLiteraturArtEventHandler
    Public Event ShowLiteraturBeobachtung As ShowLiteraturBeobachtungEventHandler
    Public Event SaveOrt As SaveOrtEventHandler
    Public Event CreateBeobachter As CreateBeobachterEventHandler
    Public Event CreateHerkunft As CreateHerkunftEventHandler
    Public Event CreateSammlung As CreateSammlungEventHandler
    Public Event TestButtonClick As TestButtonClickEventHandler
    Public Event NewButtonClick As NewButtonClickEventHandler
    Public Event SetNewLockStatus As SetNewLockStatusEventHandler
    Public Event Stored As StoredEventHandler
    Public Event ShowGroup As ShowGroupEventHandler
    Public Event ShowAddIn As ShowAddInEventHandler
    Public Event UndoChanged As UndoChangedEventHandler
    Public Event ShowMessageSaveError As ShowMessageSaveErrorEventHandler
    ''' <summary>
    ''' A declaration alone notifies nobody: a listener is called only when the class raises the
    ''' event with RaiseEvent.
    ''' </summary>
    Public Event RefreshStatusBar As RefreshStatusBarEventHandler

End Class

End Namespace
