' Shared layout helpers for the FFH dialogs; the private constructor stops the class from being
' instantiated. One helper strips border, caption, indents and padding from a group. Another
' replaces each check box shown in a layout with a Ja/Nein combo at the same place and keeps the
' two controls in sync. The third gives every visible caption in a set of layouts one common
' width: the widest measured text, or a minimum if that is larger.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout

Namespace DevEx
   Friend NotInheritable Class clsFFHDialogDarstellung
      Private Sub New()
      End Sub

      Friend Shared Sub GruppeOhneRahmen(oGruppe As LayoutControlGroup)
         oGruppe.GroupBordersVisible = False
         oGruppe.TextVisible = False
         oGruppe.EnableIndentsWithoutBorders = DefaultBoolean.False
         oGruppe.Padding = New DevExpress.XtraLayout.Utils.Padding(0)
      End Sub

      Friend Shared Sub HaekchenAlsJaNein(oLayout As LayoutControl)
         ' Only items placed in the layout (those with a parent) are used. The list is copied
         ' first because adding the combos changes oLayout.Items during the loop.
         Dim aItems = oLayout.Items.OfType(Of LayoutControlItem).Where(Function(o) o.Parent IsNot Nothing AndAlso TypeOf o.Control Is CheckEdit).ToList
         If aItems.Count = 0 Then Return

         ' Batches all insertions into one layout pass; the Finally block makes EndUpdate run even
         ' if a step throws.
         oLayout.BeginUpdate()
         Try
            For Each li In aItems
               Dim oChk = CType(li.Control, CheckEdit)
               Dim cTitel = oChk.Properties.Caption
               ' If the check box has no accessible name, the caption without mnemonic ampersands
               ' is used instead, so "&Aktiv" becomes "Aktiv".
               Dim cbo = New DevExpress.XtraEditors.ComboBoxEdit() With
                  {.Name = "cbo" & oChk.Name,
                  .AccessibleName = If(String.IsNullOrEmpty(oChk.AccessibleName), cTitel.Replace("&", ""), oChk.AccessibleName),
                  .AccessibleDescription = oChk.AccessibleDescription,
                  .StyleController = oLayout,
                  .Enabled = oChk.Enabled}


               Dim liNew As LayoutControlItem
               cbo.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
               cbo.Properties.Items.AddRange(New Object() {"Ja", "Nein"})
               ' Index 0 is Ja and means checked; index 1 is Nein.
               cbo.SelectedIndex = If(oChk.Checked, 0, 1)
               ' Both sync handlers assign only when the value differs, so a change on one side
               ' updates the other once and does not bounce back.
               AddHandler cbo.SelectedIndexChanged, Sub(sender As Object, e As EventArgs)
                                                       ' Index -1 means nothing is selected and leaves the
                                                       ' check box unchanged.
                                                       If cbo.SelectedIndex < 0 Then Return
                                                       Dim nValue = cbo.SelectedIndex = 0
                                                       If oChk.Checked = nValue Then Return
                                                       oChk.Checked = nValue
                                                    End Sub
               AddHandler oChk.CheckedChanged, Sub(sender As Object, e As EventArgs)
                                                  Dim nNeu = If(oChk.Checked, 0, 1)
                                                  If cbo.SelectedIndex = nNeu Then Return
                                                  cbo.SelectedIndex = nNeu
                                               End Sub
               AddHandler oChk.EnabledChanged, Sub(sender As Object, e As EventArgs)
                                                  cbo.Enabled = oChk.Enabled
                                               End Sub

               ' The combo gets the check box's caption and is inserted above it; in a table group
               ' it also takes over the same cell and spans.
               liNew = CType(li.Parent, LayoutControlGroup).AddItem(cTitel, cbo, li, DevExpress.XtraLayout.Utils.InsertType.Top)
               liNew.Name = "item" & cbo.Name
               If liNew.Parent.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Table Then
                  liNew.OptionsTableLayoutItem.RowIndex = li.OptionsTableLayoutItem.RowIndex
                  liNew.OptionsTableLayoutItem.ColumnIndex = li.OptionsTableLayoutItem.ColumnIndex
                  liNew.OptionsTableLayoutItem.RowSpan = li.OptionsTableLayoutItem.RowSpan
                  liNew.OptionsTableLayoutItem.ColumnSpan = li.OptionsTableLayoutItem.ColumnSpan
               End If

               ' The check box stays alive and keeps the value, but it moves to the customization
               ' list, so only the combo is shown.
               li.HideToCustomization()
            Next
         Finally
            oLayout.EndUpdate()
         End Try
      End Sub

      Friend Shared Sub BeschriftungenAngleichen(oLayouts As IEnumerable(Of LayoutControl), nMindestbreite As Integer)
         ' Starting at the minimum keeps captions from getting narrower than nMindestbreite. For
         ' example, a minimum of 100 with texts of 80 and 130 pixels gives 130 for all.
         Dim nBreite = nMindestbreite
         Dim aItems As New List(Of KeyValuePair(Of LayoutControlItem, Integer))
         '
         '  1. Breite und Höhe aller sichtbaren Beschriftungen ermitteln
         '     höchste Beschriftungsbreite ermitteln
         '
         For Each oLayout In oLayouts
            For Each li In oLayout.Items.OfType(Of LayoutControlItem)
               If li.Parent Is Nothing OrElse Not li.TextVisible OrElse String.IsNullOrEmpty(li.Text) Then Continue For
               aItems.Add(New KeyValuePair(Of LayoutControlItem, Integer)(li, oLayout.Font.Height))
               nBreite = Math.Max(nBreite, System.Windows.Forms.TextRenderer.MeasureText(li.Text, oLayout.Font).Width)
            Next
         Next
         '
         '  2. Beschriftungen auf ermittelte Breite setzen
         '
         For Each liNew In aItems
            Dim liTextBox As LayoutControlItem = liNew.Key
            ' Height is the larger of the current caption height and the owning layout's font
            ' height.
            Dim nHoehe = Math.Max(liTextBox.TextSize.Height, liNew.Value)

            ' CustomSize makes the assigned TextSize take effect instead of automatic sizing.
            liTextBox.TextAlignMode = TextAlignModeItem.CustomSize
            liTextBox.TextSize = New Size(nBreite, nHoehe)
         Next
      End Sub

   End Class
End Namespace
