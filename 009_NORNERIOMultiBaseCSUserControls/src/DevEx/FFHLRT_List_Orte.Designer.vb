Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FFHLRT_List_Orte
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        CheckedListBox = New DevExpress.XtraEditors.CheckedListBoxControl()
        CType(CheckedListBox, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' CheckedListBox
        ' 
        CheckedListBox.AccessibleDescription = "Wählt die Orte aus, die in die Auswertung eingehen."
        CheckedListBox.AccessibleName = "Untersuchungsgebiete"
        CheckedListBox.CheckOnClick = True
        CheckedListBox.Dock = DockStyle.Fill
        CheckedListBox.Location = New Point(0, 0)
        CheckedListBox.Name = "CheckedListBox"
        CheckedListBox.Size = New Size(376, 340)
        CheckedListBox.SortOrder = SortOrder.Ascending
        CheckedListBox.TabIndex = 0
        ' 
        ' FFHLRT_List_Orte
        ' 
        AutoScaleMode = AutoScaleMode.Inherit
        Controls.Add(CheckedListBox)
        Name = "FFHLRT_List_Orte"
        Size = New Size(376, 340)
        CType(CheckedListBox, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub
    Friend WithEvents CheckedListBox As DevExpress.XtraEditors.CheckedListBoxControl

End Class
End Namespace
