' Dialog for adding or editing one entry of a reference list, with one input row per edit field
' that the reference editor reports. Expected call order: construct with the application, set
' ReferenzEditor, set ColumnCaptions if wanted, call SetList to build the controls, then set
' ID_Value to load the record, then show the form. The form and clsReferenzEditor share the
' current list and item: SetList selects the list, LoadData and Store re-select the item through
' Do_SetItem, and every read or write goes through Item_GetValue and Item_SetValue. On OK, Store
' validates and writes the values back, and the dialog closes only if Item_Store succeeds.
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports System.Xml.XPath
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls

Namespace Referenz
Public Class frmEditReferenzListItem

#Region "Konstanten"
    ''' <summary>
    ''' Base key for saving and restoring the form's size and position. RegistryName appends the
    ''' table number, so each table keeps its own layout.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.frmEditReferenzListItem"
    ''' <summary>
    ''' Label width in pixels given to every input control, so the input boxes line up in one
    ''' column.
    ''' </summary>
    Private Const cLabelWidth As Integer = 200

#End Region

#Region "Memberdaten"
    Private _App As clsApplication = Nothing
    Private _RefEditor As clsReferenzEditor = Nothing
    Private _Table As clsTable = Nothing
    ''' <summary>
    ''' Input controls in field order, built by CreateControlsEx. LoadData and Store find a field's
    ''' control by scanning this list for a matching Tag.
    ''' </summary>
    Private _Controls As New List(Of Control)
    Private _ID_UF As Integer = 0
    Private _ID_Biotop As Integer = 0
    Private _ID_Value As Integer = 0
    ''' <summary>
    ''' Maps an edit field name to the label shown for it. Lookup is by exact key, so a caption is
    ''' used only if its key matches the field name's case.
    ''' </summary>
    Private _ColumnCaptions As New Dictionary(Of String, String)

#End Region

#Region "Properties"
    ''' <summary>
    ''' Read by CreateControlsEx, so a new dictionary takes effect only for controls built by a
    ''' later SetList call.
    ''' </summary>
    Public Property ColumnCaptions() As Dictionary(Of String, String)
        Get
            Return _ColumnCaptions
        End Get
        Set(value As Dictionary(Of String, String))
            _ColumnCaptions = value
        End Set
    End Property
    ''' <summary>
    ''' Reads Table.Table, so SetList must have run before the form loads or closes. Otherwise Table
    ''' is Nothing and both the restore and the save fail.
    ''' </summary>
    Private ReadOnly Property RegistryName As String
        Get
            Dim sName As String = cRegistryName & "_" & CInt(Table.Table)
            Return sName
        End Get
    End Property
    <Browsable(False)>
    Public Property ReferenzEditor() As clsReferenzEditor
        Get
            Return _RefEditor
        End Get
        Set(value As clsReferenzEditor)
            _RefEditor = value
        End Set
    End Property
    ''' <summary>
    ''' Setting Nothing is ignored and keeps the previous application. Any other value re-runs
    ''' InitForm.
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            If value Is Nothing Then Exit Property
            _App = value
            InitForm()
        End Set
    End Property
    Public ReadOnly Property Table() As clsTable
        Get
            Return _Table
        End Get
    End Property
    Public ReadOnly Property ID_UF() As Integer
        Get
            Return _ID_UF
        End Get
    End Property
    Public ReadOnly Property ID_Biotop() As Integer
        Get
            Return _ID_Biotop
        End Get
    End Property
    ''' <summary>
    ''' Setting the ID immediately selects that record in the editor and fills the controls. SetList
    ''' must come first, or there are no controls to fill. An ID of 0 puts the dialog in add mode.
    ''' </summary>
    Public Property ID_Value() As Integer
        Get
            Return _ID_Value
        End Get
        Set(value As Integer)
            _ID_Value = value
            LoadData()
        End Set
    End Property

#End Region

