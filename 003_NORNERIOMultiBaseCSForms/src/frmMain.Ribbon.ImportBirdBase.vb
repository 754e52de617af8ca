' Builds the ribbon tab of the movement-data import page. Four buttons choose which folder state
' the page lists, and check, import and open-folder act on the files shown. While IsDoWork is set,
' neither the folder modes nor check or import can be chosen. The page's events keep the ribbon
' and the status bar current.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports FolderStatus = NORNERIO.MultiBaseCS.Interfaces.clsEnums.eTypeBirdBaseStatus

''' <summary>The Import Bewegungsdaten tab: the folder shown (unchecked, checked OK, checked faulty, imported) and check,
''' import and open folder of the selected files of 005 ctlImportBirdBase.</summary>
Partial Public Class frmMain

    ''' <summary>
    ''' Check is open only in the unchecked folder and import only in the checked-OK folder, each
    ''' with at least one selected row. Example: with FolderMode Geprueft_OK, three rows selected
    ''' and no work running, import is enabled and check disabled. Each folder button's second
    ''' function is true only for its own mode, so at most one of the four holds at a time. Open
    ''' folder carries no condition.
    ''' </summary>
    Private Sub Ribbon_ImportBirdBase(Page As Interfaces.ctlImportBirdBase)
        Dim Commands As New List(Of PageCommand) From {
            Cmd(eMenuConstants.cRibbon_Group_Import_BirdBase, eMenuConstants.cMenu_Import_BirdBase_Folders_Files_Unchecked, Sub() Page.FolderMode = FolderStatus.Ungeprueft,
                Function() Not Page.IsDoWork, Function() Page.FolderMode = FolderStatus.Ungeprueft),
            Cmd(eMenuConstants.cRibbon_Group_Import_BirdBase, eMenuConstants.cMenu_Import_BirdBase_Folders_Files_Checked_OK, Sub() Page.FolderMode = FolderStatus.Geprueft_OK,
                Function() Not Page.IsDoWork, Function() Page.FolderMode = FolderStatus.Geprueft_OK),
            Cmd(eMenuConstants.cRibbon_Group_Import_BirdBase, eMenuConstants.cMenu_Import_BirdBase_Folders_Files_Checked_False, Sub() Page.FolderMode = FolderStatus.Geprueft_Fehlerhaft,
                Function() Not Page.IsDoWork, Function() Page.FolderMode = FolderStatus.Geprueft_Fehlerhaft),
            Cmd(eMenuConstants.cRibbon_Group_Import_BirdBase, eMenuConstants.cMenu_Import_BirdBase_Folders_Files_Imported, Sub() Page.FolderMode = FolderStatus.Importiert,
                Function() Not Page.IsDoWork, Function() Page.FolderMode = FolderStatus.Importiert),
            Cmd(eMenuConstants.cRibbon_Group_Import_BirdBase, eMenuConstants.cMenu_Import_BirdBase_CheckFiles, Sub() Page.DoCheckFiles(),
                Function() Not Page.IsDoWork AndAlso Page.FolderMode = FolderStatus.Ungeprueft AndAlso Page.NumSelectedRows > 0),
            Cmd(eMenuConstants.cRibbon_Group_Import_BirdBase, eMenuConstants.cMenu_Import_BirdBase_ImportFiles, Sub() Page.DoImportFiles(),
                Function() Not Page.IsDoWork AndAlso Page.FolderMode = FolderStatus.Geprueft_OK AndAlso Page.NumSelectedRows > 0),
            Cmd(eMenuConstants.cRibbon_Group_Import_BirdBase, eMenuConstants.cMenu_Import_BirdBase_OpenFolder, Sub() Page.DoOpenFolder())}
        AddRibbonTab(Page, "Import Bewegungsdaten", Commands)

        AddHandler Page.RefreshButtons, AddressOf RefreshRibbon
        AddHandler Page.RefreshStatusBar, AddressOf RefreshStatusBar
    End Sub

End Class
