' A partial dialog form in which the user picks one data field for a set of locations, identified
' by GUIDs, and enters a value to set for all of them, with a footer offering OK, Apply and
' Cancel. The designer part stacks a field combo box and two value inputs inside a layout group.
' The hand-written part keeps the application object and the location GUID list, and calls
' ClearData whenever either of them is assigned. The application's database connection drives two
' things: building a comma-joined SQL list of the GUIDs, and a cached lookup of which locations
' are in service, done in batched queries against tblGeometrie.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

Imports DE = NORNERIO.Standard.Controls.DevEx

Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmEditDataOrt
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base Dispose still runs when disposing the components
        ' throws.
        Try
            ' Components are released only on an explicit Dispose call, not when disposing is
            ' False.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        cboField = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        txtWertText = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        txtWert = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        itemField = New DevExpress.XtraLayout.LayoutControlItem()
        itemWertText = New DevExpress.XtraLayout.LayoutControlItem()
        itemWert = New DevExpress.XtraLayout.LayoutControlItem()
        spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
        FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(cboField, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtWertText, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtWert, ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemField, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemWertText, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemWert, ComponentModel.ISupportInitialize).BeginInit()
        CType(spaceRest, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(cboField)
        LayoutMain.Controls.Add(txtWertText)
        LayoutMain.Controls.Add(txtWert)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(494, 97)
        LayoutMain.TabIndex = 0
        LayoutMain.Text = "LayoutMain"
        ' 
        ' cboField
        ' 
        cboField.AccessibleDescription = "Feld, dessen Wert für alle gewählten Orte gesetzt wird."
        cboField.AccessibleName = "Feld"
        cboField.Location = New Point(122, 40)
        cboField.Name = "cboField"
        cboField.Size = New Size(360, 21)
        cboField.TabIndex = 0
        cboField.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.ComboBox
        ' 
        ' txtWertText
        ' 
        txtWertText.AccessibleDescription = "Der Wert, der für alle gewählten Orte eingetragen wird."
        txtWertText.AccessibleName = "Wert"
        txtWertText.Location = New Point(122, 65)
        txtWertText.Name = "txtWertText"
        txtWertText.Size = New Size(360, 21)
        txtWertText.TabIndex = 1
        txtWertText.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.TextBox
        ' 
        ' txtWert
        ' 
        txtWert.AccessibleDescription = "Der Wert, der für alle gewählten Orte eingetragen wird."
        txtWert.AccessibleName = "Wert"
        txtWert.Location = New Point(122, 65)
        txtWert.Name = "txtWert"
        txtWert.Size = New Size(360, 21)
        txtWert.TabIndex = 2
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Root.GroupStyle = DevExpress.Utils.GroupStyle.Title
        Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemField, itemWertText, itemWert, spaceRest})
        Root.Name = "Root"
        Root.Size = New Size(494, 97)
        Root.Text = "Wert für alle markierten Orte setzen"
        Root.TextVisible = True
        ' 
        ' itemField
        ' 
        itemField.Control = cboField
        itemField.Location = New Point(0, 0)
        itemField.Name = "itemField"
        itemField.Size = New Size(474, 25)
        itemField.Text = "&Feld"
        ' 
        ' itemWertText
        ' 
        itemWertText.Control = txtWertText
        itemWertText.Location = New Point(0, 25)
        itemWertText.Name = "itemWertText"
        itemWertText.Size = New Size(474, 25)
        itemWertText.Text = "&Wert"
        ' 
        ' itemWert
        ' 
        itemWert.Control = txtWert
        itemWert.Location = New Point(0, 50)
        itemWert.Name = "itemWert"
        itemWert.Size = New Size(474, 25)
        itemWert.Text = "&Wert"
        itemWert.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        ' 
        ' spaceRest
        ' 
        spaceRest.AllowHotTrack = False
        spaceRest.Location = New Point(0, 75)
        spaceRest.Name = "spaceRest"
        spaceRest.Size = New Size(474, 12)
        ' 
        ' FormFooter
        ' 
        FormFooter.AccessibleDescription = "Schaltflächen zum Speichern, Übernehmen oder Verwerfen der Änderung."
        FormFooter.AccessibleName = "Fußleiste"
        FormFooter.ApplyButtonEnabled = True
        FormFooter.ApplyButtonText = "&Übernehmen"
        FormFooter.ApplyButtonVisible = True
        FormFooter.CancelButtonEnabled = True
        FormFooter.CancelButtonText = "&Abbrechen"
        FormFooter.CancelButtonVisible = True
        FormFooter.Dock = DockStyle.Bottom
        FormFooter.HelpButtonEnabled = True
        FormFooter.HelpButtonText = "&Zusatz"
        FormFooter.HelpButtonVisible = False
        FormFooter.LabelText = ""
        FormFooter.LabelVisible = False
        FormFooter.Location = New Point(0, 97)
        FormFooter.Name = "FormFooter"
        FormFooter.OKButtonEnabled = True
        FormFooter.OKButtonText = "&OK"
        FormFooter.OKButtonVisible = True
        FormFooter.ProgressMaximum = 100
        FormFooter.ProgressMinimum = 0
        FormFooter.ProgressStep = 10
        FormFooter.ProgressValue = 0
        FormFooter.ProgressVisible = False
        FormFooter.Size = New Size(494, 38)
        FormFooter.TabIndex = 1
        ' 
        ' frmEditDataOrt
        ' 
        AccessibleDescription = "Dialog zum Setzen eines Feldwerts für mehrere Orte auf einmal."
        AccessibleName = "Datenfeld bearbeiten"
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(494, 135)
        Controls.Add(LayoutMain)
        Controls.Add(FormFooter)
        IconOptions.ShowIcon = False
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmEditDataOrt"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "Orte bearbeiten"
        CType(spaceRest, ComponentModel.ISupportInitialize).EndInit()
        CType(itemWert, ComponentModel.ISupportInitialize).EndInit()
        CType(itemWertText, ComponentModel.ISupportInitialize).EndInit()
        CType(itemField, ComponentModel.ISupportInitialize).EndInit()
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(txtWert, ComponentModel.ISupportInitialize).EndInit()
        CType(txtWertText, ComponentModel.ISupportInitialize).EndInit()
        CType(cboField, ComponentModel.ISupportInitialize).EndInit()
        CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        ResumeLayout(False)
    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
    Friend WithEvents cboField As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemField As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' txtWertText and txtWert sit at the same position. Because itemWert starts with Visibility
    ''' Never, only the text input is shown at first.
    ''' </summary>
    Friend WithEvents txtWertText As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemWertText As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtWert As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemWert As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem

