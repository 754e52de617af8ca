<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlUserAccount
    Inherits System.Windows.Forms.UserControl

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
        Me.Header2 = New ComponentFactory.Krypton.Toolkit.KryptonHeader
        Me.txtUsername = New NORNERIO.Standard.Controls.Eingabe
        Me.txtChangeUser = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.txtStatus = New NORNERIO.Standard.Controls.Eingabe
        Me.SuspendLayout()
        '
        'Header2
        '
        Me.Header2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header2.AutoSize = False
        Me.Header2.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header2.Location = New System.Drawing.Point(0, 3)
        Me.Header2.Name = "Header2"
        Me.Header2.Size = New System.Drawing.Size(607, 30)
        Me.Header2.TabIndex = 31
        Me.Header2.Values.Description = ""
        Me.Header2.Values.Heading = "MultiBaseCS-Benutzerkonto"
        Me.Header2.Values.Image = Nothing
        '
        'txtUsername
        '
        Me.txtUsername.AllowedChars = ""
        Me.txtUsername.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUsername.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtUsername.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtUsername.BackGroundColor = System.Drawing.Color.Empty
        Me.txtUsername.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtUsername.ButtonImageUser = Nothing
        Me.txtUsername.ButtonTabStop = False
        Me.txtUsername.ButtonToolTip = ""
        Me.txtUsername.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtUsername.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
        Me.txtUsername.ContextMenuInt = Nothing
        Me.txtUsername.DisplayMember = ""
        Me.txtUsername.DisplayText = ""
        Me.txtUsername.DropDownWidth = 80
        Me.txtUsername.EingabeToolTip = ""
        Me.txtUsername.Einheit = "Label1"
        Me.txtUsername.EinheitWidth = 30
        Me.txtUsername.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtUsername.FileDialog_FilterIndex = 1
        Me.txtUsername.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtUsername.FileDialog_ShowNewFolderButton = True
        Me.txtUsername.ForeColor = System.Drawing.Color.Coral
        Me.txtUsername.IsButtonEnabled = True
        Me.txtUsername.IsButtonVisible = False
        Me.txtUsername.IsCheckForDistinctValues = True
        Me.txtUsername.IsCheckForListItems = False
        Me.txtUsername.IsDisableEvents = False
        Me.txtUsername.IsEinheitVisible = False
        Me.txtUsername.IsLabelBold = False
        Me.txtUsername.IsLabelVisible = True
        Me.txtUsername.IsMultiLine = False
        Me.txtUsername.IsReadOnly = True
        Me.txtUsername.IsShowActiveBackColor = False
        Me.txtUsername.IsShowReadOnlyBackColor = True
        Me.txtUsername.IsSorted = True
        Me.txtUsername.IsUseAdjustWidthComboBox = True
        Me.txtUsername.Label = "Benutzername"
        Me.txtUsername.LabelWidth = 220
        Me.txtUsername.Location = New System.Drawing.Point(14, 39)
        Me.txtUsername.MaxLength = 32767
        Me.txtUsername.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtUsername.Name = "txtUsername"
        Me.txtUsername.OLEDBConnection = Nothing
        Me.txtUsername.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtUsername.SelectOnFocus = True
        Me.txtUsername.SelectSQL = ""
        Me.txtUsername.Size = New System.Drawing.Size(574, 21)
        Me.txtUsername.TabIndex = 4
        Me.txtUsername.TagExt = Nothing
        Me.txtUsername.TextActiveBackColor = System.Drawing.Color.White
        Me.txtUsername.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtUsername.TextBackColor = System.Drawing.Color.White
        Me.txtUsername.TextBorderColor = Nothing
        Me.txtUsername.TextColor = System.Drawing.Color.Black
        Me.txtUsername.TextReadOnlyBackColor = System.Drawing.Color.White
        Me.txtUsername.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtUsername.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtUsername.Value = ""
        Me.txtUsername.ValueMember = ""
        '
        'txtChangeUser
        '
        Me.txtChangeUser.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtChangeUser.Location = New System.Drawing.Point(427, 93)
        Me.txtChangeUser.Name = "txtChangeUser"
        Me.txtChangeUser.Size = New System.Drawing.Size(160, 24)
        Me.txtChangeUser.TabIndex = 5
        Me.txtChangeUser.Values.Text = "Zugangsdaten ändern"
        '
        'txtStatus
        '
        Me.txtStatus.AllowedChars = ""
        Me.txtStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtStatus.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtStatus.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtStatus.BackGroundColor = System.Drawing.Color.Empty
        Me.txtStatus.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtStatus.ButtonImageUser = Nothing
        Me.txtStatus.ButtonTabStop = False
        Me.txtStatus.ButtonToolTip = ""
        Me.txtStatus.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtStatus.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
        Me.txtStatus.ContextMenuInt = Nothing
        Me.txtStatus.DisplayMember = ""
        Me.txtStatus.DisplayText = ""
        Me.txtStatus.DropDownWidth = 80
        Me.txtStatus.EingabeToolTip = ""
        Me.txtStatus.Einheit = "Label1"
        Me.txtStatus.EinheitWidth = 30
        Me.txtStatus.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtStatus.FileDialog_FilterIndex = 1
        Me.txtStatus.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtStatus.FileDialog_ShowNewFolderButton = True
        Me.txtStatus.ForeColor = System.Drawing.Color.Coral
        Me.txtStatus.IsButtonEnabled = True
        Me.txtStatus.IsButtonVisible = False
        Me.txtStatus.IsCheckForDistinctValues = True
        Me.txtStatus.IsCheckForListItems = False
        Me.txtStatus.IsDisableEvents = False
        Me.txtStatus.IsEinheitVisible = False
        Me.txtStatus.IsLabelBold = False
        Me.txtStatus.IsLabelVisible = True
        Me.txtStatus.IsMultiLine = False
        Me.txtStatus.IsReadOnly = True
        Me.txtStatus.IsShowActiveBackColor = False
        Me.txtStatus.IsShowReadOnlyBackColor = True
        Me.txtStatus.IsSorted = True
        Me.txtStatus.IsUseAdjustWidthComboBox = True
        Me.txtStatus.Label = "Status"
        Me.txtStatus.LabelWidth = 220
        Me.txtStatus.Location = New System.Drawing.Point(14, 66)
        Me.txtStatus.MaxLength = 32767
        Me.txtStatus.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.OLEDBConnection = Nothing
        Me.txtStatus.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtStatus.SelectOnFocus = True
        Me.txtStatus.SelectSQL = ""
        Me.txtStatus.Size = New System.Drawing.Size(574, 21)
        Me.txtStatus.TabIndex = 32
        Me.txtStatus.TagExt = Nothing
        Me.txtStatus.TextActiveBackColor = System.Drawing.Color.White
        Me.txtStatus.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtStatus.TextBackColor = System.Drawing.Color.White
        Me.txtStatus.TextBorderColor = Nothing
        Me.txtStatus.TextColor = System.Drawing.Color.Black
        Me.txtStatus.TextReadOnlyBackColor = System.Drawing.Color.White
        Me.txtStatus.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtStatus.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtStatus.Value = ""
        Me.txtStatus.ValueMember = ""
        '
        'ctlUserAccount
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.txtStatus)
        Me.Controls.Add(Me.txtChangeUser)
        Me.Controls.Add(Me.txtUsername)
        Me.Controls.Add(Me.Header2)
        Me.Name = "ctlUserAccount"
        Me.Size = New System.Drawing.Size(607, 285)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Header2 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents txtUsername As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtChangeUser As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents txtStatus As NORNERIO.Standard.Controls.Eingabe

End Class
