Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FFH_Summary
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <Global.System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        grpInhalt = New DevExpress.XtraEditors.GroupControl()
        TreeListView = New DevExpress.XtraTreeList.TreeList()
        CType(grpInhalt, System.ComponentModel.ISupportInitialize).BeginInit()
        grpInhalt.SuspendLayout()
        CType(TreeListView, System.ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' grpInhalt
        ' 
        grpInhalt.AccessibleDescription = "Zusammenfassung über mehrere Untersuchungsgebiete."
        grpInhalt.AccessibleName = "Zusammenfassung"
        grpInhalt.Controls.Add(TreeListView)
        grpInhalt.Dock = DockStyle.Fill
        grpInhalt.CustomHeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        grpInhalt.Location = New Point(0, 0)
        grpInhalt.Name = "grpInhalt"
        grpInhalt.Size = New Size(640, 400)
        grpInhalt.TabIndex = 0
        grpInhalt.Text = "Zusammenfassung"
        ' 
        ' TreeListView
        ' 
        TreeListView.AccessibleDescription = "Zusammenfassung über mehrere Untersuchungsgebiete."
        TreeListView.AccessibleName = "Zusammenfassung"
        TreeListView.Dock = DockStyle.Fill
        TreeListView.Location = New Point(2, 23)
        TreeListView.Name = "TreeListView"
        TreeListView.OptionsBehavior.Editable = False
        TreeListView.OptionsCustomization.AllowColumnMoving = False
        TreeListView.OptionsCustomization.AllowFilter = False
        TreeListView.OptionsCustomization.AllowSort = False
        TreeListView.OptionsMenu.EnableColumnMenu = False
        TreeListView.OptionsMenu.EnableFooterMenu = False
        TreeListView.OptionsMenu.EnableNodeMenu = False
        TreeListView.OptionsSelection.EnableAppearanceFocusedCell = False
        TreeListView.OptionsView.AutoWidth = False
        TreeListView.OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.RowFullFocus
        TreeListView.OptionsView.ShowButtons = True
        TreeListView.OptionsView.ShowHorzLines = False
        TreeListView.OptionsView.ShowIndicator = False
        TreeListView.OptionsView.ShowRoot = True
        TreeListView.OptionsView.ShowVertLines = False
        TreeListView.Size = New Size(636, 375)
        TreeListView.TabIndex = 0
        ' 
        ' FFH_Summary
        ' 
        AutoScaleMode = AutoScaleMode.Inherit
        Controls.Add(grpInhalt)
        Name = "FFH_Summary"
        Size = New Size(640, 400)
        CType(grpInhalt, System.ComponentModel.ISupportInitialize).EndInit()
        grpInhalt.ResumeLayout(False)
        CType(TreeListView, System.ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub
    Friend WithEvents grpInhalt As DevExpress.XtraEditors.GroupControl
    Friend WithEvents TreeListView As DevExpress.XtraTreeList.TreeList
End Class

End Namespace
