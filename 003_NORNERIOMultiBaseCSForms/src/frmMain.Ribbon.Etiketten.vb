' Builds the Etikettendruck ribbon tab for a ctlEtiketten page. PDF export and file save need at
' least one label, and the add and delete commands click the page's own buttons. The page's
' RefreshButtons event triggers a ribbon refresh.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports ComponentFactory.Krypton.Toolkit

''' <summary>The Etikettendruck tab: PDF export, saving and opening the label file, adding and removing labels of ctlEtiketten.</summary>
Partial Public Class frmMain

    Private Sub Ribbon_Etiketten(Page As ctlEtiketten)
        ' Page.Count > 0 is read on each call, so PDF export and save follow the label count.
        Dim HasLabels As Func(Of Boolean) = Function() Page.Count > 0
        ' Add and delete run through PerformClick, so the ribbon uses the same handlers as the
        ' page's buttons. Delete is allowed only while cmdDelete.Enabled equals
        ' ButtonEnabled.True; the Krypton value Container counts as not enabled.
        Dim Commands As New List(Of PageCommand) From {
            Cmd(eMenuConstants.cRibbon_Group_Etiketten_Aktionen, eMenuConstants.cMenu_Etiketten_ExportPDF, Sub() Page.SavePDF(), HasLabels),
            Cmd(eMenuConstants.cRibbon_Group_Etiketten_Aktionen, eMenuConstants.cMenu_Etiketten_SaveAsFile, Sub() Page.FileSave(), HasLabels),
            Cmd(eMenuConstants.cRibbon_Group_Etiketten_Aktionen, eMenuConstants.cMenu_Etiketten_OpenFile, Sub() Page.FileOpen()),
            Cmd(eMenuConstants.cRibbon_Group_Etiketten_Aktionen, eMenuConstants.cMenu_Etiketten_AddEtikett, Sub() Page.cmdAdd.PerformClick()),
            Cmd(eMenuConstants.cRibbon_Group_Etiketten_Aktionen, eMenuConstants.cMenu_Etiketten_DeleteEtikett, Sub() Page.cmdDelete.PerformClick(), Function() Page.cmdDelete.Enabled = ButtonEnabled.True)}
        AddRibbonTab(Page, "Etikettendruck", Commands)

        ' Fires when the page changes its buttons, so the delete condition and the label count are
        ' read again.
        AddHandler Page.RefreshButtons, AddressOf RefreshRibbon
    End Sub

End Class
