' Sets up a year selector and an LRT drop-down for an analysis screen. LoadData must be called
' after Application is set. It refreshes the cached LRT dataset, fills txtLRT through CheckCombo,
' adds one reporting period per entry to cboJahr and preselects the year last stored in the
' registry. While loading, _IsLoading stops cboJahr.ValueChanged from writing back to the
' registry. Afterwards, each numeric year the user picks is saved under the same registry key.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.Data
Imports DevExpress.XtraTreeList.Columns

Namespace DevEx
Public Class FFHLRT_Analysis_8
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase


#Region " Klassenvariablen "
    ''' <summary>
    ''' Applikationsobjekt
    ''' </summary>
    Private _App As MultiBaseCS.BaseClasses.clsApplication = Nothing
#End Region


#Region " Allgemeine Eigenschaften "
    ''' <summary>
    ''' Liefert oder setzt die Applikation
    ''' </summary>
    Public Property Application() As MultiBaseCS.BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(Value As MultiBaseCS.BaseClasses.clsApplication)
            ' Assigning Nothing is ignored, so an application that is already set stays in place.
            If IsNothing(Value) Then Exit Property
            _App = Value
        End Set
    End Property
    ''' <summary>
    ''' Liefert oder setzt das Jahr
    ''' </summary>
    Public Property Jahr As Integer
        Get
            ' A combo value that is not numeric reads as 0, which callers can treat as meaning no
            ' year is selected.
            If IsNumber(cboJahr.Value) Then
                Return CInt(cboJahr.Value)
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            ' Values of 1752 or less are dropped silently, and the previous selection stays.
            If value > 1752 Then
                cboJahr.Value = CStr(value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Liefert den aktuellen LRT
    ''' </summary>
    Public ReadOnly Property ID_LRT As Integer
        Get
            ' A non-numeric or empty text gives 0, which matches the "- Alle LRT-Typen -" entry
            ' that CheckCombo adds.
            If IsNumeric(txtLRT.Value) Then
                Return CInt(txtLRT.Value)
            Else
                Return 0
            End If
        End Get
    End Property
#End Region


    ''' <summary>
    ''' This flag is true only while LoadData runs, so setting defaults programmatically does not
    ''' overwrite the stored registry year.
    ''' </summary>
    Private _IsLoading As Boolean = False
    ''' <summary>
    ''' Löst die Initialisierung des ComboBoxDatasets aus und sorgt für
    ''' die Anzeige im Formular
    ''' </summary>
    Public Sub LoadData()
        _IsLoading = True
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)
        ' The current ID_LRT is passed back in, so a reload keeps the selected LRT.
        CheckCombo(txtLRT, CStr(ID_LRT))

        ' Jetzt Berichtszeiträume erzeugen
        Dim jahrStart As Integer
        Dim jahrEnde As Integer
        Dim vDefault As Integer
        ' Periods are listed from period 3 up to the period that contains the current year.
        Dim lastPeriod As Integer = _App.NetObjects.Functions.GetFFHDataPeriodNumber(Now.Year)
        For i = 3 To lastPeriod
            jahrStart = _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(i)
            jahrEnde = _App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(i)
            ' The item value is the period's end year, and the text shifts both years by one. For
            ' example, start 2012 and end 2017 give value 2017 and the text "2013 - 2018".
            cboJahr.AddItem(jahrEnde, jahrStart + 1 & " - " & jahrEnde + 1, "", Nothing)
            ' If no period contains today's year, vDefault stays 0.
            If (jahrStart <= Year(Now) And jahrEnde >= Year((Now))) Then
                vDefault = jahrEnde
            End If
        Next

        ' Letztes Jahr aus der Registry rauslesen und das Formular vorbelegen
        Dim iJahr As Integer = CInt(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, "FFHLRT_Analysis_8_Jahr", CStr(vDefault)))
        ' Jahre vorbelegen
        cboJahr.Value = CStr(iJahr)

        ' The flag is reset only here.
        _IsLoading = False
    End Sub


#Region " Combos "
    ''' <summary>
    ''' Über die Funktion kann die Füllung der Combos gesteuert werden
    ''' </summary>
    Private Sub CheckCombo(ByVal Control As Object,
                           ByVal sValue As String)
        Dim fields As List(Of String) = New List(Of String)
        Dim displayField As String = ""
        Dim valueField As String = ""
        Dim Filter As String = ""

        ' Without an application no dataset can be reached, so the control is left unfilled.
        If _App Is Nothing Then
            Exit Sub
        End If

        If Control Is txtLRT Then
            displayField = "Bezeichnung"

            ' Für die Methode FillStdFilter wird ein leerer Wert nicht erkannt
            If sValue.Trim = "" Then
                sValue = "0"
            End If
            ' The table is rebuilt when none exists yet or the cached dataset is no longer valid.
            ' Otherwise the existing table is reused.
            If txtLRT.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT) = False Then
                fields.Clear()
                fields.Add(displayField)
                Filter = _App.NetObjects.Functions.GetFFHIDsLRTInSQL(Application)
                ' An empty ID list means no filter, so every LRT is shown.
                If Filter.Trim <> "" Then
                    Filter = "ID_LRT IN (" & Filter & ")"
                End If
                With txtLRT
                    .Type = FilterTextBox.eType.DropDown
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT, True, 0, eAddInType.Unbekannt, Filter, "- Alle LRT-Typen -"), displayField, _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT), fields)
                End With
            Else
                fields.Clear()
                fields.Add(displayField)
                txtLRT.VisibleColumns = fields
                With txtLRT
                    ' Reuse keeps the table but resets its values through ClearValues.
                    _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)
                End With
            End If
            If txtLRT.DisplayMember <> displayField Then
                txtLRT.DisplayMember = displayField
            End If
            With txtLRT
                ' A refresh happens before setting Value, so the value is matched against current
                ' rows.
                If .MustRefresh Then
                    .Refresh()
                End If
                .Value = sValue
            End With
        End If
    End Sub
#End Region

    Private Sub txtJahr_ValueChanged() Handles cboJahr.ValueChanged
        If _IsLoading = True Then Exit Sub
        ' Non-numeric selections are never saved.
        If Not IsNumber(cboJahr.Value) Then Exit Sub

        _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, "FFHLRT_Analysis_8_Jahr", cboJahr.Value)
    End Sub
End Class
End Namespace
