' Adds a checked combo box of four assessment groups to the options layout, below the end-year
' item, and keeps its selection in an application setting. The constructor builds the box and
' attaches the change handler. LoadData runs the base load, then restores the checks from the
' stored comma-separated value list. Each later change writes the current Gruppen list back as a
' comma-separated string.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout
Imports DevExpress.XtraEditors.Controls

Namespace DevEx
Partial Public Class FFHLRT_Analysis_11

  ''' <summary>
  ''' The setting key is built from the class name, so it follows a rename of the class.
  ''' </summary>
  Private Const cRegistryGruppen As String = NameOf(FFHLRT_Analysis_11) & "_Gruppen"

#Region "Component Designer generated code"

  Public Sub New()
    cboBewertungen = New CheckedComboBoxEdit()

    cboBewertungen.Name = NameOf(cboBewertungen)
    cboBewertungen.AccessibleName = "Bewertungen"
    cboBewertungen.AccessibleDescription = "Wählt die Bewertungen, deren Verlauf je ein eigenes Diagramm zeigt."
    cboBewertungen.StyleController = LayoutMain
    cboBewertungen.Properties.SelectAllItemCaption = "Alle auswählen"
    ' The item values 4, 1, 2 and 3 are what Gruppen returns and what gets stored; value 4 is
    ' listed first.
    cboBewertungen.Properties.Items.Add(4, "Gesamtbewertung", CheckState.Checked, True)
    cboBewertungen.Properties.Items.Add(1, "Habitatstrukturen", CheckState.Checked, True)
    cboBewertungen.Properties.Items.Add(2, "Arteninventar", CheckState.Checked, True)
    cboBewertungen.Properties.Items.Add(3, "Beeinträchtigungen", CheckState.Checked, True)

    Dim itemBewertungen As LayoutControlItem = grpOptionen.AddItem("&Bewertungen", cboBewertungen, itemEndJahr, DevExpress.XtraLayout.Utils.InsertType.Bottom)
    itemBewertungen.Name = NameOf(itemBewertungen)

    AddHandler cboBewertungen.EditValueChanged, AddressOf Bewertungen_EditValueChanged
  End Sub

#End Region

  <System.ComponentModel.Browsable(False)>
  <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
  <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
  Public ReadOnly Property Gruppen As Generic.List(Of Integer)
    Get
      ' Takes only fully checked items, in list order, so checking Habitatstrukturen and
      ' Arteninventar gives {1, 2}.
      Return cboBewertungen.Properties.Items.Cast(Of DevExpress.XtraEditors.Controls.CheckedListBoxItem).Where(Function(o) o.CheckState = CheckState.Checked).Select(Function(o) CInt(CType(o, DevExpress.XtraEditors.Controls.ListBoxItem).Value)).ToList
    End Get
  End Property

  Public Overloads Sub LoadData()
    MyBase.LoadData()

    ' With nothing stored, the default "4,1,2,3" checks all four items.
    Dim cSavedGruppen As String = Application.NetObjects.Registry.Get34uAppSetting(Application.Version.AppTitle, cRegistryGruppen, "4,1,2,3")
    Dim items = cSavedGruppen.Split(","c)

    ' Detached while restoring so that setting the checks does not save them straight back.
    RemoveHandler cboBewertungen.EditValueChanged, AddressOf Bewertungen_EditValueChanged
    For Each loItem As DevExpress.XtraEditors.Controls.CheckedListBoxItem In cboBewertungen.Properties.Items
      ' Compares exact strings, so a stored "4,2" checks items 4 and 2 and unchecks 1 and 3.
      loItem.CheckState = If(items.Contains(CStr(CType(loItem, DevExpress.XtraEditors.Controls.ListBoxItem).Value)), CheckState.Checked, CheckState.Unchecked)
    Next
    ' Pushes the new check states into the edit value so the shown text matches them.
    cboBewertungen.RefreshEditValue()
    AddHandler cboBewertungen.EditValueChanged, AddressOf Bewertungen_EditValueChanged
  End Sub

  Private Sub Bewertungen_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    ' Without an Application there is no registry to write to, so the change is not kept.
    If Application Is Nothing Then Exit Sub
    Call Application.NetObjects.Registry.Save34uAppSetting(Application.Version.AppTitle, cRegistryGruppen, String.Join(",", Gruppen))
  End Sub
End Class
End Namespace
