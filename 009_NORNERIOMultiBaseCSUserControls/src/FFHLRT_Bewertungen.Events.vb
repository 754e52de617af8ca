' Handles the events of a user control with two grids: an assessment grid and an
' overall-assessment grid. A double-click on a data cell is routed by column name to an edit or
' info routine for that row. Custom painting draws icons in some column headers and a gray stripe
' in the Img_Bundesland cell of rows that carry a required group. Two error buttons show their
' stored message in an error box, and an info form is disposed when it closes.
Option Explicit On

Imports System.Drawing.Drawing2D
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Partial Public Class FFHLRT_Bewertungen
    Inherits System.Windows.Forms.UserControl

#Region "Events"
    ''' <summary>
    ''' Handler signatures: one carries no data, two carry a clsOrt and one carries a group GUID as
    ''' a string.
    ''' </summary>
    Public Delegate Sub BewertungenLoadedEventHandler()
    Public Delegate Sub EditOrtEventHandler(ByVal Ort As clsOrt)
    Public Delegate Sub ShowGroupEventHandler(ByVal GUID_Group As String)
    Public Delegate Sub ShowInMapEventHandler(ByVal Ort As clsOrt)
#End Region

#Region "Events des Formulars"
    Private Sub DataGrid_Bewertungen_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGrid_Bewertungen.CellDoubleClick

        'Bei Zeilenkopf oder Spaltenkopf abbrechen
        If e.RowIndex < 0 Then Exit Sub

        ' Both the column name and the case labels are trimmed and lowercased, so a column named "
        ' IMG_Bemerkung" still matches "Img_Bemerkung".
        Select Case DataGrid_Bewertungen.Columns(e.ColumnIndex).Name.Trim.ToLower
            Case "Artenliste_Anzahl".ToLower
                EditArten(DataGrid_Bewertungen.Rows(e.RowIndex))

            Case "Img_Gutachterlich_Begruendung".ToLower
                EditGutachterlichBegruendung(DataGrid_Bewertungen.Rows(e.RowIndex))

            Case "Img_Bemerkung".ToLower
                EditBemerkung(DataGrid_Bewertungen.Rows(e.RowIndex))

            Case Else
                ' Any other column shows the parameter info for the whole row, so a new editable
                ' column needs its own case above this one.
                ShowParameterBewertungsInfo(DataGrid_Bewertungen.Rows(e.RowIndex))

        End Select

    End Sub

    Private Sub DataGrid_Gesamtbewertung_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGrid_Gesamtbewertung.CellDoubleClick

        'Bei Zeilenkopf oder Spaltenkopf abbrechen
        If e.RowIndex < 0 Then Exit Sub

        ' Every data cell of the overall grid opens the same justification editor, whatever its
        ' column.
        EditGutachterlichBegruendungGesamtbewertung(DataGrid_Gesamtbewertung.Rows(e.RowIndex))

    End Sub

    Private Sub DataGrid_Bewertungen_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles DataGrid_Bewertungen.CellPainting

        ' Row index -1 is the column header row; all other indexes are data rows.
        Select Case e.RowIndex
            Case -1
                Select Case DataGrid_Bewertungen.Columns(e.ColumnIndex).Name.Trim.ToLower
                    Case "Img_Gutachterlich_Begruendung".ToLower
                        ' Background and border are painted but not the content, so the header
                        ' caption does not show under the icon.
                        e.Paint(e.CellBounds, DataGridViewPaintParts.Background Or DataGridViewPaintParts.Border Or DataGridViewPaintParts.Focus)

                        Me.DataGrid_Bewertungen.RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.[Single]
                        ' The 16-pixel icon is drawn 12 pixels from the left and 4 from the top of
                        ' the header cell, and Handled = True stops the grid from painting the
                        ' cell again over it.
                        e.Graphics.DrawImage(Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Document_Plain_Edit), e.CellBounds.X + 12, e.CellBounds.Y + 4)
                        e.Handled = True

                    Case "Img_Bemerkung".ToLower
                        e.Paint(e.CellBounds, DataGridViewPaintParts.Background Or DataGridViewPaintParts.Border Or DataGridViewPaintParts.Focus)

                        Me.DataGrid_Bewertungen.RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.[Single]
                        e.Graphics.DrawImage(Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.PinBoard), e.CellBounds.X + 12, e.CellBounds.Y + 4)
                        e.Handled = True

                    Case Else
                End Select

            Case Else
                Dim Spaltenname As String = DataGrid_Bewertungen.Columns(e.ColumnIndex).Name.Trim.ToLower
                If Spaltenname = "Img_Bundesland".ToLower Then
                    ' NZ turns a null group ID into 0, so only rows with a positive
                    ' ID_RequiredGroup are custom painted; all other cells keep Handled False and
                    ' get default painting.
                    If NZ(DataGrid_Bewertungen.Rows.Item(e.RowIndex).Cells("ID_RequiredGroup").Value, 0) > 0 Then
                        e.Paint(e.CellBounds, DataGridViewPaintParts.All)
                        ' IsNumberGerade on the group ID chooses between a light gray stripe (RGB
                        ' 160) and a darker one (RGB 110).
                        If IsNumberGerade(CLng(NZ(DataGrid_Bewertungen.Rows.Item(e.RowIndex).Cells("ID_RequiredGroup").Value, 0))) Then
                            Using br As New SolidBrush(Color.FromArgb(160, 160, 160)), p As New Pen(br, 3)
                                ' The cell is painted in full first, so the 3-pixel line lies on
                                ' top of it, running down the left edge for the whole cell height.
                                e.Graphics.DrawLine(p, e.CellBounds.X, e.CellBounds.Y, e.CellBounds.X, e.CellBounds.Y + e.CellBounds.Height)
                            End Using
                        Else
                            Using br As New SolidBrush(Color.FromArgb(110, 110, 110)), p As New Pen(br, 3)
                                e.Graphics.DrawLine(p, e.CellBounds.X, e.CellBounds.Y, e.CellBounds.X, e.CellBounds.Y + e.CellBounds.Height)
                            End Using
                        End If
                        e.Handled = True
                    End If
                End If
        End Select

    End Sub

    Private Sub DataGrid_Gesamtbewertung_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles DataGrid_Gesamtbewertung.CellPainting

        Select Case e.RowIndex
            Case -1
                ' In this grid only the header of the justification column gets an icon; data
                ' cells are left to default painting.
                Select Case DataGrid_Gesamtbewertung.Columns(e.ColumnIndex).Name.Trim.ToLower
                    Case "Img_Gutachterlich_Begruendung".ToLower
                        e.Paint(e.CellBounds, DataGridViewPaintParts.Background Or DataGridViewPaintParts.Border Or DataGridViewPaintParts.Focus)

                        Me.DataGrid_Gesamtbewertung.RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.[Single]
                        e.Graphics.DrawImage(Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Document_Plain_Edit), e.CellBounds.X + 12, e.CellBounds.Y + 4)
                        e.Handled = True

                    Case Else
                End Select

            Case Else
        End Select

    End Sub

    Private Sub DataGrid_Gesamtbewertung_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGrid_Gesamtbewertung.MouseDown
        ' A new clsControls helper is created on each press and passed the grid and the mouse
        ' arguments.
        Dim _clsControls As New Standard.Components.clsControls
        _clsControls.SetMouseButtonSelection(sender, e)
    End Sub

    Private Sub cmdHasErrors_Click(sender As System.Object, e As System.EventArgs) Handles cmdHasErrorsOrt.Click

        If Me.cmdHasErrorsOrt.Visible = False Then Exit Sub

        ' The error text is kept in the tooltip title, so a hidden button or an empty title shows
        ' no message.
        If Me.cmdHasErrorsOrt.ToolTipTitle.Trim = "" Then Exit Sub

        _App.ShowMsgBox_Error(Me.cmdHasErrorsOrt.ToolTipTitle.Trim)

    End Sub

    Private Sub cmdHasErrorsBewertungen_Click(sender As System.Object, e As System.EventArgs) Handles cmdHasErrorsBewertungen.Click

        If Me.cmdHasErrorsBewertungen.Visible = False Then Exit Sub

        ' This button keeps its error text in Tag, not in the tooltip title.
        If Me.cmdHasErrorsBewertungen.Tag.Trim = "" Then Exit Sub

        _App.ShowMsgBox_Error(CStr(Me.cmdHasErrorsBewertungen.Tag.Trim))

    End Sub
#End Region

    Private Sub _FormInfo_Closed(sender As Object, e As System.EventArgs) Handles _FormInfo.Closed
        ' Once disposed, the field is set to Nothing so it no longer points at the closed form;
        ' the check skips a field that is already Nothing.
        If IsNothing(_FormInfo) = False Then
            _FormInfo.Dispose()
            _FormInfo = Nothing
        End If
    End Sub


End Class
