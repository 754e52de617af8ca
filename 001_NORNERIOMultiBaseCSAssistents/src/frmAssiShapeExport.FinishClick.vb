' Validates the export wizard's inputs when the user presses Finish, saves the chosen options
' through clsRegistry, and keeps the field-selection tree and dependent controls consistent. The
' Finish handler runs its checks in a fixed order: output file present, type-specific values, the
' attribute-field limit, then CheckData. It stops with a message at the first failure and leaves
' the dialog open. Only after every check passes does it set DialogResult to OK, write all
' settings and the per-type field selection, and close the form. The value-changed handlers enable
' or disable controls in line with the conditions under which FinishClick and CheckData validate
' those same inputs. CheckCheckState keeps standard fields and the "Standard-Felder" group
' checked.
Imports System.Runtime.InteropServices
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Common
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.PropertyGrid
Imports ComponentFactory.Krypton.Toolkit
Imports DotSpatial.Topology
Imports WinControls.ListView

Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms.Grid.Grouping

Partial Public Class frmAssiShapeExport
    Inherits KryptonForm

#Region "Toolbar"

    ''' <summary>
    ''' Each early Exit Sub leaves the form open with DialogResult unchanged, so the user can
    ''' correct the input and press Finish again.
    ''' </summary>
    Private Sub WizardControlPage1_FinishClick(ByVal sender As Object, ByVal e As EventArgs) Handles WizardControl.Finish
        Try
            Dim intJahrBis As Integer
            Dim intJahrVon As Integer

            ' Collects the selected field names; it is filled and saved only in the field loop
            ' near the end, and only when _Fields is set.
            Dim ExportFields As New Text.StringBuilder

            ' Every branch applies the same empty-path check to txtShapeFile and differs only in
            ' the file kind named in the message; all unlisted types fall through to the
            ' Shape-file message.
            Select Case [Type]
                Case eExportAssiType.XML_Beobachtungen_GML
                    If txtShapeFile.Value = "" Then
                        MessageBox.Show("Es ist keine Export GML-Datei festgelegt.", cApplicationName,
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If

                Case eExportAssiType.XML_Beobachtungen_GPX
                    If txtShapeFile.Value = "" Then
                        MessageBox.Show("Es ist keine Export GPX-Datei festgelegt.", cApplicationName,
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If

                Case eExportAssiType.XML_Beobachtungen_KML
                    If txtShapeFile.Value = "" Then
                        MessageBox.Show("Es ist keine Export KML-Datei festgelegt.", cApplicationName,
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If

                Case eExportAssiType.XML_Beobachtungen_XML
                    If txtShapeFile.Value = "" Then
                        MessageBox.Show("Es ist keine Export XML-Datei festgelegt.", cApplicationName,
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If

                Case eExportAssiType.Excel_Beobachtungen
                    If txtShapeFile.Value = "" Then
                        MessageBox.Show("Es ist keine Export Microsoft Excel-Datei festgelegt.", cApplicationName,
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                Case Else
                    If txtShapeFile.Value = "" Then
                        MessageBox.Show("Es ist keine Export Shape-Datei festgelegt.", cApplicationName,
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
            End Select

            Select Case [Type]
                Case eExportAssiType.Shape_BatBase
                    ' Winter-quarter dates are validated only in period mode 3, which is also the
                    ' only mode in which cboZeitraumModus_ValueChanged enables the two date
                    ' fields.
                    If cboZeitraumModus.Value = 3 Then
                        ' A value passes if it is a date either as entered or with "2000"
                        ' appended, so a day-and-month entry such as "01.11." is also tried as
                        ' "01.11.2000". It fails only when IsDate rejects both forms under the
                        ' current culture.
                        If IsDate(txtWinterStart.Value & "2000") = False And IsDate(txtWinterStart.Value) = False Then
                            MessageBox.Show("Es ist kein gültiges Startdatum für das Winterquartier festgelegt.", _
                                            cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If
                        If IsDate(txtWinterEnde.Value & "2000") = False And IsDate(txtWinterEnde.Value) = False Then
                            MessageBox.Show("Es ist kein gültiges Enddatum für das Winterquartier festgelegt.", _
                                            cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If
                    End If

                Case eExportAssiType.Shape_Transponierte_Orte
                    If Not IsNumeric(txtJahrVon.Value) Then
                        MessageBox.Show("Es ist kein gültiges Startjahr festgelegt.", cApplicationName,
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                    If Not IsNumeric(txtJahrBis.Value) Then
                        MessageBox.Show("Es ist kein gültiges Endjahr festgelegt.", cApplicationName,
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If

                    ' Both values passed IsNumeric above; a range of 2010 to 2005 is rejected
                    ' below, while 2010 to 2010 passes.
                    intJahrVon = CInt(txtJahrVon.Value)
                    intJahrBis = CInt(txtJahrBis.Value)

                    If intJahrBis < intJahrVon Then
                        MessageBox.Show("Das Endjahr liegt vor dem Startjahr.", cApplicationName,
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If

                Case eExportAssiType.Shape_Verbreitungsgebiet
                    If Not IsNumeric(cboBuffer.Value) Then
                        MessageBox.Show("Es ist kein gültiger Puffer festgelegt.", cApplicationName,
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                    ' The buffer must be at least 1 after CInt conversion, so "0" or "-5" is
                    ' rejected.
                    If CInt(cboBuffer.Value) < 1 Then
                        MessageBox.Show("Es ist kein gültiger Puffer festgelegt.", cApplicationName,
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
            End Select

            Select Case [Type]
                Case eExportAssiType.Shape_Beobachtungen, _
                     eExportAssiType.Shape_Orte, _
                     eExportAssiType.Shape_Transponierte_Orte
                    ' The count returned by GetFields is capped at 200 for these shape types and
                    ' for Excel below; 200 is accepted, 201 is rejected.
                    If GetFields() > 200 Then
                        MessageBox.Show("Sie können für die Export Shape-Datei maximal 200 Attributfelder angeben.",
                                        cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If

                Case eExportAssiType.Excel_Beobachtungen
                    If GetFields() > 200 Then
                        MessageBox.Show(
                            "Sie können für die Export Microsoft Excel-Datei maximal 200 Attributfelder angeben.",
                            cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
            End Select

            ' CheckData switches on _ExportAssi rather than [Type], and it also rejects a path
            ' made only of spaces, which the empty-string check above lets through.
            If Not CheckData() Then
                MessageBox.Show("Die eingegebenen Daten können nicht verwendet werden.", cApplicationName,
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' DialogResult is set only after every check has passed, and before any setting is
            ' written.
            DialogResult = DialogResult.OK

            Dim oReg As New clsRegistry

            ' The last file path is stored under a separate key for each type named here; every
            ' other type shares "LastExportShapeFile".
            Select Case [Type]
                Case eExportAssiType.Excel_Beobachtungen
                    oReg.Save34uFormSetting(cApplicationName, cRegistryName, "LastExportExcelFile", txtShapeFile.Value)
                Case eExportAssiType.XML_Beobachtungen_GML
                    oReg.Save34uFormSetting(cApplicationName, cRegistryName, "LastExportGMLFile", txtShapeFile.Value)
                Case eExportAssiType.XML_Beobachtungen_GPX
                    oReg.Save34uFormSetting(cApplicationName, cRegistryName, "LastExportGPXFile", txtShapeFile.Value)
                Case eExportAssiType.XML_Beobachtungen_KML
                    oReg.Save34uFormSetting(cApplicationName, cRegistryName, "LastExportKMLFile", txtShapeFile.Value)
                Case eExportAssiType.XML_Beobachtungen_XML
                    oReg.Save34uFormSetting(cApplicationName, cRegistryName, "LastExportXMLFile", txtShapeFile.Value)

                Case eExportAssiType.Shape_BatBase
                    oReg.Save34uFormSetting(cApplicationName, cRegistryName, "LastExportShapeFile_BatBase",
                                            txtShapeFile.Value)

                Case eExportAssiType.Shape_Orte
                    oReg.Save34uFormSetting(cApplicationName, cRegistryName, "LastExportShapeFile_Orte",
                                            txtShapeFile.Value)

                Case eExportAssiType.Shape_Raster
                    oReg.Save34uFormSetting(cApplicationName, cRegistryName, "LastExportShapeFile_Raster",
                                            txtShapeFile.Value)

                Case eExportAssiType.Shape_Transponierte_Orte
                    oReg.Save34uFormSetting(cApplicationName, cRegistryName, "LastExportShapeFile_Transponierte_Orte",
                                            txtShapeFile.Value)

                Case eExportAssiType.Shape_Verbreitungsgebiet
                    oReg.Save34uFormSetting(cApplicationName, cRegistryName, "LastExportShapeFile_Verbreitungsgebiet",
                                            txtShapeFile.Value)

                Case Else
                    oReg.Save34uFormSetting(cApplicationName, cRegistryName, "LastExportShapeFile", txtShapeFile.Value)
            End Select

            ' From here on, every setting is written for every export type, including values that
            ' belong to other types, such as the BatBase, raster and buffer options.
            oReg.Save34uFormSetting(cApplicationName, cRegistryName, "JahrBis", txtJahrBis.Value)
            oReg.Save34uFormSetting(cApplicationName, cRegistryName, "JahrVon", txtJahrVon.Value)

            oReg.Save34uFormSetting(cApplicationName, cRegistryName, "BatBase_Exportmodus",
                                    CInt(txtBatBase_Exportmodus.Value))

            oReg.Save34uFormSetting(cApplicationName, cRegistryName, "BatBase_ZentralX", txtBatBase_ZentralX.Value)
            oReg.Save34uFormSetting(cApplicationName, cRegistryName, "BatBase_ZentralY", txtBatBase_ZentralY.Value)
            oReg.Save34uFormSetting(cApplicationName, cRegistryName, "EPSG", cboEPSG.EPSG)

            oReg.Save34uFormSetting(cApplicationName, cRegistryName, "BatBase_UseAllDataFromRingnummer",
                                    chkBatBase_UseAllDataFromRingnummer.Checked)

            oReg.Save34uFormSetting(cApplicationName, cRegistryName, "BatBase_Zentralpunkt",
                                    chkBatBase_Zentralpunkt.Checked)


            oReg.Save34uFormSetting(cApplicationName, cRegistryName, "Beringung", CInt(cboBeringung.Value))
            oReg.Save34uFormSetting(cApplicationName, cRegistryName, "Wiederfund", CInt(cboWiederfund.Value))

            oReg.Save34uFormSetting(cApplicationName, cRegistryName, "ZeitraumModus", cboZeitraumModus.Value)
            oReg.Save34uFormSetting(cApplicationName, cRegistryName, "WinterEnde", txtWinterEnde.Value)
            oReg.Save34uFormSetting(cApplicationName, cRegistryName, "WinterStart", txtWinterStart.Value)

            oReg.Save34uFormSetting(cApplicationName, cRegistryName, "UseVerwendung", chkUseVerwendung.Checked)
            oReg.Save34uFormSetting(cApplicationName, cRegistryName, "UseHerausgabe", chkUseHerausgabe.Checked)

            oReg.Save34uFormSetting(cApplicationName, cRegistryName, "Raster", CInt(cboRaster_Raster.Value))
            oReg.Save34uFormSetting(cApplicationName, cRegistryName, "RasterGenauigkeit",
                                    CInt(cboRasterGenauigkeit_Raster.Value))
            oReg.Save34uFormSetting(cApplicationName, cRegistryName, "RasterModus", CInt(cboRasterModus_Raster.Value))

            ' The three low-tolerance options map to the codes 1, 2 and 3; if none of them is
            ' checked, RasterFehlendeGenauigkeit is not written at all.
            If opt_LowToleranz_NoExport.Checked = True Then
                oReg.Save34uFormSetting(cApplicationName, cRegistryName, "RasterFehlendeGenauigkeit", 1)
            End If
            If opt_LowToleranz_UseBeobachtung.Checked = True Then
                oReg.Save34uFormSetting(cApplicationName, cRegistryName, "RasterFehlendeGenauigkeit", 2)
            End If
            If opt_LowToleranz_UseRasterGenauigkeit.Checked = True Then
                oReg.Save34uFormSetting(cApplicationName, cRegistryName, "RasterFehlendeGenauigkeit", 3)
            End If

            oReg.Save34uFormSetting(cApplicationName, cRegistryName, "Puffer", CInt(cboBuffer.Value))

            oReg.Save34uFormSetting(cApplicationName, cRegistryName, "RasterBeobachtungen",
                                    CInt(cboRaster_Beobachtungen.Value))
            oReg.Save34uFormSetting(cApplicationName, cRegistryName, "RasterGenauigkeitBeobachtungen",
                                    CInt(cboRasterGenauigkeit_Beobachtungen.Value))

            ' Walks the group nodes and their field nodes; each field node's Tag is the key used
            ' to look up its clsShapeField in _Fields.
            If _Fields IsNot Nothing Then
                Dim sUsedFieldname As String
                Dim oShapeField As clsShapeField

                Dim UserFieldNameFields As New Text.StringBuilder

                For Each oNode As TreeListNode In TreeListView.Nodes

                    For Each oFieldNode As TreeListNode In oNode.Nodes
                        oShapeField = _Fields(oFieldNode.Tag)

                        ' Only checked non-standard fields go into ExportFields, each wrapped in
                        ' '#', so checked fields Art and Datum give "#Art##Datum#". Standard
                        ' fields are never listed, and each listed field is marked IsVisible.
                        If oFieldNode.Checked = True Then
                            If oShapeField.IsStandardField = False Then
                                sUsedFieldname = "#" & oShapeField.FieldName & "#"

                                ExportFields.Append(sUsedFieldname)
                                oShapeField.IsVisible = True
                            End If
                        End If

                        ' Every field, checked or not, records its key and user-defined field name
                        ' as "#key|name#", so a renamed field keeps its name even when it is not
                        ' exported.
                        UserFieldNameFields.Append("#" & oShapeField.Key & "|" & oShapeField.UserShapeFieldName & "#")
                    Next
                Next

                ' Both strings are stored under keys suffixed with the export type, so each type
                ' keeps its own field selection.
                oReg.Save34uFormSetting(cApplicationName, cRegistryName, "ExportFields_" & [Type],
                                        ExportFields.ToString)
                oReg.Save34uFormSetting(cApplicationName, cRegistryName, "UserFieldNameFields_" & [Type],
                                        UserFieldNameFields.ToString)
            End If

            ' Close is reached only after all settings have been written.
            Me.Close()
        Catch ex As Exception
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Applies checks that go beyond the text-box contents: the transposed-places year range, and
    ''' the BatBase export mode with its optional central point. Types other than these two always
    ''' pass. Any exception raised during the checks returns False.
    ''' </summary>
    Private Function CheckData() As Boolean

        Try

            Select Case _ExportAssi
                Case eExportAssiType.Shape_Transponierte_Orte
                    ' A start or end year of 0 fails, an end year before the start fails, and
                    ' equal years pass.
                    If Transponiert_Jahr_Start = 0 Then Return False
                    If Transponiert_Jahr_Ende = 0 Then Return False
                    If Transponiert_Jahr_Ende < Transponiert_Jahr_Start Then Return False
                    If txtShapeFile.Value.Trim = "" Then Return False

                    Return True

                Case eExportAssiType.Shape_BatBase
                    ' An export mode of 0 fails the check.
                    If txtBatBase_Exportmodus.Value = 0 Then Return False
                    If txtShapeFile.Value.Trim = "" Then Return False

                    ' The central point is checked only while its checkbox is both checked and
                    ' enabled. txtExportmodus_ValueChanged disables it for the two place modes, so
                    ' those modes pass without coordinates.
                    If chkBatBase_Zentralpunkt.Checked And chkBatBase_Zentralpunkt.Enabled = True Then
                        If Not IsNumeric(txtBatBase_ZentralX.Value) Then Return False
                        If Not IsNumeric(txtBatBase_ZentralY.Value) Then Return False

                        ' These are longitude and latitude bounds, compared without rounding, so
                        ' 180.4 fails as well as 180.6.
                        If CDbl(txtBatBase_ZentralX.Value) < -180 Then Return False
                        If CDbl(txtBatBase_ZentralX.Value) > 180 Then Return False

                        If CDbl(txtBatBase_ZentralY.Value) < -90 Then Return False
                        If CDbl(txtBatBase_ZentralY.Value) > 90 Then Return False
                    End If

                    Return True

                Case Else
                    Return True

            End Select

        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

#Region "Events"

    ''' <summary>
    ''' Keeps the central-point controls in step with the export mode: in Orte_Single and
    ''' Orte_Transponiert they are disabled, which also makes CheckData skip the coordinate checks.
    ''' A non-numeric mode makes CInt throw; the exception is swallowed and the controls stay as
    ''' they were.
    ''' </summary>
    Private Sub txtExportmodus_ValueChanged()
        Try
            Select Case CInt(txtBatBase_Exportmodus.Value)
                Case eExportModus_Shape_BatBase.Orte_Single,
                     eExportModus_Shape_BatBase.Orte_Transponiert
                    chkBatBase_Zentralpunkt.Enabled = False
                    txtBatBase_ZentralX.Enabled = False
                    txtBatBase_ZentralY.Enabled = False

                Case Else
                    chkBatBase_Zentralpunkt.Enabled = True
                    txtBatBase_ZentralX.Enabled = True
                    txtBatBase_ZentralY.Enabled = True
            End Select
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Checks every field node and then its group node; the inner loop variable is typed Object, so
    ''' Checked is set through late binding.
    ''' </summary>
    Private Sub cmdSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            For Each oNode As TreeListNode In TreeListView.Nodes
                For Each oFieldNode As Object In oNode.Nodes
                    oFieldNode.Checked = True
                Next

                oNode.Checked = True
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Resets the selection to the minimum: standard fields stay checked, all other fields are
    ''' cleared, and only the "Standard-Felder" group stays checked. Field nodes for which _Fields
    ''' returns Nothing are left unchanged.
    ''' </summary>
    Private Sub cmdSelectNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim oShapeField As clsShapeField

            For Each oNode As TreeListNode In TreeListView.Nodes
                For Each oFieldNode As TreeListNode In oNode.Nodes
                    oShapeField = _Fields(oFieldNode.Tag)

                    If oShapeField IsNot Nothing Then
                        If oShapeField.IsStandardField = True Then
                            oFieldNode.Checked = True
                        Else
                            oFieldNode.Checked = False
                        End If
                    End If
                Next

                ' The standard group is recognised only by its display text, both here and in
                ' CheckCheckState, so changing that text changes which group these rules keep
                ' checked.
                If oNode.Text = "Standard-Felder" Then
                    oNode.Checked = True
                Else
                    oNode.Checked = False
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Period mode 3 is the only mode with editable winter start and end dates, matching the date
    ''' validation in FinishClick.
    ''' </summary>
    Private Sub cboZeitraumModus_ValueChanged()
        If cboZeitraumModus.Value = 3 Then
            txtWinterStart.Enabled = True
            txtWinterEnde.Enabled = True

        Else
            txtWinterStart.Enabled = False
            txtWinterEnde.Enabled = False
        End If

    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' The three low-tolerance options are enabled only when the precision value is above 1. When
    ''' they are disabled they keep their checked state, and FinishClick still saves it.
    ''' </summary>
    Private Sub cboRasterGenauigkeit_Beobachtungen_ValueChanged()
        opt_LowToleranz_NoExport.Enabled = (cboRasterGenauigkeit_Beobachtungen.Value > 1)
        opt_LowToleranz_UseBeobachtung.Enabled = (cboRasterGenauigkeit_Beobachtungen.Value > 1)
        opt_LowToleranz_UseRasterGenauigkeit.Enabled = (cboRasterGenauigkeit_Beobachtungen.Value > 1)
    End Sub

    ''' <summary>
    ''' Does nothing while _IsLoading is set. For any caller, the "Standard-Felder" group is
    ''' re-checked whenever it is found unchecked. The other rules apply only when CheckChanged is
    ''' True: a standard field cannot be unchecked, and a node for which _Fields returns Nothing is
    ''' treated as a group whose check state is copied to all its children.
    ''' </summary>
    Private Sub CheckCheckState(ByVal oNode As TreeNode, ByVal CheckChanged As Boolean)
        Try
            If _IsLoading = True Then Exit Sub

            Dim oShapeField As clsShapeField

            If oNode.Text = "Standard-Felder" And oNode.Checked = False Then
                oNode.Checked = True

                Exit Sub
            End If

            If CheckChanged = False Then
                Exit Sub
            End If
            oShapeField = _Fields(oNode.Tag)
            If oShapeField IsNot Nothing Then
                If oShapeField.IsStandardField = True And oNode.Checked = False Then
                    oNode.Checked = True

                    Exit Sub
                End If
            Else
                For Each oSub As TreeNode In oNode.Nodes
                    oSub.Checked = oNode.Checked
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Only this handler passes CheckChanged as True; the selection and click handlers below
    ''' enforce only the Standard-Felder group rule.
    ''' </summary>
    Private Sub TreeViewFields_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)
        CheckCheckState(e.Node, True)
    End Sub

    Private Sub TreeViewFields_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)
        CheckCheckState(e.Node, False)
    End Sub

    Private Sub TreeViewFields_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs)
        CheckCheckState(e.Node, False)
    End Sub

    Private Sub TreeViewFields_NodeMouseDoubleClick(ByVal sender As Object, _
                                                    ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs)
        CheckCheckState(e.Node, False)
    End Sub

#End Region

    ''' <summary>
    ''' Shows the horizontal scrollbar, hides the vertical one and adds two 214-pixel columns. The
    ''' second column's header names an Excel or a Shape field depending on [Type].
    ''' </summary>
    Private Sub frmAssiShapeExport_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        TreeListView.HScroll.Visible = True
        TreeListView.VScroll.Visible = False
        With TreeListView.Columns
            .Add("Feldname", 214, HorizontalAlignment.Left)

            Select Case [Type]
                Case eExportAssiType.Excel_Beobachtungen
                    .Add("Excel-Feldname", 214, HorizontalAlignment.Left)
                Case Else
                    .Add("Shape-Feldname", 214, HorizontalAlignment.Left)
            End Select
        End With
    End Sub
End Class
