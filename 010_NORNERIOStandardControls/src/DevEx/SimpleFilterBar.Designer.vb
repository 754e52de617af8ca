Namespace DevEx
 <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
 Partial Class SimpleFilterBar
  Inherits ctlBase

  'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
    components = New ComponentModel.Container()
    LayoutMain = New DevExpress.XtraLayout.LayoutControl()
    txtSuchtext = New Eingabe
    cboSuchfeld = New DevExpress.XtraEditors.ComboBoxEdit()
    Root = New DevExpress.XtraLayout.LayoutControlGroup()
    itemSuchtext = New DevExpress.XtraLayout.LayoutControlItem()
    itemSuchfeld = New DevExpress.XtraLayout.LayoutControlItem()
    Timer = New System.Windows.Forms.Timer(components)
    CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
    LayoutMain.SuspendLayout()
    CType(txtSuchtext, ComponentModel.ISupportInitialize).BeginInit()
    CType(cboSuchfeld.Properties, ComponentModel.ISupportInitialize).BeginInit()
    CType(Root, ComponentModel.ISupportInitialize).BeginInit()
    CType(itemSuchtext, ComponentModel.ISupportInitialize).BeginInit()
    CType(itemSuchfeld, ComponentModel.ISupportInitialize).BeginInit()
    SuspendLayout()
    ' 
    ' LayoutMain
    ' 
    LayoutMain.AutoScroll = False
    LayoutMain.Controls.Add(txtSuchtext)
    LayoutMain.Controls.Add(cboSuchfeld)
    LayoutMain.Dock = DockStyle.Fill
    LayoutMain.Location = New Point(0, 0)
    LayoutMain.Name = "LayoutMain"
    LayoutMain.Root = Root
    LayoutMain.Size = New Size(638, 77)
    LayoutMain.TabIndex = 0
    LayoutMain.Text = "LayoutMain"
    ' 
    ' txtSuchtext
    ' 
    txtSuchtext.AccessibleDescription = "Text, nach dem in der Liste gesucht wird."
    txtSuchtext.AccessibleName = "Suchtext"
    txtSuchtext.ButtonImage = Eingabe.eButtonImage.Standard
    txtSuchtext.ButtonToolTip = "Suche starten"
    txtSuchtext.IsButtonVisible = False
    txtSuchtext.IsSorted = True
    txtSuchtext.Location = New Point(65, 27)
    txtSuchtext.MaxLength = 32767
    txtSuchtext.Name = "txtSuchtext"
    txtSuchtext.SelectOnFocus = True
    txtSuchtext.Size = New Size(569, 22)
    txtSuchtext.TabIndex = 0
    txtSuchtext.Type = Eingabe.eType.Textbox
    ' 
    ' cboSuchfeld
    ' 
    cboSuchfeld.AccessibleDescription = "Feld, in dem gesucht wird. Ohne Auswahl wird in allen Feldern gesucht."
    cboSuchfeld.AccessibleName = "Suchfeld"
    cboSuchfeld.Location = New Point(65, 53)
    cboSuchfeld.Name = "cboSuchfeld"
    cboSuchfeld.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
    cboSuchfeld.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
    cboSuchfeld.Size = New Size(569, 22)
    cboSuchfeld.StyleController = LayoutMain
    cboSuchfeld.TabIndex = 1
    ' 
    ' Root
    ' 
    Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
    Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
    Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemSuchtext, itemSuchfeld})
    Root.Name = "Root"
    Root.Size = New Size(638, 77)
    Root.Text = "Filter"
    ' 
    ' itemSuchtext
    ' 
    itemSuchtext.Control = txtSuchtext
    itemSuchtext.Location = New Point(0, 0)
    itemSuchtext.Name = "itemSuchtext"
    itemSuchtext.Size = New Size(638, 26)
    itemSuchtext.Text = "&Suchtext"
    ' 
    ' itemSuchfeld
    ' 
    itemSuchfeld.Control = cboSuchfeld
    itemSuchfeld.Location = New Point(0, 26)
    itemSuchfeld.Name = "itemSuchfeld"
    itemSuchfeld.Size = New Size(638, 26)
    itemSuchfeld.Text = "Such&feld"
    ' 
    ' Timer
    ' 
    Timer.Interval = 700
    ' 
    ' SimpleFilterBar
    ' 
    AutoScaleMode = AutoScaleMode.Inherit
    Controls.Add(LayoutMain)
    Name = "SimpleFilterBar"
    Size = New Size(638, 77)
    CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
    LayoutMain.ResumeLayout(False)
    CType(txtSuchtext, ComponentModel.ISupportInitialize).EndInit()
    CType(cboSuchfeld.Properties, ComponentModel.ISupportInitialize).EndInit()
    CType(Root, ComponentModel.ISupportInitialize).EndInit()
    CType(itemSuchtext, ComponentModel.ISupportInitialize).EndInit()
    CType(itemSuchfeld, ComponentModel.ISupportInitialize).EndInit()
    ResumeLayout(False)
  End Sub

  Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
  Friend WithEvents txtSuchtext As Eingabe
  Friend WithEvents cboSuchfeld As DevExpress.XtraEditors.ComboBoxEdit
  Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
  Friend WithEvents itemSuchtext As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents itemSuchfeld As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents Timer As System.Windows.Forms.Timer
End Class
End Namespace