#Region "Konstanten"

    ''' <summary>
    ''' Passed to AddErrorLog as source and module, so logged errors can be traced to this form.
    ''' </summary>
    Private Const cErrorSource As String = "NORNERIO.MultiBaseCS.Forms"
    Private Const cErrorModul As String = "frmEditDataOrt"

#End Region

#Region "Private Membervariablen"
    ''' <summary>
    ''' Every GUID query below reads its connection, timeout and transaction from this object, so it
    ''' must be set before those properties are read.
    ''' </summary>
    Private _App As BaseClasses.clsApplication

    ''' <summary>
    ''' Nothing means the in-service list has not been computed yet.
    ''' </summary>
    Private _GUID_Ort_In_Service As List(Of String)

    Private _BeschriftungMemo As DevExpress.XtraLayout.SimpleLabelItem
    Private _FreiUnterBeschriftungMemo As DevExpress.XtraLayout.EmptySpaceItem
    Private Const cZeileFeld As Integer = 26
    Private Const cAbstandFeldWert As Integer = 3 'Abstand zwischen Bezeichnung und Text für das Eingabefeld

    Private _AbbrechenErgebnis As DialogResult

    Private _Init_EditDataField As clsEnums.eEditDataFieldOrte
#End Region


#Region "Deklaration der Events"
    Public Event DataSaved As DataSavedEventHandler
#End Region

