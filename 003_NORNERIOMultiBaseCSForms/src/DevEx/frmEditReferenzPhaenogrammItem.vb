' A dialog that adds or edits one phenogram entry of a species: a start and end of a time range,
' two yes/no flags and a remark. Assigning Application fills the four combo boxes. When the form
' is shown, LoadData either reads the existing record or presets defaults for a new entry, and
' enables OK from the species' edit permission. The OK handler repeats the species checks,
' validates both range selections and stores through ReferenzEditor. ArtNode, ID_Phaenogramm,
' ID_PhaenogrammTyp and ReferenzEditor must be set before the form is shown, because both LoadData
' and OK use them.
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Namespace DevEx
Public Class frmEditReferenzPhaenogrammItem

#Region "Form Overhead"

    ''' <summary>
    ''' Application is assigned after InitializeComponent, so the combo boxes already exist when its
    ''' setter calls InitForm.
    ''' </summary>
    Public Sub New(ByVal Application As BaseClasses.clsApplication)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Application = Application

    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' Ruft die Art auf, die bearbeitet wird.
    ''' </summary>
    ''' <value>Art</value>
    ''' <remarks>
    ''' Ruft die Art auf, die bearbeitet wird. 
    ''' </remarks>
    Public Property ArtNode As BaseClasses.clsArtNodeData

    ''' <summary>
    ''' Ruft die Phänogramm-ID auf.
    ''' </summary>
    ''' <value>Phänogramm-ID</value>
    ''' <remarks>
    ''' Ruft den Primärschlüssel des Phänogramms aus der Tabelle [tbl_Arten_Phaenogramme] auf. 
    ''' Ist dieser Wert 0, dann handelt es sich um einen neuen Eintrag und der Datensatz muss in 
    ''' der Tabelle automatisch angelegt werden.
    ''' </remarks>
    Public Property ID_Phaenogramm As Integer

    ''' <summary>
    ''' Ruft den Primärschlüssel für den Phänogrammtyp (z.B. Straßenbild, Wiesenbild) auf.
    ''' </summary>
    ''' <value>Phänogrommtyp-ID</value>
    ''' <remarks>
    ''' Ruft den Primärschlüssel für den Phänogrammtyp (z.B. Straßenbild, Wiesenbild) auf.
    ''' </remarks>
    Public Property ID_PhaenogrammTyp As Integer

    ''' <summary>
    ''' Ruft den ReferenzEditor zum Lesen und Speichern der Daten auf.
    ''' </summary>
    ''' <value>ReferenzEditor</value>
    ''' <remarks>
    ''' Ruft den ReferenzEditor zum Lesen und Speichern der Daten auf.
    ''' </remarks>
    <ComponentModel.Browsable(False)>
    Public Property ReferenzEditor As BaseClasses.clsReferenzEditor

#End Region

