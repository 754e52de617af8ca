Imports NORNERIO.Standard.BaseClasses.gCl_DataTable
Imports NORNERIO.MultiBaseCS.BaseClasses.gcl_GlobalFunctions
Imports gcl_String2
Imports NORNERIO.MultiBaseCS.Tables
Imports Microsoft.WindowsAPICodePack.Shell.PropertySystem
Imports NORNERIO.MultiBaseCS.UserControls
Partial Public Class clsImport

#Region "Deklarationen"

#Region "Events"
#End Region

#Region "Private Variables"
    ''' <summary>
    ''' Handles clauses bind to whatever instance these WithEvents fields hold. Assigning a new
    ''' importer moves the handlers to it, and a field left at Nothing raises nothing.
    ''' </summary>
    ' set aside: clsImport_FischartenKataster not in the build: Private WithEvents _Import_FischartenKataster As clsImport_FischartenKataster
    Private WithEvents _Import_Excel_BatBase As clsImport_Excel_BatBase
    Private WithEvents _Import_MBCS_MultiBaseCS As clsImport_MBCS_MultiBaseCS
    Private WithEvents _Import_MBRef As clsImport_MBRef_Referenzlistenupdate
    Private WithEvents _Import_WinArt As clsImport_WinArt
    ' set aside: clsImport_Insectis not in the build: Private WithEvents _Import_Insectis As clsImport_Insectis
    Private WithEvents _Import_REST_Naturgucker As clsImport_REST_Naturgucker
    Private WithEvents _Import_REST_Ornitho As clsImport_REST_Ornitho
    Private WithEvents _Import_Table As clsImport_Table
    Private WithEvents _Import_File_Beobachtungen As clsImport_File_Beobachtungen
    Private WithEvents _Import_REST_InSax As clsImport_REST_InSax
    Private WithEvents _Import_Cloud As clsImport_Cloud
    Private WithEvents _Import_REST_Werbeo As clsImport_REST_Werbeo
    Private WithEvents _Import_REST_Artenfinder As clsImport_REST_Artenfinder
    ' set aside: clsImport_Biofliege not in the build: Private WithEvents _Import_Biofliege As clsImport_Biofliege
    Private WithEvents _Import_DarwinCore As clsImport_DarwinCore
    Private WithEvents _Assi_ImportMBCS As Assistents.DevEx.frmAssiImportMBCS
#End Region

#End Region

    ''' <summary>
    ''' Only these six importers have their close signal relayed. Keep this list equal to the one on
    ''' Handle_ShowWaitBar, or a wait bar shown for an importer may never be closed.
    ''' </summary>
    Private Sub Handle_CloseWaitBar() Handles _Import_MBRef.CloseWaitBar, _Import_REST_Naturgucker.CloseWaitBar, _Import_Cloud.CloseWaitBar, _Import_REST_Werbeo.CloseWaitBar, _Import_REST_InSax.CloseWaitBar, _Import_REST_Artenfinder.CloseWaitBar
        RaiseEvent CloseWaitBar()
    End Sub

    ''' <summary>
    ''' The importer's text reaches the user interface unchanged.
    ''' </summary>
    Private Sub Handle_ShowWaitBar(ByVal sText As String) Handles _Import_MBRef.ShowWaitBar, _Import_REST_Naturgucker.ShowWaitBar, _Import_Cloud.ShowWaitBar, _Import_REST_Werbeo.ShowWaitBar, _Import_REST_InSax.ShowWaitBar, _Import_REST_Artenfinder.ShowWaitBar
        RaiseEvent ShowWaitBar(sText)
    End Sub

End Class