#Region "Konstruktor"
    ''' <summary>
    ''' The application must not be Nothing here, because InitForm reads its resource files at once.
    ''' </summary>
    Public Sub New(Application As clsApplication)
        MyBase.New()

        InitializeComponent()

        _App = Application
        InitForm()
    End Sub

#End Region

#Region "Initialisierung"
    ''' <summary>
    ''' Loads the 16-pixel note icon for the log button from the application's resources.
    ''' </summary>
    Private Sub InitForm()
        cmdAddLog.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Note)
    End Sub
    ''' <summary>
    ''' Stores the table and the two IDs. It reloads the editor's list only when one of the three
    ''' differs from the list already loaded, then rebuilds all input controls from that list's edit
    ''' fields.
    ''' </summary>
    Public Sub SetList(oTable As clsTable, lID_UF As Integer, lID_Biotop As Integer)
        _Table = oTable
        _ID_UF = lID_UF
        _ID_Biotop = lID_Biotop

        ' Uses Or rather than OrElse, so all three comparisons are always evaluated.
        ' ReferenzEditor and its List_Table must therefore already be set.
        If Not ReferenzEditor.List_Table.Table = _Table.Table Or Not ReferenzEditor.List_ID_UF = _ID_UF Or Not ReferenzEditor.List_ID_Biotop = _ID_Biotop Then
            ReferenzEditor.Do_SetList(_Table.Table, _ID_UF, _ID_Biotop)
        End If
        CreateControls()
    End Sub
#End Region

#Region "Routinen"
    ''' <summary>
    ''' Saves the window state under the per-table key, so a dialog for another table does not
    ''' overwrite it.
    ''' </summary>
    Private Sub frmEditReferenzListItem_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        _App.NetObjects.Controls.SaveFormStatus(Me, _App.Version.AppTitle, RegistryName)
    End Sub
    Private Sub ClearControls()
        ' This only empties the list. The old controls stay on PanelControls until
        ' FillControlPanel disposes them.
        _Controls.Clear()
    End Sub
    ''' <summary>
    ''' Rebuilds _Controls from scratch in the editor's field order, then swaps them into the panel.
    ''' FillControlPanel disposes the previous controls.
    ''' </summary>
    Private Sub CreateControls()

        Dim oField As clsReferenzEditor.udtEditField

        ClearControls()
        For Each oField In ReferenzEditor.List_EditFields
            CreateControlsEx(oField)
        Next
        FillControlPanel()

    End Sub
    ''' <summary>
    ''' Creates zero, one or several controls for one edit field. Table-specific fields are checked
    ''' first. If none of them produced a control, the control is chosen by field type. Flag fields
    ''' expand into one control per number and return early. Any other field gets its name, tag and
    ''' label at the end. A field type not handled here gets no control, so it is neither shown nor
    ''' stored.
    ''' </summary>
    Private Sub CreateControlsEx(oField As clsReferenzEditor.udtEditField)
        Dim oCtl As Eingabe = Nothing
        Dim oTab As DataSet = Nothing

        ' Field names are trimmed and lower-cased before comparing, so "flag_downloadquery " is
        ' skipped too. This field never gets a control, for any table.
        Select Case oField.EditFieldName.Trim.ToLower
            Case "Flag_DownloadQuery".ToLower
                Exit Sub
        End Select

        ' On tblFFHKBS the project ID is hidden. On tblFFHKBSLRT four ID fields get dropdown lists
        ' instead of plain numeric boxes.
        Select Case _Table.Table
            Case clsTables.eTables.tblFFHKBS
                Select Case oField.EditFieldName.Trim.ToLower
                    Case "ID_Projekt".ToLower
                        Exit Sub
                End Select
            Case clsTables.eTables.tblFFHKBSLRT
                Select Case oField.EditFieldName.Trim.ToLower
                    ' Each enum member becomes one item, with its integer value as the key and its
                    ' description as the text.
                    Case "ID_DataType".Trim.ToLower
                        oCtl = New Eingabe
                        With oCtl
                            .Type = Eingabe.eType.DropDownList
                            .Height = 24
                            .IsButtonVisible = False
                        End With
                        Dim oType As clsEnums.eFFHDataType
                        Dim oStatusTypes As Array = [Enum].GetValues(GetType(clsEnums.eFFHDataType))
                        For Each oType In oStatusTypes
                            oCtl.AddItem(CInt(oType), clsEnums.GetEnumDescription(oType))
                        Next
                    Case "ID_LRT".Trim.ToLower
                        ' If the query returns Nothing, oCtl stays Nothing and the field falls
                        ' through to the type-based control below.
                        oTab = ReferenzEditor.DataBase_GetDataset("SELECT ID_LRT AS ID_LRT, CodeFFH AS CodeFFH, Bezeichnung AS Bezeichnung FROM tblFFHLRT WHERE ID_LRT > 0")
                        If Not oTab Is Nothing Then
                            Dim oRow As DataRow
                            For Each oRow In oTab.Tables(0).Rows
                                ' Prefixes each name with its code in the dataset itself, e.g.
                                ' code 1234 and name Foo display as "[1234] Foo". ID_LRT stays the
                                ' stored value.
                                oRow.Item("Bezeichnung") = "[" & oRow.Item("CodeFFH") & "] " & oRow.Item("Bezeichnung")
                            Next
                            oCtl = New Eingabe
                            With oCtl
                                .Type = Eingabe.eType.DropDownList
                                .Height = 24
                                .IsButtonVisible = False
                                .SetDataSource(oTab.Tables(0), "ID_LRT", "Bezeichnung")
                            End With
                        End If
                    Case "ID_KBSLRTGruppe".Trim.ToLower
                        oCtl = New Eingabe
                        With oCtl
                            .Type = Eingabe.eType.DropDownList
                            .Height = 24
                            .IsButtonVisible = False
                        End With
                        Dim oType As clsEnums.eFFHKBSLRTGruppe
                        Dim oStatusTypes As Array = [Enum].GetValues(GetType(clsEnums.eFFHKBSLRTGruppe))
                        For Each oType In oStatusTypes
                            oCtl.AddItem(CInt(oType), clsEnums.GetEnumDescription(oType))
                        Next
                    Case "ID_KBSGruppe".Trim.ToLower
                        oCtl = New Eingabe
                        With oCtl
                            .Type = Eingabe.eType.DropDownList
                            .Height = 24
                            .IsButtonVisible = False
                        End With
                        Dim oType As clsEnums.eFFHKBSGruppe
                        Dim oStatusTypes As Array = [Enum].GetValues(GetType(clsEnums.eFFHKBSGruppe))
                        For Each oType In oStatusTypes
                            oCtl.AddItem(CInt(oType), clsEnums.GetEnumDescription(oType))
                        Next
                End Select
        End Select

        ' Reached when no table-specific control was made, including when the ID_LRT query failed.
        If oCtl Is Nothing Then

            Select Case oField.EditFieldType

                ' The box only restricts typing to digits, comma, dot and minus. It does not check
                ' that the text is a valid number.
                Case clsReferenzEditor.eEditFieldType.nDouble
                    oCtl = New Eingabe
                    With oCtl
                        .AllowedChars = "1234567890.,-"
                        .IsButtonVisible = False
                        .Height = 24
                    End With

                Case clsReferenzEditor.eEditFieldType.nInteger
                    oCtl = New Eingabe
                    With oCtl
                        .AllowedChars = "1234567890-"
                        .IsButtonVisible = False
                        .Height = 24
                    End With

                Case clsReferenzEditor.eEditFieldType.nMemo
                    oCtl = New Eingabe
                    With oCtl
                        .AllowedChars = ""
                        .IsMultiLine = True
                        .IsButtonVisible = False
                        .Height = 100
                        .Scrollbars = ScrollBars.Vertical
                        .MaxLength = 0
                    End With

                Case clsReferenzEditor.eEditFieldType.nText
                    oCtl = New Eingabe
                    With oCtl
                        .AllowedChars = ""
                        .IsMultiLine = False
                        .IsButtonVisible = False
                        .Height = 24
                    End With

                ' Yes/no stored as the strings "0" and "1", with German display texts.
                Case clsReferenzEditor.eEditFieldType.nBoolean
                    oCtl = New Eingabe
                    With oCtl
                        .Type = Eingabe.eType.DropDown
                        .Clear()
                        .AddItem("0", "Nein")
                        .AddItem("1", "Ja")
                        .AllowedChars = ""
                        .IsMultiLine = False
                        .IsButtonVisible = False
                        .Height = 24
                    End With

                ' Expands to seven yes/no controls, one per category 1 to 7. The label text comes
                ' from the eKategorie description for each number.
                Case clsReferenzEditor.eEditFieldType.nFlagKategorie
                    For i = 1 To 7
                        oCtl = New Eingabe
                        With oCtl
                            .Type = Eingabe.eType.DropDown
                            .Clear()
                            .AddItem("0", "Nein")
                            .AddItem("1", "Ja")
                            .AllowedChars = ""
                            .IsMultiLine = False
                            .IsButtonVisible = False
                            .Height = 24
                        End With
                        If Not oCtl Is Nothing Then
                            With oCtl
                                ' Name and Tag get the number appended, e.g. a field X yields tags
                                ' "X_1" to "X_7". LoadData and Store look for tags that start with
                                ' "Kategorie_".
                                .Name = "ctl_" & oField.EditFieldName & "_" & i
                                .Tag = oField.EditFieldName & "_" & i
                                .Label = "Kategorie: " & clsEnums.GetEnumDescription(CType(i, clsEnums.eKategorie))
                                .LabelWidth = cLabelWidth
                                .Dock = DockStyle.Fill
                                .Margin = New Padding(6, 3, 6, 3)
                            End With
                            _Controls.Add(oCtl)
                        End If
                    Next
                    ' Returns early, so the common naming block below and the ColumnCaptions
                    ' lookup are never applied to these controls.
                    Exit Sub

                Case clsReferenzEditor.eEditFieldType.nFlagModul
                    ' Same expansion as the category flags, but with fifteen controls labelled
                    ' from the eAddInType descriptions.
                    For i = 1 To 15
                        oCtl = New Eingabe
                        With oCtl
                            .Type = Eingabe.eType.DropDown
                            .Clear()
                            .AddItem("0", "Nein")
                            .AddItem("1", "Ja")
                            .AllowedChars = ""
                            .IsMultiLine = False
                            .IsButtonVisible = False
                            .Height = 24
                        End With
                        If Not oCtl Is Nothing Then
                            With oCtl
                                .Name = "ctl_" & oField.EditFieldName & "_" & i
                                .Tag = oField.EditFieldName & "_" & i
                                .Label = "Modul: " & clsEnums.GetEnumDescription(CType(i, clsEnums.eAddInType))
                                .LabelWidth = cLabelWidth
                                .Dock = DockStyle.Fill
                                .Margin = New Padding(6, 3, 6, 3)
                            End With
                            _Controls.Add(oCtl)
                        End If
                    Next
                    Exit Sub

            End Select
        End If

        ' Common setup for single-control fields. The Tag holds the untrimmed field name, which
        ' LoadData and Store compare exactly.
        If Not oCtl Is Nothing Then
            With oCtl
                .Name = "ctl_" & oField.EditFieldName
                .Tag = oField.EditFieldName

                If ColumnCaptions.ContainsKey(oField.EditFieldName) Then
                    .Label = ColumnCaptions.Item(oField.EditFieldName)
                Else
                    .Label = oField.EditFieldName
                End If
                .LabelWidth = cLabelWidth
                .Dock = DockStyle.Fill
                .Margin = New Padding(6, 3, 6, 3)
            End With
            _Controls.Add(oCtl)
        End If
    End Sub

    ''' <summary>
    ''' Moves _Controls into PanelControls, each wrapped in its own top-docked panel. The old
    ''' contents are copied to an array before Clear, so they can still be disposed after being
    ''' removed.
    ''' </summary>
    Private Sub FillControlPanel()
        Dim x = _Controls.Count
        Dim oPan As ComponentFactory.Krypton.Toolkit.KryptonPanel
        Dim nHeight As Integer
        Dim i As Integer

        Dim oOld(PanelControls.Controls.Count - 1) As Control
        PanelControls.Controls.CopyTo(oOld, 0)
        PanelControls.Controls.Clear()
        For Each oOldCtl As Control In oOld
            oOldCtl.Dispose()
        Next
        ' Top-docked controls added later end up higher, so adding in reverse puts _Controls(0) at
        ' the top. x counts down from Count, so the first field gets TabIndex 1 and tab order
        ' follows field order.
        For i = _Controls.Count - 1 To 0 Step -1
            ' Six pixels are added to match the panel's top and bottom padding of 3 each. A
            ' 24-pixel box gives a 30-pixel row, and a memo gives 106.
            nHeight = _Controls.Item(i).Height + 6
            oPan = New ComponentFactory.Krypton.Toolkit.KryptonPanel
            With oPan
                .Height = nHeight
                .Padding = New Padding(6, 3, 6, 3)
                .Dock = DockStyle.Top
                .Name = "ctlEingabe_" & x
                .Controls.Add(_Controls.Item(i))
                .TabIndex = x
                .PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormMain
            End With
            PanelControls.Controls.Add(oPan)
            x -= 1
        Next
        PanelControls.Refresh()
    End Sub

    ''' <summary>
    ''' Selects the item in the editor, then copies each field's value into its control. A field is
    ''' read-only if it is not editable, or if the list as a whole is not editable. Finally it sets
    ''' the heading and the log button for add or edit mode. Always returns True.
    ''' </summary>
    Private Function LoadData() As Boolean
        Dim oField As clsReferenzEditor.udtEditField
        Dim oEdit As Eingabe = Nothing

        ReferenzEditor.Do_SetItem(_ID_Value)

        For Each oField In ReferenzEditor.List_EditFields

            Select Case oField.EditFieldType
                ' Category controls are matched by the literal tags "Kategorie_1" to
                ' "Kategorie_7". Each one is filled from the column "Flag_" plus the same number.
                Case clsReferenzEditor.eEditFieldType.nFlagKategorie
                    For Each Control As Control In _Controls
                        If TypeOf Control Is Eingabe Then
                            oEdit = CType(Control, Eingabe)
                            For i = 1 To 7
                                If oEdit.Tag = "Kategorie_" & i Then
                                    With oEdit
                                        .Value = ReferenzEditor.Item_GetValue("Flag_" & i)
                                        If Not oField.CanEdit Then
                                            .IsReadOnly = True
                                        Else
                                            .IsReadOnly = Not ReferenzEditor.List_CanEdit
                                        End If
                                    End With
                                    Exit For
                                End If
                            Next
                        End If
                    Next


                ' Module controls are matched by the literal tags "Modul_1" to "Modul_15", and
                ' read from the columns of the same names.
                Case clsReferenzEditor.eEditFieldType.nFlagModul
                    For Each Control As Control In _Controls
                        If TypeOf Control Is Eingabe Then
                            oEdit = CType(Control, Eingabe)
                            For i = 1 To 15
                                If oEdit.Tag = "Modul_" & i Then
                                    With oEdit
                                        .Value = ReferenzEditor.Item_GetValue("Modul_" & i)
                                        If Not oField.CanEdit Then
                                            .IsReadOnly = True
                                        Else
                                            .IsReadOnly = Not ReferenzEditor.List_CanEdit
                                        End If
                                    End With
                                    Exit For
                                End If
                            Next
                        End If
                    Next

                ' Stops at the first control whose Tag equals the field name. A field without a
                ' control is silently left out.
                Case Else
                    For Each Control As Control In _Controls
                        If TypeOf Control Is Eingabe Then
                            oEdit = CType(Control, Eingabe)
                            If oEdit.Tag = oField.EditFieldName Then
                                With oEdit
                                    .Value = ReferenzEditor.Item_GetValue(oField.EditFieldName)
                                    If Not oField.CanEdit Then
                                        .IsReadOnly = True
                                    Else
                                        .IsReadOnly = Not ReferenzEditor.List_CanEdit
                                    End If
                                End With
                                Exit For
                            End If
                        End If
                    Next
            End Select

        Next

        ' An ID of 0 means a new entry. Any other value, including a negative one, shows the edit
        ' heading.
        Select Case _ID_Value
            Case 0
                HeaderAllgemein.Values.Heading = "Referenzlisteneintrag hinzufügen"
            Case Else
                HeaderAllgemein.Values.Heading = "Referenzlisteneintrag bearbeiten"
        End Select

        ' Log entries need an existing record, so the button appears only for the two KBS tables
        ' and only when the ID is positive.
        cmdAddLog.Visible = False
        Select Case _Table.Table
            Case clsTables.eTables.tblFFHKBS, clsTables.eTables.tblFFHKBSLRT
                If _ID_Value > 0 Then cmdAddLog.Visible = True
        End Select


        Return True
    End Function
    ''' <summary>
    ''' Writes the controls back into the editor item and saves it. Returns False with an empty sMsg
    ''' if the list cannot be edited. Returns False with the parser's message if XMLValue is not
    ''' well-formed. Otherwise it returns Item_Store's result. Non-editable fields are skipped in
    ''' both passes.
    ''' </summary>
    Private Function Store(ByRef sMsg As String) As Boolean
        Dim oField As clsReferenzEditor.udtEditField
        Dim oEdit As Eingabe

        sMsg = ""
        If Not ReferenzEditor.List_CanEdit Then Return False
        ' Re-selects the item, in case the editor's current item was changed since LoadData.
        ReferenzEditor.Do_SetItem(_ID_Value)

        ' Validation pass. It runs completely before any Item_SetValue, so a parse error leaves
        ' the editor item untouched.
        For Each oField In ReferenzEditor.List_EditFields
            If Not oField.CanEdit Then Continue For

            Select Case oField.EditFieldType
                Case clsReferenzEditor.eEditFieldType.nFlagKategorie
                Case clsReferenzEditor.eEditFieldType.nFlagModul
                Case Else
                    If oField.EditFieldName = "XMLValue" Then
                        For Each Control As Control In _Controls
                            If TypeOf Control Is Eingabe Then
                                oEdit = CType(Control, Eingabe)
                                If oEdit.Tag = oField.EditFieldName Then
                                    '-----------------------------------------------------------------------
                                    ' Sonderbehandlung XMLValue
                                    '-----------------------------------------------------------------------
                                    Dim sXML As String
                                    Dim oDoc As XPathDocument
                                    Dim oNav As XPathNavigator

                                    sXML = oEdit.Value
                                    ' An empty or blank XMLValue is not parsed and counts as
                                    ' valid. Any other text must load into an XPathDocument
                                    ' without an exception.
                                    If Not sXML.Trim = "" Then
                                        Try
                                            oDoc = New XPathDocument(New StringReader(sXML))
                                            oNav = oDoc.CreateNavigator
                                        Catch ex As Exception
                                            sMsg = ex.Message
                                            Return False
                                        End Try
                                    End If
                                End If
                            End If
                        Next
                    End If
            End Select

        Next

        ' Write pass. Flag fields use the same literal tags and column names as LoadData.
        For Each oField In ReferenzEditor.List_EditFields
            If Not oField.CanEdit Then Continue For

            Select Case oField.EditFieldType

                Case clsReferenzEditor.eEditFieldType.nFlagKategorie
                    For Each Control As Control In _Controls
                        If TypeOf Control Is Eingabe Then
                            oEdit = CType(Control, Eingabe)
                            For i = 1 To 7
                                If oEdit.Tag = "Kategorie_" & CStr(i) Then
                                    ReferenzEditor.Item_SetValue("Flag_" & CStr(i), oEdit.Value)
                                    Exit For
                                End If
                            Next
                        End If
                    Next

                Case clsReferenzEditor.eEditFieldType.nFlagModul
                    For Each Control As Control In _Controls
                        If TypeOf Control Is Eingabe Then
                            oEdit = CType(Control, Eingabe)
                            For i = 1 To 15
                                If oEdit.Tag = "Modul_" & CStr(i) Then
                                    ReferenzEditor.Item_SetValue("Modul_" & CStr(i), oEdit.Value)
                                    Exit For
                                End If
                            Next
                        End If
                    Next

                Case Else
                    For Each Control As Control In _Controls
                        If TypeOf Control Is Eingabe Then
                            oEdit = CType(Control, Eingabe)
                            If oEdit.Tag = oField.EditFieldName Then
                                ReferenzEditor.Item_SetValue(oField.EditFieldName, oEdit.Value)
                                Exit For
                            End If
                        End If
                    Next
            End Select

        Next

        ' The editor decides whether the save succeeds. A False here keeps the dialog open.
        Return ReferenzEditor.Item_Store
    End Function

