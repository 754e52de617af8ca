' Builds and shows the column selection dialog for the Beobachtungen grid, and copies the values
' of one column from the selected grid rows to the clipboard. The dialog is created once and
' reused. The columns to tick come from the saved registry setting, or from the standard fields
' when that setting is rejected. Every field of Beobachtungen is sorted into a category by the
' prefix of its caption before the dialog is filled and opened modally.
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
Partial Public Class Beobachtungen_List
    Inherits ctlBase

#Region "Private Variables"

#End Region

#Region "Private Subs"

    Public Sub ShowColumnSelector()
        ' Wenn die Column Selection noch nicht angezeigt wurde - dann neu erzeugen
        Dim zField, zFieldCaption As String
        zField = ""
        zFieldCaption = ""

        ' The dialog is kept in _ColSelection, so later calls refill the same instance after
        ' ClearTypes instead of creating a new one.
        If _ColSelection Is Nothing Then
            _ColSelection = New frmColumnSelection
            _ColSelection.Application = _App
        End If

        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True
        Me.Refresh()

        ' ColumnSelection mit den Nicht übersetzten Namen füllen
        _ColSelection.ClearTypes()

        ' Joins the standard fields with "|" and no leading separator, e.g. "Art" and "Anzahl"
        ' become "Art|Anzahl". This string is the registry default and the same format that is
        ' split below.
        Dim AllFields As New StringBuilder
        For Each s As String In Beobachtungen.StdFields
            If AllFields.ToString = "" Then
                AllFields.Append(s.ToString.Trim)
            Else
                AllFields.Append("|" & s.ToString.Trim)
            End If
        Next

        Dim TextColumns As String = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns", AllFields.ToString)

        ' When FeldlisteIstBekannt rejects the stored list, the standard fields are ticked
        ' instead.
        If FeldlisteIstBekannt(TextColumns) = False Then
            TextColumns = AllFields.ToString
        End If

        Dim Columns() As String = TextColumns.Split("|"c)

        Beobachtungen.ResetFields()

        With _ColSelection
            ' The demo edition offers only the data, extra and (for eMonalisa only) weather
            ' categories. Other editions choose their category set by DBMS.
            Select Case _App.Version.AppEdition
                Case eAppEdition.eDemo
                    .AddType("Datenfelder", Nothing)
                    If _App.Version.AppType = eAppType.eMonalisa Then .AddType("Wetterdaten", Nothing)

                    .AddType("Zusatzfelder", Nothing)
                Case Else
                    Select Case _App.Database.DBMS
                        Case eDBMS.eUnbekannt, eDBMS.eUnbekannt
                            .AddType("Aufnahmedaten", Nothing)
                            .AddType("Datenfelder", Nothing)
                            .AddType("Ortsdaten", Nothing)
                            .AddType("weitere Anzahlfelder", Nothing)
                        Case Else
                            .AddType("Aufnahmedaten", Nothing)
                            .AddType("Aufnahmedetails", Nothing)
                            .AddType("Datenfelder", Nothing)
                            .AddType("Monitoringdaten", Nothing)
                            .AddType("Ortsdaten", Nothing)
                            .AddType("weitere Anzahlfelder", Nothing)
                            If _App.Version.AppType = eAppType.eMonalisa Then .AddType("Wetterdaten", Nothing)

                            .AddType("Zusatzfelder", Nothing)
                    End Select

            End Select

            Dim zFeldVorhanden As Boolean

            ' Blank field names are skipped. A field is ticked when any saved column matches it,
            ' compared trimmed and case-insensitively.
            For Each s As String In Beobachtungen.AllFields
                If s.Trim = "" Then
                Else
                    zFeldVorhanden = False
                    For Each oColumn In Columns
                        If oColumn.ToLower.Trim = s.ToLower.Trim Then
                            zFeldVorhanden = True
                            Exit For
                        End If
                    Next

                    zField = Beobachtungen.GetFieldCaption(s)
                    zFieldCaption = GridGroupingControl.GetColumnHeaderText(s, "")

                    ' If the grid header differs from the field caption, it is shown in brackets,
                    ' e.g. caption "Ort: Gemeinde" with header "Stadt" gives "Ort: Gemeinde
                    ' [Stadt]".
                    If zField.Trim.ToLower <> zFieldCaption.Trim.ToLower Then zField = zField & " [" & zFieldCaption.Trim & "]"

                    ' The prefix picks the category and is then cut off. Each Substring leaves the
                    ' space after the colon, which Trim removes, e.g. "Ort: Gemeinde [Stadt]"
                    ' becomes "Gemeinde [Stadt]" under Ortsdaten. Captions without a known prefix
                    ' fall through to Datenfelder.
                    If zField.Trim.ToLower.StartsWith("zusatz: ") Then
                        ' Zusatzfelder

                        zField = zField.Substring(7).Trim
                        .AddTypeColumn("Zusatzfelder", zField, s, zFeldVorhanden)

                    ElseIf zField.Trim.ToLower.StartsWith("monitoring: ") Then
                        ' Monitoringfelder

                        zField = zField.Substring(11).Trim
                        .AddTypeColumn("Monitoringdaten", zField, s, zFeldVorhanden)

                    ElseIf zField.Trim.ToLower.StartsWith("anzahl: ") Then
                        ' Anzahlfelder

                        zField = zField.Substring(7).Trim
                        .AddTypeColumn("weitere Anzahlfelder", zField, s, zFeldVorhanden)

                    ElseIf zField.Trim.ToLower.StartsWith("aufnahme: ") Then
                        ' Aufnahmedaten

                        zField = zField.Substring(9).Trim
                        .AddTypeColumn("Aufnahmedaten", zField, s, zFeldVorhanden)

                    ElseIf zField.Trim.ToLower.StartsWith("ort: ") Then
                        ' Ortsdaten

                        zField = zField.Substring(4).Trim
                        .AddTypeColumn("Ortsdaten", zField, s, zFeldVorhanden)

                    ElseIf zField.Trim.ToLower.StartsWith("aufnahmedetail: ") Then
                        ' Aufnahmedetails

                        zField = zField.Substring(15).Trim
                        .AddTypeColumn("Aufnahmedetails", zField, s, zFeldVorhanden)

                    ElseIf zField.Trim.ToLower.StartsWith("wetter: ") Then
                        ' Wetterdaten

                        zField = zField.Substring(7).Trim
                        .AddTypeColumn("Wetterdaten", zField, s, zFeldVorhanden)

                    Else
                        ' Datenfelder
                        .AddTypeColumn("Datenfelder", zField, s, zFeldVorhanden)
                    End If
                End If
            Next
        End With

        ' FillTypes runs only after every column has been added, and the dialog opens on
        ' Datenfelder.
        With _ColSelection
            .FillTypes()
            .SelectedType = "Datenfelder"
        End With

        ' The call blocks until the dialog closes, so the wait cursor stays on until then.
        _ColSelection.ShowDialog(Me)

        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False

    End Sub

    ''' <summary>
    ''' Copies the distinct values of FieldName from the selected rows to the clipboard, separated
    ''' by commas. It does nothing when no row is selected or the grid lacks the column.
    ''' </summary>
    Private Sub CopyFieldValues(FieldName As String)
        Dim clb As New clsSuchliste(Of String)
        Dim zText As New StringBuilder

        If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub
        If GridGroupingControl.Column_Contains(FieldName) = False Then Exit Sub

        ' The loop variable is the row index into the selection. Null values become "" before the
        ' duplicate check, so for values "A", "B", "A" only "A" and "B" are kept.
        For AnzahlAusgewaehlt = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
            ' For fields starting with "guid_", the value is formatted with FormatGUID_Std before
            ' the duplicate check, so the check compares formatted values.
            If FieldName.ToLower.StartsWith("guid_") Then
                If clb.Contains(FormatGUID_Std(NZ(GridGroupingControl.AusgewaehlterWert(AnzahlAusgewaehlt, FieldName), "").ToString)) = False Then
                    clb.Add(FormatGUID_Std(NZ(GridGroupingControl.AusgewaehlterWert(AnzahlAusgewaehlt, FieldName), "").ToString))
                End If
            Else
                If clb.Contains(NZ(GridGroupingControl.AusgewaehlterWert(AnzahlAusgewaehlt, FieldName), "").ToString) = False Then clb.Add(NZ(GridGroupingControl.AusgewaehlterWert(AnzahlAusgewaehlt, FieldName), "").ToString)
            End If
        Next

        For Each s As String In clb
            ' The comma goes only after text already written, so an empty first value adds
            ' nothing: values "" and "A" give "A".
            If zText.Length > 0 Then zText.Append(",")

            If FieldName.ToLower.StartsWith("guid_") Then
                zText.Append(FormatGUID(s, _App.Database.OLEDBConnection, ",", True))
            Else
                zText.Append(s)
            End If
        Next

        ' The clipboard is left untouched when all collected values are empty.
        If zText.Length > 0 Then Clipboard.SetText(NZ(zText.ToString, ""))

    End Sub

#End Region

End Class
End Namespace
