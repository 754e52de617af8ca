Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FFH_Beobachtungen
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.components = New System.ComponentModel.Container()
        Me.grpInhalt = New DevExpress.XtraEditors.GroupControl()
        Me.GridGroupingControl = New NORNERIO.Standard.Controls.DevEx.GridEx()
        CType(Me.grpInhalt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpInhalt.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpInhalt
        '
        Me.grpInhalt.AccessibleDescription = "Beobachtungen, die im Untersuchungsgebiet erfaßt sind."
        Me.grpInhalt.AccessibleName = "Beobachtungen im Untersuchungsgebiet"
        Me.grpInhalt.Controls.Add(Me.GridGroupingControl)
        Me.grpInhalt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpInhalt.CustomHeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpInhalt.Location = New System.Drawing.Point(0, 0)
        Me.grpInhalt.Name = "grpInhalt"
        Me.grpInhalt.Size = New System.Drawing.Size(640, 400)
        Me.grpInhalt.TabIndex = 0
        Me.grpInhalt.Text = "Beobachtungen im Untersuchungsgebiet"
        '
        'GridGroupingControl
        '
        Me.GridGroupingControl.AccessibleDescription = "Beobachtungen, die im Untersuchungsgebiet erfaßt sind."
        Me.GridGroupingControl.AccessibleName = "Beobachtungen im Untersuchungsgebiet"
        Me.GridGroupingControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridGroupingControl.Location = New System.Drawing.Point(2, 23)
        Me.GridGroupingControl.Name = "GridGroupingControl"
        Me.GridGroupingControl.Size = New System.Drawing.Size(636, 375)
        Me.GridGroupingControl.TabIndex = 0
        '
        'FFH_Beobachtungen
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.grpInhalt)
        Me.Name = "FFH_Beobachtungen"
        Me.Size = New System.Drawing.Size(640, 400)
        CType(Me.grpInhalt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpInhalt.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpInhalt As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GridGroupingControl As NORNERIO.Standard.Controls.DevEx.GridEx
End Class
End Namespace
