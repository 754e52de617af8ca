<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlRefListPflege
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
        Me.txtReferenzdatenbankConnectionString = New NORNERIO.Standard.Controls.Eingabe()
        Me.Header3 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.lblLoginResult = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.optReferenzdatenbankUseLocal = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.optReferenzdatenbankUseUDL = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.cmdCheckDataBase = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.KryptonHeader1 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdReloadRefLists = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.SuspendLayout()
        '
        'txtReferenzdatenbankConnectionString
        '
        Me.txtReferenzdatenbankConnectionString.AccessibleName = "Verbindung zur Referenzdatenbank"
        Me.txtReferenzdatenbankConnectionString.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtReferenzdatenbankConnectionString.AllowedChars = ""
        Me.txtReferenzdatenbankConnectionString.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtReferenzdatenbankConnectionString.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtReferenzdatenbankConnectionString.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtReferenzdatenbankConnectionString.BackGroundColor = System.Drawing.Color.Empty
        Me.txtReferenzdatenbankConnectionString.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtReferenzdatenbankConnectionString.ButtonImageUser = Nothing
        Me.txtReferenzdatenbankConnectionString.ButtonTabStop = False
        Me.txtReferenzdatenbankConnectionString.ButtonToolTip = ""
        Me.txtReferenzdatenbankConnectionString.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtReferenzdatenbankConnectionString.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtReferenzdatenbankConnectionString.ContextMenuInt = Nothing
        Me.txtReferenzdatenbankConnectionString.DisplayMember = ""
        Me.txtReferenzdatenbankConnectionString.DisplayText = ""
        Me.txtReferenzdatenbankConnectionString.DropDownWidth = 80
        Me.txtReferenzdatenbankConnectionString.EingabeToolTip = ""
        Me.txtReferenzdatenbankConnectionString.Einheit = "Label1"
        Me.txtReferenzdatenbankConnectionString.EinheitWidth = 30
        Me.txtReferenzdatenbankConnectionString.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtReferenzdatenbankConnectionString.FileDialog_FilterIndex = 1
        Me.txtReferenzdatenbankConnectionString.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtReferenzdatenbankConnectionString.FileDialog_ShowNewFolderButton = True
        Me.txtReferenzdatenbankConnectionString.ForeColor = System.Drawing.Color.Coral
        Me.txtReferenzdatenbankConnectionString.IsButtonEnabled = True
        Me.txtReferenzdatenbankConnectionString.IsButtonVisible = True
        Me.txtReferenzdatenbankConnectionString.IsCheckForDistinctValues = True
        Me.txtReferenzdatenbankConnectionString.IsCheckForListItems = False
        Me.txtReferenzdatenbankConnectionString.IsDisableEvents = False
        Me.txtReferenzdatenbankConnectionString.IsEinheitVisible = False
        Me.txtReferenzdatenbankConnectionString.IsLabelBold = False
        Me.txtReferenzdatenbankConnectionString.IsLabelVisible = True
        Me.txtReferenzdatenbankConnectionString.IsMultiLine = False
        Me.txtReferenzdatenbankConnectionString.IsReadOnly = True
        Me.txtReferenzdatenbankConnectionString.IsShowActiveBackColor = False
        Me.txtReferenzdatenbankConnectionString.IsShowReadOnlyBackColor = True
        Me.txtReferenzdatenbankConnectionString.IsSorted = True
        Me.txtReferenzdatenbankConnectionString.IsUseAdjustWidthComboBox = True
        Me.txtReferenzdatenbankConnectionString.Label = "Verbindung zur Referenzdatenbank"
        Me.txtReferenzdatenbankConnectionString.LabelWidth = 220
        Me.txtReferenzdatenbankConnectionString.Location = New System.Drawing.Point(29, 65)
        Me.txtReferenzdatenbankConnectionString.Margin = New System.Windows.Forms.Padding(3, 3, 1, 3)
        Me.txtReferenzdatenbankConnectionString.MaxLength = 32767
        Me.txtReferenzdatenbankConnectionString.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtReferenzdatenbankConnectionString.Name = "txtReferenzdatenbankConnectionString"
        Me.txtReferenzdatenbankConnectionString.OLEDBConnection = Nothing
        Me.txtReferenzdatenbankConnectionString.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtReferenzdatenbankConnectionString.SelectOnFocus = True
        Me.txtReferenzdatenbankConnectionString.SelectSQL = ""
        Me.txtReferenzdatenbankConnectionString.Size = New System.Drawing.Size(584, 21)
        Me.txtReferenzdatenbankConnectionString.TabIndex = 1
        Me.txtReferenzdatenbankConnectionString.TagExt = Nothing
        Me.txtReferenzdatenbankConnectionString.TextActiveBackColor = System.Drawing.Color.White
        Me.txtReferenzdatenbankConnectionString.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtReferenzdatenbankConnectionString.TextBackColor = System.Drawing.Color.White
        Me.txtReferenzdatenbankConnectionString.TextBorderColor = Nothing
        Me.txtReferenzdatenbankConnectionString.TextColor = System.Drawing.Color.Black
        Me.txtReferenzdatenbankConnectionString.TextReadOnlyBackColor = System.Drawing.Color.White
        Me.txtReferenzdatenbankConnectionString.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtReferenzdatenbankConnectionString.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtReferenzdatenbankConnectionString.Value = ""
        Me.txtReferenzdatenbankConnectionString.ValueMember = ""
        '
        'Header3
        '
        Me.Header3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header3.AutoSize = False
        Me.Header3.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header3.Location = New System.Drawing.Point(0, 3)
        Me.Header3.Name = "Header3"
        Me.Header3.Size = New System.Drawing.Size(632, 30)
        Me.Header3.TabIndex = 14
        Me.Header3.Values.Description = ""
        Me.Header3.Values.Heading = "Verbindung zur Referenzdatenbank"
        Me.Header3.Values.Image = Nothing
        '
        'lblLoginResult
        '
        Me.lblLoginResult.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLoginResult.AutoSize = False
        Me.lblLoginResult.Location = New System.Drawing.Point(13, 235)
        Me.lblLoginResult.Name = "lblLoginResult"
        Me.lblLoginResult.Size = New System.Drawing.Size(600, 177)
        Me.lblLoginResult.StateNormal.LongText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.lblLoginResult.StateNormal.LongText.TextV = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.lblLoginResult.StateNormal.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.lblLoginResult.StateNormal.ShortText.TextV = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.lblLoginResult.TabIndex = 7
        Me.lblLoginResult.Values.Text = "UDL-Datei zur Referenzdatenbank" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) &
            "sdfsdfgdfg" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) &
            "ADas" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) &
            "asdf" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) &
            "dfhh" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) &
            "dhdfh" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) &
            "dfsgsdfg" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'optReferenzdatenbankUseLocal
        '
        Me.optReferenzdatenbankUseLocal.Location = New System.Drawing.Point(17, 91)
        Me.optReferenzdatenbankUseLocal.Name = "optReferenzdatenbankUseLocal"
        Me.optReferenzdatenbankUseLocal.Size = New System.Drawing.Size(245, 20)
        Me.optReferenzdatenbankUseLocal.TabIndex = 2
        Me.optReferenzdatenbankUseLocal.Values.Text = "Standard-Referenzdatenbank verwenden"
        '
        'optReferenzdatenbankUseUDL
        '
        Me.optReferenzdatenbankUseUDL.Checked = True
        Me.optReferenzdatenbankUseUDL.Location = New System.Drawing.Point(17, 39)
        Me.optReferenzdatenbankUseUDL.Name = "optReferenzdatenbankUseUDL"
        Me.optReferenzdatenbankUseUDL.Size = New System.Drawing.Size(244, 20)
        Me.optReferenzdatenbankUseUDL.TabIndex = 0
        Me.optReferenzdatenbankUseUDL.Values.Text = "Benutzer-Referenzdatenbank verwenden"
        '
        'cmdCheckDataBase
        '
        Me.cmdCheckDataBase.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCheckDataBase.Location = New System.Drawing.Point(453, 117)
        Me.cmdCheckDataBase.Name = "cmdCheckDataBase"
        Me.cmdCheckDataBase.Size = New System.Drawing.Size(160, 24)
        Me.cmdCheckDataBase.TabIndex = 3
        Me.cmdCheckDataBase.Values.Text = "Datenbankstruktur prüfen"
        '
        'KryptonHeader1
        '
        Me.KryptonHeader1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonHeader1.AutoSize = False
        Me.KryptonHeader1.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeader1.Location = New System.Drawing.Point(0, 199)
        Me.KryptonHeader1.Name = "KryptonHeader1"
        Me.KryptonHeader1.Size = New System.Drawing.Size(632, 30)
        Me.KryptonHeader1.TabIndex = 15
        Me.KryptonHeader1.Values.Description = ""
        Me.KryptonHeader1.Values.Heading = "Benutzerrechte für die MultiBaseCS-Referenzlistenpflege"
        Me.KryptonHeader1.Values.Image = Nothing
        '
        'cmdReloadRefLists
        '
        Me.cmdReloadRefLists.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdReloadRefLists.Location = New System.Drawing.Point(453, 147)
        Me.cmdReloadRefLists.Name = "cmdReloadRefLists"
        Me.cmdReloadRefLists.Size = New System.Drawing.Size(160, 24)
        Me.cmdReloadRefLists.TabIndex = 16
        Me.cmdReloadRefLists.Values.Text = "Referenzlisten initialisieren"
        '
        'ctlRefListPflege
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.cmdReloadRefLists)
        Me.Controls.Add(Me.KryptonHeader1)
        Me.Controls.Add(Me.cmdCheckDataBase)
        Me.Controls.Add(Me.optReferenzdatenbankUseUDL)
        Me.Controls.Add(Me.optReferenzdatenbankUseLocal)
        Me.Controls.Add(Me.lblLoginResult)
        Me.Controls.Add(Me.txtReferenzdatenbankConnectionString)
        Me.Controls.Add(Me.Header3)
        Me.Name = "ctlRefListPflege"
        Me.Size = New System.Drawing.Size(632, 429)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtReferenzdatenbankConnectionString As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents Header3 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents lblLoginResult As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents optReferenzdatenbankUseLocal As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents optReferenzdatenbankUseUDL As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents cmdCheckDataBase As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents KryptonHeader1 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdReloadRefLists As ComponentFactory.Krypton.Toolkit.KryptonButton

End Class
