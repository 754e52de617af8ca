Namespace BirdBase

Partial Class frmEditBeobachtung
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Me.txtFett.ContextMenuInt = Nothing
        Me.txtFett.DisplayMember = ""
        Me.txtFett.DisplayText = ""
        Me.txtFett.DropDownWidth = 80
        Me.txtFett.EingabeToolTip = ""
        Me.txtFett.Einheit = "Label1"
        Me.txtFett.EinheitWidth = 30
        Me.txtFett.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtFett.FileDialog_FilterIndex = 1
        Me.txtFett.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtFett.FileDialog_ShowNewFolderButton = True
        Me.txtFett.ForeColor = System.Drawing.Color.Coral
        Me.txtFett.IsButtonEnabled = True
        Me.txtFett.IsButtonVisible = False
        Me.txtFett.IsCheckForDistinctValues = True
        Me.txtFett.IsCheckForListItems = False
        Me.txtFett.IsDisableEvents = False
        Me.txtFett.IsEinheitVisible = False
        Me.txtFett.IsLabelBold = False
        Me.txtFett.IsLabelVisible = True
        Me.txtFett.IsMultiLine = False
        Me.txtFett.IsReadOnly = False
        Me.txtFett.IsShowActiveBackColor = False
        Me.txtFett.IsShowReadOnlyBackColor = True
        Me.txtFett.IsSorted = True
        Me.txtFett.IsUseAdjustWidthComboBox = True
        Me.txtFett.Label = "Fett"
        Me.txtFett.LabelWidth = 125
        Me.txtFett.Location = New System.Drawing.Point(11, 80)
        Me.txtFett.Margin = New System.Windows.Forms.Padding(1)
        Me.txtFett.MaxLength = 0
        Me.txtFett.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtFett.Name = "txtFett"
        Me.txtFett.OLEDBConnection = Nothing
        Me.txtFett.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtFett.SelectOnFocus = True
        Me.txtFett.SelectSQL = ""
        Me.txtFett.Size = New System.Drawing.Size(287, 21)
        Me.txtFett.TabIndex = 3
        Me.txtFett.TagExt = Nothing
        Me.txtFett.TextActiveBackColor = System.Drawing.Color.White
        Me.txtFett.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtFett.TextBackColor = System.Drawing.Color.White
        Me.txtFett.TextBorderColor = Nothing
        Me.txtFett.TextColor = System.Drawing.Color.Black
        Me.txtFett.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtFett.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtFett.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtFett.Value = ""
        Me.txtFett.ValueMember = ""
        '
        'txtMuskel
        '
        Me.txtMuskel.AccessibleName = "Muskel"
        Me.txtMuskel.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtMuskel.AllowedChars = "0123456789"
        Me.txtMuskel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMuskel.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMuskel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtMuskel.BackGroundColor = System.Drawing.Color.Empty
        Me.txtMuskel.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtMuskel.ButtonImageUser = Nothing
        Me.txtMuskel.ButtonTabStop = False
        Me.txtMuskel.ButtonToolTip = ""
        Me.txtMuskel.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtMuskel.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtMuskel.ContextMenuInt = Nothing
        Me.txtMuskel.DisplayMember = ""
        Me.txtMuskel.DisplayText = ""
        Me.txtMuskel.DropDownWidth = 80
        Me.txtMuskel.EingabeToolTip = ""
        Me.txtMuskel.Einheit = "Label1"
        Me.txtMuskel.EinheitWidth = 30
        Me.txtMuskel.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtMuskel.FileDialog_FilterIndex = 1
        Me.txtMuskel.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtMuskel.FileDialog_ShowNewFolderButton = True
        Me.txtMuskel.ForeColor = System.Drawing.Color.Coral
        Me.txtMuskel.IsButtonEnabled = True
        Me.txtMuskel.IsButtonVisible = False
        Me.txtMuskel.IsCheckForDistinctValues = True
        Me.txtMuskel.IsCheckForListItems = False
        Me.txtMuskel.IsDisableEvents = False
        Me.txtMuskel.IsEinheitVisible = False
        Me.txtMuskel.IsLabelBold = False
        Me.txtMuskel.IsLabelVisible = True
        Me.txtMuskel.IsMultiLine = False
        Me.txtMuskel.IsReadOnly = False
        Me.txtMuskel.IsShowActiveBackColor = False
        Me.txtMuskel.IsShowReadOnlyBackColor = True
        Me.txtMuskel.IsSorted = True
        Me.txtMuskel.IsUseAdjustWidthComboBox = True
        Me.txtMuskel.Label = "Muskel"
        Me.txtMuskel.LabelWidth = 125
        Me.txtMuskel.Location = New System.Drawing.Point(11, 103)
        Me.txtMuskel.Margin = New System.Windows.Forms.Padding(1)
        Me.txtMuskel.MaxLength = 0
        Me.txtMuskel.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtMuskel.Name = "txtMuskel"
        Me.txtMuskel.OLEDBConnection = Nothing
        Me.txtMuskel.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtMuskel.SelectOnFocus = True
        Me.txtMuskel.SelectSQL = ""
        Me.txtMuskel.Size = New System.Drawing.Size(287, 21)
        Me.txtMuskel.TabIndex = 4
        Me.txtMuskel.TagExt = Nothing
        Me.txtMuskel.TextActiveBackColor = System.Drawing.Color.White
        Me.txtMuskel.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtMuskel.TextBackColor = System.Drawing.Color.White
        Me.txtMuskel.TextBorderColor = Nothing
        Me.txtMuskel.TextColor = System.Drawing.Color.Black
        Me.txtMuskel.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtMuskel.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtMuskel.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtMuskel.Value = ""
        Me.txtMuskel.ValueMember = ""
        '
        'frmEditBeobachtung
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1001, 656)
        Me.Controls.Add(Me.cmdCarryOnWiederfund)
        Me.Controls.Add(Me.cmdCarryOnAusland)
        Me.Controls.Add(Me.cmdCarryOnHeimat)
        Me.Controls.Add(Me.PanelMain)
        Me.Controls.Add(Me.StatusStrip)
        Me.Controls.Add(Me.FormFooter)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "frmEditBeobachtung"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Wiederfund erfassen"
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMain.ResumeLayout(False)
        CType(Me.SplitterLeft.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterLeft.Panel1.ResumeLayout(False)
        CType(Me.SplitterLeft.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterLeft.Panel2.ResumeLayout(False)
        CType(Me.SplitterLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterLeft.ResumeLayout(False)
        CType(Me.PanelDataBottomLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDataBottomLeft.ResumeLayout(False)
        CType(Me.Header_Alias.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Header_Alias.Panel.ResumeLayout(False)
        CType(Me.Header_Alias, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Header_Alias.ResumeLayout(False)
        CType(Me.GridGroupingControlAlias, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelDataMiddleLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDataMiddleLeft.ResumeLayout(False)
        CType(Me.Header_Ortsdaten.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Header_Ortsdaten.Panel.ResumeLayout(False)
        CType(Me.Header_Ortsdaten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Header_Ortsdaten.ResumeLayout(False)
        CType(Me.PanelDataTopLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDataTopLeft.ResumeLayout(False)
        CType(Me.Header_Allgemein.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Header_Allgemein.Panel.ResumeLayout(False)
        CType(Me.Header_Allgemein, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Header_Allgemein.ResumeLayout(False)
        CType(Me.SplitterRight.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterRight.Panel1.ResumeLayout(False)
        CType(Me.SplitterRight.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterRight.Panel2.ResumeLayout(False)
        CType(Me.SplitterRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterRight.ResumeLayout(False)
        CType(Me.PanelDataBottomMiddle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDataBottomMiddle.ResumeLayout(False)
        CType(Me.Header_Verweise.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Header_Verweise.Panel.ResumeLayout(False)
        CType(Me.Header_Verweise, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Header_Verweise.ResumeLayout(False)
        CType(Me.GridGroupingControlNestVerweise, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelDataMiddleMiddle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDataMiddleMiddle.ResumeLayout(False)
        CType(Me.Header_Status.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Header_Status.Panel.ResumeLayout(False)
        CType(Me.Header_Status, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Header_Status.ResumeLayout(False)
        CType(Me.PanelStatusB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelStatusB.ResumeLayout(False)
        CType(Me.PanelStatusW, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelStatusW.ResumeLayout(False)
        CType(Me.PanelDataTopMiddle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDataTopMiddle.ResumeLayout(False)
        CType(Me.Header_Art.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Header_Art.Panel.ResumeLayout(False)
        CType(Me.Header_Art, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Header_Art.ResumeLayout(False)
        CType(Me.PanelDataBottomRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDataBottomRight.ResumeLayout(False)
        CType(Me.Header_Bemerkung.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Header_Bemerkung.Panel.ResumeLayout(False)
        CType(Me.Header_Bemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Header_Bemerkung.ResumeLayout(False)
        CType(Me.SplitterBemerkungen.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterBemerkungen.Panel1.ResumeLayout(False)
        CType(Me.SplitterBemerkungen.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterBemerkungen.Panel2.ResumeLayout(False)
        Me.SplitterBemerkungen.Panel2.PerformLayout()
        CType(Me.SplitterBemerkungen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterBemerkungen.ResumeLayout(False)
        CType(Me.PanelDataMiddleRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDataMiddleRight.ResumeLayout(False)
        CType(Me.Header_Sonderkennzeichen.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Header_Sonderkennzeichen.Panel.ResumeLayout(False)
        CType(Me.Header_Sonderkennzeichen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Header_Sonderkennzeichen.ResumeLayout(False)
        CType(Me.PanelDataTopRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDataTopRight.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup2.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup2.Panel.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup2.ResumeLayout(False)
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

End Namespace
