' Drives a three-page wizard that edits one chosen field across a set of observations. The data
' source radio buttons pick which of three ID lists is worked on. The field combo box decides
' which input control supplies the new value, and which date box the shared date context menu acts
' on. The constructor sets Application before InitForm, because InitForm reads icons and menu
' helpers from it. FillFields loads the combo box before FillValues runs.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.RessourcenFiles

Partial Public Class frmAssiBeobachtungenEdit
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "Controls"

#End Region

#Region "Fields"

    ''' <summary>
    ''' Backing value for DataSourceModusSelectEnabled, which starts out True; InitForm sets the
    ''' property to True again.
    ''' </summary>
    Private _DataSourceModusSelectEnabled As Boolean = True

    ''' <summary>
    ''' Menu command IDs; Menu_Clicked dispatches on these exact numbers, so each must stay unique
    ''' and match its Case branch.
    ''' </summary>
    Private Const cMenu_Datum_Heute As Integer = 100001
    Private Const cMenu_Datum_Calender As Integer = 100002
    Private Const cMenu_Datum_Delete As Integer = 100003

#End Region

#Region "Properties"

    ''' <summary>
    ''' Three candidate ID lists; GUID_Daten_Work picks one of them from the current radio button
    ''' state.
    ''' </summary>
    Public Property GUID_Daten_SelectedEntrys As List(Of String)
    Public Property GUID_Daten_DataBase As List(Of String)
    Public Property GUID_Daten_Filter As List(Of String)

    ''' <summary>
    ''' SelectedEntrys and DataBase map to their own lists; ActiveFilter, or any other mode, falls
    ''' through to GUID_Daten_Filter.
    ''' </summary>
    Private ReadOnly Property GUID_Daten_Work As List(Of String)
        Get
            Select Case DataSourceModus
                Case clsEnums.eDataSourceMode.SelectedEntrys
                    Return GUID_Daten_SelectedEntrys
                Case clsEnums.eDataSourceMode.DataBase
                    Return GUID_Daten_DataBase
            End Select
            Return GUID_Daten_Filter
        End Get
    End Property

    Public Property DataSourceModus As clsEnums.eDataSourceMode
        Get
            ' optDataBase wins if several buttons report Checked, then optSelected; with neither
            ' checked the mode is ActiveFilter.
            If optDataBase.Checked Then
                Return clsEnums.eDataSourceMode.DataBase
            ElseIf optSelected.Checked Then
                Return clsEnums.eDataSourceMode.SelectedEntrys
            Else
                Return clsEnums.eDataSourceMode.ActiveFilter
            End If
        End Get
        Set(value As clsEnums.eDataSourceMode)
            ' Any value other than DataBase or SelectedEntrys checks optFilter, so the getter
            ' reads back ActiveFilter for it.
            Select Case value
                Case clsEnums.eDataSourceMode.DataBase
                    optDataBase.Checked = True
                Case clsEnums.eDataSourceMode.SelectedEntrys
                    optSelected.Checked = True
                Case Else
                    optFilter.Checked = True
            End Select
        End Set
    End Property

    Private ReadOnly Property EditDataField As clsEnums.eEditDataField
        Get
            ' A non-numeric combo value returns Nothing, which for this enum is 0; that is the
            ' value of the "- Feld auswählen -" placeholder item.
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboField.Value) = False Then
                Return Nothing
            Else
                Return CType(cboField.Value, clsEnums.eEditDataField)
            End If
        End Get
    End Property

    Private ReadOnly Property IsFieldNumeric As Boolean
        Get
            ' Only the listed enum codes count as non-numeric; every other code, including 0 when
            ' no field is chosen, returns True.
            Select Case CInt(EditDataField)
                Case 1, 2, 3, 18, 20, 22, 23, 27, 29, 34, 38, 40, 42, 45, 46, 68, 86, 87, 88, 90, 95, 96
                    Return False
            End Select
            Return True
        End Get
    End Property

    Private ReadOnly Property NewValueExt As String
        Get
            ' Only Geprueft_GeprueftAm has a second value, the "checked by" text; every other
            ' field yields an empty string.
            Select Case EditDataField
                Case clsEnums.eEditDataField.Geprueft_GeprueftAm
                    Return txtGeprueft_GeprueftDurch.Value
            End Select
            Return ""
        End Get
    End Property

    Private ReadOnly Property NewValueExt2 As String
        Get
            ' Third value, again only for Geprueft_GeprueftAm: the info text, otherwise empty.
            Select Case EditDataField
                Case clsEnums.eEditDataField.Geprueft_GeprueftAm
                    Return txtGeprueft_GeprueftInfo.Value
            End Select
            Return ""
        End Get
    End Property

    Private ReadOnly Property NewValue As String
        Get
            ' Chooses which input control holds the new value from the field's numeric code. For
            ' example, code 45 reads the remark box, while 0 (no field chosen) or any unlisted
            ' code returns an empty string.
            Select Case CInt(EditDataField)
                Case 1, 2, 3, 19, 20, 21, 22, 24, 25, 26, 28, 29, 30, 31, 32, 33, 35, 36, 37, 39, 40, 42, 47, 48, 49, 51, 52, 53, 55, 56,
                     60, 61, 62, 63, 64, 65, 66, 67, 69, 70, 71, 72, 85, 88, 91, 92, 93, 94, 95, 96, 97, 98, 99
                    Return txtFilterTextBox_Wert.Value
                Case 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 23, 27, 34, 38, 41, 43, 44, 50, 57, 58, 59, 68,
                     76, 77, 78, 87, 90, 100, 101, 102
                    Return txtEingabe_Wert.Value
                Case 46, 86
                    ' For these codes the displayed text is ignored; the value comes from the GUID
                    ' kept in txtEingabe_Wert.Tag, normalised by FormatGUID_Std.
                    Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(CStr(txtEingabe_Wert.Tag))
                Case 45
                    Return txtEingabeBemerkung_Wert.Value
                Case 89
                    Return txtGeprueft_GeprueftAm.Value
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Locking only makes the field combo read-only; the selected field stays as it is.
    ''' </summary>
    Public Property EditDataField_Locked As Boolean
        Get
            Return cboField.IsReadOnly
        End Get
        Set(value As Boolean)
            cboField.IsReadOnly = value
        End Set
    End Property

    Private ReadOnly Property GUID_Daten_ID_Kategorie As Integer
        Get
            ' Reading this property writes the current working list into the shared
            ' BeobachtungenEdit.GUID_Daten before asking it. A mode change between two reads
            ' therefore changes both the result and that shared state.
            BeobachtungenEdit.GUID_Daten = GUID_Daten_Work
            Return BeobachtungenEdit.Get_GUID_Daten_ID_Kategorie()
        End Get
    End Property

    Private ReadOnly Property GUID_Daten_ID_Addin As List(Of clsEnums.eAddInType)
        Get
            ' Same side effect as GUID_Daten_ID_Kategorie: the working list is pushed into
            ' BeobachtungenEdit first.
            BeobachtungenEdit.GUID_Daten = GUID_Daten_Work
            Return BeobachtungenEdit.Get_GUID_Daten_ID_AddIn()
        End Get
    End Property

#End Region

    Public Sub New(ByVal Application As clsApplication)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Application = Application

        ' Must come after Application is assigned, since InitForm and CreateContextMenu
        ' dereference Application.NetObjects.
        InitForm()
    End Sub

    Private Sub InitForm()
        With PictureBox
            .Image = Application.NetObjects.RessourcenFiles.GetImage(eIcons32.iElementeAendern)
            .BorderStyle = BorderStyle.None
            .SizeMode = PictureBoxSizeMode.CenterImage
            .Visible = True
        End With

        With WizardControl
            .CancelButton.Text = "&Abbrechen"
            .FinishButton.Text = "&Schließen"
            .NextButton.Text = "&Weiter"
            .BackButton.Text = "&Zurück"
        End With

        With Page_Datenquelle
            .Title = "Beobachtungen bearbeiten"
            .Description = "Legen Sie die Datenquelle für die zu ändernden Beobachtungen fest."

            ' Page flags: the first page has no Back, the middle page starts with Next disabled,
            ' and only the result page can Finish.
            .BackEnabled = False
            .NextEnabled = True
            .FinishEnabled = False

            grp_Datenquelle.ValuesPrimary.Heading = "Datenquelle festlegen"
        End With
        With Page_NewData
            .Title = "Beobachtungen bearbeiten"
            .Description = "Legen Sie die Änderung für die zu bearbeitenden Beobachtungen fest."

            .BackEnabled = True
            .NextEnabled = False
            .FinishEnabled = False

            grp_NewData.ValuesPrimary.Heading = "Änderungen festlegen"
        End With
        With Page_Result
            .Title = "Beobachtungen bearbeiten"
            .Description = "Starten Sie die Verarbeitung."

            .BackEnabled = True
            .NextEnabled = False
            .FinishEnabled = True

            grp_Result.ValuesPrimary.Heading = "Verarbeitung starten"
        End With

        EditDataField_Locked = False

        ' Every editor panel docks to the top, so visible panels stack under each other in
        ' z-order.
        With panEingabe
            .Dock = DockStyle.Top
        End With
        With panEingabeBemerkung
            .Dock = DockStyle.Top
        End With
        With panFilterTextBox
            .Dock = DockStyle.Top
        End With
        With panFundpunkt
            .Dock = DockStyle.Top
        End With
        With panGeprueft
            .Dock = DockStyle.Top
        End With
        With panStatusError
            .Dock = DockStyle.Top
        End With

        DataSourceModusSelectEnabled = True


        '------------------------------------------------------------------------------------------------------------
        '   ContextMenu für Datumsauswahl erstellen
        CreateContextMenu()


    End Sub
    Private Sub CreateContextMenu()
        '------------------------------------------------------------------------------------------------------------
        With _ContextMenu_Datum
            ' Clearing first keeps the three items from being added twice if this runs again.
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With
        With Application.NetObjects.Controls
            ' Each item is built with its numeric constant and the constant's string form;
            ' Menu_Clicked reads the clicked item's Tag as that number.
            .AddToolStripMenuItem(_ContextMenu_Datum, cMenu_Datum_Heute.ToString, "Heute", cMenu_Datum_Heute, Nothing, "Heutiges Datum verwenden", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu_Datum, cMenu_Datum_Calender.ToString, "Kalender", cMenu_Datum_Calender, Nothing, "Kalender...", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu_Datum, cMenu_Datum_Delete.ToString, "Datum löschen", cMenu_Datum_Delete, Nothing, "Datum löschen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        End With
        ' Only the "checked on" date box gets the menu here, yet Menu_Clicked also serves the date
        ' fields shown in txtEingabe_Wert.
        txtGeprueft_GeprueftAm.ContextMenuInt = _ContextMenu_Datum

    End Sub
    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As EventArgs, Optional ByVal sTag As String = "")
        Dim iTag As Object = Nothing

        ' A non-blank sTag lets callers trigger a command without a menu item. Otherwise the
        ' sender's Tag is used, and a missing or non-numeric tag ends the call silently.
        If sTag.Trim = "" Then
            Dim oItem As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
            If oItem IsNot Nothing Then iTag = oItem.Tag
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(iTag) = False Then Exit Sub
        Else
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(sTag) = False Then Exit Sub
            iTag = sTag
        End If

        ' Processes pending window messages before the action runs, such as the date dialog
        ' opening.
        System.Windows.Forms.Application.DoEvents()

        Select Case CInt(iTag)
            '  Datum
            '------------------------------------------------------------------------------------------------------------
            Case cMenu_Datum_Heute
                ' The target box depends on the selected field. Beob_Datum and Fundp_DatumBeginn
                ' use txtEingabe_Wert, Geprueft_GeprueftAm uses txtGeprueft_GeprueftAm, and any
                ' other field ignores the command. Dates are written as two-digit day and month
                ' plus a four-digit year, separated by dots.
                Select Case EditDataField
                    Case clsEnums.eEditDataField.Beob_Datum
                        txtEingabe_Wert.Value = Now.Date.ToString("dd.MM.yyyy")
                    Case clsEnums.eEditDataField.Fundp_DatumBeginn
                        txtEingabe_Wert.Value = Now.Date.ToString("dd.MM.yyyy")
                    Case clsEnums.eEditDataField.Geprueft_GeprueftAm
                        txtGeprueft_GeprueftAm.Value = Now.Date.ToString("dd.MM.yyyy")
                End Select
            Case cMenu_Datum_Calender
                Select Case EditDataField
                    Case clsEnums.eEditDataField.Beob_Datum
                        ShowDatePicker(txtEingabe_Wert)
                    Case clsEnums.eEditDataField.Fundp_DatumBeginn
                        ShowDatePicker(txtEingabe_Wert)
                    Case clsEnums.eEditDataField.Geprueft_GeprueftAm
                        ShowDatePicker(txtGeprueft_GeprueftAm)
                End Select
            Case cMenu_Datum_Delete
                Select Case EditDataField
                    Case clsEnums.eEditDataField.Beob_Datum
                        txtEingabe_Wert.Value = ""
                    Case clsEnums.eEditDataField.Fundp_DatumBeginn
                        txtEingabe_Wert.Value = ""
                    Case clsEnums.eEditDataField.Geprueft_GeprueftAm
                        txtGeprueft_GeprueftAm.Value = ""
                End Select

        End Select
    End Sub

    Private Sub ShowDatePicker(ByVal oControl As Eingabe)
        Dim frmCal As New frmDatePicker
        ' Converts the control's location with grp_NewData's screen mapping, then moves it right
        ' past the label and down to the bottom edge. A box at (10, 40) with LabelWidth 120 and
        ' Height 24 opens the picker at group point (130, 63) in screen coordinates.
        Dim oPoint As Point = grp_NewData.PointToScreen(oControl.Location)
        oPoint.Offset(oControl.LabelWidth, oControl.Height - 1)

        With frmCal
            .Location = oPoint
            ' Future dates cannot be picked.
            .MaxDate = Now.Date
            .Width = 200

            ' The picker starts on the current value only when it parses as a date; otherwise it
            ' keeps its own default.
            If IsDate(oControl.Value) Then .Datum = CDate(oControl.Value)

            If .ShowDialog(Me) = DialogResult.OK Then
                oControl.Value = frmCal.Datum.ToString("dd.MM.yyyy")
            End If
        End With
        ' A form shown with ShowDialog is not disposed on close, so it is released here.
        frmCal.Dispose()

    End Sub

    Private Sub Page_Result_CancelClick(ByVal sender As Object, ByVal e As EventArgs) Handles Page_Result.CancelClick
        ' Cancel and Finish on the result page differ only in the DialogResult the caller
        ' receives.
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub Page_Result_FinishClick(ByVal sender As Object, ByVal e As EventArgs) Handles Page_Result.FinishClick
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub FillFields()
        cboField.SuspendLayout()

        Me.SuspendLayout()

        With cboField
            .Clear()

            Dim oValues As Integer() = CType([Enum].GetValues(GetType(clsEnums.eEditDataField)), Integer())

            For Each iValue As Integer In oValues
                ' A field is listed only if editing is allowed. In group mode, fields that cannot
                ' be edited with a GUID group are also dropped; both conditions are always
                ' evaluated.
                If BeobachtungenEdit.AllowEditField(CType(iValue, clsEnums.eEditDataField)) = False Then Continue For
                If IsGroupModus And BeobachtungenEdit.CanEditDataWithGUIDGroup(CType(iValue, clsEnums.eEditDataField)) = False Then Continue For

                Dim sName As String = BeobachtungenEdit.EditDataFieldCaption(CType(iValue, clsEnums.eEditDataField))
                .AddItem(iValue, sName, "", Nothing)
            Next
            ' The placeholder with value 0 is added after the real fields. EditDataField reads 0
            ' for it, so NewValue is then empty.
            .AddItem(0, "- Feld auswählen -", "", Nothing)

            ' Preselects the initial field by its numeric code as a string, the same form the
            ' items were added with.
            .Value = CStr(CInt(EditDataField_Init))
        End With

        ' The value boxes start read-only and are left for FillValues to set up for the selected
        ' field.
        txtFilterTextBox_Wert.IsReadOnly = True
        txtEingabe_Wert.IsReadOnly = True
        txtGeprueft_GeprueftAm.IsReadOnly = True
        txtGeprueft_GeprueftDurch.IsReadOnly = True


        FillValues()

        cboField.ResumeLayout()
        Me.ResumeLayout()
    End Sub

End Class
