' Fills and selects the drop-down filter text boxes of this form for one control per call. The
' caller passes the control and may pass a value to select; otherwise the matching ID is read from
' the _Beringung record, or from its Zusatz part. Each branch follows the same fixed order. First
' it picks the ID, then it builds or reuses the control's DataTable through
' _App.NetObjects.ComboBoxDatasets. Next it hands the ID to AddValue when ContainsValue reports it
' missing, and last it refreshes the control and assigns the ID. The branches share only the local
' column list and the local ID variable.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports ComponentFactory.Krypton.Toolkit

Namespace BatBase
Partial Public Class frmEditWiederfund
  Inherits KryptonForm

  ''' <summary>
  ''' Picks the branch by comparing Control against each text box with Is, so a match needs the very
  ''' same object. Two controls that merely look alike do not match. If Control is none of the
  ''' fifteen listed boxes, no branch runs and the method returns without touching any control. The
  ''' branches are separate If blocks rather than ElseIf, so each test is evaluated on every call.
  ''' SelectedValue defaults to an empty string, which means "use the value stored in _Beringung".
  ''' </summary>
  Private Sub CheckCombo(ByVal Control As Object, Optional ByVal SelectedValue As String = "")
    ' Holds the columns that AddDataTable receives as its last argument. Each branch clears it
    ' before adding, so the list holds only the current control's columns even though the variable
    ' is shared by all branches.
    Dim colds As New List(Of String)
    ' Holds the ID to select, as text. It is assigned only inside a matching branch and read only
    ' in that same branch.
    Dim sID As String

    ' Observer box: its ID is a GUID string taken from _Beringung.GUID_Beobachter rather than a
    ' number converted with CStr.
    If Control Is txtBeringer Then
      ' A blank or whitespace-only stored GUID is replaced by System.Guid.Empty formatted through
      ' clsGlobalFunctions.FormatGUID_Std. This way sID is never blank when it reaches
      ' ContainsValue, AddValue and Value.
      If _Beringung.GUID_Beobachter.Trim = "" Then
        sID = clsGlobalFunctions.FormatGUID_Std(System.Guid.Empty.ToString)
      Else
        sID = _Beringung.GUID_Beobachter
      End If
      ' A caller-supplied value overrides the stored one only if it is non-blank after trimming.
      ' With SelectedValue = "  ", Trim gives "", so the stored GUID is kept. With SelectedValue =
      ' " 7", Trim gives "7", so sID becomes " 7" with its untrimmed spaces, because only the test
      ' trims.
      If SelectedValue.Trim <> "" Then
        sID = SelectedValue
      End If
      ' The table is built when the box has none yet, or when InCache reports no cached Beobachter
      ' dataset. A box that already has a table is therefore rebuilt once that cache entry is
      ' gone. Or, unlike OrElse, evaluates both sides, so InCache is called even when DataTable is
      ' Nothing.
      If txtBeringer.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Beobachter) Then
        '---- Spalten soweit nötig festlegen
        colds.Clear()
        ' The single visible column is whatever DisplayMember returns for the Beobachter dataset
        ' type. That same name is passed again as the display member in AddDataTable.
        colds.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter))

        With Me.txtBeringer
          .Type = FilterTextBox.eType.DropDown
          ' The owner is the form's ParentForm, not the form itself.
          .OwnerForm = Me.ParentForm
          ' StdDataTable is called with the dataset type, True, 0, cID_Modul and two empty
          ' strings, and its result is cast to DataTable. DisplayMember and ValueMember for the
          ' same type tell the box which columns to show and which to use as the value.
          .AddDataTable(CType(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Beobachter, True, 0, cID_Modul, "", ""), System.Data.DataTable), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter), colds)
          .IsShowAllIfOnlyOneLeft = True
        End With
      Else
        ' When the table already exists and the dataset is cached, the existing table is kept and
        ' passed to ClearValues instead of being rebuilt. Both paths then reach the ContainsValue
        ' check below with a non-Nothing DataTable.
        _App.NetObjects.ComboBoxDatasets.ClearValues(txtBeringer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
      End If
      ' AddValue runs only when ContainsValue returns False for sID in this box's table and
      ' dataset type. A second call with the same ID therefore skips AddValue whenever
      ' ContainsValue reports the ID present.
      If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(CType(txtBeringer.DataTable, System.Data.DataTable), clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sID) Then
        _App.NetObjects.ComboBoxDatasets.AddValue(txtBeringer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sID)
      End If
      txtBeringer.Refresh()
      ' The ID is assigned last, after the table setup, the ContainsValue/AddValue step and
      ' Refresh have all run for this sID.
      txtBeringer.Value = sID
    End If
    ' Location box: works like the observer branch, but reads _Beringung.GUID_Ort and uses the
    ' BatBase_Beringungsorte dataset type. A blank GUID falls back to the formatted empty Guid in
    ' the same way.
    If Control Is txtOrt Then
      If _Beringung.GUID_Ort.Trim = "" Then
        sID = clsGlobalFunctions.FormatGUID_Std(System.Guid.Empty.ToString)
      Else
        sID = _Beringung.GUID_Ort
      End If
      If SelectedValue.Trim <> "" Then
        sID = SelectedValue
      End If

      ' As in the observer branch, this condition also checks InCache, here for
      ' BatBase_Beringungsorte. The branches from txtArt onward build their table only when
      ' DataTable is Nothing and never consult the cache.
      If txtOrt.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.BatBase_Beringungsorte) Then
        '---- Spalten soweit nötig festlegen
        colds.Clear()
        colds.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BatBase_Beringungsorte))

        With Me.txtOrt
          .Type = FilterTextBox.eType.DropDown
          .OwnerForm = Me.ParentForm
          .AddDataTable(CType(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.BatBase_Beringungsorte, True, 0, cID_Modul, "", ""), System.Data.DataTable), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BatBase_Beringungsorte), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.BatBase_Beringungsorte), colds)
          .IsShowAllIfOnlyOneLeft = True
        End With
      Else
        ' On the reuse path the existing txtOrt table goes to ClearValues with the location
        ' dataset type before the ID check.
        _App.NetObjects.ComboBoxDatasets.ClearValues(txtOrt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BatBase_Beringungsorte)
      End If
      If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(CType(txtOrt.DataTable, System.Data.DataTable), clsComboBoxDatasets.eComboDatasetTyp.BatBase_Beringungsorte, sID) Then
        _App.NetObjects.ComboBoxDatasets.AddValue(txtOrt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BatBase_Beringungsorte, sID)
      End If
      txtOrt.Refresh()
      txtOrt.Value = sID
    End If
    ' From here on the stored IDs are converted with CStr, with no blank-to-empty-Guid fallback.
    ' If _Beringung.ID_Art holds 12, sID is "12", unless a non-blank SelectedValue replaces it.
    If Control Is txtArt Then
      sID = CStr(_Beringung.ID_Art)
      If SelectedValue.Trim <> "" Then
        sID = SelectedValue
      End If
      ' Only a missing table triggers a build. Once txtArt has a table, every later call takes the
      ' ClearValues path, whatever state the Fledermaeuse dataset cache is in.
      If txtArt.DataTable Is Nothing Then
        '---- Spalten soweit nötig festlegen
        colds.Clear()
        ' Unlike every other branch, the visible columns are two fixed column names, not the
        ' DisplayMember of the dataset type. The display and value members passed to AddDataTable
        ' still come from the Fledermaeuse type.
        colds.Add("Art_User_Display")
        colds.Add("Art_Kuerzel_BatBase")

        With Me.txtArt
          .Type = FilterTextBox.eType.DropDown
          .OwnerForm = Me.ParentForm
          .AddDataTable(CType(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Fledermaeuse, True, 0, cID_Modul, "", ""), System.Data.DataTable), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Fledermaeuse), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Fledermaeuse), colds)
          .IsShowAllIfOnlyOneLeft = True
        End With
      Else
        _App.NetObjects.ComboBoxDatasets.ClearValues(txtArt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Fledermaeuse)
      End If
      If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(CType(txtArt.DataTable, System.Data.DataTable), clsComboBoxDatasets.eComboDatasetTyp.Fledermaeuse, sID) Then
        _App.NetObjects.ComboBoxDatasets.AddValue(txtArt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Fledermaeuse, sID)
      End If
      txtArt.Refresh()
      txtArt.Value = sID
    End If
    ' The sex value is read from _Beringung.Zusatz.Geschlecht rather than from a field directly on
    ' _Beringung. It is converted with CStr like the numeric IDs.
    If Control Is txtGeschlecht Then
      sID = CStr(_Beringung.Zusatz.Geschlecht)
      If SelectedValue.Trim <> "" Then
        sID = SelectedValue
      End If
      If txtGeschlecht.DataTable Is Nothing Then
        '---- Spalten soweit nötig festlegen
        colds.Clear()
        colds.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Geschlecht))

        With Me.txtGeschlecht
          .Type = FilterTextBox.eType.DropDown
          .OwnerForm = Me.ParentForm
          .AddDataTable(CType(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Geschlecht, True, 0, cID_Modul, "", ""), System.Data.DataTable), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Geschlecht), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Geschlecht), colds)
          .IsShowAllIfOnlyOneLeft = True
        End With
      Else
        ' Reuse path for txtGeschlecht: the existing table goes to ClearValues with the Geschlecht
        ' dataset type.
        _App.NetObjects.ComboBoxDatasets.ClearValues(txtGeschlecht.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Geschlecht)
      End If
      If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(CType(txtGeschlecht.DataTable, System.Data.DataTable), clsComboBoxDatasets.eComboDatasetTyp.Geschlecht, sID) Then
        _App.NetObjects.ComboBoxDatasets.AddValue(txtGeschlecht.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Geschlecht, sID)
      End If
      txtGeschlecht.Refresh()
      txtGeschlecht.Value = sID
    End If
    ' Age box: the ID comes from _Beringung.ID_Alter and is paired with the Alter dataset type.
    If Control Is txtAlter Then
      sID = CStr(_Beringung.ID_Alter)
      If SelectedValue.Trim <> "" Then
        sID = SelectedValue
      End If
      If txtAlter.DataTable Is Nothing Then
        '---- Spalten soweit nötig festlegen
        colds.Clear()
        colds.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Alter))

        With Me.txtAlter
          .Type = FilterTextBox.eType.DropDown
          .OwnerForm = Me.ParentForm
          .AddDataTable(CType(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Alter, True, 0, cID_Modul, "", ""), System.Data.DataTable), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Alter), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Alter), colds)
          .IsShowAllIfOnlyOneLeft = True
        End With
      Else
        _App.NetObjects.ComboBoxDatasets.ClearValues(txtAlter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Alter)
      End If
      If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(CType(txtAlter.DataTable, System.Data.DataTable), clsComboBoxDatasets.eComboDatasetTyp.Alter, sID) Then
        _App.NetObjects.ComboBoxDatasets.AddValue(txtAlter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Alter, sID)
      End If
      txtAlter.Refresh()
      txtAlter.Value = sID
    End If
    ' Reproduction box: the ID comes from _Beringung.ID_Reproduktion and is paired with the
    ' Reproduktion dataset type.
    If Control Is txtReproduktion Then
      sID = CStr(_Beringung.ID_Reproduktion)
      If SelectedValue.Trim <> "" Then
        sID = SelectedValue
      End If
      If txtReproduktion.DataTable Is Nothing Then
        '---- Spalten soweit nötig festlegen
        colds.Clear()
        colds.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Reproduktion))

        With Me.txtReproduktion
          .Type = FilterTextBox.eType.DropDown
          .OwnerForm = Me.ParentForm
          .AddDataTable(CType(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Reproduktion, True, 0, cID_Modul, "", ""), System.Data.DataTable), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Reproduktion), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Reproduktion), colds)
          .IsShowAllIfOnlyOneLeft = True
        End With
      Else
        _App.NetObjects.ComboBoxDatasets.ClearValues(txtReproduktion.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Reproduktion)
      End If
      If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(CType(txtReproduktion.DataTable, System.Data.DataTable), clsComboBoxDatasets.eComboDatasetTyp.Reproduktion, sID) Then
        _App.NetObjects.ComboBoxDatasets.AddValue(txtReproduktion.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Reproduktion, sID)
      End If
      txtReproduktion.Refresh()
      txtReproduktion.Value = sID
    End If
    ' Evidence-type box: the ID comes from _Beringung.ID_Nachweistyp and is paired with the
    ' Nachweistyp dataset type.
    If Control Is txtNachweistyp Then
      sID = CStr(_Beringung.ID_Nachweistyp)
      If SelectedValue.Trim <> "" Then
        sID = SelectedValue
      End If
      If txtNachweistyp.DataTable Is Nothing Then
        '---- Spalten soweit nötig festlegen
        colds.Clear()
        colds.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp))

        With Me.txtNachweistyp
          .Type = FilterTextBox.eType.DropDown
          .OwnerForm = Me.ParentForm
          .AddDataTable(CType(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp, True, 0, cID_Modul, "", ""), System.Data.DataTable), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp), colds)
          .IsShowAllIfOnlyOneLeft = True
        End With
      Else
        _App.NetObjects.ComboBoxDatasets.ClearValues(txtNachweistyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp)
      End If
      If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(CType(txtNachweistyp.DataTable, System.Data.DataTable), clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp, sID) Then
        _App.NetObjects.ComboBoxDatasets.AddValue(txtNachweistyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp, sID)
      End If
      txtNachweistyp.Refresh()
      txtNachweistyp.Value = sID
    End If
    ' The control is named txtQuartier, but both its stored ID (_Beringung.ID_Quartiertyp) and its
    ' dataset type (Quartiertyp) use the Quartiertyp name.
    If Control Is txtQuartier Then
      sID = CStr(_Beringung.ID_Quartiertyp)
      If SelectedValue.Trim <> "" Then
        sID = SelectedValue
      End If
      If txtQuartier.DataTable Is Nothing Then
        '---- Spalten soweit nötig festlegen
        colds.Clear()
        colds.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Quartiertyp))

        With Me.txtQuartier
          .Type = FilterTextBox.eType.DropDown
          .OwnerForm = Me.ParentForm
          .AddDataTable(CType(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Quartiertyp, True, 0, cID_Modul, "", ""), System.Data.DataTable), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Quartiertyp), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Quartiertyp), colds)
          .IsShowAllIfOnlyOneLeft = True
        End With
      Else
        _App.NetObjects.ComboBoxDatasets.ClearValues(txtQuartier.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Quartiertyp)
      End If
      If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(CType(txtQuartier.DataTable, System.Data.DataTable), clsComboBoxDatasets.eComboDatasetTyp.Quartiertyp, sID) Then
        _App.NetObjects.ComboBoxDatasets.AddValue(txtQuartier.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Quartiertyp, sID)
      End If
      txtQuartier.Refresh()
      txtQuartier.Value = sID
    End If
    ' Habitat box: the ID comes from _Beringung.ID_Habitat and is paired with the Habitat dataset
    ' type.
    If Control Is txtHabitat Then
      sID = CStr(_Beringung.ID_Habitat)
      If SelectedValue.Trim <> "" Then
        sID = SelectedValue
      End If
      If txtHabitat.DataTable Is Nothing Then
        '---- Spalten soweit nötig festlegen
        colds.Clear()
        colds.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Habitat))

        With Me.txtHabitat
          .Type = FilterTextBox.eType.DropDown
          .OwnerForm = Me.ParentForm
          .AddDataTable(CType(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Habitat, True, 0, cID_Modul, "", ""), System.Data.DataTable), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Habitat), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Habitat), colds)
          .IsShowAllIfOnlyOneLeft = True
        End With
      Else
        _App.NetObjects.ComboBoxDatasets.ClearValues(txtHabitat.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Habitat)
      End If
      If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(CType(txtHabitat.DataTable, System.Data.DataTable), clsComboBoxDatasets.eComboDatasetTyp.Habitat, sID) Then
        _App.NetObjects.ComboBoxDatasets.AddValue(txtHabitat.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Habitat, sID)
      End If
      txtHabitat.Refresh()
      txtHabitat.Value = sID
    End If
    ' The biotope ID, like sex, is read from _Beringung.Zusatz rather than from _Beringung itself.
    If Control Is txtBiotop Then
      sID = CStr(_Beringung.Zusatz.ID_Biotop)
      If SelectedValue.Trim <> "" Then
        sID = SelectedValue
      End If
      If txtBiotop.DataTable Is Nothing Then
        '---- Spalten soweit nötig festlegen
        colds.Clear()
        colds.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Biotop))

        With Me.txtBiotop
          .Type = FilterTextBox.eType.DropDown
          .OwnerForm = Me.ParentForm
          .AddDataTable(CType(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Biotop, True, 0, cID_Modul, "", ""), System.Data.DataTable), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Biotop), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Biotop), colds)
          .IsShowAllIfOnlyOneLeft = True
        End With
      Else
        _App.NetObjects.ComboBoxDatasets.ClearValues(txtBiotop.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Biotop)
      End If
      If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(CType(txtBiotop.DataTable, System.Data.DataTable), clsComboBoxDatasets.eComboDatasetTyp.Biotop, sID) Then
        _App.NetObjects.ComboBoxDatasets.AddValue(txtBiotop.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Biotop, sID)
      End If
      txtBiotop.Refresh()
      txtBiotop.Value = sID
    End If
    ' The control is named txtZustand, but its ID comes from _Beringung.ID_Verhalten and every
    ' ComboBoxDatasets call here uses the Verhalten dataset type. A change to this box must
    ' therefore keep those names paired.
    If Control Is txtZustand Then
      sID = CStr(_Beringung.ID_Verhalten)
      If SelectedValue.Trim <> "" Then
        sID = SelectedValue
      End If
      If txtZustand.DataTable Is Nothing Then
        '---- Spalten soweit nötig festlegen
        colds.Clear()
        colds.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Verhalten))

        With Me.txtZustand
          .Type = FilterTextBox.eType.DropDown
          .OwnerForm = Me.ParentForm
          .AddDataTable(CType(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Verhalten, True, 0, cID_Modul, "", ""), System.Data.DataTable), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Verhalten), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Verhalten), colds)
          .IsShowAllIfOnlyOneLeft = True
        End With
      Else
        _App.NetObjects.ComboBoxDatasets.ClearValues(txtZustand.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verhalten)
      End If
      If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(CType(txtZustand.DataTable, System.Data.DataTable), clsComboBoxDatasets.eComboDatasetTyp.Verhalten, sID) Then
        _App.NetObjects.ComboBoxDatasets.AddValue(txtZustand.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verhalten, sID)
      End If
      txtZustand.Refresh()
      txtZustand.Value = sID
    End If
    ' Injury box: the ID comes from _Beringung.Zusatz.ID_Verletzung and is paired with the
    ' Verletzung dataset type.
    If Control Is txtVerletzung Then
      sID = CStr(_Beringung.Zusatz.ID_Verletzung)
      If SelectedValue.Trim <> "" Then
        sID = SelectedValue
      End If
      If txtVerletzung.DataTable Is Nothing Then
        '---- Spalten soweit nötig festlegen
        colds.Clear()
        colds.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Verletzung))

        With Me.txtVerletzung
          .Type = FilterTextBox.eType.DropDown
          .OwnerForm = Me.ParentForm
          .AddDataTable(CType(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Verletzung, True, 0, cID_Modul, "", ""), System.Data.DataTable), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Verletzung), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Verletzung), colds)
          .IsShowAllIfOnlyOneLeft = True
        End With
      Else
        _App.NetObjects.ComboBoxDatasets.ClearValues(txtVerletzung.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verletzung)
      End If
      If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(CType(txtVerletzung.DataTable, System.Data.DataTable), clsComboBoxDatasets.eComboDatasetTyp.Verletzung, sID) Then
        _App.NetObjects.ComboBoxDatasets.AddValue(txtVerletzung.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verletzung, sID)
      End If
      txtVerletzung.Refresh()
      txtVerletzung.Value = sID
    End If
    ' Body-side box: the ID comes from _Beringung.Zusatz.ID_Koerperseite and is paired with the
    ' Koerperseite dataset type.
    If Control Is txtKoerperseite Then
      sID = CStr(_Beringung.Zusatz.ID_Koerperseite)
      If SelectedValue.Trim <> "" Then
        sID = SelectedValue
      End If
      If txtKoerperseite.DataTable Is Nothing Then
        '---- Spalten soweit nötig festlegen
        colds.Clear()
        colds.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Koerperseite))

        With Me.txtKoerperseite
          .Type = FilterTextBox.eType.DropDown
          .OwnerForm = Me.ParentForm
          .AddDataTable(CType(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Koerperseite, True, 0, cID_Modul, "", ""), System.Data.DataTable), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Koerperseite), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Koerperseite), colds)
          .IsShowAllIfOnlyOneLeft = True
        End With
      Else
        _App.NetObjects.ComboBoxDatasets.ClearValues(txtKoerperseite.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Koerperseite)
      End If
      If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(CType(txtKoerperseite.DataTable, System.Data.DataTable), clsComboBoxDatasets.eComboDatasetTyp.Koerperseite, sID) Then
        _App.NetObjects.ComboBoxDatasets.AddValue(txtKoerperseite.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Koerperseite, sID)
      End If
      txtKoerperseite.Refresh()
      txtKoerperseite.Value = sID
    End If
    ' This box's ID comes from _Beringung.Zusatz.ID_AktuellerZustand. It is separate from
    ' txtZustand, which reads ID_Verhalten.
    If Control Is txtAktuellerZustand Then
      sID = CStr(_Beringung.Zusatz.ID_AktuellerZustand)
      If SelectedValue.Trim <> "" Then
        sID = SelectedValue
      End If
      If txtAktuellerZustand.DataTable Is Nothing Then
        '---- Spalten soweit nötig festlegen
        colds.Clear()
        colds.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.AktuellerZustand))

        With Me.txtAktuellerZustand
          .Type = FilterTextBox.eType.DropDown
          .OwnerForm = Me.ParentForm
          .AddDataTable(CType(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.AktuellerZustand, True, 0, cID_Modul, "", ""), System.Data.DataTable), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.AktuellerZustand), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.AktuellerZustand), colds)
          .IsShowAllIfOnlyOneLeft = True
        End With
      Else
        _App.NetObjects.ComboBoxDatasets.ClearValues(txtAktuellerZustand.DataTable, clsComboBoxDatasets.eComboDatasetTyp.AktuellerZustand)
      End If
      If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(CType(txtAktuellerZustand.DataTable, System.Data.DataTable), clsComboBoxDatasets.eComboDatasetTyp.AktuellerZustand, sID) Then
        _App.NetObjects.ComboBoxDatasets.AddValue(txtAktuellerZustand.DataTable, clsComboBoxDatasets.eComboDatasetTyp.AktuellerZustand, sID)
      End If
      txtAktuellerZustand.Refresh()
      txtAktuellerZustand.Value = sID
    End If
    ' Last branch: the ID comes from _Beringung.Zusatz.ID_UnklareMeldung. A control that reaches
    ' this point without matching any branch leaves the method with no changes.
    If Control Is txtUnklareMeldung Then
      sID = CStr(_Beringung.Zusatz.ID_UnklareMeldung)
      If SelectedValue.Trim <> "" Then
        sID = SelectedValue
      End If
      If txtUnklareMeldung.DataTable Is Nothing Then
        '---- Spalten soweit nötig festlegen
        colds.Clear()
        colds.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.UnklareMeldung))

        With Me.txtUnklareMeldung
          .Type = FilterTextBox.eType.DropDown
          .OwnerForm = Me.ParentForm
          .AddDataTable(CType(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.UnklareMeldung, True, 0, cID_Modul, "", ""), System.Data.DataTable), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.UnklareMeldung), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.UnklareMeldung), colds)
          .IsShowAllIfOnlyOneLeft = True
        End With
      Else
        _App.NetObjects.ComboBoxDatasets.ClearValues(txtUnklareMeldung.DataTable, clsComboBoxDatasets.eComboDatasetTyp.UnklareMeldung)
      End If
      If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(CType(txtUnklareMeldung.DataTable, System.Data.DataTable), clsComboBoxDatasets.eComboDatasetTyp.UnklareMeldung, sID) Then
        _App.NetObjects.ComboBoxDatasets.AddValue(txtUnklareMeldung.DataTable, clsComboBoxDatasets.eComboDatasetTyp.UnklareMeldung, sID)
      End If
      txtUnklareMeldung.Refresh()
      ' As in every branch, Value is set only after Refresh, and with the same sID that was
      ' checked and possibly passed to AddValue.
      txtUnklareMeldung.Value = sID
    End If
  End Sub
End Class
End Namespace
