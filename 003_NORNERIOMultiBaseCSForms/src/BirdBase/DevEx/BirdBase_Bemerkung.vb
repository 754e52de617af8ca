' A user control for editing one bird observation: its remark, its resubmission date and its
' processing status. The caller sets Application, Beobachtung, optionally Beringung, then CanEdit
' and IsShowBearbeitungsstatus. RefreshData then copies values from Beobachtung into the editors,
' and SaveData writes them back. CanEdit controls the read-only state. IsShowBearbeitungsstatus
' shows or hides the status and date rows. FehlerprotokollZeigen shows error text, and its group
' is hidden while that text is blank. When the remark or status editor gets focus, FeldFokussiert
' passes on a help text built from the Beringung observation.
Imports System.Text
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses

Namespace BirdBase.DevEx
Public Class BirdBase_Bemerkung

    ''' <summary>
    ''' Module ID passed to StdDataTable when the status lookup table is built.
    ''' </summary>
    Private Const cID_Modul As Integer = 14

    Public Event FeldFokussiert(ByVal Sender As Object, ByVal Hilfetext As String)

    Private _App As clsApplication = Nothing

    Private _Beobachtung As clsBirdBaseBeobachtung = Nothing
    ''' <summary>
    ''' Used only as the source of the focus help text; nothing reads or writes its data otherwise.
    ''' </summary>
    Private _Beringung As clsBirdBaseBeobachtung = Nothing

    Private _CanEdit As Boolean = False
    Private _IsShowBearbeitungsstatus As Boolean = False


    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        RefreshSichtbarkeit()
        ' Both flags start False and the error text starts empty, so the status and date rows and
        ' the error group begin hidden.
        FehlerprotokollZeigen("")

    End Sub

    <ComponentModel.Browsable(False)> Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(Value As clsApplication)
            _App = Value
        End Set
    End Property

    Public Property Beobachtung As clsBirdBaseBeobachtung
        Get
            Return _Beobachtung
        End Get
        Set(value As clsBirdBaseBeobachtung)
            _Beobachtung = value
        End Set
    End Property

    Public Property Beringung As clsBirdBaseBeobachtung
        Get
            Return _Beringung
        End Get
        Set(value As clsBirdBaseBeobachtung)
            _Beringung = value
        End Set
    End Property

    Public Property CanEdit As Boolean
        Get
            Return _CanEdit
        End Get
        Set(value As Boolean)
            _CanEdit = value
            ' Applies the new read-only state to the editors at once.
            RefreshEnabled()
        End Set
    End Property

    Public Property IsShowBearbeitungsstatus As Boolean
        Get
            Return _IsShowBearbeitungsstatus
        End Get
        Set(value As Boolean)
            _IsShowBearbeitungsstatus = value
            RefreshSichtbarkeit()
        End Set
    End Property

    Public Property Ueberschrift As String
        Get
            Return Root.Text
        End Get
        Set(value As String)
            Root.Text = value
        End Set
    End Property

#Region "Methoden"

    Public Sub Clear()

        txtBemerkung.Value = ""
        txtBearbeitungsstatus.Value = ""

        ' Nothing here means "no date", which SaveData stores back as Nothing.
        txtDatumWiedervorlage.EditValue = Nothing

        FehlerprotokollZeigen("")

    End Sub

    ''' <summary>
    ''' Once the table is dropped, the next CheckCombo call rebuilds the status list from scratch
    ''' instead of resetting it.
    ''' </summary>
    Public Sub ClearDataTables()
        Me.txtBearbeitungsstatus.DataTable = Nothing
    End Sub

    Public Sub ClosePopups()
        Me.txtBearbeitungsstatus.ClosePopup(False)
    End Sub

#Region "Daten anzeigen und speichern"

    Public Sub RefreshData()

        ' Clearing first means a missing observation leaves all editors empty rather than showing
        ' stale values.
        Me.Clear()

        If _Beobachtung Is Nothing Then Exit Sub

        txtBemerkung.Value = _Beobachtung.Bemerkung
        If _Beobachtung.DatumWiedervorlage.HasValue Then txtDatumWiedervorlage.EditValue = _Beobachtung.DatumWiedervorlage.Value

        If _IsShowBearbeitungsstatus Then
            ' The status is only loaded when it is shown, so while it is hidden the status editor
            ' stays empty.
            Me.CheckCombo(txtBearbeitungsstatus, clsComboBoxDatasets.eComboDatasetTyp.Bearbeitungsstatus, CInt(_Beobachtung.ID_Bearbeitungsstatus))
        End If

    End Sub

    Public Sub SaveData()

        If _Beobachtung Is Nothing Then Exit Sub

        With _Beobachtung

            .Bemerkung = txtBemerkung.Value.Trim

            If txtDatumWiedervorlage.EditValue Is Nothing Then
                .DatumWiedervorlage = Nothing
            Else
                .DatumWiedervorlage = txtDatumWiedervorlage.DateTime
            End If

            ' An empty or non-numeric status leaves the existing ID unchanged; this happens, for
            ' example, when the status row is hidden and the editor holds "".
            If clsGlobalFunctions.IsNumber(txtBearbeitungsstatus.Value) Then
                .ID_Bearbeitungsstatus = txtBearbeitungsstatus.Value
            End If

        End With

    End Sub

