Imports NORNERIO.MultiBaseCS.Assistents.DevEx.MultiToolsData
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Controls.UserControls

Namespace DevEx
    Partial Public Class frmAssiBeobachtungenEdit
        Inherits frmBase

        ''' <summary>
        ''' Sets up the edit dialog for the current EditDataField. It checks that the selected
        ''' records share one category and one add-in where the field requires it, then prepares
        ''' exactly one kind of input: a free or restricted text box, the three checked-by controls,
        ''' or a filtered lookup list with a start value. Wait cursor and suspended layout cover the
        ''' whole run and are undone on both exits.
        ''' </summary>
        Private Sub FillValues()
            Dim s_Sql_Select_1 As String = ""
            Dim s_Sql_Select_Where_1 As String = ""
            Dim Value_Refresh As New List(Of String)
            Dim AllowedIDsAddIn As List(Of clsEnums.eAddInType) = Nothing
            Dim s_Where_IN_ID_Art As String = ""
            Dim b_SetStatusError As Boolean = False

            ' The wait cursor is set before any lookup table is loaded. DoEvents lets the form
            ' handle pending messages, so the cursor change is drawn before the loading blocks the
            ' UI thread; queued user input is also processed at this point.
            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor
            System.Windows.Forms.Application.DoEvents()

            ' Layout stays suspended across the whole setup, so the many property changes on the
            ' input controls lead to a single relayout. Both exit paths call ResumeLayout(True),
            ' and any new exit needs to do the same.
            Me.SuspendLayout()

            ' Both are reset on every call. Otherwise a category or add-in from an earlier field
            ' choice would carry over into the lookups of the current one; 0 means no single
            ' category or add-in was determined.
            ID_Kategorie = 0
            ID_AddIn = 0

            ' Only fields that cannot span categories take the selection's category. Fields that
            ' can span them keep ID_Kategorie at 0, and every lookup below that passes
            ' ID_Kategorie is then built for category 0.
            If BeobachtungenEdit.CanEditDataWithMultipleKategories(EditDataField) = False Then
                ID_Kategorie = GUID_Daten_ID_Kategorie
                ' A category of 0 from GUID_Daten_ID_Kategorie is treated as a selection with
                ' several categories. The error is only flagged here; the decision whether to stop
                ' is left to RefreshDesign.
                If ID_Kategorie = 0 Then
                    txtStatusError_Text.Value = "Wert kann nicht bearbeitet werden (mehrere Kategorien)"
                    b_SetStatusError = True
                End If
            End If

            If BeobachtungenEdit.CanEditDataWithMultipleIDAddIn(EditDataField) = False Then
                ' When this check is skipped, AllowedIDsAddIn stays Nothing and ID_AddIn stays 0.
                ' All StdDataTableFromIDsAddIn branches below then receive Nothing as their add-in
                ' list.
                AllowedIDsAddIn = GUID_Daten_ID_Addin
                ' More than one add-in among the selected records blocks the edit through the
                ' status error. The list is kept either way and passed to the
                ' StdDataTableFromIDsAddIn branches.
                If AllowedIDsAddIn.Count > 1 Then
                    txtStatusError_Text.Value = "Wert kann nicht bearbeitet werden (mehrere Zusatzmodule)"
                    b_SetStatusError = True
                Else
                    ' This branch runs with a count of 0 or 1. Indexing the list needs at least
                    ' one entry, so GUID_Daten_ID_Addin has to hold the selection's add-in when it
                    ' gets here.
                    ID_AddIn = AllowedIDsAddIn(0)
                End If
            End If

            ' RefreshDesign gets the error flag. On False no input control is set up, and this
            ' path has to undo the wait cursor and SuspendLayout itself, because the restore at
            ' the end of the method is skipped.
            If Me.RefreshDesign(b_SetStatusError) = False Then
                Me.ResumeLayout(True)
                Me.UseWaitCursor = False
                Me.Cursor = Cursors.Default
                System.Windows.Forms.Application.DoEvents()
                Exit Sub
            End If

            ' VB runs only the first Case whose list contains EditDataField, so a field listed in
            ' two Case lists always gets the editor of the earlier one. A field not listed
            ' anywhere leaves every input control as it was before this call.
            Select Case EditDataField
                Case clsEnums.eEditDataField.GeprueftAll
                    ' Value_Refresh is the last argument of AddDataTable. Each lookup branch
                    ' clears it first and adds the display member of the same dataset it loads, so
                    ' a list never carries a column from another dataset.
                    Value_Refresh.Clear()
                    ' The checked-by lookup uses the user dataset. It passes 0 for both category
                    ' and add-in, so the user list does not depend on the selection.
                    Value_Refresh.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Benutzer))

                    With Me.txtGeprueft_GeprueftDurch
                        .Type = FilterTextBox.eType.DropDownList
                        .OwnerForm = Me.ParentForm
                        .AddDataTable( _
                            Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Benutzer, True, 0, 0, , ""), _
                            Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Benutzer), _
                            Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Benutzer), _
                            Value_Refresh)
                    End With
                    Me.txtGeprueft_GeprueftDurch.Refresh()

                    ' The checked-on box accepts digits and dots only; no slash, dash or space can
                    ' be typed.
                    Me.txtGeprueft_GeprueftAm.Value = ""
                    Me.txtGeprueft_GeprueftAm.Type = Eingabe.eType.Textbox
                    Me.txtGeprueft_GeprueftAm.AllowedChars = "0123456789."

                    ' The info box is free text. Empty AllowedChars goes with every Text-type
                    ' input in this method.
                    Me.txtGeprueft_GeprueftInfo.Value = ""
                    Me.txtGeprueft_GeprueftInfo.Type = Eingabe.eType.Textbox
                    Me.txtGeprueft_GeprueftInfo.AllowedChars = ""

                ' Both table free-text fields use the general input box, not
                ' txtEingabeBemerkung_Wert, and set no MaxLength.
                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.Bemerkung_Freitext_Tabelle
                '     Me.txtEingabe_Wert.Value = ""
                '     Me.txtEingabe_Wert.Type = Eingabe.eType.Textbox
                '     Me.txtEingabe_Wert.AllowedChars = ""

                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.AnmerkungBem_Freitext_Tabelle
                '     Me.txtEingabe_Wert.Value = ""
                '     Me.txtEingabe_Wert.Type = Eingabe.eType.Textbox
                '     Me.txtEingabe_Wert.AllowedChars = ""

                ' Three fields share the species list. The display column is forced to
                ' Art_User_Display further down instead of the dataset's own display member.
                Case clsEnums.eEditDataField.Art, clsEnums.eEditDataField.Negativnachweis, clsEnums.eEditDataField.NichtKartiert

                    ' s_Sql_Select_1 serves twice: as the only Value_Refresh column and as the
                    ' display member forced after AddDataTable.
                    s_Sql_Select_1 = "Art_User_Display"
                    ' ID_Parent lives on the application-wide ComboBoxDatasets object, so a value
                    ' set by an earlier lookup would still be in place. It is cleared before
                    ' StdDataTable builds this list.
                    Application.NetObjects.ComboBoxDatasets.ID_Parent = 0
                    ' The upper ID bound applies in every case, and the add-in list is joined with
                    ' AND. Example: if Get_ID_Art_Valid_In_SQL returns "4,12" for the single
                    ' add-in, the filter becomes "ID_Art < 9999991 AND ID_Art IN (4,12)". With
                    ' mixed add-ins or a field that allows them, ID_AddIn is 0 and only the bound
                    ' is used.
                    s_Sql_Select_Where_1 = "ID_Art < 9999991"

                    ' ID_AddIn is above 0 only when the add-in check above ran and found exactly
                    ' one add-in. Fields that accept records from several add-ins always keep 0
                    ' here and get no add-in filter.
                    If ID_AddIn > 0 Then
                        s_Where_IN_ID_Art = Get_ID_Art_Valid_In_SQL( _
                          CType(ID_AddIn, clsEnums.eAddInType))

                        ' VB evaluates comparisons left to right, so this reads as
                        ' (s_Where_IN_ID_Art.Trim = "") = False. It is true only when
                        ' Get_ID_Art_Valid_In_SQL returned non-blank text. A blank result appends
                        ' nothing, so the SQL never gets an empty "IN ()" and the species list is
                        ' limited by the ID bound alone.
                        If s_Where_IN_ID_Art.Trim = "" = False Then
                            s_Sql_Select_Where_1 = s_Sql_Select_Where_1 & _
                              " AND ID_Art IN (" & s_Where_IN_ID_Art & ")"
                        End If
                    End If

                    Value_Refresh.Clear()
                    Value_Refresh.Add(s_Sql_Select_1)

                    Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                    Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                    ' The category picks the Arten dataset type, and the same
                    ' GetArtenComboDatasetTyp expression is used for data, display member and
                    ' value member; all three must stay in step. For fields that allow mixed
                    ' categories, ID_Kategorie is 0 here. The add-in is given as MultiBase while
                    ' the real add-in narrowing happens through s_Sql_Select_Where_1.
                    Me.txtFilterTextBox_Wert.AddDataTable( _
                      Application.NetObjects.ComboBoxDatasets.StdDataTable(Application.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(CType(ID_Kategorie, clsEnums.eKategorie)), False, ID_Kategorie, clsEnums.eAddInType.Unbekannt, s_Sql_Select_Where_1), _
                      Application.NetObjects.ComboBoxDatasets.DisplayMember(Application.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(CType(ID_Kategorie, clsEnums.eKategorie))), _
                      Application.NetObjects.ComboBoxDatasets.ValueMember(Application.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(CType(ID_Kategorie, clsEnums.eKategorie))), _
                      Value_Refresh)

                    ' Parses as (DisplayMember = s_Sql_Select_1) = False, so it fires only on a
                    ' mismatch. AddDataTable was handed the dataset's own display member; this
                    ' puts the column held in s_Sql_Select_1 in its place. It sits after
                    ' AddDataTable, whose setting it corrects, and before Refresh, which draws the
                    ' list with it.
                    If Me.txtFilterTextBox_Wert.DisplayMember = s_Sql_Select_1 = False Then
                        Me.txtFilterTextBox_Wert.DisplayMember = s_Sql_Select_1
                    End If

                    Me.txtFilterTextBox_Wert.Refresh()
                    ' Lists in this group start at "0"; other branches start at an empty GUID or
                    ' at UnbekannteInformation. A new branch copied from an existing one needs
                    ' that branch's start value too.
                    Me.txtFilterTextBox_Wert.Value = "0"


                ' The sample list is built without category or add-in restriction (0 and
                ' MultiBase), so every selection sees the same samples.
                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.ProbeName

                '     Value_Refresh.Clear()
                '     Value_Refresh.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.etStdProbe))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.etStdProbe, True, 0, clsEnums.eAddInType.Unbekannt), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.etStdProbe), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.etStdProbe), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                    ' The empty GUID goes through FormatGUID_Std, so the start value has the same
                    ' text form as the GUID keys formatted by that function, not "0".
                '     Me.txtFilterTextBox_Wert.Value = clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)


                ' Both fields share the recording-occasion dataset. Unlike most lookup branches,
                ' StdDataTable gets False as its second argument here.
                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.AufnahmeAP_Name, _
                '   clsEnums.eEditDataField.KartierungName

                '     Value_Refresh.Clear()
                '     Value_Refresh.Add( _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember( _
                '         clsComboBoxDatasets.eComboDatasetTyp.estdAufnahmeanlass))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTable( _
                '         clsComboBoxDatasets.eComboDatasetTyp.estdAufnahmeanlass, False, 0, clsEnums.eAddInType.Unbekannt), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember( _
                '         clsComboBoxDatasets.eComboDatasetTyp.estdAufnahmeanlass), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember( _
                '         clsComboBoxDatasets.eComboDatasetTyp.estdAufnahmeanlass), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                '     Me.txtFilterTextBox_Wert.Value = clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)

                ' The recording company and team list ignores the category (0) and starts at "0".
                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.AufnehmendeFirma_Name
                '     Value_Refresh.Clear()
                '     Value_Refresh.Add( _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember( _
                '         clsComboBoxDatasets.eComboDatasetTyp.estdAufnehmendeFirmaTeam))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTable( _
                '         clsComboBoxDatasets.eComboDatasetTyp.estdAufnehmendeFirmaTeam, True, 0, clsEnums.eAddInType.Unbekannt), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember( _
                '         clsComboBoxDatasets.eComboDatasetTyp.estdAufnehmendeFirmaTeam), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember( _
                '         clsComboBoxDatasets.eComboDatasetTyp.estdAufnehmendeFirmaTeam), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                '     Me.txtFilterTextBox_Wert.Value = "0"

                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.Terminologie_Name

                '     Value_Refresh.Clear()
                '     Value_Refresh.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdBiotopTerminologie))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.estdBiotopTerminologie, True, 0, clsEnums.eAddInType.Unbekannt), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdBiotopTerminologie), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.estdBiotopTerminologie), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                '     Me.txtFilterTextBox_Wert.Value = "0"

                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.NutzerBiotopKartierung_Name
                '     Value_Refresh.Clear()
                '     Value_Refresh.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdBiotope))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.estdBiotope, True, 0, clsEnums.eAddInType.Unbekannt), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdBiotope), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.estdBiotope), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                '     Me.txtFilterTextBox_Wert.Value = "0"

                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.NutzerBiotopAnnotation_Name
                '     Value_Refresh.Clear()
                '     Value_Refresh.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdBiotopAnnotation))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.estdBiotopAnnotation, True, 0, clsEnums.eAddInType.Unbekannt), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdBiotopAnnotation), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.estdBiotopAnnotation), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                '     Me.txtFilterTextBox_Wert.Value = "0"


                ' Sex picks from its list of numbers and starts empty, as a reference field in Case Else.
                Case clsEnums.eEditDataField.Geschlecht

                    Value_Refresh.Clear()
                    Value_Refresh.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Geschlecht))

                    Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                    Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                    Me.txtFilterTextBox_Wert.AddDataTable( _
                      Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Geschlecht, True, 0, clsEnums.eAddInType.Unbekannt), _
                      Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Geschlecht), _
                      Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Geschlecht), _
                      Value_Refresh)

                    Me.txtFilterTextBox_Wert.Refresh()
                    Me.txtFilterTextBox_Wert.Value = ""


                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.Lebensstadium_Name
                '     Value_Refresh.Clear()
                '     Value_Refresh.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdEntwicklungsstadium))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.estdEntwicklungsstadium, True, 0, clsEnums.eAddInType.Unbekannt), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdEntwicklungsstadium), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.estdEntwicklungsstadium), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                '     Me.txtFilterTextBox_Wert.Value = clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)


                ' This lookup and the following ones up to Excrement pass 0 as category, so their
                ' lists do not change with the selection.
                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.Allgemeine_Halbeinheit
                '     Value_Refresh.Clear()
                '     Value_Refresh.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdAllgemeineHalbeinheit))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.estdAllgemeineHalbeinheit, True, 0, clsEnums.eAddInType.Unbekannt), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdAllgemeineHalbeinheit), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.estdAllgemeineHalbeinheit), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                '     Me.txtFilterTextBox_Wert.Value = clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)


                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.Autopoese
                '     Value_Refresh.Clear()
                '     Value_Refresh.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdFortpflanzungsgilde))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.estdFortpflanzungsgilde, True, 0, clsEnums.eAddInType.Unbekannt), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdFortpflanzungsgilde), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.estdFortpflanzungsgilde), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                '     Me.txtFilterTextBox_Wert.Value = clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)

                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.Excrement
                '     Value_Refresh.Clear()
                '     Value_Refresh.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdKopfdatenJN))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.estdKopfdatenJN, True, 0, clsEnums.eAddInType.Unbekannt), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdKopfdatenJN), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.estdKopfdatenJN), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                    ' CStr(0) yields "0", the same start value as the literal "0" in other
                    ' branches.
                '     Me.txtFilterTextBox_Wert.Value = CStr(0)

                ' All count fields, including the beaver sign counts, share one whole-number
                ' input.
                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.IndiViduen_Anzahl_AnzahlUnbestimmt, _
                '   clsEnums.eEditDataField.IndiViduen_Anzahl_Anzahl, _
                '   clsEnums.eEditDataField.IndiViduen_Anzahl_AnzahlRelativ, _
                '   clsEnums.eEditDataField.IndiViduen_Anzahl_Summe, _
                '   clsEnums.eEditDataField.IndiViduen_Kot_AnzahlHaufchen, _
                '   clsEnums.eEditDataField.IndiViduen_Nest_AnzahlLuecher, _
                '   clsEnums.eEditDataField.IndiViduen_Zahnspuren, _
                '   clsEnums.eEditDataField.IndiViduen_Zahnspuren_Anzahl, _
                '   clsEnums.eEditDataField.IndiViduen_Zahnspuren_AnzahlUnbestimmt, _
                '   clsEnums.eEditDataField.IndiViduen_Schraepfmarken, _
                '   clsEnums.eEditDataField.IndiViduen_Schraepfmarken_Anzahl, _
                '   clsEnums.eEditDataField.IndiViduen_Schraepfmarken_AnzahlUnbestimmt, _
                '   clsEnums.eEditDataField.IndiViduen_SonstigSpuren_Anzahl, _
                '   clsEnums.eEditDataField.IndiViduen_SonstigSpuren_AnzahlUnbestimmt, _
                '   clsEnums.eEditDataField.IndiViduen_Biber_Hoehle_Anzahl, _
                '   clsEnums.eEditDataField.IndiViduen_Biber_Hoehle_AnzahlUnbestimmt, _
                '   clsEnums.eEditDataField.IndiViduen_Biber_AstWerk_Anzahl, _
                '   clsEnums.eEditDataField.IndiViduen_Biber_AstWerk_AnzahlUnbestimmt, _
                '   clsEnums.eEditDataField.IndiViduen_Biber_Kanal_Anzahl, _
                '   clsEnums.eEditDataField.IndiViduen_Biber_Kanal_AnzahlUnbestimmt, _
                '   clsEnums.eEditDataField.IndiViduen_Biber_Rutsche_Anzahl, _
                '   clsEnums.eEditDataField.IndiViduen_Biber_Rutsche_AnzahlUnbestimmt, _
                '   clsEnums.eEditDataField.IndiViduen_Biber_LagerPlatz_Anzahl, _
                '   clsEnums.eEditDataField.IndiViduen_Biber_LagerPlatz_AnzahlUnbestimmt, _
                '   clsEnums.eEditDataField.IndiViduen_Biber_Damm_Anzahl, _
                '   clsEnums.eEditDataField.IndiViduen_Biber_Damm_AnzahlUnbestimmt, _
                '   clsEnums.eEditDataField.IndiViduen_Biber_Sonstig_Anzahl, _
                '   clsEnums.eEditDataField.IndiViduen_Biber_Sonstig_AnzahlUnbestimmt
                '     Me.txtEingabe_Wert.Value = ""
                '     Me.txtEingabe_Wert.Type = Eingabe.eType.Textbox
                    ' Digits only: no sign and no decimal separator can be typed, so only whole,
                    ' non-negative counts are possible.
                '     Me.txtEingabe_Wert.AllowedChars = "0123456789"

                ' Lengths, widths, heights and weights share one numeric input that allows a
                ' fractional part.
                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.IndiViduen_Kot_GesamtlaengeA, _
                '   clsEnums.eEditDataField.IndiViduen_Kot_GesamtlaengeB, _
                '   clsEnums.eEditDataField.IndiViduen_Kot_Breite, _
                '   clsEnums.eEditDataField.IndiViduen_Kot_Hoehe, _
                '   clsEnums.eEditDataField.IndiViduen_Fraß_Gewicht, _
                '   clsEnums.eEditDataField.IndiViduen_Fraß_Laenge_A_mm, _
                '   clsEnums.eEditDataField.IndiViduen_Fraß_Laenge_B_mm, _
                '   clsEnums.eEditDataField.IndiViduen_Fraß_Breite_mm
                '     Me.txtEingabe_Wert.Value = ""
                '     Me.txtEingabe_Wert.Type = Eingabe.eType.Textbox
                    ' The comma is the only separator allowed, with no dot and no minus sign. A
                    ' value typed with a dot, as GPS_Hoehe uses, cannot be entered here.
                '     Me.txtEingabe_Wert.AllowedChars = "0123456789,"

                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.GPS_DatumZeit
                '     Me.txtEingabe_Wert.Value = ""
                '     Me.txtEingabe_Wert.Type = Eingabe.eType.Textbox
                    ' Beyond digits, this set allows comma, dot, colon, space, X and Y. The
                    ' individual-level GPS field below allows only digits and dots.
                '     Me.txtEingabe_Wert.AllowedChars = "0123456789,.: XY"

                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.GPS_Hoehe
                '     Me.txtEingabe_Wert.Value = ""
                '     Me.txtEingabe_Wert.Type = Eingabe.eType.Textbox
                    ' Height takes a dot, not the comma used by the measurement fields.
                '     Me.txtEingabe_Wert.AllowedChars = "0123456789."

                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.IndiViduen_GPS_DatumZeit
                '     Me.txtEingabe_Wert.Value = ""
                '     Me.txtEingabe_Wert.Type = Eingabe.eType.Textbox
                    ' Narrower than GPS_DatumZeit above: digits and dots only.
                '     Me.txtEingabe_Wert.AllowedChars = "0123456789."

                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.PruefLinkURLTabelleId
                '     Me.txtEingabe_Wert.Value = ""
                '     Me.txtEingabe_Wert.Type = Eingabe.eType.Textbox
                    ' Digits and slash only; no letters or other URL characters can be typed.
                '     Me.txtEingabe_Wert.AllowedChars = "0123456789/"


                ' Method and sighting keys reuse the Arten dataset of the current category. They
                ' are filtered like the species list but bounded by SysMethodenGruppe, and they
                ' show Methode_User_Display.
                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.IndiViduen_Methode_Key, _
                '   clsEnums.eEditDataField.MethodeName, _
                '   clsEnums.eEditDataField.IndiViduen_Sicht_Key
                '     s_Sql_Select_1 = "Methode_User_Display"
                '     Application.NetObjects.ComboBoxDatasets.ID_Parent = 0
                    ' The bound depends on SysMethodenGruppe, and the add-in IN clause is joined
                    ' to it with AND, in the same way as for species.
                '     s_Sql_Select_Where_1 = "ID_Art < " & SysMethodenGruppe

                '     If ID_AddIn > 0 Then
                '         s_Where_IN_ID_Art = Get_ID_Art_Valid_In_SQL( _
                '           CType(ID_AddIn, clsEnums.eAddInType))

                        ' Same left-to-right comparison as in the species branch. Only a non-blank
                        ' ID list adds the IN clause, so an add-in without valid IDs leaves the
                        ' method list limited by SysMethodenGruppe alone.
                '         If s_Where_IN_ID_Art.Trim = "" = False Then
                '             s_Sql_Select_Where_1 = s_Sql_Select_Where_1 & _
                '               " AND ID_Art IN (" & s_Where_IN_ID_Art & ")"
                '         End If
                '     End If

                '     Value_Refresh.Clear()
                '     Value_Refresh.Add(s_Sql_Select_1)

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTable(Application.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(CType(ID_Kategorie, clsEnums.eKategorie)), False, ID_Kategorie, clsEnums.eAddInType.Unbekannt, s_Sql_Select_Where_1), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(Application.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(CType(ID_Kategorie, clsEnums.eKategorie))), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember(Application.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(CType(ID_Kategorie, clsEnums.eKategorie))), _
                '       Value_Refresh)

                    ' Same mismatch check as in the species branch. It puts Methode_User_Display
                    ' in place of the dataset's display member after AddDataTable and before
                    ' Refresh.
                '     If Me.txtFilterTextBox_Wert.DisplayMember = s_Sql_Select_1 = False Then
                '         Me.txtFilterTextBox_Wert.DisplayMember = s_Sql_Select_1
                '     End If

                '     Me.txtFilterTextBox_Wert.Refresh()
                    ' Method lists start at "0", like the species list.
                '     Me.txtFilterTextBox_Wert.Value = "0"


                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.IndiViduen_TageZeit_Key
                '     Value_Refresh.Clear()
                '     Value_Refresh.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdTageszeit))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.estdTageszeit, True, 0, clsEnums.eAddInType.Unbekannt), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdTageszeit), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.estdTageszeit), _
                '       Value_Refresh)
                '     Me.txtFilterTextBox_Wert.Refresh()
                '     Me.txtFilterTextBox_Wert.Value = clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)

                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.LagerungName
                '     Value_Refresh.Clear()
                '     Value_Refresh.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenLagerung))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenLagerung, True, 0, clsEnums.eAddInType.Unbekannt), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenLagerung), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenLagerung), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                '     Me.txtFilterTextBox_Wert.Value = clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)

                ' From here to VerschlussSicherungName the lists are built with ID_Kategorie. For
                ' fields that allow mixed categories this is 0.
                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.HeightName
                '     Value_Refresh.Clear()
                '     Value_Refresh.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.HeightName))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.HeightName, True, ID_Kategorie, clsEnums.eAddInType.Unbekannt), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.HeightName), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.HeightName), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                '     Me.txtFilterTextBox_Wert.Value = clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)

                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.LocationName
                '     Value_Refresh.Clear()
                '     Value_Refresh.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.LocationName))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.LocationName, True, ID_Kategorie, clsEnums.eAddInType.Unbekannt), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.LocationName), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.LocationName), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                '     Me.txtFilterTextBox_Wert.Value = clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)

                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.LocationTypeName
                '     Value_Refresh.Clear()
                '     Value_Refresh.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.LocationTypeName))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.LocationTypeName, True, ID_Kategorie, clsEnums.eAddInType.Unbekannt), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.LocationTypeName), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.LocationTypeName), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                '     Me.txtFilterTextBox_Wert.Value = clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)


                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.StatusAnzeigeName
                '     Value_Refresh.Clear()
                '     Value_Refresh.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.StatusAnzeigeName))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.StatusAnzeigeName, True, ID_Kategorie, clsEnums.eAddInType.Unbekannt), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.StatusAnzeigeName), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.StatusAnzeigeName), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                '     Me.txtFilterTextBox_Wert.Value = clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)


                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.VerschlussSicherungName
                '     Value_Refresh.Clear()
                '     Value_Refresh.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.VerschlussSicherungName))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.VerschlussSicherungName, True, ID_Kategorie, clsEnums.eAddInType.Unbekannt), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.VerschlussSicherungName), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.VerschlussSicherungName), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                '     Me.txtFilterTextBox_Wert.Value = clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)

                ' From here on, most lookups that depend on the add-in use
                ' StdDataTableFromIDsAddIn with AllowedIDsAddIn instead of a fixed MultiBase
                ' add-in.
                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.Lebensraum_Key, _
                '   clsEnums.eEditDataField.LebensraumName
                '     Value_Refresh.Clear()
                '     Value_Refresh.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.LebensraumName))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                    ' This call takes the whole add-in list, not ID_AddIn. The list is Nothing for
                    ' fields that allow mixed add-ins, and holds exactly one entry when the add-in
                    ' check passed without error.
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTableFromIDsAddIn( _
                '         clsComboBoxDatasets.eComboDatasetTyp.LebensraumName, _
                '         True, _
                '         ID_Kategorie, _
                '         AllowedIDsAddIn, _
                '         , _
                '         ""), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.LebensraumName), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.LebensraumName), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                    ' Habitat lists start at "0".
                '     Me.txtFilterTextBox_Wert.Value = "0"

                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.LebensraumNaeheName
                '     Value_Refresh.Clear()
                '     Value_Refresh.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdLebensraumNaehe))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.estdLebensraumNaehe, True, ID_Kategorie, clsEnums.eAddInType.Unbekannt), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdLebensraumNaehe), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.estdLebensraumNaehe), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                '     Me.txtFilterTextBox_Wert.Value = "0"

                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.LebensraumTypName
                '     Value_Refresh.Clear()
                '     Value_Refresh.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdLebensraumTypen))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.estdLebensraumTypen, True, ID_Kategorie, clsEnums.eAddInType.Unbekannt), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdLebensraumTypen), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.estdLebensraumTypen), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                '     Me.txtFilterTextBox_Wert.Value = "0"

                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.NutzungsBeschreibungName
                '     Value_Refresh.Clear()
                '     Value_Refresh.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.NutzungsBeschreibungName))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.NutzungsBeschreibungName, True, ID_Kategorie, clsEnums.eAddInType.Unbekannt), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.NutzungsBeschreibungName), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.NutzungsBeschreibungName), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                '     Me.txtFilterTextBox_Wert.Value = "0"

                ' Key and name of the sample type edit through the same list, so both write from
                ' one dataset.
                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.Probenart_Key, _
                '   clsEnums.eEditDataField.ProbenartName
                '     Value_Refresh.Clear()
                '     Value_Refresh.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Probenartname))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTableFromIDsAddIn( _
                '         clsComboBoxDatasets.eComboDatasetTyp.Probenartname, _
                '         True, _
                '         ID_Kategorie, _
                '         AllowedIDsAddIn, _
                '         , _
                '         ""), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Probenartname), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Probenartname), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                '     Me.txtFilterTextBox_Wert.Value = "0"

                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.Einsatzort_Key, _
                '   clsEnums.eEditDataField.Einsatzort_Name
                '     Value_Refresh.Clear()
                '     Value_Refresh.Add( _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Einsatzortname))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTableFromIDsAddIn( _
                '         clsComboBoxDatasets.eComboDatasetTyp.Einsatzortname, _
                '         True, _
                '         ID_Kategorie, _
                '         AllowedIDsAddIn, _
                '         , _
                '         ""), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Einsatzortname), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Einsatzortname), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                '     Me.txtFilterTextBox_Wert.Value = "0"

                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.Probengrund_Key, _
                '   clsEnums.eEditDataField.Probengrund_Name
                '     Value_Refresh.Clear()
                '     Value_Refresh.Add( _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Probengrundname))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTableFromIDsAddIn( _
                '         clsComboBoxDatasets.eComboDatasetTyp.Probengrundname, _
                '         True, _
                '         ID_Kategorie, _
                '         AllowedIDsAddIn, _
                '         , _
                '         ""), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Probengrundname), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Probengrundname), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                '     Me.txtFilterTextBox_Wert.Value = "0"

                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.Probenmaterial_Key, _
                '   clsEnums.eEditDataField.Probenmaterial_Name
                '     Value_Refresh.Clear()
                '     Value_Refresh.Add( _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Probenmaterialname))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTableFromIDsAddIn( _
                '         clsComboBoxDatasets.eComboDatasetTyp.Probenmaterialname, _
                '         True, _
                '         ID_Kategorie, _
                '         AllowedIDsAddIn, _
                '         , _
                '         ""), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Probenmaterialname), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Probenmaterialname), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                '     Me.txtFilterTextBox_Wert.Value = "0"

                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.Probentraeger_Key, _
                '   clsEnums.eEditDataField.Probentraeger_Name
                '     Value_Refresh.Clear()
                '     Value_Refresh.Add( _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Probentraegername))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTableFromIDsAddIn( _
                '         clsComboBoxDatasets.eComboDatasetTyp.Probentraegername, _
                '         True, _
                '         ID_Kategorie, _
                '         AllowedIDsAddIn, _
                '         , _
                '         ""), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Probentraegername), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Probentraegername), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                '     Me.txtFilterTextBox_Wert.Value = "0"

                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.Wuchsort_Key, _
                '   clsEnums.eEditDataField.WuchsortName
                '     Value_Refresh.Clear()
                '     Value_Refresh.Add( _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdPflanzenWuchsort))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTableFromIDsAddIn( _
                '         clsComboBoxDatasets.eComboDatasetTyp.estdPflanzenWuchsort, _
                '         True, _
                '         ID_Kategorie, _
                '         AllowedIDsAddIn, _
                '         , _
                '         ""), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdPflanzenWuchsort), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.estdPflanzenWuchsort), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                '     Me.txtFilterTextBox_Wert.Value = "0"

                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.Entfernung_Key, _
                '   clsEnums.eEditDataField.EntfernungName
                '     Value_Refresh.Clear()
                '     Value_Refresh.Add( _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdPflanzOEntf))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTableFromIDsAddIn( _
                '         clsComboBoxDatasets.eComboDatasetTyp.estdPflanzOEntf, _
                '         True, _
                '         ID_Kategorie, _
                '         AllowedIDsAddIn, _
                '         , _
                '         ""), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdPflanzOEntf), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.estdPflanzOEntf), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                '     Me.txtFilterTextBox_Wert.Value = "0"

                ' Usage kind: key and name share NutzungArtName and are restricted by the add-in
                ' list.
                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.NutzungA_Key, _
                '   clsEnums.eEditDataField.NutzungAName
                '     Value_Refresh.Clear()
                '     Value_Refresh.Add( _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.NutzungArtName))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTableFromIDsAddIn( _
                '         clsComboBoxDatasets.eComboDatasetTyp.NutzungArtName, _
                '         True, _
                '         ID_Kategorie, _
                '         AllowedIDsAddIn, _
                '         , _
                '         ""), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.NutzungArtName), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.NutzungArtName), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                '     Me.txtFilterTextBox_Wert.Value = "0"

                ' Same add-in-restricted pattern as above, but this branch starts with an empty
                ' value instead of "0".
                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.NutzungT_Key, _
                '   clsEnums.eEditDataField.NutzungTName
                '     Value_Refresh.Clear()
                '     Value_Refresh.Add( _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdKategorieNutzung))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTableFromIDsAddIn( _
                '         clsComboBoxDatasets.eComboDatasetTyp.estdKategorieNutzung, _
                '         True, _
                '         ID_Kategorie, _
                '         AllowedIDsAddIn, _
                '         , _
                '         ""), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdKategorieNutzung), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.estdKategorieNutzung), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                    ' "" rather than "0": this is the only lookup branch that starts with an empty
                    ' value.
                '     Me.txtFilterTextBox_Wert.Value = ""


                ' Three status keys share the usage-status list. StdDataTable receives the
                ' category but not the add-in list, so this list is not narrowed by add-in.
                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.Status_Lebensraum_Key,
                '   clsEnums.eEditDataField.StatusName,
                '   clsEnums.eEditDataField.Status_Medium_Key
                '     Value_Refresh.Clear()
                '     Value_Refresh.Add( _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.NutzungsStatusName))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTable( _
                '         clsComboBoxDatasets.eComboDatasetTyp.NutzungsStatusName, True, ID_Kategorie, clsEnums.eAddInType.Unbekannt), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember( _
                '         clsComboBoxDatasets.eComboDatasetTyp.NutzungsStatusName), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember( _
                '         clsComboBoxDatasets.eComboDatasetTyp.NutzungsStatusName), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                '     Me.txtFilterTextBox_Wert.Value = "0"

                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.Haefugkeit_Key, _
                '   clsEnums.eEditDataField.HaefugkeitName
                '     Value_Refresh.Clear()
                '     Value_Refresh.Add( _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdHaefigkeitPflanzArt))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTableFromIDsAddIn( _
                '         clsComboBoxDatasets.eComboDatasetTyp.estdHaefigkeitPflanzArt, _
                '         True, _
                '         ID_Kategorie, _
                '         AllowedIDsAddIn, _
                '         , _
                '         ""), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdHaefigkeitPflanzArt), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.estdHaefigkeitPflanzArt), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                '     Me.txtFilterTextBox_Wert.Value = "0"

                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.AnnImmissionOrganismusName
                '     Value_Refresh.Clear()
                '     Value_Refresh.Add( _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.AnnImmissionOrganismusName))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTableFromIDsAddIn( _
                '         clsComboBoxDatasets.eComboDatasetTyp.AnnImmissionOrganismusName, _
                '         True, _
                '         ID_Kategorie, _
                '         AllowedIDsAddIn, _
                '         , _
                '         ""), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.AnnImmissionOrganismusName), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.AnnImmissionOrganismusName), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                '     Me.txtFilterTextBox_Wert.Value = "0"

                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.AnnEindringungsweg_Key, _
                '   clsEnums.eEditDataField.AnnEindringungswegName
                '     Value_Refresh.Clear()
                '     Value_Refresh.Add( _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.AnnEindringungswegName))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTableFromIDsAddIn( _
                '         clsComboBoxDatasets.eComboDatasetTyp.AnnEindringungswegName, _
                '         True, _
                '         ID_Kategorie, _
                '         AllowedIDsAddIn, _
                '         , _
                '         ""), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.AnnEindringungswegName), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.AnnEindringungswegName), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                '     Me.txtFilterTextBox_Wert.Value = "0"

                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.AnnEintragsartName
                '     Value_Refresh.Clear()
                '     Value_Refresh.Add( _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.AnnEintragsartName))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTableFromIDsAddIn( _
                '         clsComboBoxDatasets.eComboDatasetTyp.AnnEintragsartName, _
                '         True, _
                '         ID_Kategorie, _
                '         AllowedIDsAddIn, _
                '         , _
                '         ""), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.AnnEintragsartName), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.AnnEintragsartName), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                '     Me.txtFilterTextBox_Wert.Value = "0"

                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.AnnSchaedlingsName
                '     Value_Refresh.Clear()
                '     Value_Refresh.Add( _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.AnnSchaedlingsName))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTableFromIDsAddIn( _
                '         clsComboBoxDatasets.eComboDatasetTyp.AnnSchaedlingsName, _
                '         True, _
                '         ID_Kategorie, _
                '         AllowedIDsAddIn, _
                '         , _
                '         ""), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.AnnSchaedlingsName), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.AnnSchaedlingsName), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                '     Me.txtFilterTextBox_Wert.Value = "0"

                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.TIN_Schaden_Key, _
                '   clsEnums.eEditDataField.Schadensbildname
                '     Value_Refresh.Clear()
                '     Value_Refresh.Add( _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.ann_schadensbildname))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTableFromIDsAddIn( _
                '         clsComboBoxDatasets.eComboDatasetTyp.ann_schadensbildname, _
                '         True, _
                '         ID_Kategorie, _
                '         AllowedIDsAddIn, _
                '         , _
                '         ""), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.ann_schadensbildname), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.ann_schadensbildname), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                '     Me.txtFilterTextBox_Wert.Value = "0"

                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.TIN_Untersuchungsauftrag_Key, _
                '   clsEnums.eEditDataField.UntersuchungsauftragName
                '     Value_Refresh.Clear()
                '     Value_Refresh.Add( _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.TINUntersuchungsauftragName))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTableFromIDsAddIn( _
                '         clsComboBoxDatasets.eComboDatasetTyp.TINUntersuchungsauftragName, _
                '         True, _
                '         ID_Kategorie, _
                '         AllowedIDsAddIn, _
                '         , _
                '         ""), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.TINUntersuchungsauftragName), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.TINUntersuchungsauftragName), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                '     Me.txtFilterTextBox_Wert.Value = "0"

                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.TIN_Untersuchungsmittel_Key, _
                '   clsEnums.eEditDataField.UntersuchungsmittelName
                '     Value_Refresh.Clear()
                '     Value_Refresh.Add( _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.TINUntersuchungsmittelName))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTableFromIDsAddIn( _
                '         clsComboBoxDatasets.eComboDatasetTyp.TINUntersuchungsmittelName, _
                '         True, _
                '         ID_Kategorie, _
                '         AllowedIDsAddIn, _
                '         , _
                '         ""), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.TINUntersuchungsmittelName), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.TINUntersuchungsmittelName), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                '     Me.txtFilterTextBox_Wert.Value = "0"

                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.TIN_Nutzungsart_Key, _
                '   clsEnums.eEditDataField.TIN_NutzungsartName
                '     Value_Refresh.Clear()
                '     Value_Refresh.Add( _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.TinNutzungsartName))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTableFromIDsAddIn( _
                '         clsComboBoxDatasets.eComboDatasetTyp.TinNutzungsartName, _
                '         True, _
                '         ID_Kategorie, _
                '         AllowedIDsAddIn, _
                '         , _
                '         ""), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.TinNutzungsartName), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.TinNutzungsartName), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                '     Me.txtFilterTextBox_Wert.Value = "0"

                ' Biotope names and annotation free text share the general input box and are the
                ' only fields limited to 255 characters.
                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.BiotopNames, _
                '   clsEnums.eEditDataField.Anmerkung_Freitext
                '     Me.txtEingabe_Wert.Value = ""
                '     Me.txtEingabe_Wert.Type = Eingabe.eType.Textbox
                '     Me.txtEingabe_Wert.AllowedChars = ""
                    ' MaxLength is set only in this branch. Other branches that use
                    ' txtEingabe_Wert leave it unchanged, so if FillValues runs again on the same
                    ' dialog, the limit stays at 255.
                '     Me.txtEingabe_Wert.MaxLength = 255

                ' Remark free text uses its own box, txtEingabeBemerkung_Wert, unlike the table
                ' remark field, which uses txtEingabe_Wert.
                Case clsEnums.eEditDataField.Bemerkung
                    Me.txtEingabeBemerkung_Wert.Value = ""
                    Me.txtEingabeBemerkung_Wert.Type = Eingabe.eType.Textbox
                    Me.txtEingabeBemerkung_Wert.AllowedChars = ""


                ' The individual-data sex list uses estdIndiDatenGeschlecht, without category, and
                ' starts at UnbekannteInformation.
                ' set aside: field not in this version's eEditDataField (sex is handled above)
                ' Case clsEnums.eEditDataField.IndiViduen_Geschlecht_Key, clsEnums.eEditDataField.GeschlechtName
                '     Value_Refresh.Clear()
                '     Value_Refresh.Add( _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenGeschlecht))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTable( _
                '         clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenGeschlecht, True, 0, clsEnums.eAddInType.Unbekannt), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenGeschlecht), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenGeschlecht), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                    ' From here on, the individual-data lists start at UnbekannteInformation
                    ' instead of "0" or an empty GUID.
                '     Me.txtFilterTextBox_Wert.Value = UnbekannteInformation

                ' Subspecies mark and the left and right colour marks offer the same choice list.
                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.IndiViduen_MarkiertUnterart_Key, _
                '   clsEnums.eEditDataField.IndiViduen_MarkiertFarbeLinks_Key, _
                '   clsEnums.eEditDataField.IndiViduen_MarkiertFarbeRechts_Key
                '     Value_Refresh.Clear()
                '     Value_Refresh.Add( _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenMarkiert_FarbeMarkiert))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTable( _
                '         clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenMarkiert_FarbeMarkiert, True, 0, clsEnums.eAddInType.Unbekannt), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenMarkiert_FarbeMarkiert), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenMarkiert_FarbeMarkiert), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                '     Me.txtFilterTextBox_Wert.Value = UnbekannteInformation


                ' Four different individual keys edit through the closure list, so all four offer
                ' the same choices. This list also gets ID_Kategorie, where the neighbouring
                ' individual-data lists pass 0.
                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.IndiViduen_Barcode_Bezeichnung, _
                '   clsEnums.eEditDataField.IndiViduen_SpezielleArt_Key, _
                '   clsEnums.eEditDataField.IndiViduen_VerschlussSicherung_Key, _
                '   clsEnums.eEditDataField.IndiViduen_Status_Key
                '     Value_Refresh.Clear()
                '     Value_Refresh.Add( _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenVerschlussSicherung))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                    ' ID_Kategorie is 0 here when the field allows mixed categories. The start
                    ' value is "0", not UnbekannteInformation.
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTable( _
                '         clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenVerschlussSicherung, True, ID_Kategorie, clsEnums.eAddInType.Unbekannt), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember( _
                '         clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenVerschlussSicherung), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember( _
                '         clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenVerschlussSicherung), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                '     Me.txtFilterTextBox_Wert.Value = "0"

                ' Closed, cover and position of the nest all use the nest-position list.
                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.IndiViduen_Nest_Geschlossen_Key, _
                '   clsEnums.eEditDataField.IndiViduen_Nest_Deckung_Key, _
                '   clsEnums.eEditDataField.IndiViduen_Nest_Lage_Key
                '     Value_Refresh.Clear()
                '     Value_Refresh.Add( _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenNest_Lage))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTable( _
                '         clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenNest_Lage, True, 0, clsEnums.eAddInType.Unbekannt), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenNest_Lage), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenNest_Lage), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                '     Me.txtFilterTextBox_Wert.Value = UnbekannteInformation

                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.IndiViduen_Losung_Farbe_Frisch_Key
                '     Value_Refresh.Clear()
                '     Value_Refresh.Add( _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenLosung_Farbe))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTable( _
                '         clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenLosung_Farbe, True, 0, clsEnums.eAddInType.Unbekannt), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenLosung_Farbe), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenLosung_Farbe), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                '     Me.txtFilterTextBox_Wert.Value = UnbekannteInformation

                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.IndiViduen_Losung_Konsistenz_Key, _
                '   clsEnums.eEditDataField.IndiViduen_Losung_Form_Key
                '     Value_Refresh.Clear()
                '     Value_Refresh.Add( _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenLosung_Konsistenz))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTable( _
                '         clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenLosung_Konsistenz, True, 0, clsEnums.eAddInType.Unbekannt), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenLosung_Konsistenz), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenLosung_Konsistenz), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                '     Me.txtFilterTextBox_Wert.Value = UnbekannteInformation

                ' Both catalogue keys use the catalogue-sex list, restricted by category and
                ' add-in list.
                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.IndiViduen_KatalogHal_Key, _
                '   clsEnums.eEditDataField.IndiViduen_KatalogSex_Key
                '     Value_Refresh.Clear()
                '     Value_Refresh.Add( _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenKatalogSex))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTableFromIDsAddIn( _
                '         clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenKatalogSex, _
                '         True, _
                '         ID_Kategorie, _
                '         AllowedIDsAddIn, _
                '         , _
                '         ""), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenKatalogSex), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenKatalogSex), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                '     Me.txtFilterTextBox_Wert.Value = UnbekannteInformation

                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.IndiViduen_Maus_HausGartenName
                '     Value_Refresh.Clear()
                '     Value_Refresh.Add( _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenMaus_HausGarten))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTableFromIDsAddIn( _
                '         clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenMaus_HausGarten, _
                '         True, _
                '         ID_Kategorie, _
                '         AllowedIDsAddIn, _
                '         , _
                '         ""), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenMaus_HausGarten), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenMaus_HausGarten), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                '     Me.txtFilterTextBox_Wert.Value = UnbekannteInformation

                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.IndiViduen_FarbKlassen_Key
                '     Value_Refresh.Clear()
                '     Value_Refresh.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenWiederfindung_MarkierungKl_Gr))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTable( _
                '         clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenWiederfindung_MarkierungKl_Gr, True, 0, clsEnums.eAddInType.Unbekannt), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenWiederfindung_MarkierungKl_Gr), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenWiederfindung_MarkierungKl_Gr), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                '     Me.txtFilterTextBox_Wert.Value = UnbekannteInformation


                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.IndiViduen_Biber_Sonstig_Text
                '     Value_Refresh.Clear()
                '     Value_Refresh.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenBiber_Sonstiges))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTableFromIDsAddIn( _
                '         clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenBiber_Sonstiges, _
                '         True, _
                '         ID_Kategorie, _
                '         AllowedIDsAddIn, _
                '         , _
                '         ""), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenBiber_Sonstiges), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenBiber_Sonstiges), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                '     Me.txtFilterTextBox_Wert.Value = UnbekannteInformation

                ' The beaver measurements are picked from the estdBiberMaesse list and are not
                ' typed as numbers, unlike the droppings and feeding measurements above.
                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.IndiViduen_Biber_Maße_Breite_mm, _
                '   clsEnums.eEditDataField.IndiViduen_Biber_Maße_Laenge_mm, _
                '   clsEnums.eEditDataField.IndiViduen_Biber_Hinterfuß_Laenge_mm, _
                '   clsEnums.eEditDataField.IndiViduen_Biber_Gewicht_g
                '     Value_Refresh.Clear()
                '     Value_Refresh.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdBiberMaesse))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.estdBiberMaesse, True, 0, clsEnums.eAddInType.Unbekannt), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdBiberMaesse), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.estdBiberMaesse), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                '     Me.txtFilterTextBox_Wert.Value = UnbekannteInformation

                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.IndiViduen_Biber_AnzahlBiber_Key
                '     Value_Refresh.Clear()
                '     Value_Refresh.Add( _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenBiber_AnzahlBiber))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTable( _
                '         clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenBiber_AnzahlBiber, True, 0, clsEnums.eAddInType.Unbekannt), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenBiber_AnzahlBiber), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenBiber_AnzahlBiber), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                '     Me.txtFilterTextBox_Wert.Value = UnbekannteInformation

                ' set aside: field not in this version's eEditDataField
                ' Case clsEnums.eEditDataField.IndiViduen_Biber_AnzahlGroesseFamilie_Key
                '     Value_Refresh.Clear()
                '     Value_Refresh.Add( _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenBiber_AnzahlGroesseFamilie))

                '     Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                '     Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                '     Me.txtFilterTextBox_Wert.AddDataTable( _
                '       Application.NetObjects.ComboBoxDatasets.StdDataTable( _
                '         clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenBiber_AnzahlGroesseFamilie, True, 0, clsEnums.eAddInType.Unbekannt), _
                '       Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenBiber_AnzahlGroesseFamilie), _
                '       Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.estdIndiDatenBiber_AnzahlGroesseFamilie), _
                '       Value_Refresh)

                '     Me.txtFilterTextBox_Wert.Refresh()
                '     Me.txtFilterTextBox_Wert.Value = UnbekannteInformation

                ' A reference field picks from the list of its values (FieldList), of all categories; it
                ' starts empty, so Start without a pick asks "Feldwerte löschen?".
                Case Else
                    If FieldList <> 0 Then
                        Value_Refresh.Clear()
                        Value_Refresh.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(FieldList))

                        Me.txtFilterTextBox_Wert.Type = FilterTextBox.eType.DropDownList
                        Me.txtFilterTextBox_Wert.OwnerForm = Me.ParentForm
                        Me.txtFilterTextBox_Wert.AddDataTable( _
                          Application.NetObjects.ComboBoxDatasets.StdDataTable(FieldList, True, 0, clsEnums.eAddInType.Unbekannt), _
                          Application.NetObjects.ComboBoxDatasets.DisplayMember(FieldList), _
                          Application.NetObjects.ComboBoxDatasets.ValueMember(FieldList), _
                          Value_Refresh)
                        Me.txtFilterTextBox_Wert.Refresh()
                        Me.txtFilterTextBox_Wert.Value = ""
                    End If
            End Select

            ' Mirrors the early exit after RefreshDesign: layout, wait cursor and cursor are
            ' restored, and DoEvents lets the restored cursor be drawn at once.
            Me.ResumeLayout(True)
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()

        End Sub


    End Class
End Namespace
