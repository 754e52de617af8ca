' Declares five context menu strips for this user control, WithEvents so Handles clauses can bind
' their events.
Partial Public Class Beobachtung
    Inherits System.Windows.Forms.UserControl


    Private WithEvents _ContextMenu_Datum As ContextMenuStrip
    Private WithEvents _ContextMenu_Ort As ContextMenuStrip
    Private WithEvents _ContextMenu_Art As ContextMenuStrip
    Private WithEvents _ContextMenu_Allgemein As ContextMenuStrip

    Private WithEvents _ContextMenu_DetailInfos As ContextMenuStrip

End Class
