' Binds the form's filter text boxes to cached lookup tables and puts a stored value into each
' box. CheckCombo compares the passed control by reference with each box and runs that box's
' block. Each block follows the same order: it drops the table if it is stale, loads it from
' ComboBoxDatasets if no usable table is left, adds sValue if the table lacks it, refreshes the
' box and then sets Value. The Tag of several boxes holds the settings the table was built for,
' and later calls compare against it. The species box also builds a filter clause from options,
' region and the new group selections, and sets the shared ComboBoxDatasets.ID_Parent before
' loading.
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.BaseClasses.clsSystem
Imports NORNERIO.MultiBaseCS.BaseClasses.clsConst
Imports NORNERIO.MultiBaseCS.BaseClasses.clsGlobals
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets
Imports NORNERIO.MultiBaseCS.BaseClasses.clsValueTable
Imports NORNERIO.MultiBaseCS.Tables.clsTables
Imports NORNERIO.MultiBaseCS.BaseClasses.clsAddinFunctions
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports System.Windows.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses

Partial Public Class frmEditGruppenbeobachtung
	Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "Private Methods"
	''' <summary>
	''' Each If block is independent and tests Control with Is, so a box that matches none of the
	''' fields is left untouched. Adding sValue before the Value assignment means the box's table
	''' holds a row for the stored value when it is set. The rebuild conditions use Or, so both
	''' sides are evaluated.
	''' </summary>
	Private Sub CheckCombo(ByVal Control As Object, ByVal sValue As String)
		' One list is shared by all blocks and cleared before each use, so it holds a single
		' column name when AddDataTable or VisibleColumns receives it.
		Dim lKeys As New System.Collections.Generic.List(Of String)
		Dim sOrder As String = ""
		Dim sWhere As StringBuilder
		Dim sBundesland As String = ""
		Dim eKategorieKey As eComboDatasetTyp
		Dim Key As String
		Dim iParentKategorie As Integer = 0
		Dim ID_Art As Guid
		If Control Is txtBestimmer Then
			' A blank value is replaced with the standard-formatted text of Guid.Empty, so later
			' calls get that text and not the blank string.
			If sValue.Trim = "" Then
				ID_Art = Guid.Empty
				sValue = FormatGUID_Std(ID_Art.ToString)
			End If
			' The table is rebuilt when the box has none yet or when the dataset type is not in
			' the cache. Otherwise the bound table is kept, and ClearValues is called on it before
			' the value check.
			If txtBestimmer.DataTable Is Nothing Or _
			   Not _App.NetObjects.ComboBoxDatasets.InCache(eComboDatasetTyp.ebestimm) Then
				lKeys.Clear()
				lKeys.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.ebestimm))
				With txtBestimmer
					.Type = Standard.Controls.FilterTextBox.eType.Cache
					.OwnerForm = ParentForm
					' The second argument is omitted and the observation's category is passed
					' third. Display member and value member come from the same dataset type.
					' lKeys names the display column as the one shown.
					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.ebestimm, , _Beobachtung.ID_Kategorie), _
		   _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.ebestimm), _
		   _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.ebestimm), lKeys)
					.IsShowAllIfOnlyOneLeft = True
				End With
			Else
				_App.NetObjects.ComboBoxDatasets.ClearValues(txtBestimmer.DataTable, eComboDatasetTyp.ebestimm)
			End If
			' The value is added to the table only when ContainsValue does not report it, so
			' repeated calls with the same value add nothing.
			If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBestimmer.DataTable, eComboDatasetTyp.ebestimm, sValue) Then
				_App.NetObjects.ComboBoxDatasets.AddValue(txtBestimmer.DataTable, eComboDatasetTyp.ebestimm, sValue)
			End If
			' Refresh runs only when the box reports MustRefresh, and it runs before Value is set
			' so the assignment sees the current rows.
			If txtBestimmer.MustRefresh Then txtBestimmer.Refresh()
			txtBestimmer.Value = sValue
		End If

		' The collection box repeats the pattern used for the identifier box, including the
		' replacement of a blank value; only the dataset type differs.
		If Control Is txtSammlung Then
			If sValue.Trim = "" Then
				ID_Art = Guid.Empty
				sValue = FormatGUID_Std(ID_Art.ToString)
			End If
			If txtSammlung.DataTable Is Nothing Or _
			   Not _App.NetObjects.ComboBoxDatasets.InCache(eComboDatasetTyp.eSammlung) Then
				lKeys.Clear()
				lKeys.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.eSammlung))
				With txtSammlung
					.Type = Standard.Controls.FilterTextBox.eType.Cache
					.OwnerForm = ParentForm
					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.eSammlung, , _Beobachtung.ID_Kategorie), _
		   _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.eSammlung), _
		   _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.eSammlung), lKeys)
					.IsShowAllIfOnlyOneLeft = True
				End With
			Else
				_App.NetObjects.ComboBoxDatasets.ClearValues(txtSammlung.DataTable, eComboDatasetTyp.eSammlung)
			End If
			If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtSammlung.DataTable, eComboDatasetTyp.eSammlung, sValue) Then
				_App.NetObjects.ComboBoxDatasets.AddValue(txtSammlung.DataTable, eComboDatasetTyp.eSammlung, sValue)
			End If
			If txtSammlung.MustRefresh Then txtSammlung.Refresh()
			txtSammlung.Value = sValue
		End If

		' The species dataset type depends on the category through GetArtenComboDatasetTyp. The
		' table is dropped when that type is not cached or HasChangedKey reports a change for it.
		If Control Is txtArt Then
			If Not _App.NetObjects.ComboBoxDatasets.InCache(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie)) _
		  Or _App.NetObjects.ComboBoxDatasets.HasChangedKey(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie)) _
	  Then txtArt.ClearDataTable()
			' The filter clause starts from the options' species-type clause, which may be empty,
			' and the region and group conditions are appended to it.
			sWhere = New StringBuilder
			sWhere.Append(Optionen.Options.ID_Artentyp_Where_Clause)
			If Optionen.Options.IsOnlyBundeslandArten Then
				' sBundesland is used only in Key below, so changing the region setting forces a
				' rebuild through the Tag comparison.
				sBundesland = CInt(_App.System.Bundesland).ToString
				' Example: region 5 adds "BL5=True", joined with " AND " when the option clause is
				' not empty, and sets sBundesland to "5".
				If sWhere.Length > 0 Then sWhere.Append(" AND ")
				sWhere.Append("BL" & CInt(_App.System.Bundesland) & "=True")
			Else
				' With the region option off, no region condition is added, and this fixed text
				' stands in the key where the region number would be.
				sBundesland = "20016"
			End If
			' For example, category 2, group 7, special group 0, region 5 and Artentyp bounds 1
			' and 3 give "2-7-0-5-1-3". The key is stored in Tag below and compared on the next
			' call.
			Key = _Beobachtung.ID_Kategorie & "-" & New_ID_Gruppe & "-" & New_ID_SpezielleGruppe & "-" & sBundesland & "-" & _App.Optionen.Options.Min_ID_Artentyp & "-" & _App.Optionen.Options.Max_ID_Artentyp

			If txtArt.DataTable IsNot Nothing Then
				' A table built under different category, group, region or type-range settings is
				' dropped, so the rebuild check below can load one with the current filter.
				If txtArt.Tag.ToString <> Key Then txtArt.ClearDataTable()
			End If
			' sOrder serves as the display member passed to AddDataTable and as the single visible
			' column, in both the rebuild and the reuse paths.
			sOrder = "Art_User_Display"
			' A selected group takes precedence over a special group. ID_Parent is set in all
			' three cases before StdDataTable is called below, so a value left over from an
			' earlier call is never carried into the load.
			If New_ID_Gruppe > 0 Then
				_App.NetObjects.ComboBoxDatasets.ID_Parent = 0
				' The group's category is read from tblArtengruppen and converted with CInt. It
				' offsets three ID_Art values that are always let through: category 4 gives
				' 9999994, 10000004 and 10000014.
				iParentKategorie = CInt(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Kategorie", "tblArtengruppen", _
		  "ID_Gruppe=" & New_ID_Gruppe, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True))
				' When a clause already exists, the OR is wrapped in parentheses so that it binds
				' inside the AND. For example, "X AND (ID_Gruppe=7 OR ID_Art IN (...))" keeps X
				' applying to every row.
				If sWhere.Length > 0 Then
					sWhere.Append(" AND (ID_Gruppe=" & New_ID_Gruppe & " OR ID_Art IN (" & (9999990 + iParentKategorie) & "," & (10000000 + iParentKategorie) & "," & (10000010 + iParentKategorie) & "))")
				Else
					sWhere.Append("ID_Gruppe=" & New_ID_Gruppe & " OR ID_Art IN (" & (9999990 + iParentKategorie) & "," & (10000000 + iParentKategorie) & "," & (10000010 + iParentKategorie) & ")")
				End If
				' In the group case the dataset type stays the category-based one, and only the
				' filter clause narrows it.
				eKategorieKey = _App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie)
			ElseIf New_ID_SpezielleGruppe > 0 Then
				_App.NetObjects.ComboBoxDatasets.ID_Parent = New_ID_SpezielleGruppe
				' The same category lookup is done against tblSpezielleArtengruppen, and ID_Parent
				' carries the special group ID into the load.
				iParentKategorie = CInt(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Kategorie", "tblSpezielleArtengruppen", _
		  "ID_SpezielleGruppe=" & New_ID_SpezielleGruppe, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True))
				If sWhere.Length > 0 Then
					' For a special group, rows are kept when Anzahl is above zero, not filtered
					' by group ID, along with the same three category-offset ID_Art values.
					sWhere.Append(" AND (Anzahl > 0 OR ID_Art IN (" & (9999990 + iParentKategorie) & "," & (10000000 + iParentKategorie) & "," & (10000010 + iParentKategorie) & "))")
				Else
					sWhere.Append("Anzahl > 0 OR ID_Art IN (" & (9999990 + iParentKategorie) & "," & (10000000 + iParentKategorie) & "," & (10000010 + iParentKategorie) & ")")
				End If
				' The special-group case uses its own fixed dataset type. The cache check below
				' therefore tests that type, while HasChangedKey still tests the category type.
				eKategorieKey = eComboDatasetTyp.eArtenFromSpekSpezGruppeUnGrupAbcd
			Else
				_App.NetObjects.ComboBoxDatasets.ID_Parent = 0
				eKategorieKey = _App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie)
			End If
			' The table is rebuilt when none is bound, when the chosen type is not cached, or when
			' the category type reports a changed key.
			If txtArt.DataTable Is Nothing Or _
			   Not _App.NetObjects.ComboBoxDatasets.InCache(eKategorieKey) Or _
			   _App.NetObjects.ComboBoxDatasets.HasChangedKey(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie)) Then
				lKeys.Clear()
				lKeys.Add(sOrder)
				With txtArt
					.Type = Standard.Controls.FilterTextBox.eType.Cache
					.OwnerForm = ParentForm
					' The built filter clause goes in as the fifth argument, and the display
					' member is sOrder, not the dataset's own DisplayMember.
					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eKategorieKey, , _Beobachtung.ID_Kategorie, , sWhere.ToString), _
					  sOrder, _
					  _App.NetObjects.ComboBoxDatasets.ValueMember(eKategorieKey), lKeys)
					.IsShowAllIfOnlyOneLeft = True
				End With
			Else
				' On reuse AddDataTable is not called, so the visible column list is set directly
				' from sOrder.
				lKeys.Clear()
				lKeys.Add(sOrder)
				txtArt.VisibleColumns = lKeys
				_App.NetObjects.ComboBoxDatasets.ClearValues(txtArt.DataTable, eKategorieKey)
			End If
			'Bei neuem Datatable oder neuer Sortierreihenfolge
			If txtArt.DisplayMember <> sOrder Then txtArt.DisplayMember = sOrder
			' The check uses eKategorieKey, so the value is tested against the same dataset type
			' the table was loaded or cleared with.
			If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtArt.DataTable, eKategorieKey, sValue) Then
				_App.NetObjects.ComboBoxDatasets.AddValue(txtArt.DataTable, eKategorieKey, sValue)
			End If
			With txtArt
				' Tag is written only after the table matches the current key, so the comparison
				' on the next call reflects what is loaded.
				.Tag = Key
				If .MustRefresh Then .Refresh()
				.Value = sValue
			End With
		End If

		' The evidence-type box keeps the category in Tag and compares it with CInt. The table is
		' dropped when the type is not cached or the category has changed.
		If Control Is txtNachweistyp Then
			If Not _App.NetObjects.ComboBoxDatasets.InCache(eComboDatasetTyp.eNachweistyp) Then txtNachweistyp.ClearDataTable()
			If txtNachweistyp.DataTable IsNot Nothing Then
				If CInt(txtNachweistyp.Tag) <> _Beobachtung.ID_Kategorie Then txtNachweistyp.ClearDataTable()
			End If
			If txtNachweistyp.DataTable Is Nothing Or _
			   Not _App.NetObjects.ComboBoxDatasets.InCache(eComboDatasetTyp.eNachweistyp) Then
				lKeys.Clear()
				lKeys.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.eNachweistyp))
				With txtNachweistyp
					.Type = Standard.Controls.FilterTextBox.eType.Cache
					.OwnerForm = ParentForm
					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.eNachweistyp, , _Beobachtung.ID_Kategorie), _
		   _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.eNachweistyp), _
		   _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.eNachweistyp), lKeys)
					.IsShowAllIfOnlyOneLeft = True
				End With
			Else
				_App.NetObjects.ComboBoxDatasets.ClearValues(txtNachweistyp.DataTable, eComboDatasetTyp.eNachweistyp)
			End If
			If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtNachweistyp.DataTable, eComboDatasetTyp.eNachweistyp, sValue) Then
				_App.NetObjects.ComboBoxDatasets.AddValue(txtNachweistyp.DataTable, eComboDatasetTyp.eNachweistyp, sValue)
			End If
			With txtNachweistyp
				.Tag = _Beobachtung.ID_Kategorie
				If .MustRefresh Then .Refresh()
				.Value = sValue
			End With
			' The description list is filled after Value is set, using the table that matches this
			' box.
			SetDescriptionRefListItems(txtNachweistyp, eTables.tblNachweistypen)
		End If

		' The behaviour box follows the same cache-and-category invalidation as the evidence-type
		' box, with its own dataset type and description table.
		If Control Is txtVerhalten Then
			If Not _App.NetObjects.ComboBoxDatasets.InCache(eComboDatasetTyp.eVerhaltenUngrupenspeziGrData) Then txtVerhalten.ClearDataTable()
			If txtVerhalten.DataTable IsNot Nothing Then
				If CInt(txtVerhalten.Tag) <> _Beobachtung.ID_Kategorie Then txtVerhalten.ClearDataTable()
			End If
			If txtVerhalten.DataTable Is Nothing Or _
			   Not _App.NetObjects.ComboBoxDatasets.InCache(eComboDatasetTyp.eVerhaltenUngrupenspeziGrData) Then
				lKeys.Clear()
				lKeys.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.eVerhaltenUngrupenspeziGrData))
				With txtVerhalten
					.Type = Standard.Controls.FilterTextBox.eType.Cache
					.OwnerForm = ParentForm
					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.eVerhaltenUngrupenspeziGrData, , _Beobachtung.ID_Kategorie), _
		   _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.eVerhaltenUngrupenspeziGrData), _
		   _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.eVerhaltenUngrupenspeziGrData), lKeys)
					.IsShowAllIfOnlyOneLeft = True
				End With
			Else
				_App.NetObjects.ComboBoxDatasets.ClearValues(txtVerhalten.DataTable, eComboDatasetTyp.eVerhaltenUngrupenspeziGrData)
			End If
			If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtVerhalten.DataTable, eComboDatasetTyp.eVerhaltenUngrupenspeziGrData, sValue) Then
				_App.NetObjects.ComboBoxDatasets.AddValue(txtVerhalten.DataTable, eComboDatasetTyp.eVerhaltenUngrupenspeziGrData, sValue)
			End If
			With txtVerhalten
				.Tag = _Beobachtung.ID_Kategorie
				If .MustRefresh Then .Refresh()
				.Value = sValue
			End With
			SetDescriptionRefListItems(txtVerhalten, eTables.tblVerhalten)
		End If

		' The quality box keeps no Tag and does no category comparison. A cached table stays in
		' use until the cache check fails, although StdDataTable receives the category on load.
		If Control Is txtQualitaet Then
			If txtQualitaet.DataTable Is Nothing Or _
			   Not _App.NetObjects.ComboBoxDatasets.InCache(eComboDatasetTyp.eQualitaet) Then
				lKeys.Clear()
				lKeys.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.eQualitaet))
				With txtQualitaet
					.Type = Standard.Controls.FilterTextBox.eType.Cache
					.OwnerForm = ParentForm
					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.eQualitaet, , _Beobachtung.ID_Kategorie), _
		   _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.eQualitaet), _
		   _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.eQualitaet), lKeys)
					.IsShowAllIfOnlyOneLeft = True
				End With
			Else
				_App.NetObjects.ComboBoxDatasets.ClearValues(txtQualitaet.DataTable, eComboDatasetTyp.eQualitaet)
			End If
			If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtQualitaet.DataTable, eComboDatasetTyp.eQualitaet, sValue) Then
				_App.NetObjects.ComboBoxDatasets.AddValue(txtQualitaet.DataTable, eComboDatasetTyp.eQualitaet, sValue)
			End If
			With txtQualitaet
				If .MustRefresh Then .Refresh()
				.Value = sValue
			End With
			SetDescriptionRefListItems(txtQualitaet, eTables.tblQualitaet)
		End If

		' The rebuild test here checks only for a missing table and relies on the two
		' ClearDataTable calls above for the cache and category cases.
		If Control Is txtReproduktion Then
			If Not _App.NetObjects.ComboBoxDatasets.InCache(eComboDatasetTyp.eReproduktion) Then txtReproduktion.ClearDataTable()
			If txtReproduktion.DataTable IsNot Nothing Then
				If CInt(txtReproduktion.Tag) <> _Beobachtung.ID_Kategorie Then txtReproduktion.ClearDataTable()
			End If
			If txtReproduktion.DataTable Is Nothing Then
				lKeys.Clear()
				lKeys.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.eReproduktion))
				With txtReproduktion
					.Type = Standard.Controls.FilterTextBox.eType.Cache
					.OwnerForm = ParentForm
					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.eReproduktion, , _Beobachtung.ID_Kategorie), _
		   _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.eReproduktion), _
		   _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.eReproduktion), lKeys)
					.IsShowAllIfOnlyOneLeft = True
				End With
			Else
				_App.NetObjects.ComboBoxDatasets.ClearValues(txtReproduktion.DataTable, eComboDatasetTyp.eReproduktion)
			End If
			If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtReproduktion.DataTable, eComboDatasetTyp.eReproduktion, sValue) Then
				_App.NetObjects.ComboBoxDatasets.AddValue(txtReproduktion.DataTable, eComboDatasetTyp.eReproduktion, sValue)
			End If
			With txtReproduktion
				.Tag = _Beobachtung.ID_Kategorie
				If .MustRefresh Then .Refresh()
				.Value = sValue
			End With
			SetDescriptionRefListItems(txtReproduktion, eTables.tblReproduktionen)
		End If

		' The substrate box follows the quality box's pattern: it rebuilds on a missing table or a
		' cache miss and keeps no Tag.
		If Control Is txtSubstrat Then
			If txtSubstrat.DataTable Is Nothing Or _
			   Not _App.NetObjects.ComboBoxDatasets.InCache(eComboDatasetTyp.eSubstrat) Then
				lKeys.Clear()
				lKeys.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.eSubstrat))
				With txtSubstrat
					.Type = Standard.Controls.FilterTextBox.eType.Cache
					.OwnerForm = ParentForm
					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.eSubstrat, , _Beobachtung.ID_Kategorie), _
		   _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.eSubstrat), _
		   _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.eSubstrat), lKeys)
					.IsShowAllIfOnlyOneLeft = True
				End With
			Else
				_App.NetObjects.ComboBoxDatasets.ClearValues(txtSubstrat.DataTable, eComboDatasetTyp.eSubstrat)
			End If
			If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtSubstrat.DataTable, eComboDatasetTyp.eSubstrat, sValue) Then
				_App.NetObjects.ComboBoxDatasets.AddValue(txtSubstrat.DataTable, eComboDatasetTyp.eSubstrat, sValue)
			End If
			With txtSubstrat
				If .MustRefresh Then .Refresh()
				.Value = sValue
			End With
			SetDescriptionRefListItems(txtSubstrat, eTables.tblSubstrat)
		End If

		' The substrate-state box uses the same pattern as the substrate box, with its own dataset
		' type and description table.
		If Control Is txtSubstratzustand Then
			If txtSubstratzustand.DataTable Is Nothing Or _
			   Not _App.NetObjects.ComboBoxDatasets.InCache(eComboDatasetTyp.eSubstratzustand) Then
				lKeys.Clear()
				lKeys.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.eSubstratzustand))
				With txtSubstratzustand
					.Type = Standard.Controls.FilterTextBox.eType.Cache
					.OwnerForm = ParentForm
					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.eSubstratzustand, , _Beobachtung.ID_Kategorie), _
		   _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.eSubstratzustand), _
		   _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.eSubstratzustand), lKeys)
					.IsShowAllIfOnlyOneLeft = True
				End With
			Else
				_App.NetObjects.ComboBoxDatasets.ClearValues(txtSubstratzustand.DataTable, eComboDatasetTyp.eSubstratzustand)
			End If
			If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtSubstratzustand.DataTable, eComboDatasetTyp.eSubstratzustand, sValue) Then
				_App.NetObjects.ComboBoxDatasets.AddValue(txtSubstratzustand.DataTable, eComboDatasetTyp.eSubstratzustand, sValue)
			End If
			With txtSubstratzustand
				If .MustRefresh Then .Refresh()
				.Value = sValue
			End With
			SetDescriptionRefListItems(txtSubstratzustand, eTables.tblSubstratzustand)
		End If

		' The coverage box uses the same pattern again and then fills its description list from
		' tblDeckungsgrad.
		If Control Is txtDeckungsgrad Then
			If txtDeckungsgrad.DataTable Is Nothing Or _
			   Not _App.NetObjects.ComboBoxDatasets.InCache(eComboDatasetTyp.eDeckungsgrad) Then
				lKeys.Clear()
				lKeys.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.eDeckungsgrad))
				With txtDeckungsgrad
					.Type = Standard.Controls.FilterTextBox.eType.Cache
					.OwnerForm = ParentForm
					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.eDeckungsgrad, , _Beobachtung.ID_Kategorie), _
		   _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.eDeckungsgrad), _
		   _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.eDeckungsgrad), lKeys)
					.IsShowAllIfOnlyOneLeft = True
				End With
			Else
				_App.NetObjects.ComboBoxDatasets.ClearValues(txtDeckungsgrad.DataTable, eComboDatasetTyp.eDeckungsgrad)
			End If
			If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtDeckungsgrad.DataTable, eComboDatasetTyp.eDeckungsgrad, sValue) Then
				_App.NetObjects.ComboBoxDatasets.AddValue(txtDeckungsgrad.DataTable, eComboDatasetTyp.eDeckungsgrad, sValue)
			End If
			With txtDeckungsgrad
				If .MustRefresh Then .Refresh()
				.Value = sValue
			End With
			SetDescriptionRefListItems(txtDeckungsgrad, eTables.tblDeckungsgrad)
		End If

		' The host-tree box uses the same pattern but calls no description-list method after
		' setting Value.
		If Control Is txtTraegerbaum Then
			If txtTraegerbaum.DataTable Is Nothing Or _
			   Not _App.NetObjects.ComboBoxDatasets.InCache(eComboDatasetTyp.eTraegerbaum) Then
				lKeys.Clear()
				lKeys.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.eTraegerbaum))
				With txtTraegerbaum
					.Type = Standard.Controls.FilterTextBox.eType.Cache
					.OwnerForm = ParentForm
					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.eTraegerbaum, , _Beobachtung.ID_Kategorie), _
		   _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.eTraegerbaum), _
		   _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.eTraegerbaum), lKeys)
					.IsShowAllIfOnlyOneLeft = True
				End With
			Else
				_App.NetObjects.ComboBoxDatasets.ClearValues(txtTraegerbaum.DataTable, eComboDatasetTyp.eTraegerbaum)
			End If
			If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtTraegerbaum.DataTable, eComboDatasetTyp.eTraegerbaum, sValue) Then
				_App.NetObjects.ComboBoxDatasets.AddValue(txtTraegerbaum.DataTable, eComboDatasetTyp.eTraegerbaum, sValue)
			End If
			With txtTraegerbaum
				If .MustRefresh Then .Refresh()
				.Value = sValue
			End With
		End If

		' The roost box uses the same pattern, followed by a description list from tblQuartier.
		If Control Is txtQuartier Then
			If txtQuartier.DataTable Is Nothing Or _
			   Not _App.NetObjects.ComboBoxDatasets.InCache(eComboDatasetTyp.eQuartier) Then
				lKeys.Clear()
				lKeys.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.eQuartier))
				With txtQuartier
					.Type = Standard.Controls.FilterTextBox.eType.Cache
					.OwnerForm = ParentForm
					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.eQuartier, , _Beobachtung.ID_Kategorie), _
		   _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.eQuartier), _
		   _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.eQuartier), lKeys)
					.IsShowAllIfOnlyOneLeft = True
				End With
			Else
				_App.NetObjects.ComboBoxDatasets.ClearValues(txtQuartier.DataTable, eComboDatasetTyp.eQuartier)
			End If
			If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtQuartier.DataTable, eComboDatasetTyp.eQuartier, sValue) Then
				_App.NetObjects.ComboBoxDatasets.AddValue(txtQuartier.DataTable, eComboDatasetTyp.eQuartier, sValue)
			End If
			With txtQuartier
				If .MustRefresh Then .Refresh()
				.Value = sValue
			End With
			SetDescriptionRefListItems(txtQuartier, eTables.tblQuartier)
		End If

		' The age table depends on the category and the add-in. Tag holds both joined by "-", so
		' category 2 with add-in 11 gives "2-11", and the stored text is trimmed before comparing.
		If Control Is txtAlter Then
			If txtAlter.DataTable IsNot Nothing Then
				If txtAlter.Tag.ToString.Trim <> _Beobachtung.ID_Kategorie & "-" & _Beobachtung.ID_AddIn Then txtAlter.ClearDataTable()
			End If
			If txtAlter.DataTable Is Nothing Or _
			   Not _App.NetObjects.ComboBoxDatasets.InCache(eComboDatasetTyp.eAlter) Then
				lKeys.Clear()
				lKeys.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.eAlter))
				With txtAlter
					.Type = Standard.Controls.FilterTextBox.eType.Cache
					.OwnerForm = ParentForm
					' ID_AddIn is passed as the fourth argument here, which is the one load in
					' this method that depends on the add-in.
					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.eAlter, , _Beobachtung.ID_Kategorie, _Beobachtung.ID_AddIn), _
		   _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.eAlter), _
		   _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.eAlter), lKeys)
					.IsShowAllIfOnlyOneLeft = True
				End With
			Else
				_App.NetObjects.ComboBoxDatasets.ClearValues(txtAlter.DataTable, eComboDatasetTyp.eAlter)
			End If
			If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtAlter.DataTable, eComboDatasetTyp.eAlter, sValue) Then
				_App.NetObjects.ComboBoxDatasets.AddValue(txtAlter.DataTable, eComboDatasetTyp.eAlter, sValue)
			End If
			With txtAlter
				.Tag = _Beobachtung.ID_Kategorie & "-" & _Beobachtung.ID_AddIn
				If .MustRefresh Then .Refresh()
				.Value = sValue
			End With
			SetDescriptionRefListItems(txtAlter, eTables.tblAlter)
		End If

		' This box loads the eBezugssystem dataset type and drops its table only on a cache miss.
		' Tag is set to the category but is not read before the rebuild.
		If Control Is txtAnzahlGenauigkeit Then
			If Not _App.NetObjects.ComboBoxDatasets.InCache(eComboDatasetTyp.eBezugssystem) Then txtAnzahlGenauigkeit.ClearDataTable()
			If txtAnzahlGenauigkeit.DataTable Is Nothing Then
				lKeys.Clear()
				lKeys.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.eBezugssystem))
				With txtAnzahlGenauigkeit
					.Type = Standard.Controls.FilterTextBox.eType.Cache
					.OwnerForm = ParentForm
					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.eBezugssystem, , _Beobachtung.ID_Kategorie), _
		   _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.eBezugssystem), _
		   _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.eBezugssystem), lKeys)
					.IsShowAllIfOnlyOneLeft = True
				End With
			Else
				_App.NetObjects.ComboBoxDatasets.ClearValues(txtAnzahlGenauigkeit.DataTable, eComboDatasetTyp.eBezugssystem)
			End If
			If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtAnzahlGenauigkeit.DataTable, eComboDatasetTyp.eBezugssystem, sValue) Then
				_App.NetObjects.ComboBoxDatasets.AddValue(txtAnzahlGenauigkeit.DataTable, eComboDatasetTyp.eBezugssystem, sValue)
			End If
			With txtAnzahlGenauigkeit
				.Tag = _Beobachtung.ID_Kategorie
				If .MustRefresh Then .Refresh()
				.Value = sValue
			End With
		End If

		' The unit box invalidates on a cache miss or a category change like the reproduction box,
		' and rebuilds only when no table remains.
		If Control Is txtEinheit Then
			If Not _App.NetObjects.ComboBoxDatasets.InCache(eComboDatasetTyp.eEinheitArt) Then txtEinheit.ClearDataTable()
			If txtEinheit.DataTable IsNot Nothing Then
				If CInt(txtEinheit.Tag) <> _Beobachtung.ID_Kategorie Then txtEinheit.ClearDataTable()
			End If
			If txtEinheit.DataTable Is Nothing Then
				lKeys.Clear()
				lKeys.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.eEinheitArt))
				With txtEinheit
					.Type = Standard.Controls.FilterTextBox.eType.Cache
					.OwnerForm = ParentForm
					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.eEinheitArt, , _Beobachtung.ID_Kategorie), _
		   _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.eEinheitArt), _
		   _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.eEinheitArt), lKeys)
					.IsShowAllIfOnlyOneLeft = True
				End With
			Else
				_App.NetObjects.ComboBoxDatasets.ClearValues(txtEinheit.DataTable, eComboDatasetTyp.eEinheitArt)
			End If
			If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtEinheit.DataTable, eComboDatasetTyp.eEinheitArt, sValue) Then
				_App.NetObjects.ComboBoxDatasets.AddValue(txtEinheit.DataTable, eComboDatasetTyp.eEinheitArt, sValue)
			End If
			With txtEinheit
				.Tag = _Beobachtung.ID_Kategorie
				If .MustRefresh Then .Refresh()
				.Value = sValue
			End With
			SetDescriptionRefListItems(txtEinheit, eTables.tblEinheiten)
		End If

		' The evidence-certainty box loads the eNatschv type and drops its table only on a cache
		' miss. Its Tag is written but not compared, and no description list follows.
		If Control Is txtNachweissicherheit Then
			If Not _App.NetObjects.ComboBoxDatasets.InCache(eComboDatasetTyp.eNatschv) Then txtNachweissicherheit.ClearDataTable()
			If txtNachweissicherheit.DataTable Is Nothing Then
				lKeys.Clear()
				lKeys.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.eNatschv))
				With txtNachweissicherheit
					.Type = Standard.Controls.FilterTextBox.eType.Cache
					.OwnerForm = ParentForm
					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.eNatschv, , _Beobachtung.ID_Kategorie), _
		   _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.eNatschv), _
		   _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.eNatschv), lKeys)
					.IsShowAllIfOnlyOneLeft = True
				End With
			Else
				_App.NetObjects.ComboBoxDatasets.ClearValues(txtNachweissicherheit.DataTable, eComboDatasetTyp.eNatschv)
			End If
			If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtNachweissicherheit.DataTable, eComboDatasetTyp.eNatschv, sValue) Then
				_App.NetObjects.ComboBoxDatasets.AddValue(txtNachweissicherheit.DataTable, eComboDatasetTyp.eNatschv, sValue)
			End If
			With txtNachweissicherheit
				.Tag = _Beobachtung.ID_Kategorie
				If .MustRefresh Then .Refresh()
				.Value = sValue
			End With
		End If
	End Sub
#End Region

End Class
