Namespace BirdBase.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditVector
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components?.Dispose()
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
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.txtVectorMeter = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.itemVectorMeter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.txtVectorGrad = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.itemVectorGrad = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtVectorMeter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemVectorMeter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtVectorGrad, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemVectorGrad, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtVectorMeter)
        Me.LayoutMain.Controls.Add(Me.txtVectorGrad)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(380, 116)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemVectorMeter, Me.itemVectorGrad, Me.spaceRest})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(380, 116)
        Me.Root.Text = "Richtungskorrektur erfassen"
        Me.Root.TextVisible = True
        '
        'txtVectorMeter
        '
        Me.txtVectorMeter.AccessibleDescription = "Entfernung der Richtungskorrektur."
        Me.txtVectorMeter.AccessibleName = "Entfernung"
        Me.txtVectorMeter.AllowedChars = "0123456789"
        Me.txtVectorMeter.Location = New System.Drawing.Point(152, 32)
        Me.txtVectorMeter.Name = "txtVectorMeter"
        Me.txtVectorMeter.SelectOnFocus = True
        Me.txtVectorMeter.Size = New System.Drawing.Size(204, 22)
        Me.txtVectorMeter.TabIndex = 0
        Me.txtVectorMeter.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Number
        Me.txtVectorMeter.Value = ""
        '
        'itemVectorMeter
        '
        Me.itemVectorMeter.Control = Me.txtVectorMeter
        Me.itemVectorMeter.Location = New System.Drawing.Point(0, 0)
        Me.itemVectorMeter.Name = "itemVectorMeter"
        Me.itemVectorMeter.Size = New System.Drawing.Size(356, 26)
        Me.itemVectorMeter.Text = "&Entfernung (in Meter)"
        '
        'txtVectorGrad
        '
        Me.txtVectorGrad.AccessibleDescription = "Richtung als Gradzahl oder als Himmelsrichtung."
        Me.txtVectorGrad.AccessibleName = "Richtung"
        Me.txtVectorGrad.AllowedChars = "0123456789NESW-"
        Me.txtVectorGrad.IsCheckForDistinctValues = True
        Me.txtVectorGrad.IsCheckForListItems = False
        Me.txtVectorGrad.Location = New System.Drawing.Point(152, 58)
        Me.txtVectorGrad.Name = "txtVectorGrad"
        Me.txtVectorGrad.SelectOnFocus = True
        Me.txtVectorGrad.Size = New System.Drawing.Size(204, 22)
        Me.txtVectorGrad.TabIndex = 1
        Me.txtVectorGrad.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.ComboBox
        Me.txtVectorGrad.Value = ""
        '
        'itemVectorGrad
        '
        Me.itemVectorGrad.Control = Me.txtVectorGrad
        Me.itemVectorGrad.Location = New System.Drawing.Point(0, 26)
        Me.itemVectorGrad.Name = "itemVectorGrad"
        Me.itemVectorGrad.Size = New System.Drawing.Size(356, 26)
        Me.itemVectorGrad.Text = "&Richtung"
        '
        'spaceRest
        '
        Me.spaceRest.AllowHotTrack = False
        Me.spaceRest.Location = New System.Drawing.Point(0, 52)
        Me.spaceRest.Name = "spaceRest"
        Me.spaceRest.Size = New System.Drawing.Size(356, 22)
        '
        'FormFooter
        '
        Me.FormFooter.AccessibleDescription = "Schaltflächen des Dialogs."
        Me.FormFooter.AccessibleName = "Fußleiste"
        Me.FormFooter.ApplyButtonVisible = False
        Me.FormFooter.CancelButtonText = "&Abbrechen"
        Me.FormFooter.CancelButtonVisible = True
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.Location = New System.Drawing.Point(0, 116)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(380, 42)
        Me.FormFooter.TabIndex = 1
        '
        'frmEditVector
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(380, 158)
        Me.Controls.Add(Me.LayoutMain)
        Me.Controls.Add(Me.FormFooter)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditVector"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Richtungskorrektur"
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemVectorGrad, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVectorGrad, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemVectorMeter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVectorMeter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtVectorMeter As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemVectorMeter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtVectorGrad As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemVectorGrad As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
End Class
End Namespace