#End Region

    Public Sub RefreshEnabled()
        txtBemerkung.IsReadOnly = Not Me.CanEdit
        txtBearbeitungsstatus.IsReadOnly = Not Me.CanEdit
        txtBearbeitungsstatus.IsButtonEnabled = Me.CanEdit
        txtDatumWiedervorlage.Properties.ReadOnly = Not Me.CanEdit

        ' The error log stays read-only whatever CanEdit is set to.
        txtStoreErrors.IsReadOnly = True
    End Sub

    Public Sub FehlerprotokollZeigen(Text As String)

        txtStoreErrors.Value = Text

        ' Whitespace-only text counts as blank: "  " hides the group even though the box holds the
        ' spaces.
        GruppeFehler.Visibility = IIf(Text.Trim = "", DevExpress.XtraLayout.Utils.LayoutVisibility.Never, DevExpress.XtraLayout.Utils.LayoutVisibility.Always)

    End Sub

    Private Sub RefreshSichtbarkeit()

        ' One visibility value is shared, so the status and resubmission date rows always appear
        ' or disappear together.
        Dim oVis As DevExpress.XtraLayout.Utils.LayoutVisibility = IIf(_IsShowBearbeitungsstatus,
                                                                       DevExpress.XtraLayout.Utils.LayoutVisibility.Always, DevExpress.XtraLayout.Utils.LayoutVisibility.Never)

        itemBearbeitungsstatus.Visibility = oVis
        itemDatumWiedervorlage.Visibility = oVis

    End Sub

    ''' <summary>
    ''' Does nothing without _App. On the first call it loads the lookup table for the module,
    ''' searching the display member. On later calls it resets the loaded table with ClearValues. It
    ''' then adds sValue to the table if it is missing, so a stored ID absent from the list can
    ''' still be selected and shown.
    ''' </summary>
    Private Overloads Sub CheckCombo(ByVal oFeld As FilterTextBox, ByVal nTyp As clsComboBoxDatasets.eComboDatasetTyp, ByVal sValue As String)

        Dim sch As New List(Of String)

        If _App Is Nothing Then Exit Sub

        If oFeld.DataTable Is Nothing Then
            sch.Clear()
            sch.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(nTyp))
            With oFeld
                .Type = FilterTextBox.eType.Filter_DataTable
                .OwnerForm = Me.ParentForm
                .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(nTyp, True, 0, cID_Modul, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(nTyp), _App.NetObjects.ComboBoxDatasets.ValueMember(nTyp), sch)
            End With
        Else
            _App.NetObjects.ComboBoxDatasets.ClearValues(oFeld.DataTable, nTyp)
        End If

        If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(oFeld.DataTable, nTyp, sValue) Then
            _App.NetObjects.ComboBoxDatasets.AddValue(oFeld.DataTable, nTyp, sValue)
        End If

        ' The list is refreshed before the value is assigned, so sValue can be matched against the
        ' updated rows.
        If oFeld.MustRefresh Then oFeld.Refresh()
        oFeld.Value = sValue

        With oFeld
            .SearchInValueMember = False
            .SearchOnlyDisplayMember = False
        End With

    End Sub

    Private Sub Eingabe_GotFocusEx(Sender As Object) Handles txtBemerkung.GotFocusEx, txtBearbeitungsstatus.GotFocusEx

        Dim sHilfe As New StringBuilder
        Dim sWert As String = ""

        If _Beobachtung IsNot Nothing Then
            Select Case _Beobachtung.ID_FundTyp
                Case clsEnums.eFundTyp.Beringung, clsEnums.eFundTyp.Zufallsfund

                    If _Beringung IsNot Nothing Then
                        ' Only the remark editor gets a value; for the status editor sWert stays
                        ' "", so its help text is always empty.
                        If Sender Is txtBemerkung Then sWert = _Beringung.Bemerkung

                        If sWert.Trim <> "" Then
                            sHilfe.Append("Wert bei Beringung: ")
                            sHilfe.Append(sWert)
                        End If

                    End If

            End Select
        End If

        ' Raised even with empty help text, so listeners can clear the help shown for the previous
        ' field.
        RaiseEvent FeldFokussiert(Sender, sHilfe.ToString)

    End Sub

#End Region


End Class
End Namespace
