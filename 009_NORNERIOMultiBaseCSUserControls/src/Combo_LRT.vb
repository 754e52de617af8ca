' Wraps a combo box listing LRT entries that come from the application's combo dataset provider,
' and reports user selections through the LRTChanged event. The host must assign Application in
' code and then call RefreshCombo. Each entry is a ListViewItem whose Tag holds the ID and whose
' Text holds the trimmed description, plus one empty entry with ID 0. Selected_ID_LRT reads the
' Tag of the current item, and _IsLoading keeps the event quiet while the list is rebuilt.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components

Public Class Combo_LRT
    Private _IsLoading As Boolean = False
    Private _DataTable As DataTable = Nothing

    Public Event LRTChanged()

    Public Property EmptyLRTText As String = "- keine Auswahl -"

    Private Property ComboDataChanged As Boolean = True

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Property Application As clsApplication = Nothing

    ''' <summary>
    ''' Returns 0 both when nothing is selected and when the empty entry is selected, so callers
    ''' treat 0 as no choice.
    ''' </summary>
    Public ReadOnly Property Selected_ID_LRT() As Integer
        Get
            Dim Item As ListViewItem = TryCast(cboLRT.SelectedItem, ListViewItem)
            If Item IsNot Nothing Then
                Return CInt(Item.Tag)
            Else
                Return 0
            End If
        End Get
    End Property


    Public Sub RefreshCombo()
        ' A missing DataSource forces a reload even when ComboDataChanged is False.
        If cboLRT.DataSource Is Nothing Then
            ComboDataChanged = True
        End If

        If ComboDataChanged = False Then Exit Sub
        '=========================================
        _IsLoading = True
        Me.cboLRT.DataSource = Nothing
        Me.cboLRT.Items.Clear()

        ' Without a connection the combo stays cleared and no data is loaded.
        If Application.Database.OLEDBConnection Is Nothing Then Exit Sub
        _DataTable?.Dispose()
        _DataTable = Nothing
        _DataTable = Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT, False)

        Dim LRTItem As ListViewItem

        For Each R As DataRow In _DataTable.Rows
            LRTItem = New ListViewItem
            LRTItem.Tag = NZ(R("ID_LRT"), 0)
            LRTItem.Text = CStr(NZ(R("Bezeichnung"), "")).Trim
            cboLRT.Items.Add(LRTItem)
        Next

        ' Leerzeile Hinzufügen ....
        LRTItem = New ListViewItem
        LRTItem.Tag = 0
        LRTItem.Text = EmptyLRTText
        cboLRT.Items.Add(LRTItem)

        cboLRT.DisplayMember = "Text"
        cboLRT.ValueMember = "Tag"
        ' The empty entry is selected by object reference, which still finds it after sorting has
        ' moved it.
        cboLRT.SelectedItem = LRTItem

        _IsLoading = False
        ComboDataChanged = False
        '=========================================
    End Sub

    ''' <summary>
    ''' Selection changes made while RefreshCombo runs are not reported.
    ''' </summary>
    Private Sub cboLRT_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboLRT.SelectedIndexChanged
        If _IsLoading = False Then
            RaiseEvent LRTChanged()
        End If
    End Sub


    Private Sub cboLRT_SizeChanged(sender As Object, e As System.EventArgs) Handles cboLRT.SizeChanged, cboLRT.StyleChanged, Me.SizeChanged
        ' Keeps the user control the same size as the inner combo.
        Me.Size = cboLRT.Size
    End Sub


    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        Call InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.cboLRT.Items.Clear()
        ' Entries are ordered by their text, so the empty entry is placed alphabetically rather
        ' than last.
        Me.cboLRT.Sorted = True
    End Sub

End Class