#Region "Eigenschaften"

    Public Property MemoModus() As Boolean
        Get
            Return _MemoModus
        End Get
        Set(ByVal value As Boolean)
            ' The value is stored before the layout is switched, so MemomodusAnwenden sees the new
            ' mode.
            _MemoModus = value

            ' This runs on every assignment, even when the value has not changed.
            MemomodusAnwenden()

        End Set
    End Property

    Public Property EditFieldsLocked() As Boolean
        Get
            Return _EditFieldsLocked
        End Get
        Set(ByVal value As Boolean)
            _EditFieldsLocked = value
            ' Only the field choice becomes read-only. The value inputs stay editable.
            cboField.IsReadOnly = value
        End Set
    End Property

    Public Property Application() As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As BaseClasses.clsApplication)
            _App = value
            ' Assigning the application always calls ClearData, even when the same instance is
            ' assigned again.
            ClearData()
        End Set
    End Property

    ''' <summary>
    ''' Formats each GUID for the current OLEDB connection and joins them with commas, ready for an
    ''' IN (...) clause.
    ''' </summary>
    Private ReadOnly Property GUID_Ort_SQL() As String
        Get
            Dim SQL_GUIDs As New System.Text.StringBuilder
            ' An empty list yields "", not an empty IN clause.
            If _GUID_Ort.Count = 0 Then Return ""

            Try

                For Each guid As String In _GUID_Ort
                    ' Only the first GUID is added without a leading comma. With three GUIDs this
                    ' gives a,b,c.
                    If SQL_GUIDs.ToString = "" Then
                        SQL_GUIDs.Append(Standard.Components.clsGlobalFunctions.FormatGUID(guid, _App.Database.OLEDBConnection, ",", True))
                    Else
                        SQL_GUIDs.Append("," & Standard.Components.clsGlobalFunctions.FormatGUID(guid, _App.Database.OLEDBConnection, ",", True))
                    End If
                Next
            Catch ex As Exception
                ' The error is logged, not rethrown, so the caller gets the GUIDs that were
                ' formatted before the failure.
                _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, "GUID_Ort_SQL", 0, 0, "", False)
            End Try
            Return SQL_GUIDs.ToString
        End Get
    End Property

    Public Property GUID_Ort() As List(Of String)
        Get
            ' The stored list itself is returned, so a caller who adds or removes entries changes
            ' the form's selection without going through the setter and ClearData.
            Return _GUID_Ort
        End Get
        Set(ByVal value As List(Of String))
            ' The caller's list is kept by reference. Later changes made by the caller are
            ' therefore seen by GUID_Ort_SQL and GUID_Ort_In_Service.
            _GUID_Ort = value
            ClearData()
        End Set
    End Property
    ''' <summary>
    ''' Returns the list instance held by the form, not a copy.
    ''' </summary>
    Public ReadOnly Property GUID_Ort_Locked() As List(Of String)
        Get
            Return _GUID_Ort_Locked
        End Get
    End Property
    Public ReadOnly Property GUID_Ort_NoRight() As List(Of String)
        Get
            Return _GUID_Ort_NoRight
        End Get
    End Property
    ''' <summary>
    ''' A plain pass-through. Unlike Application and GUID_Ort, setting it calls nothing else.
    ''' </summary>
    Public Property Init_EditDataField As clsEnums.eEditDataFieldOrte
        Get
            Return _Init_EditDataField
        End Get
        Set(value As clsEnums.eEditDataFieldOrte)
            _Init_EditDataField = value
        End Set
    End Property

    Public ReadOnly Property EditDataField() As clsEnums.eEditDataFieldOrte
        Get
            Dim EditField As clsEnums.eEditDataFieldOrte
            ' A non-numeric value, including no selection, is reported as Keine rather than
            ' failing the conversion.
            If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboField.Value) Then
                Return clsEnums.eEditDataFieldOrte.Keine
            Else
                ' The integer is taken into the enum without a range check. A combo value of "3"
                ' gives 3 even if no enum member has that value.
                EditField = CInt(cboField.Value)
            End If
            Return EditField
        End Get
    End Property

    ''' <summary>
    ''' Built once and cached: while the field is Nothing the located GUIDs are queried, and
    ''' afterwards the same list is returned. It only holds locations with a non-deleted geometry
    ''' row that has Flag_Service=1 and an upload date. An empty GUID_Ort caches an empty list.
    ''' </summary>
    Public ReadOnly Property GUID_Ort_In_Service() As List(Of String)
        Get
            Dim SQL_GUIDs As New System.Text.StringBuilder
            Dim ds As DataSet
            Dim GUID As String
            Dim Liste As New List(Of String)

            If _GUID_Ort_In_Service Is Nothing Then
                ' When GUID_Ort is empty, the loop body never runs and an empty list is cached.
                For i As Integer = 0 To GUID_Ort.Count - 1
                    If SQL_GUIDs.ToString.Trim = "" Then
                        SQL_GUIDs.Append(Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort(i), _App.Database.OLEDBConnection, ",", True))
                    Else
                        SQL_GUIDs.Append("," & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort(i), _App.Database.OLEDBConnection, ",", True))
                    End If

                    ' A batch is sent once the IN list grows past MaxQueryLength, or at the last
                    ' GUID. The check runs after appending, so a batch can be one GUID longer than
                    ' the limit.
                    If SQL_GUIDs.Length > _App.Database.MaxQueryLength Or i = GUID_Ort.Count - 1 Then
                        ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Ort AS GUID_Item FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (" & SQL_GUIDs.ToString & ") AND Flag_Service=1 AND NOT Date_Service_Upload IS NULL", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                        ' The builder is cleared before the empty-result checks, so a batch that
                        ' finds nothing does not carry its GUIDs into the next query.
                        SQL_GUIDs.Clear()
                        ' Continue For here moves on to the next GUID index. The builder is
                        ' already empty, so the next batch starts fresh.
                        If ds Is Nothing Then Continue For
                        If ds.Tables(0) Is Nothing Then Continue For
                        If ds.Tables(0).Rows.Count = 0 Then Continue For

                        For Each row As DataRow In ds.Tables(0).Rows
                            GUID = Standard.Components.clsGlobalFunctions.NZ(row("GUID_Item"), "").ToString
                            ' This Continue For skips only the current row: blank or null GUIDs
                            ' are dropped.
                            If GUID.Trim = "" Then Continue For
                            ' GUIDs are normalised before the duplicate check, so differently
                            ' formatted copies of one GUID are counted once.
                            GUID = Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID)
                            If Not Liste.Contains(GUID) Then Liste.Add(GUID)
                        Next
                    End If
                Next
                ' The list is stored even when it is empty. Later reads return it without
                ' querying, even if GUID_Ort is assigned a new list.
                _GUID_Ort_In_Service = Liste
            End If
            Return _GUID_Ort_In_Service
        End Get
    End Property

#End Region

End Class
End Namespace