#Region "Methoden"

    Private _App As BaseClasses.clsApplication = Nothing
    Public Property Application() As BaseClasses.clsApplication
        Get
            Application = _App
        End Get
        Set(ByVal value As BaseClasses.clsApplication)
            ' A Nothing value is ignored, keeping the previous application and skipping InitForm.
            If value Is Nothing Then Exit Property
            _App = value

            ' Every non-Nothing assignment rebuilds all four lists, so reassigning Application
            ' discards any current selections.
            InitForm()

        End Set
    End Property

    ''' <summary>
    ''' Yes/No lists use keys 1 and 0, which LoadData and the OK handler convert to and from Boolean
    ''' flags.
    ''' </summary>
    Private Sub InitForm()

        cboBeginn.Clear()
        cboEnde.Clear()

        Dim aryList As Standard.Controls.DevEx.EingabeComboListBox() = {cboHauptzeit, cboUnsicher}
        For Each ctlBox As Standard.Controls.DevEx.EingabeComboListBox In aryList
            ctlBox.Clear()
            ctlBox.AddItem(1, "Ja")
            ctlBox.AddItem(0, "Nein")
        Next

        ' Key 0 is the placeholder entry in both range lists; new entries preselect it.
        cboBeginn.AddItem(0, "- keine Auswahl -")
        cboEnde.AddItem(0, "- keine Auswahl -")

        ' The outer loop yields 10, 20 … 120 and the inner one adds 1 to 3, giving twelve groups
        ' of three keys, 36 entries in all. For example, i = 20 and x = 3 give key 23, and the
        ' last key is 123.
        For i As Integer = 1 * 10 To 12 * 10 Step 10
            For x As Integer = 1 To 3
                ' Both lists get identical keys and texts, so start and end values are comparable
                ' keys.
                cboBeginn.AddItem(i + x, _App.NetObjects.Functions.GetPhaenogrammZeitraumText(i + x))
                cboEnde.AddItem(i + x, _App.NetObjects.Functions.GetPhaenogrammZeitraumText(i + x))
            Next x
        Next i

    End Sub

    ''' <summary>
    ''' If any early exit is taken, the controls keep InitForm's state and the OK button is left
    ''' unchanged.
    ''' </summary>
    Private Sub LoadData()

        If ArtNode Is Nothing Then Exit Sub
        If ArtNode.ID_Art = 0 Then Exit Sub

        ' The species must be selected in ReferenzEditor before its phenogram data is read.
        If Not (ReferenzEditor.Arten_SetItem(ArtNode.ID_Art)) Then Exit Sub

        If ID_Phaenogramm <> 0 Then

            Root.Text = "Phänogrammeintrag bearbeiten"

            ' Row 0 of the first table is read directly, so the record is expected to exist. NZ
            ' turns database nulls into an empty text or 0.
            Dim ds As DataSet = ReferenzEditor.Arten_GetPhaenogrammData(ID_Phaenogramm)
            txtPhaenogrammtyp.Value = CStr(NZ(ds.Tables(0).Rows(0).Item("Phaenogrammtyp"), ""))
            cboBeginn.Value = CStr(NZ(ds.Tables(0).Rows(0).Item("Zeitraum_Beginn"), 0))
            cboEnde.Value = CStr(NZ(ds.Tables(0).Rows(0).Item("Zeitraum_Ende"), 0))
            ' CBool turns the stored flag into True or False, which is then mapped to the "1"/"0"
            ' keys of the list.
            cboHauptzeit.Value = If(CBool(NZ(ds.Tables(0).Rows(0).Item("Flag_Hauptzeit"), 0)), "1", "0")
            cboUnsicher.Value = If(CBool(NZ(ds.Tables(0).Rows(0).Item("Flag_Unsicher"), 0)), "1", "0")
            txtBemerkung.Value = CStr(NZ(ds.Tables(0).Rows(0).Item("Bemerkung"), ""))

        Else

            Root.Text = "Phänogrammeintrag hinzufügen"
            ' For a new entry, the displayed type name comes from the first row returned for
            ' ID_PhaenogrammTyp.
            txtPhaenogrammtyp.Value = CStr(NZ(ReferenzEditor.Arten_GetPhaenogrammTypen(ID_PhaenogrammTyp)(0)("Phaenogrammtyp"), ""))
            cboBeginn.Value = CStr(0)
            cboEnde.Value = CStr(0)
            cboHauptzeit.Value = "0"
            cboUnsicher.Value = "0"
            txtBemerkung.Value = ""

        End If

        ' Saving is offered only when Arten_CanEdit allows the species to be edited.
        FormFooter.OKButtonEnabled = ReferenzEditor.Arten_CanEdit(ArtNode, False)

    End Sub

#End Region

#Region "Events"

    ''' <summary>
    ''' Loading runs on Shown rather than in the constructor, so properties set after construction
    ''' are already in place.
    ''' </summary>
    Private Sub frmEditReferenzPhaenogrammItem_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        LoadData()

        cboBeginn.FocusEditor()

    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick

        DialogResult = DialogResult.Cancel
        Close()

    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick

        If ArtNode Is Nothing Then Exit Sub
        If ArtNode.ID_Art = 0 Then Exit Sub

        If Not (ReferenzEditor.Arten_SetItem(ArtNode.ID_Art)) Then Exit Sub

        If Not (ReferenzEditor.Arten_CanEdit(ArtNode, False)) Then Exit Sub

        ' A start is accepted only if GetPhaenogrammZeitraumText returns a non-empty text for the
        ' selected key.
        If _App.NetObjects.Functions.GetPhaenogrammZeitraumText(CInt(cboBeginn.Value)) = "" Then

            Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Kein Beginn ausgewählt",
                                                               "Bitte wählen Sie einen Wert für den Beginn des Zeitraumes aus.",
                                                               _App.Version.AppTitle,
                                                               MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub

        End If

        If _App.NetObjects.Functions.GetPhaenogrammZeitraumText(CInt(cboEnde.Value)) = "" Then

            Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Kein Ende ausgewählt",
                                                               "Bitte wählen Sie einen Wert für das Ende des Zeitraumes aus.",
                                                               _App.Version.AppTitle,
                                                               MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub

        End If

        ' ID_Phaenogramm is passed as is; per its remarks, 0 means a new record. Start and end are
        ' not compared with each other.
        If Not (ReferenzEditor.Arten_Phaenogramm_Store(ID_Phaenogramm, ID_PhaenogrammTyp,
                                                       CInt(cboBeginn.Value),
                                                       CInt(cboEnde.Value),
                                                       CStr(cboHauptzeit.Value) = "1",
                                                       CStr(cboUnsicher.Value) = "1",
                                                       txtBemerkung.Value)) Then

            ' On failure the dialog stays open with the input intact.
            Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Daten nicht gespeichert",
                                                               "Die Daten konnten nicht gespeichert werden.",
                                                               _App.Version.AppTitle,
                                                               MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub

        End If

        ' DialogResult OK is set only after a successful store.
        DialogResult = DialogResult.OK
        Close()

    End Sub

#End Region

End Class
End Namespace
