' A user control for choosing one species and one year, which drives the embedded List_Orte
' location list; the locations the user checks are read back through Orte. Assign Application
' before calling LoadData, because LoadData and CheckCombo read the settings store and combo
' datasets through it. The Application, Mode, year and species all push their values into
' List_Orte. The _IsLoading flag keeps the year handler from saving and reloading while LoadData
' sets the year.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.PromptBuilder
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.RessourcenFiles

Public Class FFH_Analysis_4

    ''' <summary>
    ''' Stays Nothing until the Application property is assigned. CheckCombo exits early while it is
    ''' Nothing.
    ''' </summary>
    Private _App As BaseClasses.clsApplication = Nothing
    Private _IsLoading As Boolean = False
    Private _Mode As eFFHMode = eFFHMode.FFHMonitoring

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    <System.ComponentModel.Browsable(False), System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)>
    Public Property Application() As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As BaseClasses.clsApplication)
            ' A Nothing assignment is ignored, so the previous application and button images are
            ' kept.
            If Value Is Nothing Then Exit Property
            _App = Value
            cmdCheckAll.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.CheckAllItem)
            cmdCheckNone.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.CheckNoItem)
            List_Orte.Application = _App
            ' Passes the current mode without reloading, unlike the Mode setter.
            List_Orte.Mode = _Mode

        End Set
    End Property

    Public Property Mode() As eFFHMode
        Get
            Return _Mode
        End Get
        Set(ByVal Value As eFFHMode)
            _Mode = Value
            List_Orte.Mode = _Mode
            ' Each mode change reloads the list immediately.
            List_Orte.ReloadData()

        End Set
    End Property
    Public Property Jahr As Integer
        Get
            If IsNumber(txtJahr.Value) Then
                Return txtJahr.Value
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            ' Values of 1752 or lower are ignored, so txtJahr keeps its previous value. For
            ' example, setting 1700 leaves the shown year unchanged.
            If value > 1752 Then
                txtJahr.Value = value
            End If
        End Set
    End Property

    Public ReadOnly Property ID_Art() As Integer
        Get
            If IsNumeric(txtArt.Value) Then
                Return txtArt.Value
            Else
                Return 0
            End If
        End Get
    End Property
    Public ReadOnly Property Orte As List(Of String)
        Get
            Return List_Orte.Checked_Items
        End Get
    End Property

    ''' <summary>
    ''' Fills the species list first, then reloads the locations. It then restores the saved year,
    ''' defaulting to the current year, and applies it to both StartJahr and EndJahr.
    ''' </summary>
    Public Sub LoadData()
        _IsLoading = True
        ' ID_Art is 0 when txtArt holds no number, so this passes "0" and the dropdown keeps its
        ' current selection state.
        CheckCombo(txtArt, ID_Art)

        List_Orte.Application = _App

        List_Orte.ReloadData()

        ' Because _IsLoading is True, the year handler does not write this value back to the
        ' settings store.
        Jahr = Application.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, "FFH_Analysis_4_Jahr", Year(Now()))

        List_Orte.EndJahr = Jahr
        List_Orte.StartJahr = Jahr
        _IsLoading = False
        ' The species handler is called directly so List_Orte receives FFH_IDArt and reloads a
        ' second time, now filtered by species.
        If ID_Art > 0 Then
            txtArt_ValueChanged(txtArt)
        End If
    End Sub

    Private Sub CheckCombo(ByVal Control As Object, ByVal sValue As String)
        Dim colVisibleCols As New List(Of String)
        Dim sDisplayMember As String = ""
        Dim sWhere As String = ""
        Dim sValueMember As String = ""
        Dim sSQLIN_Nutzungsfl As String = ""

        If _App Is Nothing Then Exit Sub

        If (Control Is txtArt) Then
            sDisplayMember = "Art_User_Display"
            If sValue.Trim = "" Then sValue = "0"
            With txtArt
                ' The table is rebuilt when the control has none or the FFHArten dataset is not
                ' cached. Otherwise the existing table is reused and only its values are cleared.
                If .DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHArten) Then
                    colVisibleCols.Clear()
                    colVisibleCols.Add(sDisplayMember)
                    sSQLIN_Nutzungsfl = _App.NetObjects.Functions.GetFFHIDsArtInSQL(Application)
                    ' An empty ID list leaves the filter empty, so no ID_Art IN restriction is
                    ' passed.
                    If Not sSQLIN_Nutzungsfl.Trim = "" Then sSQLIN_Nutzungsfl = "ID_Art IN (" & sSQLIN_Nutzungsfl & ")"

                    With txtArt
                        .Type = Standard.Controls.FilterTextBox.eType.DropDownList
                        .OwnerForm = Me.ParentForm
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHArten, , , , sSQLIN_Nutzungsfl), sDisplayMember, CStr(_App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHArten)), colVisibleCols)
                        .IsShowAllIfOnlyOneLeft = True
                    End With
                Else
                    colVisibleCols.Clear()
                    colVisibleCols.Add(sDisplayMember)
                    .VisibleColumns = colVisibleCols
                    _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHArten)
                End If
                If Not .DisplayMember = sDisplayMember Then .DisplayMember = sDisplayMember
                With txtArt
                    If .MustRefresh Then
                        .Refresh()
                    End If
                    .Value = sValue
                End With
            End With
        End If
    End Sub

    ''' <summary>
    ''' A single year sets both start and end, which limits the list to that one year.
    ''' </summary>
    Private Sub txtStartJahr_ValueChanged() Handles txtJahr.ValueChanged
        If _IsLoading Then Exit Sub
        If IsNumber(txtJahr.Value) Then
            Application.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, "FFH_Analysis_4_Jahr", txtJahr.Value)
            List_Orte.StartJahr = txtJahr.Value
            List_Orte.EndJahr = txtJahr.Value
            List_Orte.ReloadData()

        End If
    End Sub

    Private Sub cmdCheckAll_Click(sender As Object, e As EventArgs) Handles cmdCheckAll.Click
        List_Orte.CheckAll()
    End Sub

    Private Sub cmdCheckNone_Click(sender As Object, e As EventArgs) Handles cmdCheckNone.Click
        List_Orte.CheckNone()
    End Sub
    ''' <summary>
    ''' Unlike the year handler, this one is not guarded by _IsLoading.
    ''' </summary>
    Private Sub txtArt_ValueChanged(Sender As Object) Handles txtArt.ValueChanged
        List_Orte.FFH_IDArt = ID_Art
        List_Orte.ReloadData()

    End Sub
End Class
