' Collects filter choices for an FFH analysis (year period, species, Erhaltungszustand,
' biogeographic regions and Bundesland scope) and exposes them through read-only properties.
' Application must be set before LoadData runs, because LoadData and CheckCombo read the species
' dataset, the period years and the saved year through it. LoadData fills the species dropdown,
' builds the year items, restores the saved year, checks every state and region, and sets the
' scope to the selected Bundesland. The _IsLoading flag links LoadData to the year-change handler,
' so that only user changes are written back to the registry.
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.WebTile
Imports NORNERIO.Standard.BaseClasses

Namespace DevEx
Public Class FFH_Analysis_3
    Inherits ctlBase

    Private _App As clsApplication = Nothing
    Private _IsLoading As Boolean = False

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)>
    Public Property Application As clsApplication
        Set(value As clsApplication)
            ' A Nothing value is ignored, so an application that has been assigned cannot be
            ' cleared through this setter.
            If value Is Nothing Then Exit Property
            _App = value
        End Set
        Get
            Return _App
        End Get
    End Property

    Public Property Jahr As Integer
        Set(value As Integer)
            ' Values of 1752 or lower are ignored and the current selection stays.
            If value > 1752 Then Me.cboJahr.Value = value
        End Set
        Get
            ' The combo value is a period end year set in LoadData; when no numeric item is
            ' selected, 0 is returned.
            If IsNumber(cboJahr.Value) Then
                Return cboJahr.Value
            Else
                Return 0
            End If
        End Get
    End Property

    Public ReadOnly Property Bundesland As Enums.eBundeslaender
        Get
            ' Item 0 ("alle Bundesländer") maps to Uninitialized, and any other item returns the
            ' application system's Bundesland.
            If CDbl(cboBundesland.Value) = 0.0# Then
                Return Enums.eBundeslaender.Uninitialized
            Else
                Return Me.Application.System.Bundesland
            End If
        End Get
    End Property

    Public ReadOnly Property ID_Art As Integer
        Get
            If IsNumeric(txtArt.Value) Then
                Return txtArt.Value
            Else
                Return 0
            End If
        End Get
    End Property

    Public ReadOnly Property Erhaltungszustand As List(Of String)
        Get
            Dim lstZustand As New List(Of String)

            ' Only checked items are returned, and their values are trimmed.
            For Each objItem As DevExpress.XtraEditors.Controls.CheckedListBoxItem In cboErhaltungszustand.Properties.Items
                If objItem.CheckState = CheckState.Checked Then
                    lstZustand.Add(CStr(objItem.Value).Trim())
                End If
            Next

            Return lstZustand
        End Get
    End Property

    Public ReadOnly Property BioGeoReg As List(Of String)
        Get
            Dim lstBioGeoReg As New List(Of String)

            For Each objItem As DevExpress.XtraEditors.Controls.CheckedListBoxItem In Me.cboBioGeoReg.Properties.Items
                If objItem.CheckState = CheckState.Checked Then
                    ' Region values are also lowercased, which the Erhaltungszustand list does not
                    ' do.
                    lstBioGeoReg.Add(CStr(objItem.Value).Trim().ToLower())
                End If
            Next

            Return lstBioGeoReg
        End Get
    End Property

    Public Sub LoadData()
        ' This flag stays set until the end so that setting cboJahr.Value below does not save back
        ' to the registry.
        _IsLoading = True

        ' This stays 0 if no period contains the current year, and 0 then becomes the registry
        ' fallback.
        Dim lngDefaultPeriod As Integer
        Dim intFFHDatenPeriode As Integer

        ' Art
        CheckCombo(txtArt, ID_Art)

        ' Jahr
        intFFHDatenPeriode = _App.NetObjects.Functions.GetFFHDataPeriodNumber(Now.Year)
        ' One item per period from 3 up to the current year's period. The item value is the end
        ' year and the text shifts both years by one, so start 2013 and end 2018 give value 2018
        ' shown as "2014 - 2019".
        For lngPeriod As Integer = 3 To intFFHDatenPeriode
            Dim iPeriodStart As Integer = _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(lngPeriod)
            Dim iPeriodEnd As Integer = _App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(lngPeriod)

            Me.cboJahr.AddItem(iPeriodEnd, $"{iPeriodStart + 1} - {iPeriodEnd + 1}")
            If iPeriodStart <= Year(Now) And iPeriodEnd >= Year(Now) Then
                lngDefaultPeriod = iPeriodEnd
            End If
        Next

        'Jahr
        Me.cboJahr.Value = CInt(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, "FFH_Analysis_3_Jahr", lngDefaultPeriod))

        ' Erhaltungszustand
        Me.cboErhaltungszustand.CheckAll()

        ' Bio-Geo Region
        Me.cboBioGeoReg.CheckAll()

        'Bundesland
        Me.cboBundesland.Clear()
        Me.cboBundesland.AddItem(0, "alle Bundesländer")
        Me.cboBundesland.AddItem(1, "ausgewähltes Bundesland")
        ' The default is the selected Bundesland, so Bundesland returns the system's value unless
        ' the user picks item 0.
        Me.cboBundesland.Value = 1

        _IsLoading = False
    End Sub

    Private Sub CheckCombo(ByVal Control As Object, ByVal sValue As String)
        Dim lstDisplayFields As New List(Of String)
        Dim strDisplayField As String = ""
        Dim strObjectWhere As String = ""

        ' Without an application, no dataset can be loaded and the control is left untouched.
        If _App Is Nothing Then Exit Sub

        If Control Is txtArt Then
            strDisplayField = "Art_User_Display"
            ' An ID of 0 arrives as "0", and a blank value is also set to "0" so the lookup never
            ' gets an empty value.
            If sValue.Trim = "" Then sValue = "0"

            ' The table is rebuilt when it is missing or the FFH species dataset is no longer
            ' cached, and is reused otherwise.
            If Me.txtArt.DataTable Is Nothing Or Not Me._App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.FFHArten) Then
                lstDisplayFields.Clear()
                lstDisplayFields.Add(strDisplayField)

                strObjectWhere = _App.NetObjects.Functions.GetFFHIDsArtInSQL(Me.Application)
                ' An empty ID list leaves the filter empty, so no ID_Art restriction is applied.
                If strObjectWhere.Trim() <> "" Then
                    strObjectWhere = "ID_Art IN (" & strObjectWhere & ")"
                End If

                With Me.txtArt
                    .Type = Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.FFHArten, True, 0, clsEnums.eAddInType.Unbekannt, strObjectWhere, ""), strDisplayField, _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.FFHArten), lstDisplayFields)
                End With
            Else
                ' When the table is reused, only the visible column is reset and earlier values
                ' are cleared.
                lstDisplayFields.Clear()
                lstDisplayFields.Add(strDisplayField)
                Me.txtArt.VisibleColumns = lstDisplayFields
                With Me.txtArt
                    _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.FFHArten)
                End With
            End If

            If Me.txtArt.DisplayMember <> strDisplayField Then Me.txtArt.DisplayMember = strDisplayField

            With Me.txtArt
                ' A pending refresh runs before the value is set, so the value is matched against
                ' current rows.
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With
        End If
    End Sub

    Private Sub txtJahr_ValueChanged() Handles cboJahr.ValueChanged
        ' During LoadData the restored year is not written back.
        If _IsLoading Then Exit Sub

        If IsNumber(cboJahr.Value) Then
            ' Saves under the same key that LoadData reads, so the choice is restored on the next
            ' load.
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, "FFH_Analysis_3_Jahr", cboJahr.Value)
        End If
    End Sub
End Class
End Namespace
