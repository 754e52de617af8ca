Namespace BirdBase.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BirdBase_Verweise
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
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.txtAnzahlUnberingt = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.Gitter = New NORNERIO.Standard.Controls.DevEx.GridEx()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemAnzahlUnberingt = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemGitter = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahlUnberingt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGitter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtAnzahlUnberingt)
        Me.LayoutMain.Controls.Add(Me.Gitter)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(420, 220)
        Me.LayoutMain.TabIndex = 0
        '
        'txtAnzahlUnberingt
        '
        Me.txtAnzahlUnberingt.AccessibleDescription = "Anzahl der unberingten Jungvögel im Nest"
        Me.txtAnzahlUnberingt.AccessibleName = "Anzahl unberingt"
        Me.txtAnzahlUnberingt.AllowedChars = "0123456789"
        Me.txtAnzahlUnberingt.Location = New System.Drawing.Point(139, 32)
        Me.txtAnzahlUnberingt.Name = "txtAnzahlUnberingt"
        Me.txtAnzahlUnberingt.Size = New System.Drawing.Size(267, 22)
        Me.txtAnzahlUnberingt.TabIndex = 0
        Me.txtAnzahlUnberingt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Gitter
        '
        Me.Gitter.AccessibleDescription = "Liste der Nestverweise zu diesem Datensatz"
        Me.Gitter.AccessibleName = "Nestverweise"
        Me.Gitter.Location = New System.Drawing.Point(12, 58)
        Me.Gitter.Name = "Gitter"
        Me.Gitter.RahmenSichtbar = False
        Me.Gitter.Size = New System.Drawing.Size(396, 150)
        Me.Gitter.TabIndex = 1
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemAnzahlUnberingt, Me.itemGitter})
        Me.Root.Name = "Root"
        Me.Root.OptionsItemText.TextAlignMode = DevExpress.XtraLayout.TextAlignModeGroup.AlignLocal
        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.Root.Size = New System.Drawing.Size(420, 220)
        Me.Root.Text = "Nestverweise"
        Me.Root.TextVisible = True
        '
        'itemAnzahlUnberingt
        '
        Me.itemAnzahlUnberingt.Control = Me.txtAnzahlUnberingt
        Me.itemAnzahlUnberingt.Location = New System.Drawing.Point(0, 154)
        Me.itemAnzahlUnberingt.Name = "itemAnzahlUnberingt"
        Me.itemAnzahlUnberingt.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 4, 6)
        Me.itemAnzahlUnberingt.Size = New System.Drawing.Size(400, 26)
        Me.itemAnzahlUnberingt.Text = "Anzahl &unberingt"
        '
        'itemGitter
        '
        Me.itemGitter.Control = Me.Gitter
        Me.itemGitter.Location = New System.Drawing.Point(0, 0)
        Me.itemGitter.Name = "itemGitter"
        Me.itemGitter.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemGitter.Size = New System.Drawing.Size(400, 154)
        Me.itemGitter.TextVisible = False
        '
        'BirdBase_Verweise
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "BirdBase_Verweise"
        Me.Size = New System.Drawing.Size(420, 220)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahlUnberingt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGitter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtAnzahlUnberingt As Standard.Controls.DevEx.Eingabe
    Friend WithEvents Gitter As Standard.Controls.DevEx.GridEx
    Friend WithEvents itemAnzahlUnberingt As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemGitter As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
