' Dialog for adding or editing one phenogram entry of a species through the reference editor. The
' constructor sets Application, which fills the start and end period lists. The Shown handler then
' loads the entry, and the OK handler checks the input and stores it. ArtNode, ReferenzEditor,
' ID_Phaenogramm and ID_PhaenogrammTyp are read only from Shown onwards, so the caller must set
' them after construction and before showing the form.
Namespace Referenz
Public Class frmEditReferenzPhaenogrammItem

	Private _App As BaseClasses.clsApplication = Nothing

	Public Property ArtNode As BaseClasses.clsArtNodeData = Nothing
	Public Property ID_Phaenogramm As Integer = 0
	Public Property ID_PhaenogrammTyp As Integer = 0

	<System.ComponentModel.Browsable(False)>
	Public Property ReferenzEditor As BaseClasses.clsReferenzEditor = Nothing

	''' <summary>
	''' Setzt oder ermittelt die aktuelle Applikation.
	''' </summary>
	Public Overloads Property Application() As BaseClasses.clsApplication
		Get
			Return Me._App
		End Get
		Set(Value As BaseClasses.clsApplication)
			' A Nothing value is ignored, so the previous application and the lists built from it
			' stay in place.
			If (Value Is Nothing) Then
				Return
			Else
				Me._App = Value
				Me.InitForm()
			End If
		End Set
	End Property

	''' <summary>
	''' Initialisiert das Formular.
	''' </summary>
	''' <param name="Application">Die aktuelle Applikation, mit deren Hilfe 
	''' die Schnittstellen des Programms angesprochen werden können.</param>
	Public Sub New(ByVal Application As BaseClasses.clsApplication)
		' Dieser Aufruf ist für den Designer erforderlich.
		Me.InitializeComponent()
		Me.Application = Application
	End Sub

	Private Sub InitForm()

		' Clearing first means each new application assignment rebuilds both lists rather than
		' appending to them.
		Me.cboBeginn.Clear()
		Me.cboEnde.Clear()

		Me.cboBeginn.AddItem(0, "- keine Auswahl -", "", Nothing)
		Me.cboEnde.AddItem(0, "- keine Auswahl -", "", Nothing)

		Me.cboBeginn.IsSorted = False
		Me.cboEnde.IsSorted = False

		' Twelve passes (10 to 120) add pointer+1 to pointer+3 to each list: 11, 12, 13, 21, …
		' 123, giving 36 identical entries per list after the 0 entry.
		For pointer As Integer = 10 To 120 Step 10
			Me.cboBeginn.AddItem(pointer + 1, Me._App.NetObjects.Functions.GetPhaenogrammZeitraumText((pointer + 1)), "", Nothing)
			Me.cboEnde.AddItem(pointer + 1, Me._App.NetObjects.Functions.GetPhaenogrammZeitraumText((pointer + 1)), "", Nothing)
			Me.cboBeginn.AddItem(pointer + 2, Me._App.NetObjects.Functions.GetPhaenogrammZeitraumText((pointer + 2)), "", Nothing)
			Me.cboEnde.AddItem(pointer + 2, Me._App.NetObjects.Functions.GetPhaenogrammZeitraumText((pointer + 2)), "", Nothing)
			Me.cboBeginn.AddItem(pointer + 3, Me._App.NetObjects.Functions.GetPhaenogrammZeitraumText((pointer + 3)), "", Nothing)
			Me.cboEnde.AddItem(pointer + 3, Me._App.NetObjects.Functions.GetPhaenogrammZeitraumText((pointer + 3)), "", Nothing)
		Next
		Me.cboBeginn.Refresh()
		Me.cboEnde.Refresh()

	End Sub

	Private Sub LoadData()

		If Me.ArtNode Is Nothing Then Return
		If Me.ArtNode.ID_Art = 0 Then Return
		' If the species cannot be selected in the editor, the fields keep their designer defaults
		' and the OK button state is left unchanged.
		If Not Me.ReferenzEditor.Arten_SetItem(Me.ArtNode.ID_Art) Then Return

		' A non-zero ID edits an existing entry, and only the first row of the first returned
		' table is read.
		If Not (ID_Phaenogramm = 0) Then
			Me.HeaderAllgemein.Values.Heading = "Phänogrammeintrag bearbeiten"

			Dim ds As DataSet = Me.ReferenzEditor.Arten_GetPhaenogrammData(Me.ID_Phaenogramm)

			Me.txtPhaenogrammtyp.Value = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ds.Tables(0).Rows(0)("Phaenogrammtyp"), "")
			Me.cboBeginn.Value = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ds.Tables(0).Rows(0)("Zeitraum_Beginn"), 0)
			Me.cboEnde.Value = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ds.Tables(0).Rows(0)("Zeitraum_Ende"), 0)
			Me.chkHauptzeit.Checked = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ds.Tables(0).Rows(0)("Flag_Hauptzeit"), 0)
			Me.chkUnsicher.Checked = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ds.Tables(0).Rows(0)("Flag_Unsicher"), 0)
			Me.txtBemerkung.Value = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ds.Tables(0).Rows(0)("Bemerkung"), "")

		Else
			Me.HeaderAllgemein.Values.Heading = "Phänogrammeintrag hinzufügen"

			' A new entry takes its type text from the first row returned for ID_PhaenogrammTyp
			' and starts with both periods at 0.
			Me.txtPhaenogrammtyp.Value = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Me.ReferenzEditor.Arten_GetPhaenogrammTypen(Me.ID_PhaenogrammTyp)(0)("Phaenogrammtyp"), "")
			Me.cboBeginn.Value = 0
			Me.cboEnde.Value = 0
			Me.chkHauptzeit.Checked = False
			Me.chkUnsicher.Checked = False
			Me.txtBemerkung.Value = ""

		End If

		' The OK button is enabled only when the editor allows this species to be edited.
		Me.FormFooter.OKButtonEnabled = ReferenzEditor.Arten_CanEdit(Me.ArtNode, False)

	End Sub

	Private Sub frmEditReferenzPhaenogrammItem_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
		' Loading here, rather than in the constructor, picks up the properties the caller set
		' after construction.
		Me.LoadData()
		Me.cboBeginn.Focus()
	End Sub

	Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
		Me.DialogResult = Windows.Forms.DialogResult.Cancel
		Me.Close()
	End Sub

	Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick

		' These guards repeat those in LoadData so that the state is checked again at the moment
		' of saving.
		If Me.ArtNode Is Nothing Then Return
		If Me.ArtNode.ID_Art = 0 Then Return
		If Not Me.ReferenzEditor.Arten_SetItem(Me.ArtNode.ID_Art) Then Return
		If Not Me.ReferenzEditor.Arten_CanEdit(Me.ArtNode, False) Then Return

		' A period value whose text comes back empty counts as no choice, and the dialog stays
		' open so the user can correct it.
		If Me._App.NetObjects.Functions.GetPhaenogrammZeitraumText(Me.cboBeginn.Value) = "" Then
			MessageBox.Show("Bitte wählen Sie einen Wert für den Beginn des Zeitraumes aus.", Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
			Exit Sub
		End If

		If Me._App.NetObjects.Functions.GetPhaenogrammZeitraumText(Me.cboEnde.Value) = "" Then
			MessageBox.Show("Bitte wählen Sie einen Wert für das Ende des Zeitraumes aus.", Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
			Exit Sub
		End If


		' The IDs are passed on unchanged together with the current control values, and on failure
		' the dialog stays open.
		If Not Me.ReferenzEditor.Arten_Phaenogramm_Store(Me.ID_Phaenogramm, Me.ID_PhaenogrammTyp, Me.cboBeginn.Value, Me.cboEnde.Value, Me.chkHauptzeit.Checked, Me.chkUnsicher.Checked, Me.txtBemerkung.Value) Then
			MessageBox.Show("Die Daten konnten nicht gespeichert werden.", Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
			Exit Sub
		End If

		' DialogResult.OK is set only after a successful store.
		Me.DialogResult = Windows.Forms.DialogResult.OK
		Me.Close()

	End Sub

End Class
End Namespace
