' Collects and submits a user's report of a species missing from the database. When the dialog is
' shown it fills the category list and locks the group list; choosing a category reloads the
' groups for that category. On OK, the input is checked and the species is looked up by the names
' entered. If a match is found, the user must confirm before the report goes through
' clsReferenz.AddMissingSpecies. The application context must be assigned before the form is
' shown, because every handler uses it.
Imports System.ComponentModel
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Controls

Public Class frmCreateMissingSpecies

	''' <summary>
	''' Supplies in-memory lookup data, combo datasets, database access and the title for every
	''' message box.
	''' </summary>
	Private _App As clsApplication

	Public Sub New()
		InitializeComponent()
	End Sub

	<Browsable(False)>
	Public Property Application As clsApplication
		Get
			Return _App
		End Get
		Set(App As clsApplication)
			' A Nothing value is ignored, so any context already assigned stays in place.
			If App Is Nothing Then Return
			_App = App
		End Set
	End Property

	''' <summary>
	''' Set only at the end of Shown, so ValueChanged events raised while the category list is being
	''' filled do not rebuild the group list.
	''' </summary>
	Private _IsLoaded As Boolean = False

	Private Sub frmCreateMissingSpecies_Shown(sender As Object, e As EventArgs) Handles Me.Shown
		With txtKategorie
			.Clear()
			.AddItem(0, "- keine Auswahl -", "", Nothing)
			' IDs 1 to 7 take their German category names from memory data; ID 0 is the
			' no-selection entry that OK rejects.
			For i As Integer = 1 To 7
				.AddItem(i,
						 _App.NetObjects.MemoryData.
						 GetValue(clsMemoryData.eMemoryDataType.Kategorien, i, clsEnums.eSprache.German), "", Nothing)
			Next
			.Value = 0
			.Refresh()
		End With
		With txtGruppe
			.Clear()
			.AddItem(0, "- keine Auswahl -", "", Nothing)
			.Value = 0
			' The group list stays read-only until a real category is chosen.
			.IsReadOnly = True
			.Refresh()
		End With
		_IsLoaded = True
	End Sub

	Private Sub txtKategorie_ValueChanged(Sender As Object) Handles txtKategorie.ValueChanged
		Dim KategorieID As Integer = 0


		If Not _IsLoaded Then Return

		' A non-numeric value leaves KategorieID at 0 and is handled like no selection.
		If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtKategorie.Value) Then
			KategorieID = txtKategorie.Value
		End If

		If KategorieID = 0 Then
			With txtGruppe
				.Clear()
				.AddItem(0, "- keine Auswahl -")
				.Value = 0
				.IsReadOnly = True
				.Refresh()
			End With
		Else
			With txtGruppe
				.Clear()
				.SetDataSource(_App.NetObjects.ComboBoxDatasets.
							   StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Artengruppe, True,
											KategorieID),
							   _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.
																			eComboDatasetTyp.Artengruppe),
							   _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.
																			  eComboDatasetTyp.Artengruppe))
				' The value is reset to 0 on each category change, so a group from the previous
				' category is never kept.
				.Value = 0
				.IsReadOnly = False
				.Refresh()
			End With
		End If

	End Sub

	Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
		Me.DialogResult = DialogResult.Cancel
		Me.Close()
	End Sub

	Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
		Dim Spec As clsArt
		Dim Ref As clsReferenz
		Dim SB As New StringBuilder
		Dim Synonyme As String = ""

		' The checks run in order: at least one name, then a category, then the user's name. The
		' first failure shows a warning and aborts.
		If txtArtDeutsch.Value.Trim = "" AndAlso
		   txtArtWissenschaftlich.Value.Trim = "" Then
			MessageBox.Show("Bitte geben Sie eine Artbezeichnung an.", _App.Version.AppTitle,
							MessageBoxButtons.OK, MessageBoxIcon.Warning)
			Return
		End If

		If CInt(txtKategorie.Value) = 0 Then
			MessageBox.Show(
				"Bitte wählen Sie eine Kategorie aus.",
				_App.Version.AppTitle,
				MessageBoxButtons.OK, MessageBoxIcon.Warning)
			Return
		End If

		If txtUserName.Value.Trim = "" Then
			MessageBox.Show("Bitte geben Sie Ihren Namen an.", _App.Version.AppTitle,
							MessageBoxButtons.OK, MessageBoxIcon.Warning)
			Return
		End If

		' Up to three lookups run in the chosen category, and each runs only while ID_Art is still
		' 0. For example, scientific name "X y" with author "Z" tries "X y", then "X y Z", then
		' the German name.
		Spec = New clsArt(_App)
		If Spec.ID_Art = 0 AndAlso
		   txtArtWissenschaftlich.Value.Trim <> "" Then
			Spec.ArtFromString(txtArtWissenschaftlich.Value.Trim, CInt(txtKategorie.Value), True)
		End If
		If Spec.ID_Art = 0 AndAlso
		   txtArtWissenschaftlich.Value.Trim <> "" AndAlso
		   txtAutor.Value.Trim <> "" Then
			Spec.ArtFromString(txtArtWissenschaftlich.Value.Trim & " " & txtAutor.Value.Trim,
							   CInt(txtKategorie.Value), True)
		End If
		If Spec.ID_Art = 0 AndAlso
		   txtArtDeutsch.Value.Trim <> "" Then
			Spec.ArtFromString(txtArtDeutsch.Value.Trim, CInt(txtKategorie.Value), True)
		End If

		' A match does not block the report; it is shown with its synonyms, and only a Yes answer
		' continues.
		If Spec.ID_Art > 0 Then
			' NZ turns a missing or null Synonyme lookup into an empty string.
			Synonyme = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.
						  DLookup(_App.Database.OLEDBConnection, "Synonyme", "tblArtenMemos",
								  "ID_Art=" & Spec.ID_Art, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False),
						  "")

			SB.Append("Wir konnten folgende Art im System finden:" & vbNewLine & vbNewLine)

			SB.Append("Art-Wissenschaftlich: " & Spec.Art_Wissenschaftlich & vbNewLine)
			SB.Append("Autor: " & Spec.Autor & vbNewLine)
			SB.Append("Art-Deutsch: " & Spec.Art_Deutsch & vbNewLine)
			If Synonyme.Trim <> "" Then
				SB.Append(vbNewLine & "Andere Schreibweisen: " & Synonyme & vbNewLine & vbNewLine)
			End If
			SB.Append("Taxon-Typ: " & Spec.ArtenTyp.ArtenTyp & vbNewLine)
			SB.Append("Taxon-Status: " & clsEnums.GetEnumDescription(Spec.ID_TaxaStatus) & vbNewLine & vbNewLine)

			SB.Append("Möchten Sie die Artmeldung trotzdem senden?")

			If MessageBox.Show(SB.ToString, _App.Version.AppTitle, MessageBoxButtons.YesNo,
							   MessageBoxIcon.Question) <> DialogResult.Yes Then Return
		End If

		Ref = New clsReferenz(Application)

		' Values are passed untrimmed, and group 0 is passed when no group was chosen.
		If Not Ref.AddMissingSpecies(
			txtArtWissenschaftlich.Value,
			txtAutor.Value,
			txtArtDeutsch.Value,
			CInt(txtKategorie.Value),
			CInt(txtGruppe.Value),
			txtBemerkungen.Value,
			txtUserName.Value,
			txtUserEMail.Value, txtUserTelefon.Value) Then
			' A False result is shown to the user as an existing report.
			MessageBox.Show("Diese Artmeldung ist bereits im System vorhanden.", _App.Version.AppTitle,
							MessageBoxButtons.OK, MessageBoxIcon.Information)
		Else
			' Only the name fields are cleared; category, group, remarks and contact details
			' remain, and the dialog stays open for another report.
			txtArtDeutsch.Value = ""
			txtArtWissenschaftlich.Value = ""
			txtAutor.Value = ""
			MessageBox.Show("Die Artmeldung wurde gesendet.", _App.Version.AppTitle,
							MessageBoxButtons.OK,
							MessageBoxIcon.Information)
		End If
	End Sub
End Class
