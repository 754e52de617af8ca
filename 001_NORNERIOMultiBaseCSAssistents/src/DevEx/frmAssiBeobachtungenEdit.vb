' Designer-generated part of a DevExpress-based form deriving from frmBase. It releases its
' component container on disposal and declares layout items for progress and cancel, fixed name
' strings, a search form, an edit object whose events the class can handle, a date popup menu, a
' context menu and a public BeobachtungenEdited event.
#Region "Imports"
Imports NORNERIO.MultiBaseCS.Assistents.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard
Imports NORNERIO.Standard.DevEx
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
#End Region

Namespace DevEx

''' <summary>
''' Vorgehensweise zur Befüllung von Feldern:
''' [1] Beobachtungen sammeln (Assistent_Page1)
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmAssiBeobachtungenEdit
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if releasing the components throws.
        Try
            ' Components are released only on explicit disposal, not from the finalizer, and only
            ' if the designer created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer
    Friend WithEvents itemProgress As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemCancel As DevExpress.XtraLayout.LayoutControlItem

#Region "Declarations"
    Private Const cRegistryName As String = "Assistents.frmAssiBeobachtungenEdit"
    Private Const cErrorSource As String = "MultiBaseCS.Assistents"
    Private Const cErrorModul As String = "frmAssiBeobachtungenEdit"

    Private _frmSearchOrte As NORNERIO.MultiBaseCS.UserControls.frmSearchOrte
    ''' <summary>
    ''' Because of WithEvents, Handles clauses in this class stay attached to whatever instance is
    ''' assigned here, and they move to the new object when the field is reassigned.
    ''' </summary>
    Private WithEvents _BeobachtungenEdit As clsBeobachtungenEdit

    Private _ContextMenu_Datum As DXPopupMenu

    Private _Menue As clsContextMenu
    Public Event BeobachtungenEdited As BeobachtungenEditedEventHandler

    'Menu - Kontextmenu Datum

#End Region

End Class
End Namespace
