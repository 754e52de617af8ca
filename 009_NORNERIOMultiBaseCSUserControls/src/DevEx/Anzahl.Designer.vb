Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports DevExpress.Utils

Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Anzahl
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        LayoutMain = New DevExpress.XtraLayout.LayoutControl
        txtAnzahlMax = New Standard.Controls.DevEx.Eingabe
        txtAnzahlMin = New Standard.Controls.DevEx.Eingabe
        Root = New DevExpress.XtraLayout.LayoutControlGroup
        itemAnzahlMin = New DevExpress.XtraLayout.LayoutControlItem
        itemAnzahlMax = New DevExpress.XtraLayout.LayoutControlItem
        CType(LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemAnzahlMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemAnzahlMax, System.ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(txtAnzahlMin)
        LayoutMain.Controls.Add(txtAnzahlMax)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(235, 23)
        LayoutMain.TabIndex = 0
        ' 
        ' txtAnzahlMax
        ' 
        txtAnzahlMax.AccessibleDescription = "Obere Grenze eines Anzahlbereichs"
        txtAnzahlMax.AccessibleName = "Anzahl bis"
        txtAnzahlMax.AllowedChars = "0123456789"
        txtAnzahlMax.IsButtonVisible = False
        txtAnzahlMax.Location = New Point(133, 0)
        txtAnzahlMax.Name = "txtAnzahlMax"
        txtAnzahlMax.Size = New Size(102, 21)
        txtAnzahlMax.TabIndex = 1
        txtAnzahlMax.Type = Standard.Controls.DevEx.Eingabe.eType.Textbox
        txtAnzahlMax.Value = ""
        ' 
        ' txtAnzahlMin
        ' 
        txtAnzahlMin.AccessibleDescription = "Anzahl oder untere Grenze eines Bereichs"
        txtAnzahlMin.AccessibleName = "Anzahl"
        txtAnzahlMin.AllowedChars = "0123456789"
        txtAnzahlMin.IsButtonVisible = False
        txtAnzahlMin.Location = New Point(0, 0)
        txtAnzahlMin.Name = "txtAnzahlMin"
        txtAnzahlMin.Size = New Size(102, 21)
        txtAnzahlMin.TabIndex = 0
        txtAnzahlMin.Type = Standard.Controls.DevEx.Eingabe.eType.Textbox
        txtAnzahlMin.Value = ""
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DefaultBoolean.True
        Root.GroupBordersVisible = False
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemAnzahlMin, itemAnzahlMax})
        Root.Name = "Root"
        Root.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Root.Size = New Size(235, 23)
        Root.TextVisible = False
        ' 
        ' itemAnzahlMin
        ' 
        itemAnzahlMin.Control = txtAnzahlMin
        itemAnzahlMin.Location = New Point(0, 0)
        itemAnzahlMin.Name = "itemAnzahlMin"
        itemAnzahlMin.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        itemAnzahlMin.Size = New Size(102, 23)
        itemAnzahlMin.TextVisible = False
        ' 
        ' itemAnzahlMax
        ' 
        itemAnzahlMax.Control = txtAnzahlMax
        itemAnzahlMax.Location = New Point(102, 0)
        itemAnzahlMax.Name = "itemAnzahlMax"
        itemAnzahlMax.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        itemAnzahlMax.Size = New Size(133, 23)
        itemAnzahlMax.Text = "bis"
        itemAnzahlMax.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        itemAnzahlMax.TextSize = New Size(30, 13)
        itemAnzahlMax.TextToControlDistance = 0
        itemAnzahlMax.AppearanceItemCaption.Options.UseTextOptions = True
        itemAnzahlMax.AppearanceItemCaption.TextOptions.HAlignment = HorzAlignment.Center
        ' 
        ' Anzahl
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Inherit
        Controls.Add(LayoutMain)
        Name = "Anzahl"
        Size = New Size(235, 23)
        CType(LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemAnzahlMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemAnzahlMax, System.ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup

    Public WithEvents txtAnzahlMin As Standard.Controls.DevEx.Eingabe
    Public WithEvents txtAnzahlMax As Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahlMin As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAnzahlMax As DevExpress.XtraLayout.LayoutControlItem

End Class
End Namespace
