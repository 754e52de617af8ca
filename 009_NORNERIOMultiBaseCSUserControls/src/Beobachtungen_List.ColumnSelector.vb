' Lets the user choose which columns of the grid are shown, and copies the distinct values of one
' column from the selected grid rows to the clipboard. ShowColumnSelector reuses one lazily
' created selection dialog. It refills the dialog's categories from the app edition and the
' database system, reads the saved column list from the registry, and marks each field found in
' that list before showing the dialog modally. CopyFieldValues reads the grid's selected records,
' collects distinct values in selection order and joins them with commas.
Imports NORNERIO.MultiBaseCS.BaseClasses

Partial Public Class Beobachtungen_List
    Inherits System.Windows.Forms.UserControl

    Public Sub ShowColumnSelector()
        Dim tGroup As String = ""
        Dim tCaption As String = ""

        ' The dialog is created once and kept in _ColSelection, so later calls reuse it;
        ' ClearTypes below empties it before each refill.
        If _ColSelection Is Nothing Then
            _ColSelection = New frmColumnSelection
            _ColSelection.Application = Me._App
        End If

        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True
        Me.Refresh()

        _ColSelection.ClearTypes()

        ' Joins the trimmed standard field names with '|', so 'A' and ' B ' give 'A|B'. This is
        ' the same form the registry result is split on below.
        Dim sb As New Text.StringBuilder
        For Each f As String In Me.Beobachtungen.StdFields
            If sb.ToString = "" Then
                sb.Append(f.ToString.Trim)
            Else
                sb.Append("|" & f.ToString.Trim)
            End If
        Next
        Dim tProfil As String = _App.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Columns", sb.ToString)
        Dim tCols() As String = tProfil.Split(New Char() {"|"c})

        Beobachtungen.ResetFields()

        With _ColSelection
            ' Only the categories registered here are offered: two with no specific edition, four
            ' for Access and Calamares, and seven for every other DBMS.
            Select Case _App.Version.AppEdition
                Case clsEnums.eAppEdition.NoSpecificEdition
                    .AddType("Datenfelder", Nothing)
                    .AddType("Zusatzfelder", Nothing)
                Case Else
                    Select Case _App.Database.DBMS
                        Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess, NORNERIO.Standard.BaseClasses.Enums.eDBMS.dbmsCalamares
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
                            .AddType("Zusatzfelder", Nothing)
                    End Select
            End Select
        End With

        For Each f As String In Beobachtungen.AllFields
            If f.Trim = "" Then
                Continue For
            End If

            ' A field starts checked when its name matches a saved entry, ignoring case and
            ' surrounding spaces.
            Dim cheked As Boolean = False
            For Each t As String In tCols
                If t.ToLower.Trim = f.ToLower.Trim Then
                    cheked = True
                    Exit For
                End If
            Next

            tCaption = Beobachtungen.GetFieldCaption(f)
            tGroup = Me.GridGroupingControl.GetColumnHeaderText(f, "")
            ' When the grid header differs from the caption, it is appended in brackets so both
            ' names stay visible.
            If tCaption.Trim.ToLower <> tGroup.Trim.ToLower Then
                tCaption &= " [" & tGroup.Trim & "]"
            End If

            ' Captions are routed by prefix. Each Substring length is the prefix length minus its
            ' trailing space, which Trim then drops, so 'Zusatz: Farbe [Extra]' becomes 'Farbe
            ' [Extra]' under Zusatzfelder. The 'aufnahme: ' test does not catch 'aufnahmedetail: '
            ' captions, because the colon falls at a different position. Captions without a known
            ' prefix go to Datenfelder.
            If tCaption.Trim.ToLower.StartsWith("zusatz: ") Then
                tCaption = tCaption.Substring(7).Trim
                _ColSelection.AddTypeColumn("Zusatzfelder", tCaption, f, cheked)
            ElseIf tCaption.Trim.ToLower.StartsWith("monitoring: ") Then
                tCaption = tCaption.Substring(11).Trim
                _ColSelection.AddTypeColumn("Monitoringdaten", tCaption, f, cheked)
            ElseIf tCaption.Trim.ToLower.StartsWith("anzahl: ") Then
                tCaption = tCaption.Substring(7).Trim
                _ColSelection.AddTypeColumn("weitere Anzahlfelder", tCaption, f, cheked)
            ElseIf tCaption.Trim.ToLower.StartsWith("aufnahme: ") Then
                tCaption = tCaption.Substring(9).Trim
                _ColSelection.AddTypeColumn("Aufnahmedaten", tCaption, f, cheked)
            ElseIf tCaption.Trim.ToLower.StartsWith("ort: ") Then
                tCaption = tCaption.Substring(4).Trim
                _ColSelection.AddTypeColumn("Ortsdaten", tCaption, f, cheked)
            ElseIf tCaption.Trim.ToLower.StartsWith("aufnahmedetail: ") Then
                tCaption = tCaption.Substring(15).Trim
                _ColSelection.AddTypeColumn("Aufnahmedetails", tCaption, f, cheked)
            Else
                _ColSelection.AddTypeColumn("Datenfelder", tCaption, f, cheked)
            End If
        Next
        With _ColSelection
            .FillTypes()
            ' Datenfelder can be preselected because every edition and DBMS branch above registers
            ' it.
            .SelectedType = "Datenfelder"
        End With
        _ColSelection.ShowDialog()

        ' The wait cursor is reset only after the modal dialog closes.
        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False

    End Sub

    ''' <summary>
    ''' Does nothing when no record is selected or the grid has no column named FieldName.
    ''' </summary>
    Private Sub CopyFieldValues(ByVal FieldName As String)
        Dim vals As New List(Of String)
        Dim valstring As New Text.StringBuilder

        If GridGroupingControl.Table.SelectedRecords.Count = 0 Then
            Exit Sub
        End If
        If GridGroupingControl.TableDescriptor.Columns.Contains(FieldName) = False Then
            Exit Sub
        End If

        For i = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
            ' For guid_ fields, values are normalized with FormatGUID_Std before the duplicate
            ' check, so two spellings of the same GUID count once. Other fields compare raw text,
            ' so A, B, A yields A,B.
            If FieldName.ToLower.StartsWith("guid_") Then
                If vals.Contains(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item(FieldName).ToString)) = False Then
                    vals.Add(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item(FieldName).ToString))
                End If
            Else
                If vals.Contains(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item(FieldName).ToString) = False Then
                    vals.Add(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item(FieldName).ToString)
                End If
            End If
        Next
        For Each Val As String In vals
            If valstring.Length > 0 Then
                valstring.Append(",")
            End If
            If FieldName.ToLower.StartsWith("guid_") Then
                ' GUID values are formatted again with the database connection before joining.
                valstring.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(Val, _App.Database.OLEDBConnection, ",", True))
            Else
                valstring.Append(Val)
            End If
        Next

        ' If every selected value was empty, nothing was appended and the clipboard keeps its
        ' previous content.
        If valstring.Length > 0 Then
            Clipboard.SetText(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(valstring.ToString, "")))
        End If
    End Sub

End Class
