' This dialog helps a user build the WHERE part of an attribute query against a DotSpatial feature
' set. The feature set arrives either through the FeatureSet property or through SetShapeFile, and
' both routes fill the field list and set the heading label. Operator buttons and double-clicks on
' fields or values insert text at the caret through AddTextToQuery. The values button lists the
' distinct values of the selected field, and the caller reads SQLQuery after checking the
' DialogResult set by OK or Cancel.
Option Strict On
Option Explicit On

Imports DotSpatial.Data
Imports System.IO
Imports System.ComponentModel

Public Class frmShapeDefinitionManager

    ''' <summary>
    ''' The value must not be Nothing, because the setter calls FillFields, which reads its
    ''' DataTable, and then reads its Name for the heading.
    ''' </summary>
    Public Property FeatureSet() As DotSpatial.Data.FeatureSet
        Get
            Return _FeatureSet
        End Get
        Set(ByVal value As DotSpatial.Data.FeatureSet)
            _FeatureSet = value
            FillFields()
            lblQuery.Text = "SELECT * FROM '" & _FeatureSet.Name & "' WHERE:"
        End Set
    End Property
    Dim _FeatureSet As DotSpatial.Data.FeatureSet


    ''' <summary>
    ''' Both the getter and the setter trim, so leading and trailing whitespace never survives a
    ''' round trip.
    ''' </summary>
    Public Property SQLQuery() As String
        Get
            Return txtQuery.Text.Trim
        End Get
        Set(ByVal value As String)
            txtQuery.Text = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' A missing path returns False and leaves _FeatureSet as Nothing. Otherwise the heading shows
    ''' the file name without its extension rather than the feature set's Name.
    ''' </summary>
    Public Function SetShapeFile(ByVal ShapeFilePath As String) As Boolean

        _FeatureSet = New DotSpatial.Data.FeatureSet

        If Not IO.File.Exists(ShapeFilePath) Then
            _FeatureSet = Nothing
            Return False
        Else
            _FeatureSet = CType(DotSpatial.Data.FeatureSet.Open(ShapeFilePath), DotSpatial.Data.FeatureSet)
            FillFields()
            lblQuery.Text = "SELECT * FROM '" & IO.Path.GetFileNameWithoutExtension(ShapeFilePath) & "' WHERE:"
            Return True
        End If

    End Function

    ''' <summary>
    ''' Column names are trimmed and sorted by the SortedList, so the field list is alphabetical.
    ''' Two columns whose names differ only by surrounding spaces would make Add throw on the
    ''' duplicate key.
    ''' </summary>
    Private Sub FillFields()

        Dim objSList As New SortedList

        lstFields.Items.Clear()
        For Each DColumn As DataColumn In _FeatureSet.DataTable.Columns
            objSList.Add(DColumn.ColumnName.Trim, DColumn.ColumnName.Trim)
        Next

        Dim objEnumer As System.Collections.IDictionaryEnumerator = objSList.GetEnumerator

        While objEnumer.MoveNext
            Dim kvp As DictionaryEntry = CType(objEnumer.Current, DictionaryEntry)
            lstFields.Items.Add(kvp.Value)
        End While

    End Sub

    ''' <summary>
    ''' The field is matched case-insensitively on trimmed names. ValueAsString only records that a
    ''' matching column exists, and without one the value list stays empty.
    ''' </summary>
    Private Sub FillValues(ByVal FieldName As String)

        Dim objSList As New SortedList
        Dim ValueAsString As Boolean = False
        Dim ValueAsNumeric As Boolean = False
        Dim RowsCount As Integer
        Dim RowCounter As Integer = 0
        Dim PrevPercent As Integer = 0
        Dim Percent As Integer
        lstValues.Items.Clear()
        For Each DColumn As DataColumn In _FeatureSet.DataTable.Columns
            If DColumn.ColumnName.Trim.ToLower = FieldName.Trim.ToLower Then
                ValueAsString = True
                ' Only columns whose type full name is System.Double or System.Int32 count as
                ' numeric, so every other type, such as Int64 or Decimal, gets quoted literals.
                Select Case DColumn.DataType.FullName.ToLower.Trim
                    Case "System.Double".ToLower.Trim : ValueAsNumeric = True
                    Case "System.Int".ToLower.Trim : ValueAsNumeric = True
                    Case "System.Int32".ToLower.Trim : ValueAsNumeric = True
                End Select
                Exit For
            End If
        Next

        RowsCount = _FeatureSet.DataTable.Rows.Count

        If ValueAsString Then

            For Each DRow As DataRow In _FeatureSet.DataTable.Rows

                RowCounter += 1
                ' With 400 rows, row 3 gives CInt(0.75) = 1. The label repaints only when this
                ' integer changes, which is at most about a hundred times. Refresh is needed
                ' because the loop blocks the UI thread, and with zero rows the loop body never
                ' runs.
                Percent = CInt(RowCounter / RowsCount * 100.0)
                If Percent <> PrevPercent Then
                    lblEinzelwerte.Text = "Verarbeite Daten (" & Percent & " %)"
                    lblEinzelwerte.Refresh()
                    PrevPercent = Percent
                End If
                ' The Contains check avoids SortedList's duplicate-key exception. DBNull.ToString
                ' returns an empty string, so all empty cells collapse into one entry.
                If Not objSList.Contains(DRow.Item(FieldName).ToString.Trim) Then
                    objSList.Add(DRow.Item(FieldName).ToString.Trim, DRow.Item(FieldName).ToString.Trim)
                End If
            Next

        End If

        Dim objEnumer As System.Collections.IDictionaryEnumerator = objSList.GetEnumerator

        While objEnumer.MoveNext
            Dim kvp As DictionaryEntry = CType(objEnumer.Current, DictionaryEntry)
            ' Numeric values are added unquoted, but the empty entry becomes ''. Text values have
            ' inner quotes doubled, so it's becomes 'it''s'. Keys sort as strings, so 10 lists
            ' before 9.
            If ValueAsNumeric AndAlso kvp.Value.ToString <> "" Then
                lstValues.Items.Add(kvp.Value.ToString)
            Else
                lstValues.Items.Add("'" & kvp.Value.ToString.Replace("'", "''") & "'")
            End If

        End While
        lblEinzelwerte.Text = ""
    End Sub

    ''' <summary>
    ''' Inserts sText at the caret and moves the caret past it.
    ''' </summary>
    Private Sub AddTextToQuery(ByVal sText As String, Optional ByVal AddSpaces As Boolean = True)
        Dim Position As Integer
        Dim Before As String = ""
        Dim After As String = ""

        Position = txtQuery.SelectionStart

        If AddSpaces Then
            sText = sText & " "
            If txtQuery.SelectionStart > 0 Then
                ' After runs from the character before the caret to the end of the text, so it
                ' equals a single space only when the caret is at the end right after a space.
                ' Only then is the leading space left off.
                If txtQuery.SelectionStart - 1 > 0 Then
                    After = txtQuery.Text.Substring(txtQuery.SelectionStart - 1)
                End If
            End If
            If After <> " " Then
                sText = " " & sText
            End If
        End If

        If txtQuery.SelectionStart > 0 Then
            If txtQuery.SelectionStart - sText.Length > 0 Then
                Before = txtQuery.Text.Substring(txtQuery.SelectionStart - sText.Length)
            End If
        End If

        ' This skips repeating the last token. For the text "A = " with the caret at 4, pressing =
        ' gives sText "= ", and Before = Substring(2) = "= ", so nothing is inserted.
        If Before.Trim.ToLower <> sText.Trim.ToLower Then
            txtQuery.Text = txtQuery.Text.Insert(Position, sText)
            txtQuery.SelectionStart = Position + sText.Length
        End If

        ' Returns focus to the text box after a button click so typing continues at the new caret.
        txtQuery.ScrollToCaret()
        txtQuery.Focus()

    End Sub

    Private Sub lstValues_MouseDoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstValues.MouseDoubleClick
        ' Only a single selected item is inserted.
        If lstValues.SelectedItems.Count = 1 Then
            AddTextToQuery(lstValues.SelectedItem.ToString, True)
        End If
    End Sub
    Private Sub lstFields_MouseDoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstFields.MouseDoubleClick
        If lstFields.SelectedItems.Count = 1 Then
            AddTextToQuery(lstFields.SelectedItem.ToString, True)
        End If
    End Sub
    Private Sub cmdEqual_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEqual.Click
        AddTextToQuery("=", True)
    End Sub
    Private Sub cmdNotEqual_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNotEqual.Click
        AddTextToQuery("<>", True)
    End Sub
    Private Sub cmdSmaller_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSmaller.Click
        AddTextToQuery("<", True)
    End Sub
    Private Sub cmdGreater_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGreater.Click
        AddTextToQuery(">", True)
    End Sub
    Private Sub cmdSmallerEqual_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSmallerEqual.Click
        AddTextToQuery("<=", True)
    End Sub
    Private Sub cmdGreaterEqual_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGreaterEqual.Click
        AddTextToQuery(">=", True)
    End Sub
    Private Sub cmdClipOn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClipOn.Click
        AddTextToQuery("(", True)
    End Sub
    Private Sub cmdClipOff_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClipOff.Click
        AddTextToQuery(")", True)
    End Sub
    Private Sub cmdAnd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnd.Click
        AddTextToQuery("AND", True)
    End Sub
    Private Sub cmdOr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOr.Click
        AddTextToQuery("OR", True)
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Setting DialogResult before Close lets a ShowDialog caller tell OK from Cancel.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub cmdValues_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdValues.Click
        ' Values are loaded only on request, because FillValues scans every row.
        If lstFields.SelectedItems.Count = 1 Then
            FillValues(lstFields.SelectedItem.ToString)
        End If
    End Sub

    Public Sub New()

        ' Dieser Aufruf ist zur Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        lblEinzelwerte.Text = ""
        lblQuery.Text = ""
    End Sub
End Class
