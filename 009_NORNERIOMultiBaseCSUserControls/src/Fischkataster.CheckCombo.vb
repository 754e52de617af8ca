' Puts a single value into one of several drop-down filter text boxes on the Fischkataster control
' and makes sure the box's list can show it. CheckCombo matches the passed control by reference
' and runs the one branch written for it. Each branch builds the box's data table from the shared
' _App.NetObjects.ComboBoxDatasets provider when the table is missing or out of date, and
' otherwise hands the existing table to ClearValues. It then adds the value if the list lacks it,
' refreshes the box when flagged, and assigns the value. Numeric-coded lists turn blank or
' non-numeric input into "0". The txtBefischer and txtHerkunft lists use the formatted empty GUID
' for blank input and track freshness with ticks.
Imports NORNERIO.Standard.PropertyGrid
Imports NORNERIO.Standard.Controls.FilterTextBox
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Controls
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports DotSpatial.Data
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports DotSpatial.Symbology
Imports NetTopologySuite.Geometries
Imports WinFormsUI.Widgets.TaskDialog
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses

Partial Public Class Fischkataster
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Control is matched with Is, which compares references, so only the exact field instances
    ''' below are handled; any other object, or Nothing, passes through every If and the call does
    ''' nothing. Because sValue is ByVal, substituting "0" or the empty GUID changes only the local
    ''' copy, never the caller's string. The blocks are separate Ifs rather than ElseIf, but one
    ''' object can match only one field, so at most one branch does work.
    ''' </summary>
    Private Sub CheckCombo(ByVal Control As Object, ByVal sValue As String)
        ' One list is shared by all branches and cleared before use, so each AddDataTable call
        ' receives exactly one display member, the one belonging to its own dataset type.
        Dim DisplayMembers As New List(Of String)

        ' Herausgabe and the Verwendung branch below do no coercion, so a blank or non-numeric
        ' sValue is looked up, added and assigned exactly as passed.
        If Control Is txtHerausgabe Then
            ' Or evaluates both operands, so InCache is called even when DataTable is Nothing. The
            ' table is rebuilt when either test fails. When both pass, the cached table is kept
            ' and only goes through ClearValues.
            If txtHerausgabe.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Herausgabe) = False Then
                DisplayMembers.Clear()
                DisplayMembers.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herausgabe))
                With txtHerausgabe
                    .Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    ' StdDataTable supplies the rows, and DisplayMember and ValueMember name the
                    ' shown and stored columns for the same dataset type. The order of arguments
                    ' matches every other branch, which lets a new drop-down copy this block by
                    ' changing only the field and the enum value.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Herausgabe, True), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herausgabe), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Herausgabe), DisplayMembers)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                ' Runs only when the table already exists and the dataset is cached. It reuses the
                ' same DataTable object, so no AddDataTable call or reconfiguration happens on
                ' this path.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtHerausgabe.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herausgabe)
            End If

            ' Guarantees the value is a member of the list before it is assigned. For example, if
            ' sValue is "X" and ContainsValue finds no "X" for this dataset type, AddValue puts it
            ' into the table. If "X" is already there, nothing is added, so repeated calls create
            ' no duplicates.
            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtHerausgabe.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herausgabe, sValue) = False Then _App.NetObjects.ComboBoxDatasets.AddValue(txtHerausgabe.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herausgabe, sValue)
            ' Placed after the table edits above, so a refresh triggered by MustRefresh works on
            ' the table that already contains sValue.
            If txtHerausgabe.MustRefresh Then txtHerausgabe.Refresh()

            ' The value is assigned last, after the table has been prepared and the value
            ' guaranteed present, so the box can match it to a list entry.
            txtHerausgabe.Value = sValue
        End If

        ' Same sequence as Herausgabe, with the Verwendung dataset type: build or clear the table,
        ' add the value if missing, refresh if flagged, assign.
        If Control Is txtVerwendung Then
            If txtVerwendung.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Verwendung) = False Then
                DisplayMembers.Clear()
                DisplayMembers.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Verwendung))
                With txtVerwendung
                    .Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Verwendung, True), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Verwendung), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Verwendung), DisplayMembers)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtVerwendung.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verwendung)
            End If

            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtVerwendung.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verwendung, sValue) = False Then _App.NetObjects.ComboBoxDatasets.AddValue(txtVerwendung.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verwendung, sValue)
            If txtVerwendung.MustRefresh Then txtVerwendung.Refresh()

            txtVerwendung.Value = sValue
        End If

        If Control Is txtObereFischereibehoerde Then
            ' This list stores numeric codes, so blank input becomes "0". For example, sValue "
            ' " trims to "", becomes "0", and "0" is then added to the table if absent and
            ' assigned.
            If sValue.Trim = "" Then sValue = "0"
            ' The numeric test runs on the trimmed text, but sValue itself keeps any surrounding
            ' spaces when it passes. Input that IsNumber rejects, such as "abc", becomes "0".
            If IsNumber(sValue.Trim) = False Then sValue = "0"

            ' Rebuild condition is the same as in the text-valued branches: no table yet, or
            ' InCache reports the dataset type is not cached.
            If txtObereFischereibehoerde.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Fischkataster_ObereFischereibehoerde) = False Then
                DisplayMembers.Clear()
                DisplayMembers.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Fischkataster_ObereFischereibehoerde))
                With txtObereFischereibehoerde
                    .Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Fischkataster_ObereFischereibehoerde, True), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Fischkataster_ObereFischereibehoerde), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Fischkataster_ObereFischereibehoerde), DisplayMembers)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtObereFischereibehoerde.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Fischkataster_ObereFischereibehoerde)
            End If

            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtObereFischereibehoerde.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Fischkataster_ObereFischereibehoerde, sValue) = False Then _App.NetObjects.ComboBoxDatasets.AddValue(txtObereFischereibehoerde.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Fischkataster_ObereFischereibehoerde, sValue)
            If txtObereFischereibehoerde.MustRefresh Then txtObereFischereibehoerde.Refresh()

            txtObereFischereibehoerde.Value = sValue
        End If

        ' Anlass repeats the numeric-code path of txtObereFischereibehoerde: blank or non-numeric
        ' input becomes "0" before the table is checked.
        If Control Is txtAnlass Then
            If sValue.Trim = "" Then sValue = "0"
            If IsNumber(sValue.Trim) = False Then sValue = "0"

            If txtAnlass.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Fischkataster_Anlass) = False Then
                DisplayMembers.Clear()
                DisplayMembers.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Fischkataster_Anlass))
                With txtAnlass
                    .Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Fischkataster_Anlass, True), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Fischkataster_Anlass), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Fischkataster_Anlass), DisplayMembers)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtAnlass.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Fischkataster_Anlass)
            End If

            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtAnlass.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Fischkataster_Anlass, sValue) = False Then _App.NetObjects.ComboBoxDatasets.AddValue(txtAnlass.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Fischkataster_Anlass, sValue)
            If txtAnlass.MustRefresh Then txtAnlass.Refresh()

            txtAnlass.Value = sValue
        End If

        ' txtBefischer draws its list from the Beobachter dataset type, so the rebuild check,
        ' display members, value lookup and stored ticks all refer to Beobachter.
        If Control Is txtBefischer Then
            ' This list is keyed by GUID strings, so blank input becomes Guid.Empty formatted
            ' through FormatGUID_Std. There is no IsNumber check here: non-blank text is kept
            ' unchanged.
            If sValue.Trim = "" Then sValue = FormatGUID_Std(System.Guid.Empty.ToString)

            If txtBefischer.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.IsUpdated(clsComboBoxDatasets.eComboDatasetTyp.Beobachter, txtBefischer.Ticks) = False Then
                DisplayMembers.Clear()
                DisplayMembers.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter))
                With txtBefischer
                    .Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Beobachter, True), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter), DisplayMembers)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtBefischer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
            End If

            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBefischer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue) = False Then _App.NetObjects.ComboBoxDatasets.AddValue(txtBefischer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue)
            If txtBefischer.MustRefresh Then txtBefischer.Refresh()

            txtBefischer.Value = sValue
            ' Stores the dataset's current ticks on the control after the table has been settled.
            ' The next call passes this stamp to IsUpdated, which decides whether the table is
            ' rebuilt or kept and passed to ClearValues.
            txtBefischer.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
        End If

        ' Herkunft follows the GUID-keyed, tick-tracked pattern of txtBefischer, using the
        ' Herkunft dataset type throughout.
        If Control Is txtHerkunft Then
            If sValue.Trim = "" Then sValue = FormatGUID_Std(System.Guid.Empty.ToString)

            ' Rebuilds when there is no table or when IsUpdated returns False for the ticks last
            ' saved on txtHerkunft.
            If txtHerkunft.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.IsUpdated(clsComboBoxDatasets.eComboDatasetTyp.Herkunft, txtHerkunft.Ticks) = False Then
                DisplayMembers.Clear()
                DisplayMembers.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft))
                With txtHerkunft
                    .Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Herkunft, True), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft), DisplayMembers)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtHerkunft.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herkunft)
            End If

            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtHerkunft.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herkunft, sValue) = False Then _App.NetObjects.ComboBoxDatasets.AddValue(txtHerkunft.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herkunft, sValue)
            If txtHerkunft.MustRefresh Then txtHerkunft.Refresh()

            txtHerkunft.Value = sValue
            txtHerkunft.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(clsComboBoxDatasets.eComboDatasetTyp.Herkunft)
        End If

        ' Stromart uses the numeric-code path: blank or non-numeric input becomes "0", and
        ' freshness is checked with InCache.
        If Control Is txtStromart Then
            If sValue.Trim = "" Then sValue = "0"
            If IsNumber(sValue.Trim) = False Then sValue = "0"

            If txtStromart.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Fischkataster_Stromart) = False Then
                DisplayMembers.Clear()
                DisplayMembers.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Fischkataster_Stromart))
                With txtStromart
                    .Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Fischkataster_Stromart, True), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Fischkataster_Stromart), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Fischkataster_Stromart), DisplayMembers)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtStromart.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Fischkataster_Stromart)
            End If

            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtStromart.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Fischkataster_Stromart, sValue) = False Then _App.NetObjects.ComboBoxDatasets.AddValue(txtStromart.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Fischkataster_Stromart, sValue)
            If txtStromart.MustRefresh Then txtStromart.Refresh()

            txtStromart.Value = sValue
        End If

        ' Erfassungstyp follows the same numeric-code, InCache-checked path as Stromart.
        If Control Is txtErfassungstyp Then
            If sValue.Trim = "" Then sValue = "0"
            If IsNumber(sValue.Trim) = False Then sValue = "0"

            If txtErfassungstyp.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Fischkataster_Erfassungstyp) = False Then
                DisplayMembers.Clear()
                DisplayMembers.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Fischkataster_Erfassungstyp))
                With txtErfassungstyp
                    .Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Fischkataster_Erfassungstyp, True), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Fischkataster_Erfassungstyp), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Fischkataster_Erfassungstyp), DisplayMembers)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtErfassungstyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Fischkataster_Erfassungstyp)
            End If

            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtErfassungstyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Fischkataster_Erfassungstyp, sValue) = False Then _App.NetObjects.ComboBoxDatasets.AddValue(txtErfassungstyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Fischkataster_Erfassungstyp, sValue)
            If txtErfassungstyp.MustRefresh Then txtErfassungstyp.Refresh()

            txtErfassungstyp.Value = sValue
        End If

        ' Nachweistyp also coerces blank or non-numeric input to "0" and checks InCache. Unlike
        ' the other branches, its table is built with an extra argument.
        If Control Is txtNachweistyp Then
            If sValue.Trim = "" Then sValue = "0"
            If IsNumber(sValue.Trim) = False Then sValue = "0"

            If txtNachweistyp.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp) = False Then
                DisplayMembers.Clear()
                DisplayMembers.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp))
                With txtNachweistyp
                    .Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    ' This is the only StdDataTable call with a third argument, 2. Every other
                    ' branch passes just the dataset type and True, so this table may be built
                    ' differently from the others.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp, True, 2), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp), DisplayMembers)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtNachweistyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp)
            End If
            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtNachweistyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp, sValue) = False Then _App.NetObjects.ComboBoxDatasets.AddValue(txtNachweistyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp, sValue)
            If txtNachweistyp.MustRefresh Then txtNachweistyp.Refresh()

            txtNachweistyp.Value = sValue
        End If

        ' Toleranz is the last numeric-code branch, with the same "0" substitution and InCache
        ' test as Stromart.
        If Control Is txtToleranz Then
            If sValue.Trim = "" Then sValue = "0"
            If IsNumber(sValue.Trim) = False Then sValue = "0"

            ' As in the other InCache branches, the table is rebuilt when the box has none or when
            ' InCache returns False for Toleranz.
            If txtToleranz.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Toleranz) = False Then
                DisplayMembers.Clear()
                DisplayMembers.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Toleranz))
                With txtToleranz
                    .Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Toleranz, True), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Toleranz), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Toleranz), DisplayMembers)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtToleranz.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Toleranz)
            End If

            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtToleranz.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Toleranz, sValue) = False Then _App.NetObjects.ComboBoxDatasets.AddValue(txtToleranz.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Toleranz, sValue)
            If txtToleranz.MustRefresh Then txtToleranz.Refresh()

            txtToleranz.Value = sValue
        End If
    End Sub
End Class
