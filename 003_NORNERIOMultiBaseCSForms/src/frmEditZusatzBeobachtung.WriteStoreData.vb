' Edit form for a single observation (Beobachtung): copies the values of its dynamically built
' field controls into the Beobachtung object, saves it, and then writes the add-in-specific detail
' values keyed by number. RefreshForm is the entry point for display. It rebuilds the controls
' only when their checksum changes, reloads the data, restores the window layout and finally sets
' read-only state, header text and lock controls from CanEditBeobachtung, IsLocked and the user's
' rights. The OK button, the lock button and the context menus all go through StoreData, so a
' record is always saved before the dialog closes with OK or its lock status changes.
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Builders
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Encryption
Imports NORNERIO.Standard.Controls
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.Interfaces


Partial Public Class frmEditZusatzBeobachtung
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm


#Region "private functions"

    ''' <summary>
    ''' Copies every form field into Beobachtung and does nothing when the observation is not
    ''' editable. In most numeric fields, text that IsNumber rejects, and a Nothing field value,
    ''' leave the stored value as it was, so a cleared box does not erase it. The two count-range
    ''' fields are different: non-numeric text sets them to Nothing. Text fields accept any
    ''' non-Nothing value, including an empty string.
    ''' </summary>
    Private Sub WriteDataToBeobachtung()

        If CanEditBeobachtung = False Then Exit Sub

        ' The preset GUIDs are applied first. The Bestimmer and Herkunft field values read further
        ' down overwrite them whenever those fields return a value.
        If _GUID_Herkunft IsNot Nothing Then
            Beobachtung.GUID_Herkunft = _GUID_Herkunft
        End If

        If _GUID_Sammlung IsNot Nothing Then
            Beobachtung.GUID_Sammlung = _GUID_Sammlung
        End If

        If _GUID_Bestimmer IsNot Nothing Then
            Beobachtung.GUID_Bestimmer = _GUID_Bestimmer
        End If

        If _GUID_Group IsNot Nothing Then
            Beobachtung.GUID_Group = _GUID_Group
        End If


        ' The three branches exclude each other. A negative record or a not-mapped record goes
        ' through the Set_ methods with the category, and only an ordinary observation takes
        ' ID_Art directly.
        If IsNegativNachweis = True Then
            Beobachtung.Set_Negativnachweis(ID_Kategorie, Me.ID_Art)

        ElseIf IsNichtKartiert Then
            Call Beobachtung.Set_NichtKartiert(ID_Kategorie, Me.ID_Art)

        Else
            Beobachtung.ID_Art = Me.ID_Art
        End If

        Dim S As String = ""

        ' Unlike most later fields, non-numeric text here, such as "ca. 5", clears the value to
        ' Nothing, while a Nothing result from GetFieldValue keeps the old value.
        S = GetFieldValue(eFields.Anzahl_Min)
        If S IsNot Nothing Then
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(S) = True Then Beobachtung.AnzahlMin = CInt(S) Else Beobachtung.AnzahlMin = Nothing
        End If

        S = GetFieldValue(eFields.Anzahl_Max)
        If S IsNot Nothing Then
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(S) = True Then Beobachtung.AnzahlMax = CInt(S) Else Beobachtung.AnzahlMax = Nothing
        End If

        ' An explicit accuracy ID wins. Otherwise a default is applied only while
        ' ID_GenauigkeitAnzahl is still 0: Genau when a minimum exists, and Schaetzung when a
        ' maximum exists. The minimum is checked first.
        S = GetFieldValue(eFields.GenauigkeitAnzahl)
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(S) = True Then
            Beobachtung.ID_GenauigkeitAnzahl = CInt(S)
        Else
            If Beobachtung.AnzahlMin.HasValue = True Then
                If Beobachtung.ID_GenauigkeitAnzahl = 0 Then Beobachtung.GenauigkeitAnzahl = eGenauigkeit_Anzahl.Genau

            End If
            If Beobachtung.AnzahlMax.HasValue = True Then
                If Beobachtung.ID_GenauigkeitAnzahl = 0 Then Beobachtung.GenauigkeitAnzahl = eGenauigkeit_Anzahl.Schaetzung

            End If
        End If

        S = GetFieldValue(eFields.Anzahl_Adult)
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(S) = True Then Beobachtung.AnzahlAdult = CInt(S)

        S = GetFieldValue(eFields.Anzahl_Geschaetzt_Adult)
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(S) = True Then Beobachtung.AnzahlGeschAdult = CInt(S)

        S = GetFieldValue(eFields.Anzahl_Geschaetzt_Gesamt)
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(S) = True Then Beobachtung.AnzahlGeschGesamt = CInt(S)

        S = GetFieldValue(eFields.Anzahl_Geschaetzt_Juvenil)
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(S) = True Then Beobachtung.AnzahlGeschJuvenil = CInt(S)

        S = GetFieldValue(eFields.Anzahl_Juvenil)
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(S) = True Then Beobachtung.AnzahlJuvenil = CInt(S)

        S = GetFieldValue(eFields.Anzahl_Maennlich)
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(S) = True Then Beobachtung.AnzahlMaennlich = CInt(S)

        S = GetFieldValue(eFields.Anzahl_Totfunde_Adult)
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(S) = True Then Beobachtung.AnzahlTFAdult = CInt(S)

        S = GetFieldValue(eFields.Anzahl_Totfunde_Juvenil)
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(S) = True Then Beobachtung.AnzahlTFJuvenil = CInt(S)

        S = GetFieldValue(eFields.Anzahl_Weiblich)
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(S) = True Then Beobachtung.AnzahlWeiblich = CInt(S)

        S = GetFieldValue(eFields.Anzahl_Wiederfunde_Maennlich)
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(S) = True Then Beobachtung.AnzahlWFMaennl = CInt(S)

        S = GetFieldValue(eFields.Anzahl_Wiederfunde_Weiblich)
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(S) = True Then Beobachtung.AnzahlWFWeibl = CInt(S)

        S = GetFieldValue(eFields.Bemerkung)
        If S IsNot Nothing Then Beobachtung.Bemerkung = S

        S = GetFieldValue(eFields.Quelle)
        If S IsNot Nothing Then Beobachtung.Quelle = S

        S = GetFieldValue(eFields.Beobachter)
        If S IsNot Nothing Then Beobachtung.GUID_Beobachter = S

        S = GetFieldValue(eFields.Besatz)
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(S) = True Then Beobachtung.ID_Besatz = CInt(S)

        S = GetFieldValue(eFields.Bestimmer)
        If S IsNot Nothing Then Beobachtung.GUID_Bestimmer = S

        S = GetFieldValue(eFields.Daumenlaenge)
        ' The point is turned into a comma before the value is handed to CDbl_DE, so "4.5" and
        ' "4,5" both arrive as "4,5". The same conversion is used for the other decimal
        ' measurements below.
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(S) = True Then Beobachtung.LenDaumen = CDbl_DE(S.Replace(".", ","))

        S = GetFieldValue(eFields.Details)
        If S IsNot Nothing Then Beobachtung.AnzahlDetails = S

        S = GetFieldValue(eFields.Einheit)
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(S) = True Then Beobachtung.ID_Einheit = CInt(S)


        S = GetFieldValue(eFields.FundTyp)
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(S) = True Then Beobachtung.ID_FundTyp = CInt(S)

        S = GetFieldValue(eFields.Flag_Aggregiert)
        ' CBool on a numeric string gives False for "0" and True for any other number, for example
        ' "1" or "2".
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(S) = True Then Beobachtung.Flag_Aggregiert = CBool(S)

        S = GetFieldValue(eFields.Habitat)
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(S) = True Then Beobachtung.ID_Habitat = CInt(S)

        ' A parseable date text sets Datum directly. Unparseable date text, or an absent date
        ' field while the stored Datum is Nothing, falls back to handing the Jahr field text to
        ' SetMonatJahrFromText.
        S = GetFieldValue(eFields.Datum)
        If S IsNot Nothing Then
            If IsDate(S) = True Then
                Beobachtung.Datum = CDate(S)
            Else
                S = GetFieldValue(eFields.Jahr)
                Beobachtung.SetMonatJahrFromText(S)
            End If
        Else
            If IsNothing(Beobachtung.Datum) = True Then
                S = GetFieldValue(eFields.Jahr)
                Beobachtung.SetMonatJahrFromText(S)
            End If
        End If

        S = GetFieldValue(eFields.Laenge_5_Finger)
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(S) = True Then Beobachtung.Len5Finger = CDbl_DE(S.Replace(".", ","))

        S = GetFieldValue(eFields.Masse)
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(S) = True Then Beobachtung.Masse = CDbl_DE(S.Replace(".", ","))

        S = GetFieldValue(eFields.Material)
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(S) = True Then Beobachtung.ID_Material = CInt(S)

        S = GetFieldValue(eFields.Nachweistyp)
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(S) = True Then Beobachtung.ID_Nachweistyp = CInt(S)

        S = GetFieldValue(eFields.Verhalten)
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(S) = True Then Beobachtung.ID_Verhalten = CInt(S)

        S = GetFieldValue(eFields.Herkunft)
        If S IsNot Nothing Then Beobachtung.GUID_Herkunft = S


        S = GetFieldValue(eFields.Qualitaet)
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(S) = True Then Beobachtung.ID_Qualitaet = CInt(S)

        S = GetFieldValue(eFields.Quartiertyp)
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(S) = True Then Beobachtung.ID_Quartiertyp = CInt(S)

        S = GetFieldValue(eFields.Reproduktion)
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(S) = True Then Beobachtung.ID_Reproduktion = CInt(S)


        S = GetFieldValue(eFields.Revierstatus)
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(S) = True Then Beobachtung.ID_Revierstatus = CInt(S)

        S = GetFieldValue(eFields.Ringnummer)
        If S IsNot Nothing Then Beobachtung.Ringnummer = S

        S = GetFieldValue(eFields.Unterarmlaenge)
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(S) = True Then Beobachtung.LenUnterarm = CDbl_DE(S.Replace(".", ","))

        S = GetFieldValue(eFields.WeitereBeobachter)
        If S IsNot Nothing Then Beobachtung.Zusatz_WeitereBeobachter = S

    End Sub

    ''' <summary>
    ''' Walks the visible fields from last to first and clears the combo datasets behind the
    ''' user-detail filter boxes 62 and 63 and behind the Herkunft box, so LoadData refills them
    ''' afresh. The first visible field without a control, or with a control that is not a
    ''' FilterTextBox in these cases, ends the whole method, and the remaining fields are not
    ''' visited.
    ''' </summary>
    Private Sub ResetControls()

        Dim myControl As Object
        For i As Integer = _VisibleFields.Count - 1 To 0 Step -1

            myControl = GetControl(GetFieldID(_VisibleFields.Item(i)))

            If myControl Is Nothing Then Exit Sub

            Dim Eing As NORNERIO.Standard.Controls.FilterTextBox

            Select Case GetFieldID(_VisibleFields.Item(i))

                Case eFields.UF_63, eFields.UF_62
                    If TypeOf myControl Is NORNERIO.Standard.Controls.FilterTextBox = False Then Exit Sub
                    Eing = CType(myControl, NORNERIO.Standard.Controls.FilterTextBox)
                    _App.NetObjects.ComboBoxDatasets.ClearValues(Eing.DataTable, clsComboBoxDatasets.eComboDatasetTyp.DatenDetailFieldsUser)

                Case eFields.Herkunft
                    If TypeOf myControl Is NORNERIO.Standard.Controls.FilterTextBox = False Then Exit Sub
                    Eing = CType(myControl, NORNERIO.Standard.Controls.FilterTextBox)
                    _App.NetObjects.ComboBoxDatasets.ClearValues(Eing.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herkunft)
            End Select
        Next

    End Sub

    ''' <summary>
    ''' Brings the UI in line with the current state: the read-only state of all inputs, a header
    ''' title chosen from six variants by new/existing and record kind, the lock button, the general
    ''' menu button and the OK button.
    ''' </summary>
    Private Sub RefreshEnabled()

        Dim IsEditable = CanEditBeobachtung


        ' FilterTextBox and Eingabe controls are handled in separate passes. Eingabe controls also
        ' have their button switched off, so lookups cannot change a read-only form.
        For Each myControl As Control In _Controls
            If TypeOf myControl Is NORNERIO.Standard.Controls.FilterTextBox Then
                CType(myControl, NORNERIO.Standard.Controls.FilterTextBox).IsReadOnly = Not IsEditable
            End If
        Next
        For Each myControl As Control In _Controls
            If TypeOf myControl Is NORNERIO.Standard.Controls.Eingabe Then
                CType(myControl, NORNERIO.Standard.Controls.Eingabe).IsReadOnly = Not IsEditable
                CType(myControl, NORNERIO.Standard.Controls.Eingabe).IsButtonEnabled = IsEditable
            End If
        Next

        HeaderAllgemein.Values.Description = ""
        ' An empty GUID_Daten means the record has not been stored yet. The header then says
        ' "erfassen" (capture) instead of "bearbeiten" (edit), and the add-in type description is
        ' appended in both cases.
        If GUID_Daten.Trim = "" Then
            If IsNegativNachweis Then
                HeaderAllgemein.Text = "Negativnachweis erfassen (" & NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(AddInType) & ")"
            ElseIf IsNichtKartiert Then
                HeaderAllgemein.Text = "Nicht kartierte Art erfassen (" & NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(AddInType) & ")"
            Else
                HeaderAllgemein.Text = "Neue Beobachtung erfassen (" & NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(AddInType) & ")"
            End If
        Else
            If IsNegativNachweis Then
                HeaderAllgemein.Text = "Negativnachweis bearbeiten (" & NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(AddInType) & ")"
            ElseIf IsNichtKartiert Then
                HeaderAllgemein.Text = "Nicht kartierte Art bearbeiten (" & NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(AddInType) & ")"
            Else
                HeaderAllgemein.Text = "Beobachtung bearbeiten (" & NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(AddInType) & ")"
            End If
        End If

        ' The lock button appears only for stored records. When the record is locked it is always
        ' shown, and the tooltip offers to unlock only if locking is allowed and the user holds
        ' the edit-lock right. When the record is unlocked it is made visible only for users with
        ' that right. Visible is never set to False here, so a button that is already hidden stays
        ' hidden.
        If GUID_Empty(GUID_Daten) = False Then
            If IsLocked = True Then
                cmdLock.Visible = True
                cmdLock.Checked = ButtonCheckState.Checked
                If _App.UserRights.AllowLockItems And
               _App.User.HasRights(eUserRights.eEditLockStatus) Then
                    cmdLock.ToolTipTitle = "Änderungsschutz aktiv, hier klicken um den Änderungsschutz auszuschalten"
                Else
                    cmdLock.ToolTipTitle = "Änderungsschutz aktiv"
                End If
            Else
                cmdLock.Checked = ButtonCheckState.Unchecked
                If _App.UserRights.AllowLockItems And
               _App.User.HasRights(eUserRights.eEditLockStatus) Then
                    cmdLock.ToolTipTitle = "Änderungsschutz nicht aktiv, hier klicken um den Änderungsschutz einzuschalten"
                    cmdLock.Visible = True
                End If
            End If
        End If

        ' The general menu holds the lock commands, so it is enabled only for stored records and
        ' for users who may change the lock status. Because "And" is used, every condition is
        ' always evaluated.
        If _App.UserRights.AllowLockItems And
           _App.User.HasRights(eUserRights.eEditLockStatus) And
           GUID_Daten.Trim <> "" Then
            cmdAllgemeinMenu.Enabled = ButtonEnabled.True
        Else
            cmdAllgemeinMenu.Enabled = ButtonEnabled.False
        End If

        If IsEditable = True Then
            FormFooter.OKButtonVisible = True
        Else
            FormFooter.OKButtonVisible = False
        End If

    End Sub

    ''' <summary>
    ''' With ReloadBeobachtung the cached _Beobachtung is dropped before LoadData runs. Controls are
    ''' reset first so that their combo datasets are empty when LoadData fills them.
    ''' </summary>
    Private Sub RefreshData(Optional ReloadBeobachtung As Boolean = False)

        If ReloadBeobachtung = True Then
            _Beobachtung = Nothing
        End If
        ResetControls()
        LoadData()
    End Sub

#End Region

#Region "public functions"

    ''' <summary>
    ''' Order matters here. The controls must exist before RefreshData fills them, and
    ''' RefreshEnabled runs last so that the header and the lock state reflect the freshly loaded
    ''' data.
    ''' </summary>
    Public Sub RefreshForm()

        MyBase.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor

        ' The stored checksum starts out empty, so the first call builds the controls whenever
        ' ControlsCheckSum() returns a non-empty value. Later calls rebuild only after the field
        ' layout changes.
        If _ControlsCheckSum.Trim <> ControlsCheckSum() Then
            CreateControls()
            FillControlPanel()
            _ControlsCheckSum = ControlsCheckSum()
        End If
        RefreshData()

        ' Restores the saved size and position under RegistryName. The defaults are 700 by 620
        ' pixels, centred on the screen, with -1 for both coordinates.
        Me._App.NetObjects.Controls.RestoreFormStatus(Me, Me._App.Version.AppTitle, RegistryName, 700, 620, -1, -1, FormStartPosition.CenterScreen, FormWindowState.Normal)

        RefreshEnabled()

        MyBase.UseWaitCursor = False
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Writes the numbered detail values 55 to 63, but only for the Fledermaus add-in type. For
    ''' every other type nothing is written. The result is True in every case.
    ''' </summary>
    Private Function StoreDetails() As Boolean

        Select Case AddInType
            Case eAddInType.Fledermaus, eAddInType.Fledermaus

                ' Detail 55 takes whole numbers from 0 to 100, and an empty text clears it. For
                ' example, "40" is stored, "150" is ignored and "" clears the value. Other
                ' non-numeric text leaves the value unchanged.
                Dim S As String = GetFieldValue(eFields.UF_55)
                If S IsNot Nothing Then
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(S) = True Then
                        If CInt(S) >= 0 And CInt(S) <= 100 Then
                            Beobachtung.Details.SetValue("", 55, S)
                        End If
                    End If
                    If S.Trim = "" Then
                        Beobachtung.Details.SetValue("", 55, "")
                    End If
                End If

                S = GetFieldValue(eFields.UF_56)
                If S IsNot Nothing Then
                    ' Detail 56 is a 0/1 flag. Any other text, including an empty one, clears it.
                    If (S = "1") Or (S = "0") Then
                        Beobachtung.Details.SetValue("", 56, S)
                    Else
                        Beobachtung.Details.SetValue("", 56, "")
                    End If
                End If

                S = GetFieldValue(eFields.UF_57)
                If S IsNot Nothing Then
                    Beobachtung.Details.SetValue("", 57, S)
                End If

                S = GetFieldValue(eFields.UF_58)
                If S IsNot Nothing Then
                    Beobachtung.Details.SetValue("", 58, S)
                End If

                S = GetFieldValue(eFields.UF_59)
                If S IsNot Nothing Then
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(S) = True Then
                        ' For detail 59 a zero is stored as empty, so "0" clears the value while
                        ' "12" is stored trimmed. Non-numeric text leaves the value unchanged.
                        If S.Trim = "0" Then
                            Beobachtung.Details.SetValue("", 59, "")
                        End If
                        If S.Trim <> "0" Then
                            Beobachtung.Details.SetValue("", 59, S.Trim)
                        End If
                    End If
                End If

                S = GetFieldValue(eFields.UF_60)
                If S IsNot Nothing Then
                    ' Details 60 to 62 accept numbers or an empty text that clears the value.
                    ' Details 57, 58 and 63 are stored as typed.
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(S) = True Then
                        Beobachtung.Details.SetValue("", 60, S)
                    End If
                    If S.Trim = "" Then
                        Beobachtung.Details.SetValue("", 60, "")
                    End If
                End If

                S = GetFieldValue(eFields.UF_61)
                If S IsNot Nothing Then
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(S) = True Then
                        Beobachtung.Details.SetValue("", 61, S)
                    End If
                    If S.Trim = "" Then
                        Beobachtung.Details.SetValue("", 61, "")
                    End If
                End If

                S = GetFieldValue(eFields.UF_62)
                If S IsNot Nothing Then
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(S) = True Then
                        Beobachtung.Details.SetValue("", 62, S)
                    End If
                    If S.Trim = "" Then
                        Beobachtung.Details.SetValue("", 62, "")
                    End If
                End If

                S = GetFieldValue(eFields.UF_63)
                If S IsNot Nothing Then
                    Beobachtung.Details.SetValue("", 63, S)
                End If

        End Select

        Return True
    End Function

    ''' <summary>
    ''' Order matters. The fields are copied into Beobachtung, the Beobachtung is stored, and its
    ''' GUID is taken over so that a new record counts as existing from then on. Only after that are
    ''' the details written and the Quelle value checked against its reference list. If the store
    ''' fails, a warning is shown, False is returned and nothing after it runs.
    ''' </summary>
    Private Function StoreData() As Boolean
        WriteDataToBeobachtung()

        If Beobachtung.Store(True) = False Then
            System.Windows.Forms.MessageBox.Show("Die Beobachtung konnte nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If

        _GUID_Daten = Beobachtung.GUID_Daten

        StoreDetails()

        ' The Quelle reference is checked only when the Quelle field is on the form, because
        ' otherwise it was not edited here.
        If _VisibleFields.Contains("Quelle") Then
            _App.NetObjects.ComboBoxDatasets.CheckReferenz(Beobachtung.Quelle, clsComboBoxDatasets.eComboDatasetTyp.Quelle)
        End If

        Return True
    End Function

    ''' <summary>
    ''' Saves the window layout under the same RegistryName that RefreshForm restores from, then
    ''' closes the combos.
    ''' </summary>
    Private Sub frmEditZusatzBeobachtung_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me._App.NetObjects.Controls.SaveFormStatus(Me, Me._App.Version.AppTitle, RegistryName)
        CloseCombos()

    End Sub


    ''' <summary>
    ''' Setting DialogResult before Close tells the caller that nothing was saved.
    ''' </summary>
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick

        MyBase.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' The dialog closes with OK only after a successful store. After a failed store it stays open
    ''' with the entered values intact.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick

        If StoreData() = False Then
            Exit Sub
        End If

        MyBase.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

#End Region

    ''' <summary>
    ''' All backing fields are set before InitializeComponent. A new form starts editable, unlocked
    ''' and neither a negative nor a not-mapped record, with an empty checksum and empty context
    ''' menus.
    ''' </summary>
    Public Sub New()
        _IsInit = False
        _App = Nothing
        _Controls = New List(Of Control)
        _Filter_ID_Art = Nothing
        _Filter_ID_Gruppe = 0
        _Init_Data_String = ""
        _ArtComboQuery = ""
        _ID_Kategorie = Nothing
        _ID_AddIn = Nothing
        _VisibleFields = New List(Of String)
        _CopyData = False
        _Beobachtung = Nothing
        _ControlsCheckSum = ""
        _CanEditBeobachtung = True
        _IsLocked = False
        _IsWriteProtected = False
        _GUID_Daten_Ext = ""
        _IsNegativNachweis = False
        _IsNichtKartiert = False
        _ContextMenu_Allgemein = New ContextMenuStrip()
        _ContextMenu_Datum = New ContextMenuStrip()

        InitializeComponent()
    End Sub


    ''' <summary>
    ''' Shows the general menu 5 px inside the header's right edge and 27 px below its top,
    ''' converted to screen coordinates. Opening BelowLeft makes the menu extend leftwards from that
    ''' point.
    ''' </summary>
    Private Sub cmdAllgemeinMenu_Click(sender As System.Object, e As System.EventArgs) Handles cmdAllgemeinMenu.Click

        Dim myPoint As New Point(HeaderAllgemein.Left + HeaderAllgemein.Width - 5, HeaderAllgemein.Top + 27)
        myPoint = HeaderAllgemein.PointToScreen(myPoint)
        _ContextMenu_Allgemein.Show(myPoint, ToolStripDropDownDirection.BelowLeft)

    End Sub

    ''' <summary>
    ''' A lock change first saves the current input. The lock is toggled only when that save
    ''' succeeds, while RefreshEnabled runs either way for users with the right.
    ''' </summary>
    Private Sub cmdLock_Click(sender As System.Object, e As System.EventArgs) Handles cmdLock.Click
        If _App.UserRights.AllowLockItems And
           _App.User.HasRights(eUserRights.eEditLockStatus) Then
            If StoreData() Then SetNewLockStatus(Not IsLocked)
            RefreshEnabled()
        End If
    End Sub


    ''' <summary>
    ''' For stored records the lock commands are enabled by user rights and by the current lock
    ''' state. Enable is offered only while the record is unlocked, and Disable only while it is
    ''' locked.
    ''' </summary>
    Private Sub _ContextMenu_Allgemein_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles _ContextMenu_Allgemein.Opening

        Dim HasPermission As Boolean

        If _Beobachtung IsNot Nothing Then
            If _Beobachtung.GUID_Daten.Trim = "" Then HasPermission = True
        End If

        If GUID_Daten.Trim <> "" Then
            HasPermission = _App.UserRights.AllowLockItems And _App.User.HasRights(eUserRights.eEditLockStatus)
            _ContextMenu_Allgemein.Items.Item(cMenu_Allgemein_Lock_Enable.ToString).Enabled = HasPermission And Not _IsLocked
            _ContextMenu_Allgemein.Items.Item(cMenu_Allgemein_Lock_Disable.ToString).Enabled = HasPermission And _IsLocked
        End If
    End Sub

    ''' <summary>
    ''' On first display the focus goes to the last control in _Controls. An empty list is skipped.
    ''' </summary>
    Private Sub frmEditZusatzBeobachtung_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If _Controls.Count = 0 Then Exit Sub
        If _Controls(_Controls.Count - 1) IsNot Nothing Then
            _Controls(_Controls.Count - 1).Focus()
        End If
    End Sub

    ''' <summary>
    ''' The calendar, delete and today entries of the date menu follow CanEditBeobachtung, so a
    ''' read-only observation cannot change its date through the menu.
    ''' </summary>
    Private Sub _ContextMenu_Datum_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles _ContextMenu_Datum.Opening
        _ContextMenu_Datum.Items.Item(cMenu_Datum_Calender.ToString).Enabled = CanEditBeobachtung
        _ContextMenu_Datum.Items.Item(cMenu_Datum_Delete.ToString).Enabled = CanEditBeobachtung
        _ContextMenu_Datum.Items.Item(cMenu_Datum_Heute.ToString).Enabled = CanEditBeobachtung
    End Sub


End Class
