' Collects the filter settings for an FFH habitat type (LRT) analysis: a reporting period, one
' habitat type, checked conservation states, checked biogeographic regions, and whether to use all
' federal states or only the selected one. Application must be set before LoadData runs, because
' LoadData and CheckCombo read _App directly. LoadData fills the combos, restores the last saved
' period from the registry, checks every state and region, and sets the federal state choice.
' Callers then read the selection through the read-only properties.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
	Public Class FFHLRT_Analysis_3
		Inherits ctlBase

#Region "Private Member"
        Private _App As clsApplication = Nothing
		''' <summary>
		''' True only while LoadData runs, so that the year-change handler does not write values
		''' back to the registry during setup.
		''' </summary>
		Private _IsLoading As Boolean = False
#End Region

#Region "Public Properties"

		''' <summary>
		''' Verweis auf die Applikation
		''' </summary>
		''' <param name="Application">Applikation</param>
		Public Property Application() As clsApplication
			Get
				Return _App
			End Get
			Set(ByVal Application As clsApplication)
                ' Assigning Nothing is ignored, so the previous application reference is kept.
                If Application Is Nothing Then
                    Exit Property
                End If

                _App = Application
			End Set
		End Property

		Public Property Jahr As Integer
			Get
				If clsGlobalFunctions.IsNumber(cboJahr.Value) Then
					Return cboJahr.Value
				End If
				' Returns 0 when the combo has no numeric value, for example before LoadData has
				' filled it.
				Return 0
			End Get
			Set(value As Integer)
				' Years of 1752 or less are ignored and leave the combo unchanged; for example,
				' setting 0 does nothing.
				If value > 1752 Then
					cboJahr.Value = value
				End If
			End Set
		End Property

		Public ReadOnly Property Bundesland As Enums.eBundeslaender
			Get
				' Combo value 0 ("alle Bundesländer") maps to Inaktiv; value 1 returns the federal
				' state configured in the application's system.
				If CDbl(cboBundesland.Value) = 0 Then
					Return Enums.eBundeslaender.Inaktiv
				Else
					Return Application.System.Bundesland
				End If
			End Get
		End Property

#End Region

		Public Sub LoadData()
			_IsLoading = True
			_App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)
			' Passes the current habitat type ID as text; a non-numeric selection gives "0".
			CheckCombo(txtLRT, ID_LRT)
			Dim dFromJahr As Integer
			Dim dToJahr As Integer
			Dim jahr As Integer
            Dim iAktuellePeriode As Integer = _App.NetObjects.Functions.GetFFHDataPeriodNumber(DateAndTime.Now.Year)

			Dim DefaultJahr As Integer

			' Adds one entry for each period from 3 up to the current one. The item value is the
			' period's end year, and the label shows both years plus one; for example, start 2013
			' and end 2018 give the label "2014 - 2019" with value 2018.
			For iCounter As Integer = 3 To iAktuellePeriode
                dFromJahr = _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(iCounter)
                dToJahr = _App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(iCounter)
                cboJahr.AddItem(dToJahr, CStr(dFromJahr + 1) & " - " & CStr(dToJahr + 1), "", Nothing)
                ' The period that contains the current year supplies the default. If no period
                ' contains it, DefaultJahr stays 0.
                If dFromJahr <= Year(Now) And dToJahr >= Year(Now) Then
                    DefaultJahr = dToJahr
                End If
			Next

            ' The saved year takes precedence, and DefaultJahr is only the fallback; _IsLoading
            ' keeps this assignment from being saved again.
            jahr = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, "FFHLRT_Analysis_3_Jahr", DefaultJahr)
            cboJahr.Value = jahr

            cboErhaltungszustand.CheckAll()
            cboBioGeoReg.CheckAll()

            cboBundesland.Clear()
            cboBundesland.AddItem(0, "alle Bundesländer", "", Nothing)
            cboBundesland.AddItem(1, "ausgewähltes Bundesland", "", Nothing)
            cboBundesland.Value = 1

			_IsLoading = False
		End Sub

		''' <summary>
		''' Prüft, ob die angebotenen Werte dem Control zugewiesen wurden
		''' </summary>
		''' <param name="Control">Control</param>
		''' <param name="sValue">Wert</param>
		Private Sub CheckCombo(Control As Object, sValue As String)
			Dim valueMember As String = ""
			Dim displayMember As String
			Dim CustomWhereClause As String
			Dim visibleColumns As New List(Of String)

            If _App Is Nothing Then
                Exit Sub
            End If

			If Control Is txtLRT Then
				displayMember = "Bezeichnung"
				If sValue.Trim() = "" Then sValue = "0"
				' Rebuilds the table when none exists or the cached dataset is not valid;
				' otherwise it keeps the table and only resets its columns and values.
				If txtLRT.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT) Then
					visibleColumns.Clear()
					visibleColumns.Add(displayMember)

					CustomWhereClause = _App.NetObjects.Functions.GetFFHIDsLRTInSQL(Application)
					' An empty ID list means no filter, so every habitat type is offered.
					If CustomWhereClause.Trim() <> "" Then
						CustomWhereClause = "ID_LRT IN (" & CustomWhereClause & ")"
					End If

					With txtLRT
						.Type = FilterTextBox.eType.DropDown
						.OwnerForm = ParentForm
						.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT, True, 0, clsEnums.eAddInType.Unbekannt, CustomWhereClause, ""), displayMember, _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT), visibleColumns)
					End With
				Else
					visibleColumns.Clear()
					visibleColumns.Add(displayMember)
					txtLRT.VisibleColumns = visibleColumns

					With txtLRT
						_App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)
					End With
				End If

				If txtLRT.DisplayMember <> displayMember Then
					txtLRT.DisplayMember = displayMember
				End If

				With txtLRT
					If .MustRefresh Then .Refresh()
					.Value = sValue
				End With
			End If
		End Sub

		Private Sub txtJahr_ValueChanged() Handles cboJahr.ValueChanged
			' The year is saved only for user changes and only when the value is numeric.
			If _IsLoading Then Return

			If clsGlobalFunctions.IsNumber(cboJahr.Value) Then
                _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, "FFHLRT_Analysis_3_Jahr", cboJahr.Value)
			End If
		End Sub

        Public ReadOnly Property ID_LRT As Integer
            Get
                If Not IsNumeric(txtLRT.Value) Then
                    Return 0
                Else
                    Return CInt(txtLRT.Value)
                End If
            End Get
        End Property

        ''' <summary>
        ''' Returns the trimmed values of the checked states, or an empty list if none are checked.
        ''' </summary>
        Public ReadOnly Property Erhaltungszustand As List(Of String)
            Get
                Dim Zustaende As New List(Of String)
                For Each Zustand As DevExpress.XtraEditors.Controls.CheckedListBoxItem In cboErhaltungszustand.Properties.Items
                    If Zustand.CheckState <> CheckState.Checked Then
                        Continue For
                    End If
                    Zustaende.Add(CStr(Zustand.Value).Trim())
                Next
                Return Zustaende
            End Get
        End Property

        ''' <summary>
        ''' Works like Erhaltungszustand, but region values are also lowercased.
        ''' </summary>
        Public ReadOnly Property BioGeoReg As List(Of String)
            Get
                Dim Regionen As New List(Of String)
                For Each Region As DevExpress.XtraEditors.Controls.CheckedListBoxItem In cboBioGeoReg.Properties.Items
                    If Region.CheckState <> CheckState.Checked Then
                        Continue For
                    End If
                    Regionen.Add(CStr(Region.Value).Trim().ToLower())
                Next
                Return Regionen
            End Get
        End Property
    End Class
End Namespace
