Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmXMLSplitter
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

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
        Me.LayoutControl = New DevExpress.XtraLayout.LayoutControl()
        Me.txtIndexStart = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtIndexEnd = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.cboTransaktion = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        Me.cboOnlyNew = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        Me.lblHinweis = New DevExpress.XtraEditors.LabelControl()
        Me.Header = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemIndexStart = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemIndexEnd = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemTransaktion = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemOnlyNew = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemHinweis = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        CType(Me.LayoutControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl.SuspendLayout()
        CType(Me.Header, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemIndexStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemIndexEnd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemTransaktion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOnlyNew, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHinweis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutControl
        '
        Me.LayoutControl.Controls.Add(Me.txtIndexStart)
        Me.LayoutControl.Controls.Add(Me.txtIndexEnd)
        Me.LayoutControl.Controls.Add(Me.cboTransaktion)
        Me.LayoutControl.Controls.Add(Me.cboOnlyNew)
        Me.LayoutControl.Controls.Add(Me.lblHinweis)
        Me.LayoutControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl.Name = "LayoutControl"
        Me.LayoutControl.Root = Me.Header
        Me.LayoutControl.Size = New System.Drawing.Size(437, 174)
        Me.LayoutControl.TabIndex = 0
        '
        'txtIndexStart
        '
        Me.txtIndexStart.AccessibleDescription = "Index der ersten Beobachtung, die importiert wird; die erste Beobachtung der Dat" &
    "ei hat den Index 0."
        Me.txtIndexStart.AccessibleName = "Start-Index"
        Me.txtIndexStart.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtIndexStart.AllowedChars = "0123456789"
        Me.txtIndexStart.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtIndexStart.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.[Default]
        Me.txtIndexStart.IsReadOnly = False
        Me.txtIndexStart.Location = New System.Drawing.Point(84, 33)
        Me.txtIndexStart.MaxLength = 9
        Me.txtIndexStart.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtIndexStart.Name = "txtIndexStart"
        Me.txtIndexStart.SelectOnFocus = True
        Me.txtIndexStart.Size = New System.Drawing.Size(342, 21)
        Me.txtIndexStart.TabIndex = 0
        Me.txtIndexStart.Value = ""
        '
        'txtIndexEnd
        '
        Me.txtIndexEnd.AccessibleDescription = "Index der letzten Beobachtung, die importiert wird."
        Me.txtIndexEnd.AccessibleName = "Ende-Index"
        Me.txtIndexEnd.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtIndexEnd.AllowedChars = "0123456789"
        Me.txtIndexEnd.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtIndexEnd.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.[Default]
        Me.txtIndexEnd.IsReadOnly = False
        Me.txtIndexEnd.Location = New System.Drawing.Point(84, 58)
        Me.txtIndexEnd.MaxLength = 9
        Me.txtIndexEnd.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtIndexEnd.Name = "txtIndexEnd"
        Me.txtIndexEnd.SelectOnFocus = True
        Me.txtIndexEnd.Size = New System.Drawing.Size(342, 21)
        Me.txtIndexEnd.TabIndex = 1
        Me.txtIndexEnd.Value = ""
        '
        'cboTransaktion
        '
        Me.cboTransaktion.AccessibleDescription = "Führt den Import in einer Transaktion aus, die bei einem Fehler vollständig zurü" &
    "ckgenommen wird."
        Me.cboTransaktion.AccessibleName = "Import mit Transaktion"
        Me.cboTransaktion.Location = New System.Drawing.Point(11, 83)
        Me.cboTransaktion.Name = "cboTransaktion"
        Me.cboTransaktion.Size = New System.Drawing.Size(415, 21)
        Me.cboTransaktion.TabIndex = 2
        '
        'cboOnlyNew
        '
        Me.cboOnlyNew.AccessibleDescription = "Importiert nur Datensätze, die in der Datenbank noch nicht vorhanden sind."
        Me.cboOnlyNew.AccessibleName = "Nur neue Datensätze"
        Me.cboOnlyNew.Location = New System.Drawing.Point(11, 108)
        Me.cboOnlyNew.Name = "cboOnlyNew"
        Me.cboOnlyNew.Size = New System.Drawing.Size(415, 21)
        Me.cboOnlyNew.TabIndex = 3
        '
        'lblHinweis
        '
        Me.lblHinweis.AccessibleDescription = "Nennt den Index der ersten und der letzten Beobachtung in der Datei."
        Me.lblHinweis.AccessibleName = "Hinweis"
        Me.lblHinweis.AccessibleRole = System.Windows.Forms.AccessibleRole.StaticText
        Me.lblHinweis.Appearance.Options.UseTextOptions = True
        Me.lblHinweis.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lblHinweis.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblHinweis.Location = New System.Drawing.Point(11, 133)
        Me.lblHinweis.Name = "lblHinweis"
        Me.lblHinweis.Size = New System.Drawing.Size(415, 26)
        Me.lblHinweis.StyleController = Me.LayoutControl
        Me.lblHinweis.TabIndex = 4
        Me.lblHinweis.Text = "Hinweis: Die erste Beobachtung hat den Index 0, die letzte Beobachtung den Index " &
    "1000."
        '
        'Header
        '
        Me.Header.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Header.GroupStyle = DevExpress.Utils.GroupStyle.Title
        Me.Header.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemIndexStart, Me.itemIndexEnd, Me.itemTransaktion, Me.itemOnlyNew, Me.itemHinweis, Me.spaceRest})
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(437, 174)
        Me.Header.Text = "XML-Datei aufteilen"
        '
        'itemIndexStart
        '
        Me.itemIndexStart.Control = Me.txtIndexStart
        Me.itemIndexStart.Location = New System.Drawing.Point(0, 0)
        Me.itemIndexStart.Name = "itemIndexStart"
        Me.itemIndexStart.Size = New System.Drawing.Size(419, 25)
        Me.itemIndexStart.Text = "Start-Index"
        '
        'itemIndexEnd
        '
        Me.itemIndexEnd.Control = Me.txtIndexEnd
        Me.itemIndexEnd.Location = New System.Drawing.Point(0, 25)
        Me.itemIndexEnd.Name = "itemIndexEnd"
        Me.itemIndexEnd.Size = New System.Drawing.Size(419, 25)
        Me.itemIndexEnd.Text = "Ende-Index"
        '
        'itemTransaktion
        '
        Me.itemTransaktion.Control = Me.cboTransaktion
        Me.itemTransaktion.Location = New System.Drawing.Point(0, 50)
        Me.itemTransaktion.Name = "itemTransaktion"
        Me.itemTransaktion.Size = New System.Drawing.Size(419, 25)
        Me.itemTransaktion.Text = "Import mit &Transaktion"
        '
        'itemOnlyNew
        '
        Me.itemOnlyNew.Control = Me.cboOnlyNew
        Me.itemOnlyNew.Location = New System.Drawing.Point(0, 75)
        Me.itemOnlyNew.Name = "itemOnlyNew"
        Me.itemOnlyNew.Size = New System.Drawing.Size(419, 25)
        Me.itemOnlyNew.Text = "Nur &neue Datensätze"
        '
        'itemHinweis
        '
        Me.itemHinweis.Control = Me.lblHinweis
        Me.itemHinweis.Location = New System.Drawing.Point(0, 100)
        Me.itemHinweis.Name = "itemHinweis"
        Me.itemHinweis.Size = New System.Drawing.Size(419, 30)
        Me.itemHinweis.TextVisible = False
        '
        'spaceRest
        '
        Me.spaceRest.AllowHotTrack = False
        Me.spaceRest.Location = New System.Drawing.Point(0, 130)
        Me.spaceRest.Name = "spaceRest"
        Me.spaceRest.Size = New System.Drawing.Size(419, 12)
        Me.spaceRest.TextSize = New System.Drawing.Size(0, 0)
        '
        'FormFooter
        '
        Me.FormFooter.AccessibleDescription = "Fußleiste des Dialogs mit den Schaltflächen zum Übernehmen und Abbrechen."
        Me.FormFooter.AccessibleName = "Fußleiste"
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = False
        Me.FormFooter.AutoMinimumSize = False
        Me.FormFooter.CancelButtonEnabled = True
        Me.FormFooter.CancelButtonText = "&Abbrechen"
        Me.FormFooter.CancelButtonVisible = True
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonEnabled = True
        Me.FormFooter.HelpButtonText = "&Hilfe"
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.Location = New System.Drawing.Point(0, 174)
        Me.FormFooter.MaximumSize = New System.Drawing.Size(0, 44)
        Me.FormFooter.MinimumSize = New System.Drawing.Size(300, 44)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&Importieren"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(437, 44)
        Me.FormFooter.TabIndex = 1
        '
        'frmXMLSplitter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(437, 218)
        Me.Controls.Add(Me.LayoutControl)
        Me.Controls.Add(Me.FormFooter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmXMLSplitter"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.LayoutControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl.ResumeLayout(False)
        CType(Me.Header, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemIndexStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemIndexEnd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemTransaktion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOnlyNew, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHinweis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LayoutControl As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Header As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtIndexStart As Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtIndexEnd As Standard.Controls.DevEx.EingabeText
    Friend WithEvents cboTransaktion As Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents cboOnlyNew As Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents lblHinweis As DevExpress.XtraEditors.LabelControl
    Friend WithEvents itemIndexStart As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemIndexEnd As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemTransaktion As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOnlyNew As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemHinweis As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents FormFooter As Standard.Controls.DevEx.FormFooter
End Class
End Namespace
