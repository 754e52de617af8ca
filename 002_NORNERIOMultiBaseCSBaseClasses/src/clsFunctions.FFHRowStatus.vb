' Provides helper routines for place hierarchies, species display texts, grid combo-box cells and
' the completeness status of FFH rating rows. Most routines depend only on their arguments; only
' CanBeParent uses the application object, which it passes on to GetAllParentsOrte. For FFH rows,
' each public entry point takes a DataRow or DataGridViewRow and reads its columns, using NZ to
' replace nulls with defaults. It then normalises the value text by turning -1 sentinels, units,
' percent signs and the no-selection placeholder into a bare or empty value. It hands these values
' to GetFFHRowStatusIsFilledInt or GetFFHRowStatusMsgInt, and the message routines return "OK"
' whenever the row already counts as filled.
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components

Partial Public Class clsFunctions

#Region "Ort"

    ''' <summary>
    ''' Gibt an, ob sGUID_Ort_Parent_New als Parent - Ort eingetragen und verwendet werden kann.
    ''' </summary>
    ''' <param name="Application">Die Anwendung (als clsApplication umgewandelt).</param>
    ''' <param name="sGUID_Ort">Die ID des Orts.</param>
    ''' <param name="sGUID_Ort_Parent_New">Die ID des neuen Parent-Orts.</param>
    ''' <param name="sGUID_Ort_Parant_Old">Die ID des aktuellen Parent-Orts.</param>
    ''' <returns>True, wenn sGUID_Ort_Parent_New als Parent - Ort drin sein kann, ansonsten False.</returns>
    Public Function CanBeParent(ByVal Application As clsApplication, ByVal sGUID_Ort As String, ByVal sGUID_Ort_Parent_New As String, Optional ByVal sGUID_Ort_Parant_Old As String = "") As Boolean
        ' The checks are ordered so that a new record (empty place ID) is accepted before any
        ' other rule is applied. After that, a cleared parent is refused before any comparison is
        ' made. All IDs are passed through FormatGUID_Std before being compared, so differences in
        ' spelling or braces do not matter.
        If GUID_Empty(sGUID_Ort) Then
            'Bei Neuanlage
            Return True
        ElseIf GUID_Empty(sGUID_Ort_Parent_New) Then
            'Verhindern, dass bei einer Änderung das Parent-Objekt gelöscht werden kann.
            Return False
        ElseIf FormatGUID_Std(sGUID_Ort_Parent_New) = FormatGUID_Std(sGUID_Ort_Parant_Old) Then
            ' Keeping the current parent is accepted without calling GetAllParentsOrte, so saving
            ' a record whose parent has not changed does not run the lookup.
            Return True
        ElseIf FormatGUID_Std(sGUID_Ort_Parent_New) = FormatGUID_Std(sGUID_Ort) Then
            ' A place can never be entered as its own parent.
            Return False
        ElseIf FormatGUID_Std(sGUID_Ort_Parent_New) = FormatGUID_Std("{3BA755D0-0754-4F89-8458-2D0D1FB8636C}") Then
            'root
            Return False
        Else
            ' GetAllParentsOrte is called with the formatted ID of the proposed parent, and its
            ' result is treated as one string. If that string holds this place's own ID, the
            ' proposed parent sits below this place, and the move is refused.
            Dim s As String = GetAllParentsOrte(FormatGUID_Std(sGUID_Ort_Parent_New), Application)
            ' This is a plain substring search, so the formatted ID only has to appear somewhere
            ' in the returned text.
            If s.Contains(FormatGUID_Std(sGUID_Ort)) Then
                Return False
            End If

            ' Reached only when the new parent is non-empty, differs from the old parent and from
            ' the place itself, is not the fixed ID checked above, and does not contain the
            ' place's ID in its parent text.
            Return True
        End If
    End Function
#End Region

