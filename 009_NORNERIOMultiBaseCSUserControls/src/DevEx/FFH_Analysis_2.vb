' A user control for choosing a species, a start period, an end period and a set of checked
' locations, and for passing each choice on to the List_Orte control, which then reloads.
' Application must be set before LoadData runs, because LoadData and the change handlers work
' through _App. LoadData fills the species dropdown and both period combos, then restores the
' saved periods. _IsLoading stays set during this so the combo handlers do not fire early. Later
' period changes are saved to the registry and make List_Orte reload.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.XtraEditors
Imports NORNERIO.Standard.RessourcenFiles

Namespace DevEx
Public Class FFH_Analysis_2
   Private _App As clsApplication = Nothing
   ''' <summary>
   ''' While True, the period combo handlers return at once, so LoadData can fill and set the combos
   ''' without saving settings or reloading List_Orte.
   ''' </summary>
   Private _IsLoading As Boolean = False
   Private _Mode As clsEnums.eFFHMode = clsEnums.eFFHMode.FFHMonitoring

   <ComponentModel.Browsable(False), ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)> _
   Public Property Application() As clsApplication

      Get
         Return _App
      End Get

      Set(ByVal Value As clsApplication)
         ' A Nothing value is ignored, so the control keeps its previous application object.
         If Value Is Nothing = True Then Exit Property
         _App = Value

         cmdCheckAll.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.iNEUICHECKER)
         cmdCheckNone.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.iNEUNUNGICHECKER)

         ' UserControl unterstellen ...
         List_Orte.Application = _App
         List_Orte.Mode = _Mode

      End Set

   End Property

   Public Property Mode() As clsEnums.eFFHMode

      Get
         Return _Mode
      End Get

      Set(Value As clsEnums.eFFHMode)
         _Mode = Value
         List_Orte.Mode = _Mode
         ' Every mode change reloads the location list straight away.
         List_Orte.ReloadData()
      End Set

   End Property

   Public Property StartJahr() As Integer
      Get

         ' Returns 0 while the combo holds no numeric value, for example before LoadData has
         ' filled it.
         If IsNumber(cboStartJahr.Value) = True Then
            Return CType(cboStartJahr.Value, Integer)
         Else
            Return 0
         End If

      End Get

      Set(Value As Integer)
         ' Values of 1752 or lower are ignored and leave the current selection unchanged.
         If Value > 1752 Then
            cboStartJahr.Value = Value.ToString
         End If
      End Set

   End Property

   Public Property EndJahr() As Integer
      Get

         If IsNumber(cboEndJahr.Value) = True Then
            Return CType(cboEndJahr.Value, Integer)
         Else
            Return 0
         End If

      End Get

      Set(Value As Integer)
         If Value > 1752 Then
            cboEndJahr.Value = Value.ToString
         End If
      End Set

   End Property

   Public ReadOnly Property ID_Art() As Integer
      Get
         ' Returns 0 when nothing numeric is selected, and LoadData uses that 0 to skip applying a
         ' species filter.
         If IsNumeric(txtArt.Value) = True Then
            Return txtArt.Value
         Else
            Return 0
         End If
      End Get
   End Property

   Public ReadOnly Property Orte() As List(Of String)
      Get
         Return List_Orte.Checked_Items
      End Get
   End Property

   Public Sub LoadData()

      Dim Start As Integer
      Dim StartJahr As Integer
      Dim EndJahr As Integer
      Dim MaxNumb As Integer

      _IsLoading = True

      ' Art ...
      CheckCombo(txtArt, ID_Art)

      ' Orte ...
      List_Orte.Application = _App
      List_Orte.ReloadData()

      ' Periods are numbered, and the combos list periods 3 through the period of the current
      ' year.
      MaxNumb = _App.NetObjects.Functions.GetFFHDataPeriodNumber(Now.Year)
      For n As Integer = 3 To MaxNumb
         StartJahr = _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(n)
         EndJahr = _App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(n)

         ' The item value is the period's end year, but the label shows both years plus one: a
         ' period from 2013 to 2018 is stored as 2018 and shown as "2014 - 2019".
         cboStartJahr.AddItem(EndJahr, (StartJahr + 1).ToString & " - " & (EndJahr + 1).ToString, "", Nothing)
         cboEndJahr.AddItem(EndJahr, (StartJahr + 1).ToString & " - " & (EndJahr + 1).ToString, "", Nothing)

         ' Start becomes the end year of the period containing today's year, or stays 0 if no
         ' period contains it; it is the default when nothing is saved.
         If StartJahr <= Year(Now) And EndJahr >= Year(Now) Then Start = EndJahr

      Next

      StartJahr = _App.NetObjects.Registry.Get34uAppSetting(Application.Version.AppTitle, "FFH_Analysis_2_Startjahr", Start)
      EndJahr = _App.NetObjects.Registry.Get34uAppSetting(Application.Version.AppTitle, "FFH_Analysis_2_Endjahr", Start)

      cboStartJahr.Value = StartJahr
      cboEndJahr.Value = EndJahr

      ' These are set directly because the ValueChanged handlers are suppressed while _IsLoading
      ' is True.
      List_Orte.EndJahr = CType(cboEndJahr.Value, Integer)
      List_Orte.StartJahr = CType(cboStartJahr.Value, Integer)
      _IsLoading = False

      ' Applies the restored species to List_Orte and reloads it, now that loading is finished.
      If ID_Art > 0 Then
         txtArt_ValueChanged(txtArt)
      End If


   End Sub

   ''' <summary>
   ''' Acts only on txtArt and ignores any other control; it does nothing until an application is
   ''' set.
   ''' </summary>
   Private Sub CheckCombo(Control As Object, sValue As String)

      Dim Fields As New List(Of String)
      Dim DisplayMember As String = ""
      Dim ValueMember As String = ""
      Dim Filter As String = ""

      If _App Is Nothing = True Then Exit Sub

      If Control Is txtArt Then
         DisplayMember = "Art_User_Display"

         If sValue.Trim = "" Then sValue = "0"

         ' The dropdown table is rebuilt when none exists or the species dataset is not cached;
         ' otherwise the existing table's values are cleared.
         If txtArt.DataTable Is Nothing = True Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.FFHArten) = False Then

            Fields.Clear()
            Fields.Add(DisplayMember)

            Filter = _App.NetObjects.Functions.GetFFHIDsArtInSQL(Application)
            ' An empty ID list adds no filter, so every species is loaded.
            If Filter.Trim <> "" Then Filter = "ID_Art IN (" & Filter & ")"

            With txtArt
               .Type = FilterTextBox.eType.DropDown
               .OwnerForm = ParentForm
               .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.FFHArten, True, 0, clsEnums.eAddInType.Unbekannt, Filter, ""), DisplayMember, _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.FFHArten), Fields)
            End With

         Else

            Fields.Clear()
            Fields.Add(DisplayMember)
            txtArt.VisibleColumns = Fields

            With txtArt
               _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.FFHArten)
            End With
         End If

         If txtArt.DisplayMember <> DisplayMember Then txtArt.DisplayMember = DisplayMember

         With txtArt
            If .MustRefresh Then .Refresh()
            ' The value is assigned last, after the data table and display member are in place.
            .Value = sValue
         End With

      End If

   End Sub

   Private Sub txtEndJahr_ValueChanged() Handles cboEndJahr.ValueChanged
      If _IsLoading = True Then Exit Sub

      ' Non-numeric values are neither saved nor passed to List_Orte.
      If IsNumber(cboEndJahr.Value) = True Then
         _App.NetObjects.Registry.Save34uAppSetting(Application.Version.AppTitle, "FFH_Analysis_2_Endjahr", cboEndJahr.Value)
         List_Orte.EndJahr = CType(cboEndJahr.Value, Integer)
         List_Orte.ReloadData()
      End If
   End Sub

   Private Sub txtStartJahr_ValueChanged() Handles cboStartJahr.ValueChanged
      If _IsLoading = True Then Exit Sub

      If IsNumber(cboStartJahr.Value) = True Then
         _App.NetObjects.Registry.Save34uAppSetting(Application.Version.AppTitle, "FFH_Analysis_2_Startjahr", cboStartJahr.Value)
         List_Orte.StartJahr = CType(cboStartJahr.Value, Integer)
         List_Orte.ReloadData()
      End If

   End Sub

   Private Sub cmdCheckAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCheckAll.Click
      List_Orte.CheckAll()
   End Sub

   Private Sub cmdCheckNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCheckNone.Click
      List_Orte.CheckNone()
   End Sub

   ''' <summary>
   ''' Friend access lets LoadData call this handler directly; it is not blocked by _IsLoading.
   ''' </summary>
   Friend Sub txtArt_ValueChanged(Sender As Object) Handles txtArt.ValueChanged
      List_Orte.FFH_IDArt = ID_Art
      List_Orte.ReloadData()
   End Sub

End Class
End Namespace
