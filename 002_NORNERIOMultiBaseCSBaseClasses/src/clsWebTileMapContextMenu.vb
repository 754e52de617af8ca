' Holds a menu item, a context menu strip and an event handler together.
Imports System.Windows.Forms

Public Class clsWebTileMapContextMenu
    Public Property ToolStripMenuItem As ToolStripMenuItem
    Public Property ContextMenuStrip As ContextMenuStrip
    Public Property EventHandler As EventHandler
End Class
