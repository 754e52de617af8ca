' Lets the user choose how a location (clsOrt) is to be removed: force delete, or hand its uses
' over to a replacement location picked in a shared search form. No deletion happens here. The
' caller sets Ort before showing the form and reads IsForceDelete and GUID_Ort_Replace after an OK
' result. Shown reads the location's UseStatus. If nothing uses the location, the form closes at
' once with OK and force delete set. Otherwise the grid lists the non-zero usage counts. Finish
' validates the chosen option, asks before child locations go with it, and warns about dependent
' data before closing with OK.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports Microsoft.Samples

Namespace DevEx
Public Class frmAssiDeleteOrt

	''' <summary>
	''' Passed to the search form as ParentRegistryName.
	''' </summary>
	Private Const cRegistryName As String = "Assistents.frmAssiDeleteOrt"

	Private _Ort As clsOrt

	''' <summary>
	''' Set only by txtReplaceOrt_ButtonClick after the replacement passed the parent check. Shown
	''' clears it when the location is unused.
	''' </summary>
	Private _GUID_Ort_Replace As String = ""

	Private _App As clsApplication = Nothing
	''' <summary>
	''' Cached reference to a search form that is registered in _App.Objects, so other code working
	''' through that registry uses the same instance.
	''' </summary>
	Private _frmSearchOrte As UserControls.DevEx.frmSearchOrte = Nothing

	''' <summary>
	''' Fetches the shared search form, creating and registering it on first use. Because the
	''' instance is shared, its filters and selection mode are reset on every access, not only when
	''' it is created.
	''' </summary>
	Private ReadOnly Property SearchOrte() As UserControls.DevEx.frmSearchOrte
		Get
			If _frmSearchOrte Is Nothing Then
				If Not _App.Objects.Exists(clsApplication_Objects.eObjects.FormSearchOrte) Then
					_App.Objects.AddObject(clsApplication_Objects.eObjects.FormSearchOrte, New UserControls.DevEx.frmSearchOrte(_App, "", ""))
				End If
				_frmSearchOrte = _App.Objects.GetObject(clsApplication_Objects.eObjects.FormSearchOrte)
			End If

		  With _frmSearchOrte
			.Include_Gliederung = False
			.Filter_ID_Ortstypen_Set(0)
			.Include_ID_Ortstypen_Set(0)

			.Filter_Ortstyp_Enabled = True
			.Filter_ID_Ortstyp = 0

			.MultiSelect = False

			.ParentRegistryName = cRegistryName
		  End With

		  Return _frmSearchOrte
	  End Get
	End Property

	''' <summary>
	''' False when no location is assigned; otherwise the answer comes from _Ort.CanDelete with an
	''' empty argument. It gates the Finish button and the replacement picker.
	''' </summary>
	Private ReadOnly Property CanDelete() As Boolean
		Get
			If _Ort Is Nothing Then Return False

			Return _Ort.CanDelete("")
		End Get
	End Property

	Public Property Ort() As clsOrt
		Get
			Return _Ort
		End Get
		Set(ByVal value As clsOrt)
			_Ort = value
		End Set
	End Property

	Public ReadOnly Property IsForceDelete() As Boolean
		Get
			Return optForceDelete.Checked
		End Get
	End Property

   ''' <summary>
   ''' Returns the stored GUID only while the replace option is checked. A replacement picked
   ''' earlier is therefore ignored if the user then switches to force delete.
   ''' </summary>
   Public ReadOnly Property GUID_Ort_Replace() As String
      Get
         If optReplaceOrt.Checked Then Return _GUID_Ort_Replace

			Return ""
		End Get
   End Property

   Public Sub New(ByVal Application As clsApplication)

      ' Dieser Aufruf ist für den Designer erforderlich.
      InitializeComponent()

      ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

      _App = Application

      WizardControl.KopfsymbolSetzen(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons64.MultiBaseCS))

	End Sub

	Private Sub frmAssiDeleteOrt_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        WizardControl.FertigText = "&Löschen"
        WizardControl.ZurueckSichtbar = False
        ' Evaluated once at load; nothing else in the form recomputes it.
        WizardControl.FertigErlaubt = CanDelete

        ' Replace is the default option, and checking it enables txtReplaceOrt through its
        ' CheckedChanged handler.
        optReplaceOrt.Checked = True
    End Sub

    Private Sub frmAssiDeleteOrt_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim udtUseStatus As clsDataCounter = Nothing


        udtUseStatus = _Ort.UseStatus

        ' A sum of zero means nothing references the location. The dialog then closes immediately
        ' with OK and force delete, so the caller gets no question.
        If udtUseStatus.Sum = 0 Then
            _GUID_Ort_Replace = ""
            optForceDelete.Checked = True

            DialogResult = System.Windows.Forms.DialogResult.OK
            Close()
        End If

        ' Rows in tblGeometrie are treated as child locations. Replacement is then disabled and
        ' only deletion together with the children remains.
        If udtUseStatus.Item_Count("tblGeometrie") > 0 Then
            optForceDelete.Checked = True

            optReplaceOrt.Enabled = False

            Page_Main.DescriptionText = "Der Ort hat untergeordnete Orte. Er kann nur zusammen mit ihnen gelöscht werden, ein Ersatzort ist dann nicht möglich."
        End If

        With DataGridView
            .BreiteAusfuellen = GridEx.eBreiteAusfuellen.Breite_mit_aktueller_Breite
            .AllowUserEditColumnPositions = False
            .AllowUserResizeColumns = False
            .AllowUserResizeRows = False

            .ShowRowHeaders = False

            .IsReadOnly = True
            .IsCanEditCell = False

            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

            ' Clone copies only the schema. The loop imports rows whose Count is above zero and
            ' skips DBNull. For example, counts 3, 0 and null leave one grid row, the one with 3.
            Dim udtUseList As DataTable = udtUseStatus.DataTable.Clone

            For Each clsCount As DataRow In udtUseStatus.DataTable.Rows
                If Not IsDBNull(clsCount("Count")) Then
                    If CInt(clsCount("Count")) > 0 Then udtUseList.ImportRow(clsCount)
                End If
            Next

            .SetDataSource(udtUseList, False, False)

            .SpalteSichtbar("Key") = False

            .SpalteUeberschrift("Count") = "Anzahl"
            .SpalteBreiteFest("Count") = 60
            .SpalteAusrichtung("Count") = HorizontalAlignment.Center

            .SpalteUeberschrift("Tag") = "Verwendung des Ortes in der Datenbank"

            ' The existing sort is cleared first so that Tag becomes the only sort key.
            .SortierungAufheben()
            .SortierenNach("Tag", False, False)
        End With

    End Sub

    Private Sub WizardControl_Cancel(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl.Cancel
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub WizardControl_Finish(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl.Finish
        Dim udtUseStatus As clsDataCounter = Nothing
        Dim strMessage As String = ""
        Dim strMessageTitel As String = ""
        Dim blnHasActivities As Boolean = False
        Dim intAnzahlOrte As Integer = 0

        ' Replacement requires a valid GUID; if none was picked, a message is shown and the dialog
        ' stays open.
        If optReplaceOrt.Checked Then
            If clsGlobalFunctions.GUID_Empty(_GUID_Ort_Replace) Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Kein Ersatzort ausgewählt", "Es wurde kein Ersatzort ausgewählt.", _App.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, System.Windows.Forms.MessageBoxDefaultButton.Button1)

				Exit Sub
			End If
		End If

		If optForceDelete.Checked Then
			udtUseStatus = _Ort.UseStatus

			' Children are counted only for a group location or one with tblGeometrie entries.
			' Zero children prompts nothing, one child uses singular wording, and any higher
			' number (e.g. 3) uses plural text with a formatted count. Answering anything but Yes
			' keeps the dialog open.
			If _Ort.Flag_Group OrElse udtUseStatus.Item_Count("tblGeometrie") > 0 Then
				intAnzahlOrte = _App.NetObjects.Functions.GetAllChildOrteList(_Ort.GUID_Ort, _App, True, False).Count

				Select Case intAnzahlOrte

					Case 0

					Case 1
						If clsTaskDialog.ZeigeMeldung(Nothing, "Untergeordneten Ort mitlöschen?", "Durch das Löschen dieses Ortes wird auch 1 untergeordneter Ort gelöscht." & vbNewLine & vbNewLine & _
								"Möchten Sie den Ort wirklich löschen?", _App.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Warning, System.Windows.Forms.MessageBoxDefaultButton.Button1) <> System.Windows.Forms.DialogResult.Yes Then
							Exit Sub
						End If

					Case Else
						If clsTaskDialog.ZeigeMeldung(Nothing, "Untergeordnete Orte mitlöschen?", "Durch das Löschen dieses Ortes werden auch " & clsGlobalFunctions.FormatTausendertrennzeichen(intAnzahlOrte) & " untergeordnete Orte gelöscht." & vbNewLine & vbNewLine & _
								"Möchten Sie den Ort wirklich löschen?", _App.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Warning, System.Windows.Forms.MessageBoxDefaultButton.Button1) <> System.Windows.Forms.DialogResult.Yes Then
							Exit Sub
						End If

				End Select
			End If

			' A count in any of these three tables marks data that needs a location. The user is
			' only warned, and the dialog still closes with OK.
			If udtUseStatus.Item_Count("tblAufnahme") > 0 Then blnHasActivities = True
			If udtUseStatus.Item_Count("tblFFHBewertung") > 0 Then blnHasActivities = True
			If udtUseStatus.Item_Count("tblFFHLRTBewertung") > 0 Then blnHasActivities = True

			If blnHasActivities = True Then
				strMessage = "Durch das Löschen dieses Ortes wird die Zuordnung zu diesem Ort für abhängige Daten aufgehoben." & vbNewLine & vbNewLine & _
					"Es sind jedoch Daten vorhanden, die eine Ortszuordnung benötigen (Aufnahmen, FFH-Monitoring). Daher kann der Ort nicht vollständig gelöscht werden. Für diese Daten muss anschließend zunächst ein Ersatzort definiert werden, um den Ort vollständig zu löschen."

				strMessageTitel = "Bei Daten die eine Ortszuordnung benötigen kann diese nicht entfernt werden. Daher ist ein Löschen eines solchen Ortes erst nach dem Ersetzen durch einen anderen Ort möglich."

				_App.ShowTaskDialog(Me, _App.Version.AppTitle, "Ort löschen", TaskDialogIcon.Warning, strMessage, TaskDialogCommonButtons.Ok, strMessageTitel, 250, "", TaskDialogIcon.Information)
			End If
		End If

		DialogResult = System.Windows.Forms.DialogResult.OK
		Close()
	End Sub

	''' <summary>
	''' The picker field is usable only while replacement is the chosen option.
	''' </summary>
	Private Sub optReplaceOrt_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optReplaceOrt.CheckedChanged
		txtReplaceOrt.Enabled = optReplaceOrt.Checked
	End Sub

	Private Sub txtReplaceOrt_ButtonClick() Handles txtReplaceOrt.ButtonClick
		Dim udtOrt As clsOrt
		Dim strNewGUIDOrt As String
		Dim blnCanBeParent As Boolean = False

		' A location that cannot be deleted gets no replacement picked.
		If Not CanDelete Then Exit Sub

		With SearchOrte
			' The location being deleted is excluded so it cannot be chosen as its own
			' replacement.
			.Exclude_GUID_Ort = _Ort.GUID_Ort
			strNewGUIDOrt = ""

			If .ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
				' Only a valid GUID is accepted; a cancelled or invalid selection leaves
				' strNewGUIDOrt empty and changes nothing.
				If clsGlobalFunctions.IsGUID(.Selected_GUID_Ort) Then strNewGUIDOrt = .Selected_GUID_Ort
			End If
		End With

		If strNewGUIDOrt.Trim <> "" Then
			'Neuen Ort prüfen. Hierbei geht es insbesondere darum, ob der neue Ort ein anderer ist,
			'als der, der gelöscht werden soll. Diese Prüfung muss erst erfolgen, nachdem klar ist,
			'das ein neuer Ort festgelegt werden muss.

			'Prüfung, ob der Ort Kind-Orte haben kann. Hierbei geht es darum, dass es keine "Kreisverweise"
			'geben kann. D.h. es darf kein Kinds-Kind des zu löschenden Ortes sein.
			If _Ort.UseStatus.Item_Count("tblGeometrie") > 0 Then
				' For a location without tblGeometrie entries the check is skipped and any picked
				' location is accepted.
				blnCanBeParent = _Ort.CanBeParent(strNewGUIDOrt)
			Else
				blnCanBeParent = True
			End If

			' A rejected candidate leaves the earlier replacement and the displayed name
			' unchanged, and no message is shown.
			If blnCanBeParent Then
				'Eigentlicher Ort
				udtOrt = New clsOrt(_Ort.Application, strNewGUIDOrt, False)

				' The display name comes from a freshly constructed clsOrt for the new GUID; the
				' GUID is stored only after this succeeds.
				txtReplaceOrt.Value = udtOrt.Ortsbezeichnung
				_GUID_Ort_Replace = strNewGUIDOrt
			End If
		End If
   End Sub

End Class
End Namespace
