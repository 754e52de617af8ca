' Prepares the single input that this edit form offers for the field in EditDataField, after
' checking that the selected records may be edited together. The routine resets the form-level
' ID_Kategorie and ID_AddIn, then fills them from GUID_Daten_ID_Kategorie and GUID_Daten_ID_Addin
' only when the field needs one shared category or add-in, and lets RefreshDesign decide whether
' setup goes on. A long Select Case then does one of two things. It binds a lookup table from the
' application-wide ComboBoxDatasets object to txtFilterTextBox_Wert or txtGeprueft_GeprueftDurch,
' or it sets the type and allowed characters of a text input such as txtEingabe_Wert. The
' category-scoped lookups therefore depend on the checks running first, and the wait cursor and
' suspended layout taken at the start are released on both exit paths.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Components
Imports ComponentFactory.Krypton.Toolkit
Imports DevExpress.XtraEditors
Imports System.Windows.Forms

Partial Public Class frmAssiBeobachtungenEdit
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "Fill Formular Werte"

    ''' <summary>
    ''' FillValues prepares the form for the one field in EditDataField. First it checks whether the
    ''' selected records can be edited together: they must share one category or add-in module when
    ''' the field demands it. Then it sets up the matching input control: a lookup list, free text
    ''' or a digits-only entry. It runs on the UI thread and keeps a wait cursor up for the whole
    ''' setup.
    ''' </summary>
    Private Sub FillValues()

        ' Holds the display column name for the species list only. Every other branch leaves it
        ' empty, and after the species table is attached it is compared with
        ' txtFilterTextBox_Wert.DisplayMember.
        Dim strDisplayMember As String = ""
        ' This filter text is built only in the species branch. All other StdDataTable calls pass
        ' an empty string in the same position, so this value never reaches them.
        Dim strWhere As String = ""
        ' A new list is created on each call and reused by the lookup branches. It is the
        ' single-entry list of display columns passed to AddDataTable as its last argument.
        Dim strDisplayMembers As New List(Of String)
        ' This starts as an empty list and is replaced by GUID_Daten_ID_Addin only when the add-in
        ' check runs.
        Dim IDsAddIn As New List(Of NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType)
        ' Receives the ID list from Get_ID_Art_Valid_In_SQL when exactly one add-in is known.
        ' Otherwise it stays empty, and the species filter grows only when this text is not blank.
        Dim IDArtBeobUserValid As String = ""
        ' This is set by either check, and RefreshDesign receives it to decide whether setup
        ' continues.
        Dim IsErrorStatus As Boolean = False

        ' The wait cursor is set on both UseWaitCursor and Cursor. DoEvents then lets the change
        ' paint before the list tables are loaded, since the loading blocks the UI thread until
        ' the method ends.
        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        ' Application.DoEvents processes every window message already queued. Clicks or keys
        ' waiting for this form can therefore be handled here, before the checks below have run.
        System.Windows.Forms.Application.DoEvents()

        ' SuspendLayout must be paired with ResumeLayout on every exit. There are two exits: the
        ' early return after RefreshDesign and the end of the method. A new Exit Sub inside the
        ' Select would leave layout suspended unless it resumes first.
        Me.SuspendLayout()
        ' Both IDs are reset on every call so values from an earlier field or selection never leak
        ' into the lists built below. Later code treats ID_AddIn > 0 as "one add-in is known" and
        ' passes ID_Kategorie straight into the category-scoped lists.
        ID_Kategorie = 0
        ID_AddIn = 0

        'Kategorie bearbeitebar ??
        If BeobachtungenEdit.CanEditDataWithMultipleKategories(EditDataField) = False Then
            ' This only runs when the field cannot be edited across several categories. A zero
            ' from GUID_Daten_ID_Kategorie means the selected records do not share one category,
            ' so editing is blocked. In every other case ID_Kategorie keeps the 0 set by the reset
            ' above.
            ID_Kategorie = GUID_Daten_ID_Kategorie
            ' Worked case: if GUID_Daten_ID_Kategorie returns 5, this test is False and no message
            ' is written. The category-scoped lists further down then receive 5 as their third
            ' StdDataTable argument instead of 0.
            If ID_Kategorie = 0 Then
                ' Writing the message does not end the method. Control falls through to the add-in
                ' check, and only RefreshDesign acts on the combined outcome.
                Me.txtStatusError_Text.Value = "Wert kann nicht bearbeitet werden (mehrere Kategorien)"
                ' IsErrorStatus is only ever set to True in this method, never back to False. One
                ' failing check is therefore enough for RefreshDesign to receive True, whatever
                ' the other check finds.
                IsErrorStatus = True
            End If
        End If
        'AddIns bearbeitebar ??
        If BeobachtungenEdit.CanEditDataWithMultipleIDAddIn(EditDataField) = False Then
            ' The add-in check runs only when this field cannot be edited across several add-in
            ' modules. In that case the records must share one add-in. More than one entry in
            ' GUID_Daten_ID_Addin blocks editing. A single entry becomes ID_AddIn, which later
            ' narrows the species list.
            IDsAddIn = GUID_Daten_ID_Addin
            If IDsAddIn.Count > 1 Then
                ' Both checks write the same status field. If the records span several categories
                ' and several add-ins, this add-in message replaces the category message, and
                ' IsErrorStatus stays True either way.
                Me.txtStatusError_Text.Value = "Wert kann nicht bearbeitet werden (mehrere Zusatzmodule)"
                IsErrorStatus = True
            Else
                ' The eAddInType entry is stored in the numeric ID_AddIn. The species branch tests
                ' it with > 0, so an add-in whose enum value is 0 or less leaves the species list
                ' without the add-in restriction.
                ID_AddIn = IDsAddIn.Item(0)
            End If
        End If

        ' RefreshDesign gets the error flag and decides whether setup continues. On False, no
        ' input is prepared, and this branch undoes exactly what the start of the method did: the
        ' layout suspension, the wait cursor and the cursor shape. Any new setup step added before
        ' this point needs a matching undo here, or the form stays suspended or busy.
        If Me.RefreshDesign(IsErrorStatus) = False Then
            ' ResumeLayout(True) also performs the layout requests queued while layout was
            ' suspended. Controls changed during the checks are arranged before the method
            ' returns.
            Me.ResumeLayout(True)
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
            ' Returning here skips the Select Case entirely. None of the input controls are
            ' cleared or rebound while editing is blocked, so they keep whatever an earlier call
            ' left in them.
            Exit Sub
        End If

        ' Visual Basic runs only the first Case whose list contains the value. If a field value
        ' appears in more than one Case list, only the earlier branch runs, so the order of the
        ' branches decides the result.
        Select Case Me.EditDataField

            ' The check field prepares only the three txtGeprueft controls. txtEingabe_Wert and
            ' txtFilterTextBox_Wert are left exactly as an earlier call set them.
            Case eEditDataField.ID_Beobachtung_GeprueftDurch

                ' strDisplayMembers is shared by every branch. Clearing it first guarantees it
                ' holds exactly the one display column passed to AddDataTable.
                strDisplayMembers.Clear()
                ' The Personen display column comes from the same DisplayMember call that supplies
                ' the display-member argument of AddDataTable below. The single-entry list and the
                ' control's display member therefore name the same column.
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Personen))

                ' The check field is the only case that prepares three inputs together: a person
                ' lookup for who checked, a date entry and a free-text note. Each uses its own
                ' txtGeprueft control rather than the shared value controls.
                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtGeprueft_GeprueftDurch
                ' Type is set before OwnerForm and before the table is attached. Every lookup
                ' branch in this method uses that same order.
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                ' The filter box gets this form's ParentForm as its owner, not Me. So the owner is
                ' whatever form this one is placed in.
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                ' StdDataTable receives the Personen type, True, two zeros and two empty strings.
                ' The same type is also passed to DisplayMember and ValueMember, so the display
                ' and value columns named to the control belong to the table it is given.
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Personen, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Personen), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Personen), strDisplayMembers)
                ' This flag is set after AddDataTable in every branch, so the table is attached
                ' before the flag changes.
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                ' This only drops the local alias. The control itself stays on the form, and the
                ' calls below reach it again through txtFilterTextBox_Wert or
                ' txtGeprueft_GeprueftDurch.
                oEigenschaftControlList = Nothing

                ' Control.Refresh repaints the lookup at once. Layout stays suspended until the
                ' end of the method, so this call repaints the control but does not rearrange it.
                Me.txtGeprueft_GeprueftDurch.Refresh()

                ' Value is cleared before Type changes, so text typed during an earlier setup of
                ' this date box is not shown again.
                Me.txtGeprueft_GeprueftAm.Value = ""
                ' Datum is the input type for every input in this method that has a restricted
                ' character set. The unrestricted inputs use Textbox instead.
                Me.txtGeprueft_GeprueftAm.Type = Eingabe.eType.Datum
                ' The date of the check accepts only digits and dots, so it is entered as
                ' day.month.year separated by dots. Slashes and dashes cannot be typed.
                Me.txtGeprueft_GeprueftAm.AllowedChars = "0123456789."

                Me.txtGeprueft_GeprueftInfo.Value = ""
                Me.txtGeprueft_GeprueftInfo.Type = Eingabe.eType.Textbox
                ' The info text is cleared and reset to unfiltered text, so no character set from
                ' an earlier setup carries over.
                Me.txtGeprueft_GeprueftInfo.AllowedChars = ""

            ' Text for these two fields is entered on txtEingabe_Wert. No lookup table is loaded,
            ' so txtFilterTextBox_Wert keeps whatever table an earlier call attached.
            Case eEditDataField.EingabeWert,
                 eEditDataField.Anzahl
                ' EingabeWert and Anzahl both get the shared txtEingabe_Wert as plain text with
                ' the character set reset. Anzahl is therefore not limited to digits, unlike
                ' Anzahl_m in the numeric group below.
                Me.txtEingabe_Wert.Value = ""
                Me.txtEingabe_Wert.Type = Eingabe.eType.Textbox
                Me.txtEingabe_Wert.AllowedChars = ""

            ' These three person fields bind to the shared txtFilterTextBox_Wert, not to the
            ' dedicated txtGeprueft_GeprueftDurch used by the check field, even though both load
            ' the same Personen table.
            Case eEditDataField.ID_Beobachtung_Bearbeiter,
                 eEditDataField.ID_Beobachtung_Beobachter,
                 eEditDataField.ID_Sammlung_UserDef_Sammler

                ' Observer, editor and collector all share one Personen list. Unlike most lookup
                ' branches, this one does not set Value afterwards, so the control keeps whatever
                ' Value it held before this call.
                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Personen))

                ' This alias points at the shared lookup control. Every list branch below reuses
                ' the same control, so each call replaces the table that the previous call
                ' attached.
                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                ' OwnerForm receives ParentForm. In Windows Forms that property is Nothing when
                ' this form is not placed inside another form, and Nothing is then what the
                ' control gets.
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                ' The third StdDataTable argument is 0 here rather than ID_Kategorie, so a
                ' category found by the check at the top does not reach this person list.
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Personen, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Personen), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Personen), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()

            ' Seventeen field values share this setup: twelve date and time parts plus five counts
            ' and depths. Each is typed as a whole number on txtEingabe_Wert, and a field added to
            ' this list inherits the same digit-only rule.
            Case eEditDataField.Funddatum_JahrVon,
                 eEditDataField.Funddatum_MonatVon,
                 eEditDataField.Funddatum_TagVon,
                 eEditDataField.Funddatum_StundeVon,
                 eEditDataField.Funddatum_MinuteVon,
                 eEditDataField.Funddatum_SekundeVon,
                 eEditDataField.Funddatum_JahrBis,
                 eEditDataField.Funddatum_MonatBis,
                 eEditDataField.Funddatum_TagBis,
                 eEditDataField.Funddatum_StundeBis,
                 eEditDataField.Funddatum_MinuteBis,
                 eEditDataField.Funddatum_SekundeBis,
                 eEditDataField.Anzahl_m,
                 eEditDataField.Vermehrung_Anzahl,
                 eEditDataField.Bergbau_Menge,
                 eEditDataField.Bergbau_Tiefe_von,
                 eEditDataField.Bergbau_Tiefe_bis

                ' Every numeric-style field in this form uses the DateNumeric type. What separates
                ' dates, counts and coordinates is only AllowedChars.
                Me.txtEingabe_Wert.Value = ""
                Me.txtEingabe_Wert.Type = Eingabe.eType.Datum
                ' Date parts, counts, depths and amounts accept digits only. A decimal separator
                ' or a minus sign cannot be typed, so only whole non-negative numbers can be
                ' entered.
                Me.txtEingabe_Wert.AllowedChars = "0123456789"

            ' The four GPS bounds share one setup. It differs from the digit group above only by
            ' the comma in AllowedChars.
            Case eEditDataField.GPS_LaengeX_von,
                 eEditDataField.GPS_LaengeX_bis,
                 eEditDataField.GPS_BreiteY_von,
                 eEditDataField.GPS_BreiteY_bis

                ' As in every text branch, Value is emptied before Type and AllowedChars change.
                ' Text typed under an earlier character set is therefore not left in the box.
                Me.txtEingabe_Wert.Value = ""
                Me.txtEingabe_Wert.Type = Eingabe.eType.Datum
                ' GPS coordinates allow a comma but no dot or minus sign. A value is entered with
                ' a decimal comma, such as 12,345, and a negative coordinate cannot be typed.
                Me.txtEingabe_Wert.AllowedChars = "0123456789,"

            ' This is the only field value that gets a character set containing letters. It is
            ' kept separate from the GPS group because its set also allows dot, colon and space.
            Case eEditDataField.Bergbau_Koordinaten_XY
                Me.txtEingabe_Wert.Value = ""
                Me.txtEingabe_Wert.Type = Eingabe.eType.Datum
                ' Mining coordinates accept digits, comma, dot, colon, space and the letters X and
                ' Y. That lets a pair such as X: 12.5 Y: 30,1 be typed as one text.
                Me.txtEingabe_Wert.AllowedChars = "0123456789,.: XY"

            ' The from and to dates of the find use the same digits-and-dots set as the check
            ' date. A dash or slash typed into either box is rejected.
            Case eEditDataField.Funddatum_Datum_von,
                 eEditDataField.Funddatum_Datum_bis

                Me.txtEingabe_Wert.Value = ""
                Me.txtEingabe_Wert.Type = Eingabe.eType.Datum
                ' Full from/to dates accept digits and dots only, the same set as the check date
                ' above.
                Me.txtEingabe_Wert.AllowedChars = "0123456789."

            ' The date type accepts slashes but no dots. Text in the dotted form used by the full
            ' date inputs is therefore not valid here.
            Case eEditDataField.Funddatum_Datumstyp

                Me.txtEingabe_Wert.Value = ""
                Me.txtEingabe_Wert.Type = Eingabe.eType.Datum
                ' The date-type field accepts digits and a slash, and no dots. Its format differs
                ' from the full date fields.
                Me.txtEingabe_Wert.AllowedChars = "0123456789/"

            ' Three field values load the species list. It is the only lookup here whose table is
            ' built with a WHERE text and with the category found at the top, and whose filter can
            ' also depend on the add-in found at the top.
            Case eEditDataField.ID_Beobachtung_Art,
                 eEditDataField.ID_Sammlung_UserDef_Funddatum_Kartierer,
                 eEditDataField.Nebenbeobachtung_ID_Art

                ' The name set here is used twice: as the single entry of strDisplayMembers and as
                ' the DisplayMember forced onto the control after the table is attached.
                strDisplayMember = "Art_User_Display"
                ' ID_Parent is state on the application-wide ComboBoxDatasets object, not on this
                ' form. It is reset to 0 here before the species table is built, and the 0 stays
                ' in place for any later user of that object.
                Application.NetObjects.ComboBoxDatasets.ID_Parent = 0
                ' This is the base filter for the species list. The add-in restriction below is
                ' appended to it with AND, so this bound always applies, even when no add-in is
                ' known.
                strWhere = "ID_Art < 9999991"

                ' The add-in restriction applies only when exactly one add-in was found above. If
                ' the field may span several add-ins, ID_AddIn stays 0 and the list is filtered
                ' only by the base condition.
                If Me.ID_AddIn > 0 Then
                    ' Only this branch calls Get_ID_Art_Valid_In_SQL. It passes the single add-in
                    ' found by the check at the top and uses the returned text inside IN (...).
                    IDArtBeobUserValid = Me.Get_ID_Art_Valid_In_SQL(Me.ID_AddIn)
                    ' The IN clause is appended only when the returned ID list is not blank. For
                    ' example, a result of "3,7" gives the filter "ID_Art < 9999991 AND ID_Art IN
                    ' (3,7)". A blank or whitespace-only result leaves the base filter unchanged
                    ' instead of producing an empty IN ().
                    If IDArtBeobUserValid.Trim <> "" Then
                        strWhere = strWhere & " AND ID_Art IN (" & IDArtBeobUserValid & ")"
                    End If
                End If

                strDisplayMembers.Clear()
                strDisplayMembers.Add(strDisplayMember)

                ' The species list goes into the same shared lookup control as the other list
                ' branches, so it replaces any table an earlier call attached there.
                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                ' GetArtenComboDatasetTyp(ID_Kategorie) is called three times: for the table, the
                ' display member and the value member. All three must resolve to the same dataset
                ' type, or the control would name columns the table does not have. Unlike most
                ' lists here, this one passes False as the second argument and passes the filter
                ' built above.
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(Application.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(Me.ID_Kategorie), False, Me.ID_Kategorie, 0, strWhere, ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(Application.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(Me.ID_Kategorie)), Application.NetObjects.ComboBoxDatasets.ValueMember(Application.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(Me.ID_Kategorie)), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                ' After the table is attached, the display column is forced to Art_User_Display,
                ' the same name added to strDisplayMembers above. It is assigned only when it
                ' differs, so an unchanged control is not touched.
                If Me.txtFilterTextBox_Wert.DisplayMember <> strDisplayMember Then
                    Me.txtFilterTextBox_Wert.DisplayMember = strDisplayMember
                End If
                ' Refresh runs after the DisplayMember change, so the repaint already uses the
                ' Art_User_Display column.
                Me.txtFilterTextBox_Wert.Refresh()
                ' The value is set only after AddDataTable and Refresh, so it is applied against
                ' the newly loaded list rather than the previous one.
                Me.txtFilterTextBox_Wert.Value = "0"

            Case eEditDataField.ID_Beobachtung_Baum_Qualitaet

                ' The Baum_Qualitaet, Baum_Schutzstatus, Stadtbiotop_Wertigkeit and Zielart_Status
                ' branches also set no Value after Refresh. Only the branches from
                ' BeobGruppe_ID_Phase onward reset it to "0".
                strDisplayMembers.Clear()
                ' Each lookup branch names its dataset type four times: in this Add call, in
                ' StdDataTable, in DisplayMember and in ValueMember. All four must name the same
                ' type, or the control would be told about columns from a different table.
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ZielArt_Baum_Qualitaet))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                ' Scope 0 and empty filter strings mean this tree list does not depend on the
                ' category or add-in checks at the top.
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ZielArt_Baum_Qualitaet, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ZielArt_Baum_Qualitaet), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ZielArt_Baum_Qualitaet), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()

            ' The protection-status branch has the same shape as the quality branch: an unscoped
            ' table, a Refresh and no Value assignment afterwards.
            Case eEditDataField.ID_Beobachtung_Baum_Schutzstatus

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ZielArt_Baum_Schutzstatus))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ZielArt_Baum_Schutzstatus, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ZielArt_Baum_Schutzstatus), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ZielArt_Baum_Schutzstatus), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()

            ' The city-biotope rating list is loaded unscoped. Like the two tree branches before
            ' it, this branch leaves Value untouched.
            Case eEditDataField.ID_Beobachtung_Stadtbiotop_Wertigkeit

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Stadtbiotop_Wertigkeit))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Stadtbiotop_Wertigkeit, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Stadtbiotop_Wertigkeit), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Stadtbiotop_Wertigkeit), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()

            ' The target-species status list is unscoped and, like the three branches before it,
            ' ends at Refresh.
            Case eEditDataField.ID_Beobachtung_Zielart_Status

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Zielart_Status))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Zielart_Status, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Zielart_Status), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Zielart_Status), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()

            ' Phase uses the general Kategorie dataset type in all four places of its setup, not a
            ' type of its own.
            Case eEditDataField.BeobGruppe_ID_Phase

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Kategorie))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                ' This list is scoped with ID_Kategorie. That value is the shared category only
                ' when the category check at the top ran for this field; otherwise it is still 0
                ' from the reset. BeobGruppe_ID_Herkunft below loads the same Kategorie dataset
                ' with the same scope.
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Kategorie, True, ID_Kategorie, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Kategorie), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Kategorie), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                ' Value is set to "0" after Refresh, so the control holds "0" rather than a value
                ' left from an earlier field.
                Me.txtFilterTextBox_Wert.Value = "0"

            ' The viewpoint list has its own dataset type but passes the same ID_Kategorie scope
            ' as the phase list.
            Case eEditDataField.BeobGruppe_ID_Betrachtungsweise

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.BeobGruppe_Betrachtungsweise))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                ' This list is also scoped with ID_Kategorie, with the same dependency on the
                ' category check at the top.
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.BeobGruppe_Betrachtungsweise, True, ID_Kategorie, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.BeobGruppe_Betrachtungsweise), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.BeobGruppe_Betrachtungsweise), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = "0"

            Case eEditDataField.BeobGruppe_ID_Herkunft

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Kategorie))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                ' This is the same dataset and category scope as the BeobGruppe_ID_Phase branch;
                ' only the edited field differs.
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Kategorie, True, ID_Kategorie, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Kategorie), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Kategorie), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = "0"

            ' The water-body lookups from Transektart to Ausdehnung each pass 0 as scope. None of
            ' them change with the category found at the top.
            Case eEditDataField.Gewaesser_Beschaffenheit_ID_Transektart

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.GewData_Transektart))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.GewData_Transektart, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.GewData_Transektart), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.GewData_Transektart), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = "0"

            ' The UTM field is filled from the GewData_MTB_Kartenblatt list. Its value therefore
            ' comes from that table's value column rather than from typed text.
            Case eEditDataField.Gewaesser_Beschaffenheit_UTM_Feld1

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.GewData_MTB_Kartenblatt))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.GewData_MTB_Kartenblatt, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.GewData_MTB_Kartenblatt), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.GewData_MTB_Kartenblatt), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = "0"

            ' Situation follows the water-body pattern: an unscoped table, a Refresh, then Value
            ' "0".
            Case eEditDataField.Gewaesser_Beschaffenheit_ID_Situation

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.GewData_Situation))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.GewData_Situation, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.GewData_Situation), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.GewData_Situation), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = "0"

            ' The condition list follows the same unscoped pattern as the other water-body
            ' lookups.
            Case eEditDataField.Gewaesser_Beschaffenheit_ID_Beschaffenheit

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.GewData_Beschaffenheit))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.GewData_Beschaffenheit, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.GewData_Beschaffenheit), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.GewData_Beschaffenheit), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = "0"

            ' The extent list is the last of the five unscoped water-body lookups.
            Case eEditDataField.Gewaesser_Beschaffenheit_ID_Ausdehnung

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.GewData_Ausdehnung))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.GewData_Ausdehnung, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.GewData_Ausdehnung), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.GewData_Ausdehnung), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = "0"

            ' Both herpetology lookups pass 0 as scope and reset Value to "0" after Refresh.
            Case eEditDataField.Herpetologie_ID_Artvorkommen

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herpetologie_ArtVorkommen))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herpetologie_ArtVorkommen, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herpetologie_ArtVorkommen), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herpetologie_ArtVorkommen), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = "0"

            ' The herpetology individual count is chosen from a list. Anzahl_m and
            ' Vermehrung_Anzahl, by contrast, are typed as digits in the numeric group above.
            Case eEditDataField.Herpetologie_ID_Individuenzahl

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herpetologie_Individuenzahl))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herpetologie_Individuenzahl, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herpetologie_Individuenzahl), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herpetologie_Individuenzahl), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = "0"

            ' If the category check did not run for this field, ID_Kategorie is still 0. The
            ' hybrid list then receives 0 as its scope, the same value that the unscoped lists
            ' pass.
            Case eEditDataField.Vermehrung_ID_Art_Hybrid

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Vermehrung_Art_Hybrid))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                ' The hybrid list is scoped with ID_Kategorie. So are the other Vermehrung lookups
                ' that follow: Infektionsgrad, Partner, Stadium and Verhalten 1 to 3.
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Vermehrung_Art_Hybrid, True, ID_Kategorie, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Vermehrung_Art_Hybrid), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Vermehrung_Art_Hybrid), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = "0"

            ' The infection grade list is category-scoped, like the hybrid list above.
            Case eEditDataField.Vermehrung_ID_Infektionsgrad

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Vermehrung_Infektionsgrad))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Vermehrung_Infektionsgrad, True, ID_Kategorie, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Vermehrung_Infektionsgrad), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Vermehrung_Infektionsgrad), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = "0"

            ' The partner list passes ID_Kategorie as well, so its entries follow the shared
            ' category when one was found.
            Case eEditDataField.Vermehrung_ID_Partner

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Vermehrung_Partner))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Vermehrung_Partner, True, ID_Kategorie, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Vermehrung_Partner), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Vermehrung_Partner), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = "0"

            ' The stage list is the last single-slot Vermehrung lookup scoped with ID_Kategorie
            ' before the behaviour slots.
            Case eEditDataField.Vermehrung_ID_Stadium

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Vermehrung_Stadium))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Vermehrung_Stadium, True, ID_Kategorie, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Vermehrung_Stadium), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Vermehrung_Stadium), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = "0"

            ' Each of the three behaviour slots has its own Case with identical code. A change to
            ' one slot's list setup has to be copied to the other two to keep them alike.
            Case eEditDataField.Vermehrung_ID_Verhalten_1

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Vermehrung_Verhalten))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                ' Verhalten 1, 2 and 3 all load the same Vermehrung_Verhalten dataset with the
                ' same category scope. Only the target field differs, so one choice list serves
                ' all three slots.
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Vermehrung_Verhalten, True, ID_Kategorie, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Vermehrung_Verhalten), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Vermehrung_Verhalten), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = "0"

            ' The second behaviour slot matches the first in dataset, scope and Value reset.
            Case eEditDataField.Vermehrung_ID_Verhalten_2

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Vermehrung_Verhalten))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Vermehrung_Verhalten, True, ID_Kategorie, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Vermehrung_Verhalten), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Vermehrung_Verhalten), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = "0"

            ' The third behaviour slot matches the first two.
            Case eEditDataField.Vermehrung_ID_Verhalten_3

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Vermehrung_Verhalten))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Vermehrung_Verhalten, True, ID_Kategorie, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Vermehrung_Verhalten), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Vermehrung_Verhalten), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = "0"

            ' The four mining lookups, Halde, Grubenfeld, Abbaustufe and Aufschluss, all pass 0 as
            ' scope.
            Case eEditDataField.Bergbau_Halde

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Bergbau_Halde))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Bergbau_Halde, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Bergbau_Halde), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Bergbau_Halde), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = "0"

            ' The mine-field list loads the Bergbau_Grubenfeld dataset type and resets Value to
            ' "0" after Refresh.
            Case eEditDataField.Bergbau_Grubefeld

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Bergbau_Grubenfeld))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Bergbau_Grubenfeld, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Bergbau_Grubenfeld), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Bergbau_Grubenfeld), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = "0"

            ' The extraction-stage list is unscoped.
            Case eEditDataField.Bergbau_Abbaustufe

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Bergbau_Abbaustufe))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Bergbau_Abbaustufe, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Bergbau_Abbaustufe), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Bergbau_Abbaustufe), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = "0"

            ' The outcrop list is unscoped and ends the mining group.
            Case eEditDataField.Bergbau_Aufschluss

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Bergbau_Aufschluss))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Bergbau_Aufschluss, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Bergbau_Aufschluss), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Bergbau_Aufschluss), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = "0"

            ' The status lookups from StatusQuelle to Ausbreitungsverlauf all pass 0 as scope.
            Case eEditDataField.Status_ID_StatusQuelle

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.StatusQuelle))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.StatusQuelle, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.StatusQuelle), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.StatusQuelle), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = "0"

            ' The breeding-operation list is unscoped and resets Value to "0".
            Case eEditDataField.Status_ID_BrutBetrieb

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Status_BrutBetrieb))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Status_BrutBetrieb, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Status_BrutBetrieb), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Status_BrutBetrieb), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = "0"

            ' The field value is Status_ID_Nutzungsart, but the dataset type used in all four
            ' places is Nutzungsart.
            Case eEditDataField.Status_ID_Nutzungsart

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Nutzungsart))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Nutzungsart, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Nutzungsart), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Nutzungsart), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = "0"

            ' The spread-history list is the last of the unscoped status lookups.
            Case eEditDataField.Status_ID_Ausbreitungsverlauf

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Status_Ausbreitungsverlauf))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Status_Ausbreitungsverlauf, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Status_Ausbreitungsverlauf), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Status_Ausbreitungsverlauf), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = "0"

            ' The observation attribute lookups from Vitalitaet to Mobilitaet share one pattern:
            ' an unscoped table, a Refresh, then Value "0".
            Case eEditDataField.ID_Beobachtung_Vitalitaet

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ID_Vitalitaet))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ID_Vitalitaet, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ID_Vitalitaet), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ID_Vitalitaet), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = "0"

            ' The confirmation list follows the same unscoped pattern.
            Case eEditDataField.ID_Beobachtung_Bestaetigt

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ID_Bestaetigt))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ID_Bestaetigt, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ID_Bestaetigt), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ID_Bestaetigt), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = "0"

            ' The sex list follows the same unscoped pattern.
            Case eEditDataField.ID_Beobachtung_Geschlecht

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ID_Geschlecht))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ID_Geschlecht, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ID_Geschlecht), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ID_Geschlecht), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = "0"

            ' Group size is chosen from a list, not typed as a number.
            Case eEditDataField.ID_Beobachtung_Gruppengroesse

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ID_Gruppengroesse))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ID_Gruppengroesse, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ID_Gruppengroesse), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ID_Gruppengroesse), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = "0"

            ' The mobility list ends the group of observation attribute lookups.
            Case eEditDataField.ID_Beobachtung_Mobilitaet

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ID_Mobilitaet))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ID_Mobilitaet, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ID_Mobilitaet), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ID_Mobilitaet), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = "0"

            ' The five ZielArt_Baum lookups from Ernte_Methode to Revier_Pflegehinweis are
            ' unscoped and end with Value "0". The earlier tree quality and protection branches
            ' set no Value.
            Case eEditDataField.ID_Beobachtung_Zielart_Baum_Ernte_Methode 'ID_Zielart_Baum_Ernte_Methode

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ZielArt_Baum_Ernte_Methode))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ZielArt_Baum_Ernte_Methode, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ZielArt_Baum_Ernte_Methode), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ZielArt_Baum_Ernte_Methode), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = "0"

            ' The harvest-purpose list follows the same pattern as the harvest-method list.
            Case eEditDataField.ID_Beobachtung_Zielart_Baum_Ernte_Zweck 'ID_Zielart_Baum_Ernte_Zweck

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ZielArt_Baum_Ernte_Zweck))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ZielArt_Baum_Ernte_Zweck, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ZielArt_Baum_Ernte_Zweck), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ZielArt_Baum_Ernte_Zweck), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = "0"

            ' The micro-site list is unscoped and resets Value.
            Case eEditDataField.ID_Beobachtung_Zielart_Baum_Mikrostandort 'ID_Zielart_Baum_Mikrostandort

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ZielArt_Baum_Mikrostandort))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ZielArt_Baum_Mikrostandort, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ZielArt_Baum_Mikrostandort), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ZielArt_Baum_Mikrostandort), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = "0"

            ' The conservation-target list is unscoped and resets Value.
            Case eEditDataField.ID_Beobachtung_Zielart_Baum_Revier_Schutzziel 'ID_Zielart_Baum_Revier_Schutzziel

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ZielArt_Baum_Revier_Schutzziel))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ZielArt_Baum_Revier_Schutzziel, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ZielArt_Baum_Revier_Schutzziel), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ZielArt_Baum_Revier_Schutzziel), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = "0"

            ' The care-note list is the last of the five ZielArt_Baum lookups.
            Case eEditDataField.ID_Beobachtung_Zielart_Baum_Revier_Pflegehinweis 'ID_Zielart_Baum_Revier_Pflegehinweis

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ZielArt_Baum_Revier_Pflegehinweis))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ZielArt_Baum_Revier_Pflegehinweis, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ZielArt_Baum_Revier_Pflegehinweis), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ZielArt_Baum_Revier_Pflegehinweis), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = "0"

            ' The observation method uses the Methode type. The vegetation method further down
            ' uses vegetation_Methode, which is a separate list.
            Case eEditDataField.ID_Beobachtung_Methode 'ID_Methode

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Methode))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Methode, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Methode), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Methode), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = "0"

            Case eEditDataField.ID_Beobachtung_Fo_Typ 'ID_Fundort_Typ

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Fundort_Typ))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                ' Fundort_Typ is scoped with ID_Kategorie. The Fundort_Klassierung list in the
                ' next branch passes 0 instead.
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Fundort_Typ, True, ID_Kategorie, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Fundort_Typ), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Fundort_Typ), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = "0"

            ' The field value named fundort_Status loads the Fundort_Klassifizierung dataset type
            ' and passes 0 as scope.
            Case eEditDataField.ID_Beobachtung_fundort_Status 'ID_Fundort_Klassifizirunge

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Fundort_Klassifizierung))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Fundort_Klassifizierung, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Fundort_Klassifizierung), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Fundort_Klassifizierung), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = "0"

            ' The sample-type list is unscoped and resets Value to "0".
            Case eEditDataField.ID_Beobachtung_Probenart 'ID_Probe_Art

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Probe_Art))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Probe_Art, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Probe_Art), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Probe_Art), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = "0"

            Case eEditDataField.ID_Sammlung,
                 eEditDataField.Sammlung_1_ID_Sammlung_Name,
                 eEditDataField.Sammlung_2_ID_Sammlung_Name,
                 eEditDataField.Sammlung_3_ID_Sammlung_Name

            Case eEditDataField.Sammlung_1_ID_Nummer,
                 eEditDataField.Sammlung_2_ID_Nummer,
                 eEditDataField.Sammlung_3_ID_Nummer,
                 eEditDataField.ID_Sammlung_UserDef_Sammler

                Me.txtEingabe_Wert.Value = ""
                ' The collection number fields and the collector field listed in this Case get the
                ' shared txtEingabe_Wert as unfiltered text.
                Me.txtEingabe_Wert.Type = Eingabe.eType.Textbox
                Me.txtEingabe_Wert.AllowedChars = ""

            ' The status unit is chosen from the DB_StatusEinheit list, unscoped.
            Case eEditDataField.Status_ID_Status_Einheit

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.DB_StatusEinheit))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.DB_StatusEinheit, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.DB_StatusEinheit), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.DB_StatusEinheit), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = "0"

            ' The height-level list is unscoped.
            Case eEditDataField.ID_Beobachtung_Hoehe_Stufe

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Data_Hoehe_Stufe))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Data_Hoehe_Stufe, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Data_Hoehe_Stufe), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Data_Hoehe_Stufe), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                ' CType(0, String) gives "0", the same text that the earlier branches assign as a
                ' literal.
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            Case eEditDataField.ID_Beobachtung_Klassierung_Wert_Bez,
                 eEditDataField.ID_Beobachtung_Klassierung_Wert_Bez2,
                 eEditDataField.ID_Beobachtung_Wertigkeit,
                 eEditDataField.ID_Beobachtung_Wertigkeit_Bez

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Klassierung_Wert_Bez))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                ' These four fields share the Klassierung_Wert_Bez list. They pass -1 in the
                ' argument where other lists pass 0 or ID_Kategorie.
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Klassierung_Wert_Bez, True, -1, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Klassierung_Wert_Bez), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Klassierung_Wert_Bez), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = "0"

            ' The breeding-status list passes 0 as scope, unlike the Vermehrung lookups earlier,
            ' which pass ID_Kategorie.
            Case eEditDataField.ID_Beobachtung_Vermehrung_Brutstatus

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Vermehrung_Brutstatus))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Vermehrung_Brutstatus, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Vermehrung_Brutstatus), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Vermehrung_Brutstatus), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            ' The quadrat mapper is chosen from the Kartierung_Kartierer list, not from the
            ' Personen list used by the observer fields.
            Case eEditDataField.ID_Beobachtung_Quadrat_Kartierer

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Kartierung_Kartierer))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Kartierung_Kartierer, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Kartierung_Kartierer), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Kartierung_Kartierer), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = "0"

            Case eEditDataField.ID_Beobachtung_Himmelsrichtung

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Himmelsrichtung))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                ' Himmelsrichtung is scoped with ID_Kategorie, unlike the other Beobachtung
                ' lookups around it, which pass 0.
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Himmelsrichtung, True, ID_Kategorie, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Himmelsrichtung), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Himmelsrichtung), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            Case eEditDataField.ID_Sammlung_UserDef_Funddatum_Kategorie

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Funddatum_Kategorie))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                ' The Funddatum_Kategorie list is scoped with ID_Kategorie, so its contents depend
                ' on the category check at the top.
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Funddatum_Kategorie, True, ID_Kategorie, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Funddatum_Kategorie), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Funddatum_Kategorie), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            ' The mapping-status list is unscoped.
            Case eEditDataField.ID_Beobachtung_Kartierungsstatus

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Kartierungsstatus))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Kartierungsstatus, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Kartierungsstatus), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Kartierungsstatus), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            ' AllowedChars is emptied in this branch, which removes any character set an earlier
            ' call left on txtEingabe_Wert, such as the digit-only set.
            Case eEditDataField.ID_TK25,
                 eEditDataField.ID_Data_TK_von,
                 eEditDataField.ID_Data_TK_bis

                Me.txtEingabe_Wert.Value = ""
                ' The TK fields are edited as free text rather than as a lookup or digits-only
                ' input.
                Me.txtEingabe_Wert.Type = Eingabe.eType.Textbox
                Me.txtEingabe_Wert.AllowedChars = ""

            ' The next three BeobGruppe lookups, Naehe, Intensitaet and Kartendarstellung, all
            ' pass 0 as scope.
            Case eEditDataField.BeobGruppe_ID_Naehe

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Kartierung_Naehe))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Kartierung_Naehe, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Kartierung_Naehe), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Kartierung_Naehe), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            ' The intensity list for BeobGruppe is unscoped and is a different dataset type from
            ' FO_Stat_Intensitaet further down.
            Case eEditDataField.BeobGruppe_ID_Intensitaet

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Kartierung_Intensitaet))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Kartierung_Intensitaet, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Kartierung_Intensitaet), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Kartierung_Intensitaet), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            ' The map-display list is unscoped and is loaded again by the Klassierung column
            ' fields that follow.
            Case eEditDataField.BeobGruppe_ID_Kartendarstellung

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Kartendarstellung))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Kartendarstellung, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Kartendarstellung), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Kartendarstellung), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            Case eEditDataField.Get_EF_Klassierung_Spalte_6_Text_Neu,
                 eEditDataField.Get_EF_Klassierung_Spalte_7_Text_Neu,
                 eEditDataField.Get_EF_Klassierung_Spalte_8_Text_Neu

                strDisplayMembers.Clear()
                ' These three Klassierung column fields load the Kartendarstellung dataset, the
                ' same list as BeobGruppe_ID_Kartendarstellung just above.
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Kartendarstellung))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Kartendarstellung, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Kartendarstellung), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Kartendarstellung), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            Case eEditDataField.ID_Beobachtung_Kartierartobjekt,
                 eEditDataField.BeobGruppe_ID_Kartierart

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Kartierart_Kartierart))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                ' Both field values here share the Kartierart_Kartierart list, scoped with
                ' ID_Kategorie.
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Kartierart_Kartierart, True, ID_Kategorie, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Kartierart_Kartierart), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Kartierart_Kartierart), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            ' The tree-hollow count is chosen from a list rather than typed as a number.
            Case eEditDataField.Baumhoehlen_Anzahl

                ' The hollow-count list is unscoped and resets Value to "0" after Refresh.
                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Baumhoele_Anzahl))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Baumhoele_Anzahl, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Baumhoele_Anzahl), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Baumhoele_Anzahl), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            ' The owner list for tree hollows is unscoped.
            Case eEditDataField.Baumhoehlen_Eigentuemer

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Baumhoele_Eigentuemer))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Baumhoele_Eigentuemer, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Baumhoele_Eigentuemer), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Baumhoele_Eigentuemer), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            Case eEditDataField.ID_Beobachtung_Lichtung,
                 eEditDataField.ID_Fundort_Vorkommen

                Me.txtEingabe_Wert.Value = ""
                ' Lichtung and Fundort_Vorkommen use unfiltered text on the shared input control.
                Me.txtEingabe_Wert.Type = Eingabe.eType.Textbox
                Me.txtEingabe_Wert.AllowedChars = ""

            ' The frequency level is chosen from a list; the numeric count fields above are typed
            ' instead.
            Case eEditDataField.Haeufigkeit_Stufe

                ' The frequency-level list is unscoped.
                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Haeufigkeit_Stufe))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Haeufigkeit_Stufe, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Haeufigkeit_Stufe), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Haeufigkeit_Stufe), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            Case eEditDataField.InventarseitenZahl

                Me.txtEingabe_Wert.Value = ""
                ' The inventory page number is unfiltered text, so non-digit characters can be
                ' typed.
                Me.txtEingabe_Wert.Type = Eingabe.eType.Textbox
                Me.txtEingabe_Wert.AllowedChars = ""

            Case eEditDataField.BeobGruppe_Gruppenname

                ' The group name is the only field prepared on txtEingabeBemerkung_Wert instead of
                ' txtEingabe_Wert.
                Me.txtEingabeBemerkung_Wert.Value = ""
                ' The group name lives on txtEingabeBemerkung_Wert, so txtEingabe_Wert is not
                ' cleared for this field and keeps its earlier content.
                Me.txtEingabeBemerkung_Wert.Type = Eingabe.eType.Textbox
                Me.txtEingabeBemerkung_Wert.AllowedChars = ""

            ' The threat-level list is unscoped.
            Case eEditDataField.ID_Beobachtung_Gefaehrung_Stufe

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Data_Gefaehrung_Stufe))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Data_Gefaehrung_Stufe, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Data_Gefaehrung_Stufe), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Data_Gefaehrung_Stufe), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            ' The data-protection level list is unscoped.
            Case eEditDataField.ID_Data_Datenschutz_Stufe

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Data_Datenschutz_Stufe))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Data_Datenschutz_Stufe, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Data_Datenschutz_Stufe), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Data_Datenschutz_Stufe), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            ' The financing field loads the Finanz_Typ dataset with scope 0.
            Case eEditDataField.BeobGruppe_ID_Finanz

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Finanz_Typ))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Finanz_Typ, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Finanz_Typ), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Finanz_Typ), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            Case eEditDataField.ID_User_Def,
                 eEditDataField.ID_User_Vorkommen_Fauna,
                 eEditDataField.ID_User_Vorkommen_Vegetation

                Me.txtEingabe_Wert.Value = ""
                ' The user-defined ID fields are edited as unfiltered text.
                Me.txtEingabe_Wert.Type = Eingabe.eType.Textbox
                Me.txtEingabe_Wert.AllowedChars = ""

            ' The three mapping-type slots share one Case and one User_Kartierungstyp list. The
            ' behaviour slots, by contrast, each have a Case of their own.
            Case eEditDataField.User_Kartierung_ID_User_Kartierung_Typ_1,
                 eEditDataField.User_Kartierung_ID_User_Kartierung_Typ_2,
                 eEditDataField.User_Kartierung_ID_User_Kartierung_Typ_3

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Kartierungstyp))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Kartierungstyp, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Kartierungstyp), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Kartierungstyp), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            ' The FO statistics type list is unscoped.
            Case eEditDataField.FO_Stat_Typ

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FO_Stat_Typ))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FO_Stat_Typ, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FO_Stat_Typ), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FO_Stat_Typ), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            ' The FO statistics intensity list is unscoped and resets Value to "0".
            Case eEditDataField.FO_Stat_Intensität

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FO_Stat_Intensitaet))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FO_Stat_Intensitaet, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FO_Stat_Intensitaet), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FO_Stat_Intensitaet), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            Case eEditDataField.FO_Stat_Person_Haupt_ID_Person

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Personen))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                ' This person lookup uses the Personen dataset like the observer and checker
                ' fields. It writes to the shared txtFilterTextBox_Wert control, not to a
                ' dedicated one.
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Personen, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Personen), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Personen), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            Case eEditDataField.User_Data_Fauna_ID_Sozialstruktur

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_Sozialstruktur))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_Sozialstruktur, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_Sozialstruktur), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_Sozialstruktur), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            ' The Jahreszeit field of User_Kartierung loads the User_Aufnahmemonat dataset type.
            ' The habitat Jahreszeit further down uses Habitat_Jahreszeit instead.
            Case eEditDataField.User_Kartierung_ID_Jahreszeit

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Aufnahmemonat))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Aufnahmemonat, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Aufnahmemonat), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Aufnahmemonat), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            ' The vegetation cover list is unscoped.
            Case eEditDataField.User_Data_Vegetation_ID_Deckung

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_vegetation_Deckung))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_vegetation_Deckung, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_vegetation_Deckung), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_vegetation_Deckung), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            Case eEditDataField.User_Data_Vegetation_ID_Kartierer

                strDisplayMembers.Clear()
                ' This loads the same Kartierung_Kartierer dataset as
                ' ID_Beobachtung_Quadrat_Kartierer. Vegetation mapping and quadrat mapping
                ' therefore offer the same list of people.
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Kartierung_Kartierer))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Kartierung_Kartierer, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Kartierung_Kartierer), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Kartierung_Kartierer), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            Case eEditDataField.User_Data_Structure_KPJuh_ID,
                 eEditDataField.User_Data_Sozialstruktur_ID_KP,
                 eEditDataField.User_Data_Sozialstruktur_ID_Jung,
                 eEditDataField.User_Data_Sozialstruktur_ID_Subad,
                 eEditDataField.User_Data_Sozialstruktur_ID_Adult,
                 eEditDataField.User_Data_Sozialstruktur_ID_Altadult

                strDisplayMembers.Clear()
                ' All six social-structure fields in this Case share the User_Data_KP_Juh list, so
                ' they offer the same choices.
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_KP_Juh))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_KP_Juh, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_KP_Juh), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_KP_Juh), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            ' The fauna activity list is unscoped and resets Value to "0".
            Case eEditDataField.User_Data_Fauna_ID_Aktivitaet

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_Fauna_Aktivitaet))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_Fauna_Aktivitaet, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_Fauna_Aktivitaet), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_Fauna_Aktivitaet), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            Case eEditDataField.Grab_ID_Grabungsflaeche,
                 eEditDataField.Grab_ID_Grabung_Typ,
                 eEditDataField.Grab_Datum_Von,
                 eEditDataField.Grab_Datum_Bis

                Me.txtEingabe_Wert.Value = ""
                ' The dig area, dig type and dig dates are all unfiltered text, so the dig dates
                ' get no character restriction, unlike the Funddatum dates.
                Me.txtEingabe_Wert.Type = Eingabe.eType.Textbox
                Me.txtEingabe_Wert.AllowedChars = ""

            Case eEditDataField.ID_Beobachtung_Verhalten_Fauna

                strDisplayMembers.Clear()
                ' This branch loads the User_Data_Sozialstruktur dataset, the same one used by
                ' User_Data_Fauna_ID_Sozialstruktur above.
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_Sozialstruktur))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_Sozialstruktur, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_Sozialstruktur), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_Sozialstruktur), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            Case eEditDataField.User_Data_Vegetation_ID_Strauchschicht

                strDisplayMembers.Clear()
                ' Strauch-, Feld-, Baum-, Kraut- and Moosschicht all load the same
                ' User_Data_vegetation_schichten dataset with the same arguments. The five
                ' branches differ only in the field being edited.
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_vegetation_schichten))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_vegetation_schichten, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_vegetation_schichten), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_vegetation_schichten), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            ' The field layer uses the same table and arguments as the shrub layer above.
            Case eEditDataField.User_Data_Vegetation_ID_Feldschicht

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_vegetation_schichten))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_vegetation_schichten, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_vegetation_schichten), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_vegetation_schichten), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            ' The tree layer uses the same table and arguments as the shrub layer.
            Case eEditDataField.User_Data_Vegetation_ID_Baumschicht

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_vegetation_schichten))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_vegetation_schichten, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_vegetation_schichten), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_vegetation_schichten), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            ' The herb layer uses the same table and arguments as the shrub layer.
            Case eEditDataField.User_Data_Vegetation_ID_Krautschicht

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_vegetation_schichten))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_vegetation_schichten, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_vegetation_schichten), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_vegetation_schichten), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            ' The moss layer is the last of the five layer branches.
            Case eEditDataField.User_Data_Vegetation_ID_Moosschicht

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_vegetation_schichten))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_vegetation_schichten, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_vegetation_schichten), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_vegetation_schichten), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            ' The vegetation method list uses the vegetation_Methode type, separate from the
            ' observation Methode list.
            Case eEditDataField.User_Data_Vegetation_ID_Methode

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.vegetation_Methode))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.vegetation_Methode, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.vegetation_Methode), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.vegetation_Methode), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            Case eEditDataField.User_Data_Structure_ID_Methode_KPJuh,
                 eEditDataField.User_Data_Sozialstruktur_ID_Methode

                strDisplayMembers.Clear()
                ' Both method fields in this Case share the Sozialstruktur_Methode list.
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Sozialstruktur_Methode))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Sozialstruktur_Methode, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Sozialstruktur_Methode), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Sozialstruktur_Methode), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            ' The habitat season list loads Habitat_Jahreszeit with scope 0.
            Case eEditDataField.User_Data_Habitat_ID_Jahreszeit

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Habitat_Jahreszeit))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Habitat_Jahreszeit, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Habitat_Jahreszeit), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Habitat_Jahreszeit), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            ' The sex-ratio list is unscoped.
            Case eEditDataField.User_data_Struktur_kpj_geschlechtsverhaeltnis

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_KPJ_Geschlechtverhaeltnis))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_KPJ_Geschlechtverhaeltnis, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_KPJ_Geschlechtverhaeltnis), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_KPJ_Geschlechtverhaeltnis), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            ' The succession-stage list is unscoped.
            Case eEditDataField.User_Data_Standort_Heutige_Sukzessionsstufe

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_Stuktur_Heutige_Sukzessionsstufe))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_Stuktur_Heutige_Sukzessionsstufe, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_Stuktur_Heutige_Sukzessionsstufe), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_Stuktur_Heutige_Sukzessionsstufe), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            ' The three vegetation-mapping lookups, wahl, arbeitsweise and Strategie, each have
            ' their own dataset type and pass 0 as scope.
            Case eEditDataField.User_Data_vegetation_Kartierung_ID_wahl

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_vegetation_Kartierung_Wahl))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_vegetation_Kartierung_Wahl, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_vegetation_Kartierung_Wahl), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_vegetation_Kartierung_Wahl), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            ' The working-method list for vegetation mapping is unscoped.
            Case eEditDataField.User_Data_vegetation_Kartierung_ID_arbeitsweise

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_vegetation_Kartierung_Arbeitweise))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_vegetation_Kartierung_Arbeitweise, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_vegetation_Kartierung_Arbeitweise), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_vegetation_Kartierung_Arbeitweise), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            ' The strategy list for vegetation mapping is unscoped.
            Case eEditDataField.User_Data_vegetation_Kartierung_ID_Strategie

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_vegetation_Kartierung_Strategie))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_vegetation_Kartierung_Strategie, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_vegetation_Kartierung_Strategie), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_vegetation_Kartierung_Strategie), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            ' The site-milieu field of User_Habitat loads User_Habitat_Milieu.
            Case eEditDataField.User_Habitat_ID_Standortmilieu

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Habitat_Milieu))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Habitat_Milieu, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Habitat_Milieu), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Habitat_Milieu), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            ' The geology list is unscoped.
            Case eEditDataField.User_Data_Standort_ID_Geologie

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Geologie))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Geologie, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Geologie), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Geologie), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            ' The soil-cover field loads the User_Data_Standort_Bodenauflage_Wassermenge dataset
            ' type.
            Case eEditDataField.User_Data_Standort_ID_Bodenauflage

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_Standort_Bodenauflage_Wassermenge))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_Standort_Bodenauflage_Wassermenge, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_Standort_Bodenauflage_Wassermenge), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_Standort_Bodenauflage_Wassermenge), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            ' The soil-condition list is unscoped.
            Case eEditDataField.User_Data_Standort_ID_Bodenverhaeltnis

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_Standort_Bodenverhaeltnis))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_Standort_Bodenverhaeltnis, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_Standort_Bodenverhaeltnis), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_Standort_Bodenverhaeltnis), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            ' The soil-type list is unscoped.
            Case eEditDataField.User_Data_Standort_ID_Bodenart

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_Standort_Bodenart))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_Standort_Bodenart, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_Standort_Bodenart), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_Standort_Bodenart), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            ' The water-supply list is unscoped.
            Case eEditDataField.User_Data_Standort_ID_Wasserangebot

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_Standort_Wasserangebot))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_Standort_Wasserangebot, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_Standort_Wasserangebot), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_Standort_Wasserangebot), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            ' The field value User_Data_Standort_ID_Newdinbewertung loads the
            ' User_Data_Standort_Newdinbewermarkung dataset type.
            Case eEditDataField.User_Data_Standort_ID_Newdinbewertung

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_Standort_Newdinbewermarkung))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_Standort_Newdinbewermarkung, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_Standort_Newdinbewermarkung), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_Standort_Newdinbewermarkung), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            ' The phenology list is unscoped.
            Case eEditDataField.User_Data_Vegetation_ID_Phaenologie

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_vegetation_phaenologie))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_vegetation_phaenologie, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_vegetation_phaenologie), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_vegetation_phaenologie), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            ' The fallow-site list is unscoped.
            Case eEditDataField.User_Data_Vegetation_ID_Bracheort

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_vegetation_Bracheort))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_vegetation_Bracheort, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_vegetation_Bracheort), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_vegetation_Bracheort), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            ' The surroundings list is unscoped.
            Case eEditDataField.User_Data_Vegetation_ID_Umfeld

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_vegetation_Umfeld))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_vegetation_Umfeld, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_vegetation_Umfeld), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_vegetation_Umfeld), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            Case eEditDataField.User_Kartierung2_ID_Habitat_Struktur_Beurteilung,
                 eEditDataField.User_Habitat_ID_Wasserhaushalt

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Habitat_Beurteilung))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                ' Both fields here share the User_Habitat_Beurteilung list.
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Habitat_Beurteilung, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Habitat_Beurteilung), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Habitat_Beurteilung), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            ' The exposition list is unscoped.
            Case eEditDataField.User_Data_Standort_ID_Expostion

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_Standort_Exposition))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_Standort_Exposition, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_Standort_Exposition), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_Standort_Exposition), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            ' The slope list is the last lookup branch before Case Else.
            Case eEditDataField.User_Data_Standort_ID_Hangneigung

                strDisplayMembers.Clear()
                strDisplayMembers.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_Standort_Hangneigung))

                Dim oEigenschaftControlList As NORNERIO.Standard.Controls.FilterTextBox = Me.txtFilterTextBox_Wert
                oEigenschaftControlList.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.FilterTextBox
                oEigenschaftControlList.OwnerForm = Me.ParentForm
                oEigenschaftControlList.AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_Standort_Hangneigung, True, 0, 0, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_Standort_Hangneigung), Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.User_Data_Standort_Hangneigung), strDisplayMembers)
                oEigenschaftControlList.IsShowAllIfOnlyOneLeft = True
                oEigenschaftControlList = Nothing

                Me.txtFilterTextBox_Wert.Refresh()
                Me.txtFilterTextBox_Wert.Value = CType(0, String)

            ' Any field not listed above gets no input prepared. The form still leaves the wait
            ' state and resumes layout below.
            Case Else

        End Select

        ' This is the normal exit path. It mirrors the early return after RefreshDesign, and
        ' DoEvents lets the restored cursor and resumed layout paint before control returns.
        Me.ResumeLayout(True)
        ' UseWaitCursor is switched off before Cursor is reset, as on the early return, so both
        ' paths leave the form in the same idle state.
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()

    End Sub
#End Region

End Class