#Region "Art"
    ''' <summary>
    ''' Gibt den Anzeigewert von einem Art-Eintrag bei Vorkommen und in Kopfdaten.
    ''' </summary>
    ''' <param name="Art_Deutsch">Art_Deutsch.</param>
    ''' <param name="Art_Wissenschaftlich">Art_Wissenschaftlich.</param>
    ''' <param name="Autor">Autor.</param>
    ''' <returns>Der Anzeigewert von einem Art-Eintrag bei Vorkommen und in Kopfdaten.</returns>
    Public Function GetArtDisplayText(ByVal Art_Deutsch As String, ByVal Art_Wissenschaftlich As String, ByVal Autor As String) As String
        ' The display text is built as the scientific name, then the author, then " / " and the
        ' German name. For example, Wissenschaftlich "Bufo bufo", Autor "L." and Deutsch
        ' "Erdkröte" give "Bufo bufo L. / Erdkröte". All three arguments must be non-Nothing
        ' strings because .Trim is called on each of them.
        Dim sRet As String = ""

        If Art_Wissenschaftlich.Trim <> "" Then
            sRet = Art_Wissenschaftlich.Trim
        End If

        ' The author is appended only after a scientific name, so with no scientific name the
        ' author is dropped completely.
        If Autor.Trim <> "" Then
            If sRet.Trim <> "" Then
                sRet &= " " & Autor.Trim
            End If
        End If

        ' A German name equal to the scientific name is skipped so the same text is not shown
        ' twice. If there is no scientific name, the German name alone becomes the result, for
        ' example "Erdkröte".
        If Art_Deutsch.Trim <> "" And (Art_Deutsch.Trim <> Art_Wissenschaftlich.Trim) Then
            If sRet.Trim = "" Then
                sRet = Art_Deutsch.Trim
            Else
                sRet &= " / " & Art_Deutsch.Trim
            End If
        End If

        Return sRet
    End Function
#End Region

#Region "FNP/BPLAN"

#Region "Grid"
    ''' <summary>
    ''' Builds a stand-alone editable combo-box cell whose options are the empty entry, A, and
    ''' optionally B and C. The cell is returned with the given value already set.
    ''' </summary>
    Private Function GetDataGridViewComboBoxCell(ByVal Wert_A As String, ByVal Wert_B As String, ByVal Wert_C As String, ByVal Wert_Empty As String, ByVal SelectedWert As String, ByVal IsExcludeB As Boolean, ByVal IsExcludeC As Boolean) As DataGridViewComboBoxCell
        Dim oNew As New DataGridViewComboBoxCell

        ' The empty entry is always the first item, followed by A. B and C are added in that order
        ' only when they are not excluded, so an excluded option cannot be chosen from the list.
        oNew.Items.Add(Wert_Empty)
        oNew.Items.Add(Wert_A)
        If IsExcludeB = False Then
            oNew.Items.Add(Wert_B)
        End If
        If IsExcludeC = False Then
            oNew.Items.Add(Wert_C)
        End If
        ' SelectedWert is assigned as given and is not checked against the added items, so callers
        ' should pass one of the options.
        oNew.Value = SelectedWert
        oNew.ReadOnly = False

        Return oNew
    End Function
#End Region

#End Region

#Region "FFH"
    ''' <summary>
    ''' Parses a free-text list of required IDs into unique integers. Brackets and spaces are
    ''' removed, and commas and pipes are treated as semicolons. For example, "[3, 5|5,x]" becomes
    ''' "3;5;5;x" and yields {3, 5}. The argument must not be Nothing, which is why callers pass
    ''' NZ-defaulted strings.
    ''' </summary>
    Public Function GetIDs_Required(ByVal IDs_Required As String) As List(Of Integer)
        Dim oRet As New List(Of Integer)

        ' Blank or whitespace-only input returns an empty list rather than Nothing.
        If IDs_Required.Trim = "" Then
            Return oRet
        End If

        IDs_Required = IDs_Required.Replace("[", "").Trim
        IDs_Required = IDs_Required.Replace("]", "").Trim
        IDs_Required = IDs_Required.Replace(" ", "").Trim
        IDs_Required = IDs_Required.Replace(",", ";").Trim
        IDs_Required = IDs_Required.Replace("|", ";").Trim

        Dim sIDs_Required() As String = IDs_Required.Split(";"c)

        For Each s As String In sIDs_Required
            ' Empty parts, such as those left by doubled separators like ";;", are skipped.
            If s.Trim() = "" Then
                Continue For
            ElseIf IsNumber(s.Trim) = False Then
                Continue For
            ElseIf oRet.Contains(CInt(s.Trim)) Then
                Continue For
            Else
                oRet.Add(CInt(s.Trim))
            End If
        Next

        Return oRet
    End Function

    ''' <summary>
    ''' Builds the status message for a row read from a DataTable. A row that already counts as
    ''' filled returns "OK". Otherwise the values are collected and normalised, and the message is
    ''' produced by GetFFHRowStatusMsgInt.
    ''' </summary>
    Public Function GetFFHRowStatusMsg(ByVal oRow As DataRow, ByVal IDs_KBS_Filled As List(Of Integer)) As String
        If GetFFHRowStatusIsFilled(oRow) = True Then
            Return "OK"
        Else
            ' Tables without a Wert_String column use the grid-style column names (Wert_Grid,
            ' Bemerkung_Grid and so on), so they are read by GetFFHRowStatusMsgExt instead.
            If oRow.Table.Columns.Contains("Wert_String") = False Then
                'Speziallfall: Historische Maßnahmen
                Return GetFFHRowStatusMsgExt(oRow, IDs_KBS_Filled)
            End If

            ' Every column is read through NZ, so null fields become "" or 0. Reading a column
            ' that does not exist still throws, so the table must have all of these columns.
            Dim sIDs_Required As String = NZ(oRow.Item("IDs_Required"), "")
            Dim IDs_Required As List(Of Integer) = GetIDs_Required(sIDs_Required)
            Dim ID_KBS As Integer = NZ(oRow.Item("ID_KBS"), 0)
            Dim eDataType As eFFHDataType = CInt(NZ(oRow.Item("ID_DataType"), 0))
            Dim sWert_String As String = NZ(oRow.Item("Wert_String"), "").ToString.Trim
            ' Null numeric values default to -1, and the Select below turns a -1 into an empty
            ' value text. This means a stored value of exactly -1 is also treated as "no value".
            Dim dWert_Double As Double = CDbl(NZ(oRow.Item("Wert_Double"), -1))
            Dim iWert_Long As Integer = CInt(NZ(oRow.Item("Wert_Long"), -1))
            ' In this table layout, the remark is read from the column named Wert.
            Dim sBemerkung As String = NZ(oRow.Item("Wert"), "").ToString.Trim
            Dim iBewertung As Integer = CInt(NZ(oRow.Item("Bewertung"), 0))
            Dim iBewertung_Gutachterlich As Integer = CInt(NZ(oRow.Item("Bewertung_Gutachterlich"), 0))
            Dim sGutachterlich_Begruendung As String = CStr(NZ(oRow.Item("Gutachterlich_Begruendung"), ""))
            ' A null Flag_Begruendung becomes CBool(0), which is False, so no justification remark
            ' is demanded.
            Dim bFlag_Begruendung As Boolean = CBool(NZ(oRow.Item("Flag_Begruendung"), 0))

            ' For numeric data types, the value text is rebuilt from the typed column instead of
            ' Wert_String. For example, Wert_Long null becomes -1 and then "", while Wert_Double
            ' 12.5 becomes CStr(12.5). Types not listed here, such as the text types, keep the
            ' trimmed Wert_String.
            Select Case eDataType
                Case eFFHDataType.DT_Double, eFFHDataType.DT_Prozent, eFFHDataType.DT_Double_ohne_Bewertung, eFFHDataType.DT_Prozent_ohne_Bewertung, eFFHDataType.DT_Double_Wert_Optional, eFFHDataType.DT_Prozent_Wert_Optional
                    sWert_String = CStr(dWert_Double)

                    If sWert_String.Trim = "-1" Then
                        sWert_String = ""
                    End If
                Case eFFHDataType.DT_Integer, eFFHDataType.DT_Integer_ohne_Bewertung, eFFHDataType.DT_Integer_Wert_Optional
                    sWert_String = CStr(iWert_Long)

                    If sWert_String.Trim = "-1" Then
                        sWert_String = ""
                    End If
                Case eFFHDataType.DT_Zusatzinfo_Double, eFFHDataType.DT_Zusatzinfo_Double_UG, eFFHDataType.DT_Zusatzinfo_Double_TG, eFFHDataType.DT_Zusatzinfo_Prozent, eFFHDataType.DT_Zusatzinfo_Prozent_UG, eFFHDataType.DT_Zusatzinfo_Prozent_TG
                    sWert_String = CStr(dWert_Double)

                    If sWert_String.Trim = "-1" Then
                        sWert_String = ""
                    End If
                Case eFFHDataType.DT_Zusatzinfo_Integer, eFFHDataType.DT_Zusatzinfo_Integer_UG, eFFHDataType.DT_Zusatzinfo_Integer_TG
                    sWert_String = CStr(iWert_Long)

                    If sWert_String.Trim = "-1" Then
                        sWert_String = ""
                    End If
            End Select

            Return GetFFHRowStatusMsgInt(IDs_KBS_Filled, IDs_Required, ID_KBS, eDataType, sWert_String, sBemerkung, iBewertung, iBewertung_Gutachterlich, sGutachterlich_Begruendung, bFlag_Begruendung)
        End If
    End Function

    ''' <summary>
    ''' Grid variant of the status message. It reads the *_Grid display columns, whose value text
    ''' can contain the placeholder, the unit and a percent sign, and it strips these before calling
    ''' GetFFHRowStatusMsgInt.
    ''' </summary>
    Public Function GetFFHRowStatusMsg(ByVal oRow As DataGridViewRow, ByVal IDs_KBS_Filled As List(Of Integer)) As String
        If GetFFHRowStatusIsFilled(oRow) = True Then
            Return "OK"
        Else
            Dim sIDs_Required As String = CStr(NZ(oRow.Cells("IDs_Required").Value, ""))
            Dim IDs_Required As List(Of Integer) = GetIDs_Required(sIDs_Required)
            Dim iBewertung As Integer = CInt(NZ(oRow.Cells("Bewertung_Grid").Value, 0))
            Dim iBewertung_Gutachterlich As Integer = CInt(NZ(oRow.Cells("Bewertung_Gutachterlich_Grid").Value, 0))
            Dim ID_KBS As Integer = CInt(NZ(oRow.Cells("ID_KBS").Value, 0))
            Dim eDataType As eFFHDataType = CInt(NZ(oRow.Cells("ID_DataType").Value, 0))
            Dim bFlag_Begruendung As Boolean = CBool(NZ(oRow.Cells("Flag_Begruendung").Value, 0))

            ' The "- keine Auswahl -" placeholder is removed so an unselected list value counts as
            ' empty.
            Dim sWert_String As String = NZ(oRow.Cells("Wert_Grid").Value, "").ToString.Trim.Replace("- keine Auswahl -", "")
            Dim sBemerkung As String = NZ(oRow.Cells("Bemerkung_Grid").Value, "").ToString.Trim
            Dim sGutachterlich_Begruendung As String = NZ(oRow.Cells("Gutachterlich_Begruendung_Grid").Value, "").ToString.Trim

            ' The unit text is removed from the displayed value, so "12 m²" with Einheit "m²"
            ' becomes "12". This happens only when Einheit is non-empty, because replacing an
            ' empty string would fail.
            If NZ(oRow.Cells("Einheit").Value, "").ToString.Trim <> "" Then
                sWert_String = sWert_String.Replace(NZ(oRow.Cells("Einheit").Value, "").ToString.Trim, "").Trim
            End If

            ' The percent sign is stripped only for DT_Prozent and DT_Prozent_ohne_Bewertung, so
            ' "40 %" becomes "40". The optional-value and Zusatzinfo percent types keep their
            ' sign.
            Select Case CInt(NZ(oRow.Cells("ID_DataType").Value, 0))
                Case eFFHDataType.DT_Prozent, eFFHDataType.DT_Prozent_ohne_Bewertung
                    sWert_String = sWert_String.Replace("%", "").Trim
            End Select

            Return GetFFHRowStatusMsgInt(IDs_KBS_Filled, IDs_Required, ID_KBS, eDataType, sWert_String, sBemerkung, iBewertung, iBewertung_Gutachterlich, sGutachterlich_Begruendung, bFlag_Begruendung)
        End If
    End Function

    ''' <summary>
    ''' Handles DataRows that use the grid column names. It applies the same normalisation as the
    ''' DataGridViewRow overload, reading the same columns through DataRow.Item instead of cells.
    ''' </summary>
    Private Function GetFFHRowStatusMsgExt(ByVal oRow As DataRow, ByVal IDs_KBS_Filled As List(Of Integer)) As String
        If GetFFHRowStatusIsFilled(oRow) = True Then
            Return "OK"
        Else
            'Speziallfall: Historische Maßnahmen
            Dim sIDs_Required As String = CStr(NZ(oRow.Item("IDs_Required"), ""))
            Dim IDs_Required As List(Of Integer) = GetIDs_Required(sIDs_Required)
            Dim iBewertung As Integer = CInt(NZ(oRow.Item("Bewertung_Grid"), 0))
            Dim iBewertung_Gutachterlich As Integer = CInt(NZ(oRow.Item("Bewertung_Gutachterlich_Grid"), 0))
            Dim ID_KBS As Integer = CInt(NZ(oRow.Item("ID_KBS"), 0))
            Dim eDataType As eFFHDataType = CInt(NZ(oRow.Item("ID_DataType"), 0))
            Dim bFlag_Begruendung As Boolean = CBool(NZ(oRow.Item("Flag_Begruendung"), 0))

            Dim sWert_String As String = NZ(oRow.Item("Wert_Grid"), "").ToString.Trim.Replace("- keine Auswahl -", "")
            Dim sBemerkung As String = NZ(oRow.Item("Bemerkung_Grid"), "").ToString.Trim
            Dim sGutachterlich_Begruendung As String = NZ(oRow.Item("Gutachterlich_Begruendung_Grid"), "").ToString.Trim

            If NZ(oRow.Item("Einheit"), "").ToString.Trim <> "" Then
                sWert_String = sWert_String.Replace(NZ(oRow.Item("Einheit"), "").ToString.Trim, "").Trim
            End If

            Select Case CInt(NZ(oRow.Item("ID_DataType"), 0))
                Case eFFHDataType.DT_Prozent, eFFHDataType.DT_Prozent_ohne_Bewertung
                    sWert_String = sWert_String.Replace("%", "").Trim
            End Select

            Return GetFFHRowStatusMsgInt(IDs_KBS_Filled, IDs_Required, ID_KBS, eDataType, sWert_String, sBemerkung, iBewertung, iBewertung_Gutachterlich, sGutachterlich_Begruendung, bFlag_Begruendung)
        End If
    End Function

    ''' <summary>
    ''' Decides whether a row counts as filled from its data type and already normalised inputs. For
    ''' data types listed below, each branch either returns True or drops through to the final
    ''' False; a type that is not listed always yields False. In branches that rate the value, any
    ''' expert rating must either be 0 (none), equal Bewertung, or come with a non-blank expert
    ''' justification.
    ''' </summary>
    Private Function GetFFHRowStatusIsFilledInt(ByVal ID_DataType As eFFHDataType, ByVal Wert As String, ByVal Bemerkung As String, ByVal Bewertung As Integer, ByVal Bewertung_Gutachterlich As Integer, ByVal Flag_Begruendung As Boolean, ByVal Gutachterlich_Begruendung As String) As Boolean
        'Dient als Status-Wert, der Anwender kann damit erkennen, wo noch Daten fehlen, die ergänzt werden sollten, aber nicht müssen.
        'Liefert zurück, ob das Objekt vorhanden ist

        Select Case ID_DataType
            ' Additional-info types only need a non-empty value. Rating, remark and expert fields
            ' are ignored here.
            Case eFFHDataType.DT_Zusatzinfo, eFFHDataType.DT_Zusatzinfo_UG, eFFHDataType.DT_Zusatzinfo_TG, eFFHDataType.DT_Zusatzinfo_Integer, eFFHDataType.DT_Zusatzinfo_Integer_UG, eFFHDataType.DT_Zusatzinfo_Integer_TG, eFFHDataType.DT_Zusatzinfo_Double, eFFHDataType.DT_Zusatzinfo_Double_UG, eFFHDataType.DT_Zusatzinfo_Double_TG, eFFHDataType.DT_Zusatzinfo_Prozent, eFFHDataType.DT_Zusatzinfo_Prozent_UG, eFFHDataType.DT_Zusatzinfo_Prozent_TG
                If Wert <> "" Then
                    Return True
                Else
                    Return False
                End If
            ' Rows that take no input always count as filled.
            Case eFFHDataType.DT_Keine_Eingabe
                Return True
            Case eFFHDataType.DT_Auswahl
                If Flag_Begruendung = True Then
                    ' With Flag_Begruendung set, a rating above 1 also needs a value or a remark,
                    ' while a rating of exactly 1 needs neither. For example, Bewertung 2 with an
                    ' empty value and remark is not filled, but Bewertung 1 is.
                    If Bewertung > 1 AndAlso (Wert.Trim <> "" OrElse Bemerkung.Trim <> "") Then
                        If Bewertung_Gutachterlich = 0 Then
                            Return True
                        ElseIf Bewertung_Gutachterlich = Bewertung Then
                            Return True
                        ElseIf Gutachterlich_Begruendung.Trim <> "" Then
                            Return True
                        End If
                    ElseIf Bewertung = 1 Then
                        If Bewertung_Gutachterlich = 0 Then
                            Return True
                        ElseIf Bewertung_Gutachterlich = Bewertung Then
                            Return True
                        ElseIf Gutachterlich_Begruendung.Trim <> "" Then
                            Return True
                        End If
                    End If
                Else
                    ' Without the justification flag, any rating above 0 suffices, and the value
                    ' itself is not checked for selection types.
                    If Bewertung > 0 Then
                        If Bewertung_Gutachterlich = 0 Then
                            Return True
                        ElseIf Bewertung_Gutachterlich = Bewertung Then
                            Return True
                        ElseIf Gutachterlich_Begruendung.Trim <> "" Then
                            Return True
                        End If
                    End If
                End If
            Case eFFHDataType.DT_Integer, eFFHDataType.DT_Double, eFFHDataType.DT_Prozent
                If Flag_Begruendung = True Then
                    ' For rated numbers, the flag additionally demands a remark. Value and remark
                    ' are compared untrimmed here, while DT_Text below trims the value.
                    If Wert <> "" AndAlso Bewertung > 0 AndAlso Bemerkung <> "" Then
                        If Bewertung_Gutachterlich = 0 Then
                            Return True
                        ElseIf Bewertung_Gutachterlich = Bewertung Then
                            Return True
                        ElseIf Gutachterlich_Begruendung.Trim <> "" Then
                            Return True
                        End If
                    End If
                Else
                    If Wert <> "" AndAlso Bewertung > 0 Then
                        If Bewertung_Gutachterlich = 0 Then
                            Return True
                        ElseIf Bewertung_Gutachterlich = Bewertung Then
                            Return True
                        ElseIf Gutachterlich_Begruendung.Trim <> "" Then
                            Return True
                        End If
                    End If
                End If
            Case eFFHDataType.DT_Text
                If Wert.Trim <> "" AndAlso Bewertung > 0 Then
                    If Bewertung_Gutachterlich = 0 Then
                        Return True
                    ElseIf Bewertung_Gutachterlich = Bewertung Then
                        Return True
                    ElseIf Gutachterlich_Begruendung.Trim <> "" Then
                        Return True
                    End If
                End If
            ' Types without a rating need only a value, plus a remark when the flag is set.
            ' Bewertung and expert fields play no part for these types.
            Case eFFHDataType.DT_Integer_ohne_Bewertung, eFFHDataType.DT_Double_ohne_Bewertung, eFFHDataType.DT_Prozent_ohne_Bewertung
                If Flag_Begruendung = True Then
                    If Wert <> "" AndAlso Bemerkung <> "" Then
                        Return True
                    End If
                Else
                    If Wert <> "" Then
                        Return True
                    End If
                End If
            Case eFFHDataType.DT_Text_ohne_Bewertung
                If Wert.Trim <> "" Then
                    Return True
                End If
            ' For optional-value types the value is never checked; only the rating, the remark
            ' when the flag is set, and the expert rule decide.
            Case eFFHDataType.DT_Integer_Wert_Optional, eFFHDataType.DT_Double_Wert_Optional, eFFHDataType.DT_Prozent_Wert_Optional
                If Flag_Begruendung = True Then
                    If Bewertung > 0 AndAlso Bemerkung <> "" Then
                        If Bewertung_Gutachterlich = 0 Then
                            Return True
                        ElseIf Bewertung_Gutachterlich = Bewertung Then
                            Return True
                        ElseIf Gutachterlich_Begruendung.Trim <> "" Then
                            Return True
                        End If
                    End If
                Else
                    If Bewertung > 0 Then
                        If Bewertung_Gutachterlich = 0 Then
                            Return True
                        ElseIf Bewertung_Gutachterlich = Bewertung Then
                            Return True
                        ElseIf Gutachterlich_Begruendung.Trim <> "" Then
                            Return True
                        End If
                    End If
                End If
            Case eFFHDataType.DT_Text_Wert_Optional
                If Bewertung > 0 Then
                    If Bewertung_Gutachterlich = 0 Then
                        Return True
                    ElseIf Bewertung_Gutachterlich = Bewertung Then
                        Return True
                    ElseIf Gutachterlich_Begruendung.Trim <> "" Then
                        Return True
                    End If
                End If
        End Select

        ' Every branch that does not return True ends here, as do unlisted data types.
        Return False
    End Function

    ''' <summary>
    ''' Grid-row check used by the message routines. It reads the displayed cells, strips the
    ''' placeholder, unit and percent sign as GetFFHRowStatusMsg does, and passes the result to
    ''' GetFFHRowStatusIsFilledInt.
    ''' </summary>
    Public Function GetFFHRowStatusIsFilled(ByVal oRow As DataGridViewRow) As Boolean
        'Dient als Status-Wert, der Anwender kann damit erkennen, wo noch Daten fehlen, die ergänzt werden sollten, aber nicht müssen.
        'Liefert zurück, ob das Objekt vorhanden ist

        Dim sWert_String As String
        Dim sBemerkung As String
        Dim iBewertung As Integer
        Dim iBewertung_Gutachterlich As Integer
        Dim bFlag_Begruendung As Boolean
        Dim sGutachterlich_Begruendung As String
        Dim eDataType As eFFHDataType
        Dim iID_KBSLRT As Integer = 0

        ' The cells are scanned for an ID_KBSLRT column, with names compared case-insensitively,
        ' before the cell is read. This is because looking up a missing column by name throws.
        ' Grids without the column keep iID_KBSLRT at 0.
        For Each oCell As DataGridViewCell In oRow.Cells
            If oCell.OwningColumn.Name.Trim.ToLower = "ID_KBSLRT".Trim.ToLower Then
                iID_KBSLRT = CInt(NZ(oRow.Cells("ID_KBSLRT").Value, 0))

                Exit For
            End If
        Next

        ' These columns are read without an existence check, so the grid must contain every one of
        ' them.
        sWert_String = NZ(oRow.Cells("Wert_Grid").Value, "").ToString.Trim.Replace("- keine Auswahl -", "")
        sBemerkung = NZ(oRow.Cells("Bemerkung_Grid").Value, "").ToString.Trim
        iBewertung = CInt(NZ(oRow.Cells("Bewertung_Grid").Value, 0))
        bFlag_Begruendung = CBool(NZ(oRow.Cells("Flag_Begruendung").Value, 0))
        iBewertung_Gutachterlich = CInt(NZ(oRow.Cells("Bewertung_Gutachterlich_Grid").Value, 0))
        sGutachterlich_Begruendung = NZ(oRow.Cells("Gutachterlich_Begruendung_Grid").Value, "").ToString.Trim
        eDataType = CInt(NZ(oRow.Cells("ID_DataType").Value, 0))

        If NZ(oRow.Cells("Einheit").Value, "").ToString.Trim <> "" Then
            sWert_String = sWert_String.Replace(NZ(oRow.Cells("Einheit").Value, "").ToString.Trim, "").Trim
        End If

        Select Case CInt(NZ(oRow.Cells("ID_DataType").Value, 0))
            Case eFFHDataType.DT_Prozent, eFFHDataType.DT_Prozent_ohne_Bewertung
                sWert_String = sWert_String.Replace("%", "").Trim
        End Select

        ' For the row whose ID_KBSLRT matches the Zusatzinfo_LRT_Flaeche group, a value of "0"
        ' (after the unit is removed) is treated as empty. A zero area therefore leaves that row
        ' unfilled.
        If iID_KBSLRT > 0 Then
            Select Case iID_KBSLRT
                Case GetIDKBSLRT(eKBSLRTGruppe.Zusatzinfo_LRT_Flaeche)
                    If sWert_String.Trim = "0" Then
                        sWert_String = ""
                    End If
            End Select
        End If

        ' The unused ID_KBS and required-ID data are not needed here, because only the message
        ' routines pass them on.
        Return GetFFHRowStatusIsFilledInt(eDataType, sWert_String, sBemerkung, iBewertung, iBewertung_Gutachterlich, bFlag_Begruendung, sGutachterlich_Begruendung)
    End Function
#End Region

End Class
