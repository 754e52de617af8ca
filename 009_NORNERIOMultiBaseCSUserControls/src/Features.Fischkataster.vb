' Declares the state of a Windows Forms user control: record and location identifiers, lock and
' progress flags, a detail mode and four event-bound context menus. The constructor builds the
' control's components, and Dispose releases the component container before the base cleanup.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.ComponentModel
Imports DevExpress.XtraGrid.Columns
Imports NORNERIO.MultiBaseCS.PromptBuilder
Imports DevExpress.XtraGrid.Views.Base
Imports NORNERIO.Standard
Imports NORNERIO.MultiBaseCS.Tables.Basics
Imports TaskDialog
Imports NORNERIO.MultiBaseCS.Tables

Partial Public Class Fischkataster
	Inherits System.Windows.Forms.UserControl

	Private _GUID_Aufnahme As String = ""
	Private _GUID_Aufnahme_Last As String = ""
	Private _Aufnahme_IsNew As Boolean = False
	Private _Aufnahme_HasData As Boolean = False
	Private _GUID_Ort As String = ""

	Private _IsInit As Boolean = False
	Private _IsWriteProtected As Boolean = False
	Private _IsLocked As Boolean = False

	Private _NavigationInProgress As Boolean = False
	Private _LoadInProgress As Boolean = False

	Private _KategorieIconsField As String = ""

	Private _DetailModus As eDetailModus = eDetailModus.None

	''' <summary>
	''' WithEvents lets Handles clauses bind to these menus, which exist from construction on.
	''' </summary>
	Private WithEvents _ContextMenu_List As New ContextMenuStrip
	Private WithEvents _ContextMenu_DatumGenehmigung As New ContextMenuStrip
	Private WithEvents _ContextMenu_DatumBefischnung As New ContextMenuStrip
	Private WithEvents _ContextMenu_Koordinate As New ContextMenuStrip

	''' <summary>
	''' InitializeComponent must run before any child control is touched.
	''' </summary>
	Public Sub New()
		InitializeComponent()
	End Sub

	<System.Diagnostics.DebuggerNonUserCode()>
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		' The Finally block makes the base Dispose run even when freeing components throws.
		Try
			' Components are freed only on an explicit Dispose call, not during finalization, and
			' only if the container was created.
			If disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(disposing)
		End Try
	End Sub

End Class
