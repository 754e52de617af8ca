' Provides a dialog for adding or editing one item of a reference list through a
' clsReferenzEditor. The caller creates the form with an application, assigns ReferenzEditor,
' calls SetList to select the table and context, and then sets ID_Value, which loads the item.
' SetList builds one Eingabe control per edit field, and FillLayout places them in the layout.
' LoadData copies the editor's item values into the controls by matching each control's Tag. On
' OK, Store checks any XML input, writes the values back and saves. A header button appends
' change-log rows for two FFH tables.
Imports System.ComponentModel
Imports System.Text
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.Components.Forms.DevEx

Namespace DevEx
Public Class frmEditReferenzListItem
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    ''' <summary>
    ''' Base key for saving window state; RegistryName adds the table number so each table keeps its
    ''' own size and position.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.frmEditReferenzListItem"
    Private Const cKnopf_AddLog As String = "Protokolleintrag"

    ''' <summary>
    ''' Height multiplier for multi-line fields: FillLayout sets their layout items to this many
    ''' standard row heights.
    ''' </summary>
    Private Const cZeilenMemo As Int32 = 5

    Private _App As clsApplication = Nothing
    Private _RefEditor As clsReferenzEditor = Nothing
    Private _Table As clsTable = Nothing
    ''' <summary>
    ''' Every input control this form creates. ClearControls disposes them before each rebuild, and
    ''' FeldMitTag searches them by Tag.
    ''' </summary>
    Private _Controls As New List(Of Eingabe)
    Private _ID_UF As Int32 = 0
    Private _ID_Biotop As Int32 = 0
    ''' <summary>
    ''' Key of the item being edited. Zero makes LoadData show the "add" title and keeps the log
    ''' button hidden.
    ''' </summary>
    Private _ID_Value As Int32 = 0
    ''' <summary>
    ''' Field captions keyed by EditFieldName, looked up with the dictionary's own comparer. Fields
    ''' without an entry are labelled with their raw field name.
    ''' </summary>
    Private _ColumnCaptions As New Dictionary(Of String, String)

    ''' <summary>
    ''' The header button is created first and hidden at once; only LoadData shows it again. _App
    ''' must be set before InitForm, because InitForm reads its icon resources.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        MyBase.New()
        Me.InitializeComponent()

        Kopfschaltflaechen.Anlegen(Me.Root, Nothing, "Änderungsprotokolleintrag hinzufügen", cKnopf_AddLog)
        KnopfAddLogSichtbar(False)

        _App = Application
        InitForm()
    End Sub

    Public Property ColumnCaptions As Dictionary(Of String, String)
        Get
            Return _ColumnCaptions
        End Get
        Set(value As Dictionary(Of String, String))
            _ColumnCaptions = value
        End Set
    End Property

    ''' <summary>
    ''' With no table selected, returns the bare key. Otherwise it appends the enum's integer value;
    ''' if that value were 12, the key would be "Forms.frmEditReferenzListItem_12".
    ''' </summary>
    Private ReadOnly Property RegistryName As String
        Get
            If IsNothing(_Table) Then Return cRegistryName
            Return cRegistryName & "_" & CInt(_Table.Table).ToString
        End Get
    End Property

    <Browsable(False)>
    Public Property ReferenzEditor As clsReferenzEditor
        Get
            Return _RefEditor
        End Get
        Set(value As clsReferenzEditor)
            _RefEditor = value
        End Set
    End Property

    ''' <summary>
    ''' Assigning Nothing is ignored. Any other value replaces the application and reloads the
    ''' header button icon from it.
    ''' </summary>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            If IsNothing(value) Then Exit Property
            _App = value
            InitForm()
        End Set
    End Property

    Public ReadOnly Property Table As clsTable
        Get
            Return _Table
        End Get
    End Property

    Public ReadOnly Property ID_UF As Integer
        Get
            Return _ID_UF
        End Get
    End Property

    Public ReadOnly Property ID_Biotop As Int32
        Get
            Return _ID_Biotop
        End Get
    End Property

    ''' <summary>
    ''' Setting this value loads the item at once, so SetList must be called first. LoadData needs
    ''' the built controls and the selected table.
    ''' </summary>
    Public Property ID_Value As Int32
        Get
            Return _ID_Value
        End Get
        Set(value As Int32)
            _ID_Value = value
            LoadData()
        End Set
    End Property

    Private Sub InitForm()
        Sinnbild(cKnopf_AddLog) = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Protokoll)
    End Sub

    ''' <summary>
    ''' Sets the icon of the header button with the given identifier, and does nothing if no such
    ''' button exists.
    ''' </summary>
    Private WriteOnly Property Sinnbild(ByVal Kennung As String) As Image
        Set(value As Image)
            Dim knopf As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton = Kopfschaltflaechen.Knopf(Root, Kennung)
            If knopf Is Nothing Then Exit Property
            knopf.ImageOptions.Image = value
        End Set
    End Property

    Private Sub KnopfAddLogSichtbar(ByVal bSichtbar As Boolean)
        Dim knopf As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton = Kopfschaltflaechen.Knopf(Root, cKnopf_AddLog)
        If knopf Is Nothing Then Exit Sub
        knopf.Visible = bSichtbar
    End Sub

    ''' <summary>
    ''' Needs ReferenzEditor to be assigned and oTable to be non-Nothing. The editor is switched to
    ''' the new list only when table, UF or Biotop differs from its current list. The controls are
    ''' rebuilt in every case.
    ''' </summary>
    Public Sub SetList(ByVal oTable As clsTable, ByVal lID_UF As Int32, ByVal lID_Biotop As Int32)
        _Table = oTable
        _ID_UF = lID_UF
        _ID_Biotop = lID_Biotop
        If ReferenzEditor.List_Table.Table <> _Table.Table Or ReferenzEditor.List_ID_UF <> _ID_UF Or ReferenzEditor.List_ID_Biotop <> _ID_Biotop Then
            ReferenzEditor.Do_SetList(_Table.Table, _ID_UF, _ID_Biotop)
        End If
        CreateControls()
    End Sub

    ''' <summary>
    ''' Disposes each control before the list is emptied, so controls from an earlier SetList do not
    ''' linger.
    ''' </summary>
    Private Sub ClearControls()
        For Each con As Eingabe In _Controls
            con.Dispose()
        Next
        _Controls.Clear()
    End Sub

    Private Sub CreateControls()
        ClearControls()
        For Each oField In ReferenzEditor.List_EditFields
            CreateControlsEx(oField)
        Next
        FillLayout()
    End Sub

    ''' <summary>
    ''' Builds the control or controls for one edit field. Table-specific lookups come first, then a
    ''' control chosen by field type, then name, Tag and caption. When no control results, the field
    ''' is left out of the form.
    ''' </summary>
    Private Sub CreateControlsEx(ByVal oField As clsReferenzEditor.udtEditField)
        Dim oEingabe As Eingabe = Nothing
        Dim oDataSet As DataSet = Nothing

        ' Flag_DownloadQuery never gets a control, whatever the table.
        Select Case oField.EditFieldName.Trim.ToLower
            Case "Flag_DownloadQuery".ToLower
                Exit Sub
        End Select

        Select Case _Table.Table
            Case clsTables.eTables.tblRefFFHKriterien
                Select Case oField.EditFieldName.Trim.ToLower
                    Case "ID_Projekt".ToLower
                        Exit Sub
                End Select
            Case clsTables.eTables.tblFFHKBSLRT
                Select Case oField.EditFieldName.Trim.ToLower
                    Case "ID_DataType".Trim.ToLower
                        oEingabe = New Eingabe
                        With oEingabe
                            .Type = Eingabe.eType.LookUp
                            .IsButtonVisible = False
                        End With

                        Dim arrItems As Array
                        Dim enumItem As clsEnums.eFFHDataType
                        arrItems = [Enum].GetValues(GetType(clsEnums.eFFHDataType))
                        For Each enumItem In arrItems
                            oEingabe.AddItem(CInt(enumItem), clsEnums.GetEnumDescription(enumItem), "")
                        Next
                    Case "ID_LRT".Trim.ToLower
                        ' The lookup shows "[code] name". For example, CodeFFH "A1" and
                        ' Bezeichnung "Wiese" become "[A1] Wiese". If the query returns no
                        ' DataSet, oEingabe stays Nothing and the field falls back to the
                        ' type-based control below.
                        Dim oRow As DataRow
                        oDataSet = ReferenzEditor.DataBase_GetDataset("SELECT ID_LRT AS ID_LRT, CodeFFH AS CodeFFH, Bezeichnung AS Bezeichnung FROM tblFFHLRT WHERE ID_LRT > 0")
                        If oDataSet IsNot Nothing Then
                            For Each oRow In oDataSet.Tables(0).Rows
                                oRow("Bezeichnung") = "[" & clsGlobalFunctions.NZ(oRow("CodeFFH"), "").ToString & "] " & clsGlobalFunctions.NZ(oRow("Bezeichnung"), "").ToString
                            Next
                            oEingabe = New Eingabe
                            With oEingabe
                                .Type = Eingabe.eType.LookUp
                                .IsButtonVisible = False
                                .SetDataSource(oDataSet.Tables(0), "ID_LRT", "Bezeichnung")
                            End With
                        End If
                    Case "ID_KBSLRTGruppe".Trim.ToLower
                        oEingabe = New Eingabe
                        With oEingabe
                            .Type = Eingabe.eType.LookUp
                            .IsButtonVisible = False
                        End With

                        Dim arrItems As Array
                        Dim enumItem As clsEnums.eFFHKBSLRTGruppe
                        arrItems = [Enum].GetValues(GetType(clsEnums.eFFHKBSLRTGruppe))
                        For Each enumItem In arrItems
                            oEingabe.AddItem(CInt(enumItem), clsEnums.GetEnumDescription(enumItem), "")
                        Next
                    Case "ID_KBSGruppe".Trim.ToLower
                        oEingabe = New Eingabe
                        With oEingabe
                            .Type = Eingabe.eType.LookUp
                            .IsButtonVisible = False
                        End With

                        Dim arrItems As Array
                        Dim enumItem As clsEnums.eFFHKBSGruppe
                        arrItems = [Enum].GetValues(GetType(clsEnums.eFFHKBSGruppe))
                        For Each enumItem In arrItems
                            oEingabe.AddItem(CInt(enumItem), clsEnums.GetEnumDescription(enumItem), "")
                        Next
                End Select
        End Select

        ' Type-based fallback, used only when no table-specific lookup was made above.
        If oEingabe Is Nothing Then
            Select Case oField.EditFieldType
                Case clsReferenzEditor.eEditFieldType.Decimal
                    oEingabe = New Eingabe
                    With oEingabe
                        ' Decimal fields accept digits, both separators and the minus sign;
                        ' integer fields accept only digits and minus.
                        .AllowedChars = "1234567890.,-"
                        .IsButtonVisible = False
                    End With
                Case clsReferenzEditor.eEditFieldType.Integer
                    oEingabe = New Eingabe
                    With oEingabe
                        .AllowedChars = "1234567890-"
                        .IsButtonVisible = False
                    End With
                Case clsReferenzEditor.eEditFieldType.Memo
                    oEingabe = New Eingabe
                    With oEingabe
                        .AllowedChars = ""
                        .IsMultiLine = True
                        .IsButtonVisible = False
                        .Scrollbars = ScrollBars.Vertical
                        ' A MaxLength of 0 is set for memo fields, while text fields take the
                        ' field's MaxLength only when it is positive.
                        .MaxLength = 0
                    End With
                Case clsReferenzEditor.eEditFieldType.Text, clsReferenzEditor.eEditFieldType.XMLText
                    oEingabe = New Eingabe
                    With oEingabe
                        .AllowedChars = ""
                        .IsMultiLine = False
                        .IsButtonVisible = False
                        If oField.MaxLength > 0 Then
                            .MaxLength = oField.MaxLength
                        End If
                    End With
                Case clsReferenzEditor.eEditFieldType.JaNein
                    oEingabe = New Eingabe
                    With oEingabe
                        .Type = Eingabe.eType.ComboBox
                        .Clear()
                        .AddItem("0", "Nein")
                        .AddItem("1", "Ja")
                        .AllowedChars = ""
                        .IsMultiLine = False
                        .IsButtonVisible = False
                    End With
                ' Expands into seven yes/no boxes, numbered 1 to 7, each tagged "<field>_<n>" and
                ' captioned from eKategorie. The early exit skips the single-control naming and
                ' the ColumnCaptions lookup below.
                Case clsReferenzEditor.eEditFieldType.KriterienKategorieJN
                    Dim i As Integer
                    For i = 1 To 7
                        oEingabe = JaNeinFeld()
                        With oEingabe
                            .Name = "ctl_" & oField.EditFieldName & "_" & i.ToString
                            .Tag = oField.EditFieldName & "_" & i.ToString
                        End With
                        Beschriften(oEingabe, "Kategorie: " & clsEnums.GetEnumDescription(CType(i, clsEnums.eKategorie)))
                        _Controls.Add(oEingabe)
                    Next
                    Exit Sub
                ' Same expansion as above, but with fifteen boxes captioned from eAddInType.
                Case clsReferenzEditor.eEditFieldType.ModulJN
                    Dim i As Integer
                    For i = 1 To 15
                        oEingabe = JaNeinFeld()
                        With oEingabe
                            .Name = "ctl_" & oField.EditFieldName & "_" & i.ToString
                            .Tag = oField.EditFieldName & "_" & i.ToString
                        End With
                        Beschriften(oEingabe, "Modul: " & clsEnums.GetEnumDescription(CType(i, clsEnums.eAddInType)))
                        _Controls.Add(oEingabe)
                    Next
                    Exit Sub
            End Select
        End If

        If Not oEingabe Is Nothing Then
            With oEingabe
                ' The Tag carries the field name. LoadData and Store use it through FeldMitTag to
                ' pair each control with its editor value.
                .Name = "ctl_" & oField.EditFieldName
                .Tag = oField.EditFieldName
            End With
            If ColumnCaptions.ContainsKey(oField.EditFieldName) Then
                Beschriften(oEingabe, ColumnCaptions(oField.EditFieldName))
            Else
                Beschriften(oEingabe, oField.EditFieldName)
            End If
            _Controls.Add(oEingabe)
        End If

    End Sub

    ''' <summary>
    ''' Yes/no combo box storing "0" for Nein and "1" for Ja. The JaNein case above builds the same
    ''' control inline.
    ''' </summary>
    Private Shared Function JaNeinFeld() As Eingabe
        Dim oEingabe As New Eingabe
        With oEingabe
            .Type = Eingabe.eType.ComboBox
            .Clear()
            .AddItem("0", "Nein")
            .AddItem("1", "Ja")
            .AllowedChars = ""
            .IsMultiLine = False
            .IsButtonVisible = False
        End With
        Return oEingabe
    End Function

    ''' <summary>
    ''' Keeps the caption in TagExt, where FillLayout reads it back for the item text. The same
    ''' caption also fills the accessible name and description.
    ''' </summary>
    Private Shared Sub Beschriften(ByVal oEingabeStyle As Eingabe, ByVal sBeschriftung As String)
        oEingabeStyle.TagExt = sBeschriftung
        oEingabeStyle.AccessibleName = sBeschriftung
        oEingabeStyle.AccessibleDescription = "Eingabefeld für " & sBeschriftung & "."
    End Sub

    ''' <summary>
    ''' Returns an empty string when TagExt is not a string, so layout items never get a Nothing
    ''' caption.
    ''' </summary>
    Private Shared Function Beschriftung(ByVal oEingabeStyle As Eingabe) As String
        Dim sBeschriftung As String
        sBeschriftung = TryCast(oEingabeStyle.TagExt, String)
        If sBeschriftung Is Nothing Then Return ""
        Return sBeschriftung
    End Function

    ''' <summary>
    ''' Rebuilds the layout from _Controls in list order. Tab order follows the list index, and
    ''' multi-line fields are made taller with the caption above them.
    ''' </summary>
    Private Sub FillLayout()
        Me.LayoutMain.BeginUpdate()
        Me.Root.Items.Clear()
        Me.LayoutMain.Controls.Clear()

        ' If the computed row height is not positive, multi-line items keep their default height
        ' but still get the top caption.
        Dim hoehe As Int32 = clsLayoutZeilen.Zeilenhoehe(Me.Font)
        Dim multi As Boolean = False

        For i As Int32 = 0 To _Controls.Count - 1
            Dim con As Eingabe
            con = _Controls(i)
            con.TabIndex = i

            Dim item As DevExpress.XtraLayout.LayoutControlItem
            item = Me.Root.AddItem("", con)
            item.Name = "item_" & con.Name
            item.Text = Beschriftung(con)

            If con.IsMultiLine = True Then
                multi = True
                If hoehe > 0 Then clsLayoutZeilen.SetItemHeight(item, hoehe * cZeilenMemo)
                clsLayoutZeilen.SetItemCaptionOben(item)
            End If
        Next

        ' AutoAcceptButton is set only when no multi-line field was laid out.
        Me.AutoAcceptButton = Not multi

        Me.LayoutMain.EndUpdate()

        ' Scrolling is checked again after the layout is rebuilt, because the layout's height may
        ' have changed.
        ApplyBildlauf()
    End Sub
    ''' <summary>
    ''' Turns on panel scrolling only when the layout is taller than the panel's client area. It is
    ''' called after each layout rebuild and on each resize.
    ''' </summary>
    Private Sub ApplyBildlauf()
        If Me.PanelScroll Is Nothing = True Then Exit Sub
        If Me.LayoutMain Is Nothing = True Then Exit Sub

        Me.PanelScroll.AutoScroll = Me.LayoutMain.Height > Me.PanelScroll.ClientSize.Height

    End Sub

    Protected Overrides Sub OnResize(e As EventArgs)
        MyBase.OnResize(e)
        ApplyBildlauf()
    End Sub

    ''' <summary>
    ''' Positions the editor on _ID_Value and copies each field's value into its control. It then
    ''' sets the title and the visibility of the log button. It always returns True.
    ''' </summary>
    Private Function LoadData() As Boolean
        ReferenzEditor.Do_SetItem(_ID_Value)
        For Each oField As clsReferenzEditor.udtEditField In ReferenzEditor.List_EditFields
            Select Case oField.EditFieldType
                Case clsReferenzEditor.eEditFieldType.KriterienKategorieJN
                    Dim lKategorie As Int32
                    For lKategorie = 1 To 7
                        Dim oEingabeStyle As Eingabe = FeldMitTag("Kategorie_" & lKategorie.ToString)
                        If oEingabeStyle Is Nothing Then Continue For
                        oEingabeStyle.Value = ReferenzEditor.Item_GetValue("Flag_" & lKategorie.ToString)
                        SetSchreibschutz(oEingabeStyle, oField)
                    Next
                Case clsReferenzEditor.eEditFieldType.ModulJN
                    Dim lModul As Int32
                    For lModul = 1 To 15
                        Dim oEingabeStyle As Eingabe = FeldMitTag("Modul_" & lModul.ToString)
                        If oEingabeStyle Is Nothing Then Continue For
                        oEingabeStyle.Value = ReferenzEditor.Item_GetValue("Modul_" & lModul.ToString)
                        SetSchreibschutz(oEingabeStyle, oField)
                    Next
                Case Else
                    Dim oEingabeStyle As Eingabe = FeldMitTag(oField.EditFieldName)
                    If oEingabeStyle Is Nothing Then Exit Select
                    oEingabeStyle.Value = ReferenzEditor.Item_GetValue(oField.EditFieldName)
                    SetSchreibschutz(oEingabeStyle, oField)
            End Select
        Next

        ' An ID of 0 means a new item; any other value means an existing one.
        Select Case _ID_Value
            Case 0
                Root.Text = "Referenzlisteneintrag hinzufügen"
            Case Else
                Root.Text = "Referenzlisteneintrag bearbeiten"
        End Select

        ' The log button is hidden first and shown again only for the two FFH tables when the item
        ' already has a positive ID.
        KnopfAddLogSichtbar(False)
        Select Case _Table.Table
            Case clsTables.eTables.tblRefFFHKriterien, clsTables.eTables.tblFFHKBSLRT
                If _ID_Value > 0 Then KnopfAddLogSichtbar(True)
        End Select

        Return True
    End Function
    ''' <summary>
    ''' Linear search of _Controls by Tag, compared as strings. Returns Nothing when no control
    ''' matches.
    ''' </summary>
    Private Function FeldMitTag(ByVal sTag As String) As Eingabe
        Dim oEingabeStyle As Eingabe
        For Each oEingabeStyle In _Controls
            If CStr(oEingabeStyle.Tag) = sTag Then Return oEingabeStyle
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' A control is read-only if its field cannot be edited or if the whole list cannot be edited.
    ''' </summary>
    Private Sub SetSchreibschutz(ByVal oEingabeStyle As Eingabe, ByVal oField As clsReferenzEditor.udtEditField)
        If oField.CanEdit = False Then
            oEingabeStyle.IsReadOnly = True
        Else
            oEingabeStyle.IsReadOnly = ReferenzEditor.List_CanEdit() = False
        End If
    End Sub

    ''' <summary>
    ''' Returns False with an empty sMsg when the list is read-only. It returns False with the
    ''' parser's message when XMLValue holds non-blank text that does not parse. Otherwise the
    ''' result of Item_Store is returned.
    ''' </summary>
    Private Function Store(ByRef sMsg As String) As Boolean
        Dim sValue As String
        Dim oXMLDoc As Xml.XPath.XPathDocument
        Dim oXMLNav As Xml.XPath.XPathNavigator
        Dim oControl As Eingabe

        sMsg = ""

        If ReferenzEditor.List_CanEdit() = False Then Return False

        ReferenzEditor.Do_SetItem(_ID_Value)

        ' First pass only checks the input. Because it returns before any Item_SetValue call,
        ' invalid XML leaves the editor's item values untouched.
        For Each oField As clsReferenzEditor.udtEditField In ReferenzEditor.List_EditFields
            If oField.CanEdit = False Then Continue For
            Select Case oField.EditFieldType
                Case clsReferenzEditor.eEditFieldType.KriterienKategorieJN
                    Continue For
                Case clsReferenzEditor.eEditFieldType.ModulJN
                    Continue For
                Case Else
                    If oField.EditFieldName = "XMLValue" Then
                        oControl = FeldMitTag(oField.EditFieldName)
                        If oControl Is Nothing = False Then
                            sValue = oControl.Value
                            If sValue.Trim <> "" Then
                                Try
                                    ' Loading the text into an XPathDocument checks that it is
                                    ' well-formed XML; any exception becomes the message shown to
                                    ' the user.
                                    oXMLDoc = New Xml.XPath.XPathDocument(New IO.StringReader(sValue))
                                    oXMLNav = oXMLDoc.CreateNavigator
                                Catch ex As Exception
                                    sMsg = ex.Message
                                    Return False
                                End Try
                            End If
                        End If
                    End If
            End Select
        Next

        ' Second pass copies the value of every editable field with a matching control into the
        ' editor item. Multi-box fields are written box by box.
        For Each oField As clsReferenzEditor.udtEditField In ReferenzEditor.List_EditFields
            If oField.CanEdit = False Then Continue For
            Select Case oField.EditFieldType
                Case clsReferenzEditor.eEditFieldType.KriterienKategorieJN
                    For lKategorie As Int32 = 1 To 7
                        oControl = FeldMitTag("Kategorie_" & lKategorie.ToString)
                        If oControl Is Nothing Then Continue For
                        ReferenzEditor.Item_SetValue("Flag_" & lKategorie.ToString, oControl.Value)
                    Next
                Case clsReferenzEditor.eEditFieldType.ModulJN
                    For lModul As Int32 = 1 To 15
                        oControl = FeldMitTag("Modul_" & lModul.ToString)
                        If oControl Is Nothing Then Continue For
                        ReferenzEditor.Item_SetValue("Modul_" & lModul.ToString, oControl.Value)
                    Next
                Case Else
                    oControl = FeldMitTag(oField.EditFieldName)
                    If oControl Is Nothing Then Continue For
                    ReferenzEditor.Item_SetValue(oField.EditFieldName, oControl.Value)
            End Select
        Next

        Return ReferenzEditor.Item_Store()
    End Function

    Private Sub frmEditReferenzListItem_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Restores saved size and position under the per-table key. Without saved data the window
        ' is 700 by 620 and centred. Focus then moves to the first control, if there is one.
        _App.NetObjects.Controls.RestoreFormStatus(Me, _App.Version.AppTitle, RegistryName, 700, 620, -1, -1, FormStartPosition.CenterScreen, FormWindowState.Normal)
        If _Controls.Count = 0 Then Exit Sub
        If _Controls(0) Is Nothing = False Then _Controls(0).Focus()
    End Sub
    ''' <summary>
    ''' Saves the window state under the same per-table key used when loading, so it is restored on
    ''' the next open of this table.
    ''' </summary>
    Private Sub frmEditReferenzListItem_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        _App.NetObjects.Controls.SaveFormStatus(Me, _App.Version.AppTitle, RegistryName)
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' On success the dialog closes with OK. On failure it stays open and shows a warning, which
    ''' includes the detail whenever Store set sMsg.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        Dim sMsg As String = ""

        If Store(sMsg) = True Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
            Exit Sub
        End If

        If sMsg.Trim <> "" Then
            clsTaskDialog.ZeigeMeldung(Nothing,
                                       "Daten nicht gespeichert",
                                       "Die Daten können nicht gespeichert werden:" & vbCr & sMsg,
                                       _App.Version.AppTitle,
                                       System.Windows.Forms.MessageBoxButtons.OK,
                                       System.Windows.Forms.MessageBoxIcon.Warning,
                                       System.Windows.Forms.MessageBoxDefaultButton.Button1)
        Else
            clsTaskDialog.ZeigeMeldung(Nothing,
                                       "Daten nicht gespeichert",
                                       "Die Daten können nicht gespeichert werden.",
                                       _App.Version.AppTitle,
                                       System.Windows.Forms.MessageBoxButtons.OK,
                                       System.Windows.Forms.MessageBoxIcon.Warning,
                                       System.Windows.Forms.MessageBoxDefaultButton.Button1)
        End If
    End Sub

    ''' <summary>
    ''' Only the log button is handled; clicks on other header buttons are ignored.
    ''' </summary>
    Private Sub Root_CustomButtonClick(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles Root.CustomButtonClick
        If Kopfschaltflaechen.KennungVon(e) <> cKnopf_AddLog Then Exit Sub
        AddLog()
    End Sub

    ''' <summary>
    ''' Asks for a log text and inserts one row into the log table of the current FFH table, linked
    ''' to _ID_Value. A cancelled dialog or blank text inserts nothing.
    ''' </summary>
    Private Sub AddLog()
        Using dlg As New frmInputExt
            Dim sbSQL As New StringBuilder
            Dim sLog As String = ""
            Dim lID_KBSLRTLog As Int32 = 0
            Dim lID_KBSLog As Int32 = 0
            dlg.Caption = _App.Version.AppTitle
            dlg.IsShowHeader = True
            dlg.HeaderText = "Änderungsprotokolleintrag hinzufügen"
            dlg.Value = ""
            dlg.IsMultiLine = True
            dlg.Height = 250
            dlg.Width = 550

            If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            sLog = dlg.Value.Trim
            If sLog = "" Then Exit Sub

            Select Case Me.Table.Table
                Case clsTables.eTables.tblFFHKBSLRT
                    ' New log keys are negative. Take the smallest existing key minus one, capped
                    ' at -1. For example, a minimum of -5 gives -6, while a minimum of 3, or an
                    ' empty table, gives -1.
                    lID_KBSLRTLog = CInt(clsGlobalFunctions.NZ(ReferenzEditor.DataBase_ExecuteScalar("SELECT MIN(ID_KBSLRTLog) FROM tblFFHKBSLRTLog"), 0))
                    lID_KBSLRTLog -= 1
                    If lID_KBSLRTLog > -1 Then lID_KBSLRTLog = -1
                    sbSQL.Append("INSERT INTO tblFFHKBSLRTLog (ID_KBSLRTLog, ID_KBSLRT,")
                    sbSQL.Append("LogText,Datum,ID_Version,Flag_Sync,Flag_Deleted,Flag_DownloadQuery) VALUES (")
                    sbSQL.Append(lID_KBSLRTLog & "," & _ID_Value & ",")
                    ' The text is formatted by FormatValue and the current time by FormatDate for
                    ' this connection. ID_Version is NULL and the three flags are 0.
                    sbSQL.Append(clsGlobalFunctions.FormatValue(sLog, True, True) & "," & clsGlobalFunctions.FormatDate(Now, ReferenzEditor.DataBase.Connection) & ",NULL,0,0,0)")
                Case clsTables.eTables.tblRefFFHKriterien
                    lID_KBSLog = CInt(clsGlobalFunctions.NZ(ReferenzEditor.DataBase_ExecuteScalar("SELECT MIN(ID_KBSLog) FROM tblFFHKBSLog"), 0))
                    lID_KBSLog -= 1
                    If lID_KBSLog > -1 Then lID_KBSLog = -1
                    sbSQL.Append("INSERT INTO tblFFHKBSLog (ID_KBSLog, ID_KBS,")
                    sbSQL.Append("LogText,Datum,ID_Version,Flag_Sync,Flag_Deleted,Flag_DownloadQuery) VALUES (")
                    sbSQL.Append(lID_KBSLog & "," & _ID_Value & ",")
                    sbSQL.Append(clsGlobalFunctions.FormatValue(sLog, True, True) & "," & clsGlobalFunctions.FormatDate(Now, ReferenzEditor.DataBase.Connection) & ",NULL,0,0,0)")
            End Select

            ' For any table other than the two cases, the builder stays empty and that empty text
            ' is what gets executed.
            ReferenzEditor.DataBase_Execute(sbSQL.ToString)

        End Using
    End Sub
End Class
End Namespace