#End Region

#Region "Control-Events"
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only a successful Store closes the dialog with OK. A failure shows the message, or a generic
    ''' one when sMsg is empty, and leaves the user's input in place.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        Dim sMsg As String = ""
        If Not Store(sMsg) Then
            If Not sMsg.Trim = "" Then
                MessageBox.Show("Die Daten können nicht gespeichert werden:" & vbCr & sMsg, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                MessageBox.Show("Die Daten können nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Else
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Restores the window state under the per-table key, passing 700 and 620 to the restore call.
    ''' </summary>
    Private Sub frmEditReferenzListItem_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        _App.NetObjects.Controls.RestoreFormStatus(Me, _App.Version.AppTitle, RegistryName, 700, 620)
        ' Focus goes to the first field in _Controls, which FillControlPanel placed at the top.
        If _Controls.Count = 0 Then Exit Sub
        If Not _Controls(0) Is Nothing Then _Controls(0).Focus()
    End Sub
    ''' <summary>
    ''' Prompts for a multi-line log text and inserts it as a new row in the log table that belongs
    ''' to the current table. The row is keyed to _ID_Value. A cancelled or blank entry inserts
    ''' nothing. The button is shown only for tblFFHKBS and tblFFHKBSLRT, the two tables handled
    ''' below.
    ''' </summary>
    Private Sub cmdAddLog_Click(sender As Object, e As EventArgs) Handles cmdAddLog.Click
        Dim x As New NORNERIO.Standard.Components.Forms.frmInputExt
        Dim sb As New StringBuilder
        Dim sLog As String = ""
        Dim lID_KBSLRTLog As Integer = 0
        Dim lID_KBSLog As Integer = 0

        x.Caption = _App.Version.AppTitle
        x.IsShowHeader = True
        x.HeaderText = "Änderungsprotokolleintrag hinzufügen"
        x.Value = ""
        x.IsMultiLine = True
        x.Height = 250
        x.Width = 550
        ' The input form is disposed on both the cancel and the OK path.
        If x.ShowDialog <> DialogResult.OK Then
            x.Dispose()
            Exit Sub
        End If
        sLog = x.Value.Trim
        x.Dispose()
        If sLog = "" Then Exit Sub

        Select Case Table.Table
            Case clsTables.eTables.tblFFHKBSLRT

                ' ID bestimmen
                '----------------------------------------------
                lID_KBSLRTLog = CInt(clsGlobalFunctions.NZ(ReferenzEditor.DataBase_ExecuteScalar("SELECT MIN(ID_KBSLRTLog) FROM tblFFHKBSLRTLog"), 0))
                ' New log IDs are always negative and below every existing ID. A minimum of -5
                ' gives -6. A minimum of 10 gives 9, which is then forced to -1. An empty table
                ' gives NZ(...)=0, so the ID is -1.
                lID_KBSLRTLog -= 1
                If lID_KBSLRTLog > -1 Then lID_KBSLRTLog = -1

                ' Query generieren
                '----------------------------------------------
                sb.Append("INSERT INTO tblFFHKBSLRTLog (ID_KBSLRTLog, ID_KBSLRT,")
                sb.Append("LogText,Datum,ID_Version,Flag_Sync,Flag_Deleted,Flag_DownloadQuery) VALUES (")
                sb.Append(lID_KBSLRTLog & "," & _ID_Value & ",")
                ' The text and the current time are formatted by the shared helpers, and the date
                ' format depends on the database connection. ID_Version is NULL, and the three
                ' flags start at 0.
                sb.Append(clsGlobalFunctions.FormatValue(sLog) & "," & clsGlobalFunctions.FormatDate(Now, ReferenzEditor.DataBase.Connection) & ",NULL,0,0,0)")

            Case clsTables.eTables.tblFFHKBS
                ' ID bestimmen
                '----------------------------------------------
                lID_KBSLog = CInt(clsGlobalFunctions.NZ(ReferenzEditor.DataBase_ExecuteScalar("SELECT MIN(ID_KBSLog) FROM tblFFHKBSLog"), 0))
                ' Same numbering rule as for the LRT log: one below the current minimum, and never
                ' higher than -1.
                lID_KBSLog -= 1
                If lID_KBSLog > -1 Then lID_KBSLog = -1

                ' Query generieren
                '----------------------------------------------
                sb.Append("INSERT INTO tblFFHKBSLog (ID_KBSLog, ID_KBS,")
                sb.Append("LogText,Datum,ID_Version,Flag_Sync,Flag_Deleted,Flag_DownloadQuery) VALUES (")
                sb.Append(lID_KBSLog & "," & _ID_Value & ",")
                sb.Append(clsGlobalFunctions.FormatValue(sLog) & "," & clsGlobalFunctions.FormatDate(Now, ReferenzEditor.DataBase.Connection) & ",NULL,0,0,0)")
        End Select

        ' Runs the built INSERT directly against the database, without going through the edit
        ' item.
        ReferenzEditor.DataBase_Execute(sb.ToString)
    End Sub
#End Region

End Class
End Namespace
