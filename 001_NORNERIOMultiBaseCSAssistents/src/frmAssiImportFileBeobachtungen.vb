' Partial designer part of a Krypton wizard form that holds state for mapping imported data onto
' target fields and values. Import data is kept as a DataTable and a DotSpatial feature list,
' alongside distinct-value caches and two mapping tables, and the results are exposed as public
' dictionaries.
Imports ComponentFactory.Krypton.Toolkit
Imports DotSpatial.Data

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmAssiImportFileBeobachtungen
   Inherits KryptonForm

   'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
   <System.Diagnostics.DebuggerNonUserCode()> _
   Protected Overrides Sub Dispose(ByVal disposing As Boolean)
      ' Finally makes sure MyBase.Dispose still runs if disposing the component container throws.
      Try
         ' The container is disposed only on explicit disposal and only if the designer created
         ' one.
         If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
         End If
      Finally
         MyBase.Dispose(disposing)
      End Try
   End Sub

   'Wird vom Windows Form-Designer benötigt.
   Private components As System.ComponentModel.IContainer

   Friend WithEvents cmdExportMappingItems As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
   Friend WithEvents Page_Properties As Syncfusion.Windows.Forms.Tools.WizardControlPage
   Friend WithEvents KryptonPanel2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
   Friend WithEvents KryptonHeaderGroup4 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
   Friend WithEvents ButtonSpecHeaderGroup1 As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
   Friend WithEvents chkEscapeOptimizeBeobachterNames As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
   Friend WithEvents cmdSetArtMapping As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup

#Region "Konstanten"
   Private Const cRegistryName As String = "Assistents.frmAssiImportFileBeobachtungen"

#End Region

#Region "Private Properties"
   ''' <summary>
   ''' Import data can be held both as a plain table and as a list of DotSpatial features.
   ''' </summary>
   Private _Import_DataTable As DataTable
   Private _Import_Features As IFeatureList

   'Import
   Private _AllFields As Dictionary(Of String, String)
   ''' <summary>
   ''' Each key maps to a SortedList, which keeps values ordered by key and rejects duplicate keys
   ''' on Add.
   ''' </summary>
   Private _DistinctValues As Dictionary(Of String, SortedList(Of String, String))
   Private _DistinctValuesFields As Dictionary(Of String, String)
   Private _ImportTargetFields As BaseClasses.clsImportTargetFields
   Private _SearchArt As UserControls.frmSearchArt
   Private _ArtLookup As BaseClasses.clsArtStringLookup

   'Mapping-Dgrid
   Private _ContextMenu_ValueMapping As ContextMenuStrip
   Private _DataTable_FieldMapping As DataTable
   Private _DataTable_ValueMapping As DataTable
   ''' <summary>
   ''' Per-grid flags recording whether each mapping grid has already been painted.
   ''' </summary>
   Private _DataGrid_FieldMapping_Painted As Boolean
   Private _DataGrid_ValueMapping_Painted As Boolean
#End Region

#Region "Public Properties"
   ''' <summary>
   ''' Public, so code outside the form can read or set the field mapping.
   ''' </summary>
   Public Property FieldMapping As Dictionary(Of String, BaseClasses.clsImportTargetField)
   Public Property ValueMapping As Dictionary(Of String, String)

   Private Property Application As BaseClasses.clsApplication
#End Region

End Class
