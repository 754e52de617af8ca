' Adds a checked combo of four rating categories to the inherited analysis options and keeps the
' user's choice in an application setting. The constructor creates the items with values 4, 1, 2
' and 3, all checked, and places the combo below the end-year item. LoadData runs the base load
' first, then restores the checks from the stored comma list, which defaults to all four. After
' that, every change to the combo is written back by the change handler. LoadData detaches that
' handler while it restores, so the restore itself is not saved.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout
Imports DevExpress.Utils
Imports System.ComponentModel

Namespace DevEx
   Public Class FFH_Analysis_11
      Inherits FFH_Analysis_2
#Region "Member"
      ''' <summary>
      ''' Setting key under the application title; its value is the comma list built from Gruppen.
      ''' </summary>
      Private Const cRegistryGruppen = "FFH_Analysis_11_Gruppen"
      Private ReadOnly cboBewertungen As New DevExpress.XtraEditors.CheckedComboBoxEdit

#End Region

      Public Sub New()
         MyBase.New()

         '
         'cboBewertungen
         '
         cboBewertungen.Name = "cboBewertungen"
         cboBewertungen.AccessibleName = "Bewertungen"
         cboBewertungen.AccessibleDescription = "Wählt die Bewertungen, deren Verlauf je ein eigenes Diagramm zeigt."
         cboBewertungen.StyleController = Me.LayoutMain
         cboBewertungen.Properties.SelectAllItemCaption = "Alle auswählen"
         cboBewertungen.Properties.Items.Add(4,
                                             "Gesamtbewertung",
                                             System.Windows.Forms.CheckState.Checked, True)
         cboBewertungen.Properties.Items.Add(1,
                                             "Zustand der Population",
                                             System.Windows.Forms.CheckState.Checked, True)
         cboBewertungen.Properties.Items.Add(2,
                                             "Habitatqualität",
                                             System.Windows.Forms.CheckState.Checked, True)
         cboBewertungen.Properties.Items.Add(3,
                                             "Beeinträchtigungen",
                                             System.Windows.Forms.CheckState.Checked, True)
         ' The combo is inserted directly below itemEndJahr, which already exists because
         ' MyBase.New has run.
         Dim li = grpOptionen.AddItem("&Bewertungen", cboBewertungen, Me.itemEndJahr, DevExpress.XtraLayout.Utils.InsertType.Bottom)
         li.Name = "itemBewertungen"
         AddHandler cboBewertungen.EditValueChanged, AddressOf Bewertungen_EditValueChanged
      End Sub

#Region "Properties"
      <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
      Public ReadOnly Property Gruppen As List(Of Integer)
         Get
            ' Returns the values of the checked items in item order, not in the order they were
            ' checked. With everything checked this gives 4,1,2,3, the same as the default
            ' setting.
            Return cboBewertungen.Properties.Items.Cast(Of DevExpress.XtraEditors.Controls.CheckedListBoxItem).Where(Function(o) o.CheckState = System.Windows.Forms.CheckState.Checked).Select(Function(o) CInt(o.Value)).ToList
         End Get
      End Property
#End Region

#Region "Methoden"
      Public Shadows Sub LoadData()
         Dim vNumStr As String

         MyBase.LoadData()

         vNumStr = Application.NetObjects.Registry.Get34uAppSetting(Application.Version.AppTitle, cRegistryGruppen, "4,1,2,3")
         Dim aNummern = vNumStr.Split({","c}, StringSplitOptions.None)

         ' Detached so that restoring the checks does not save a half-restored selection back to
         ' the setting.
         RemoveHandler cboBewertungen.EditValueChanged, AddressOf Bewertungen_EditValueChanged
         For Each o As DevExpress.XtraEditors.Controls.CheckedListBoxItem In cboBewertungen.Properties.Items
            ' Each item value is matched as text, so a stored "4,2" checks Gesamtbewertung and
            ' Habitatqualität and unchecks the rest; entries that match no value are ignored.
            o.CheckState = If(aNummern.Contains(CStr(o.Value)), CheckState.Checked, CheckState.Unchecked)
         Next


         ' Rebuilds the edit value from the new checks while the handler is still detached.
         cboBewertungen.RefreshEditValue()
         AddHandler cboBewertungen.EditValueChanged, AddressOf Bewertungen_EditValueChanged
      End Sub

#End Region

#Region "Ereignisse"

      Private Sub Bewertungen_EditValueChanged(sender As Object, e As EventArgs)
         If Application Is Nothing Then Return
         Application.NetObjects.Registry.Save34uAppSetting(Application.Version.AppTitle, cRegistryGruppen, String.Join(",", Gruppen))
      End Sub

#End Region

   End Class

End Namespace
