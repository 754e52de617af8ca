' Validates the export wizard before it moves to the next page, and closes the wizard when it is
' cancelled. The BeforeNext handler looks up the current page by name and runs the checks for that
' page. Several checks also depend on the export kind held in Me.Type. When a check fails, it
' shows a German warning and sets e.Cancel, so the wizard stays on the page. For an Access export
' to an existing file, it also asks whether to append or overwrite, and stores the answer in the
' shared field _AppendDatabase.
Imports System.ComponentModel
Imports System.IO
Imports System.ServiceProcess
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Components
Imports System.Data.OleDb

Partial Public Class frmAssiExportShape
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    ''' <summary>
    ''' Runs on every Next click; e.Cancel = True blocks the step, so the user must correct the
    ''' input first. A page that matches none of the Case branches passes with no checks at all.
    ''' </summary>
    Private Sub WizardControl_BeforeNext(ByVal sender As Object,
                                         ByVal e As System.ComponentModel.CancelEventArgs) _
        Handles WizardControl.BeforeNext


        ' Pages are matched by their control Name, so renaming a page control means the matching
        ' Case below must change with it.
        Dim aktPage As String = WizardControl.SelectedPage.Name

        Select Case aktPage
            Case Page_ShapeFile.Name
                Select Case Me.Type
                    Case eExportAssiType.XML_Beobachtungen_GML
                        ' Only emptiness is checked for the file-based exports; the extension and
                        ' the folder of the chosen path are not examined here.
                        If Me.txtShapeFile.Value = "" Then
                            MessageBox.Show("Es ist keine Export GML-Datei festgelegt.", _App.Version.AppTitle,
                                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            e.Cancel = True
                        End If
                    Case eExportAssiType.XML_Beobachtungen_GPX
                        If Me.txtShapeFile.Value = "" Then
                            MessageBox.Show("Es ist keine Export GPX-Datei festgelegt.", _App.Version.AppTitle,
                                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            e.Cancel = True
                        End If
                    Case eExportAssiType.XML_Beobachtungen_KML
                        If Me.txtShapeFile.Value = "" Then
                            MessageBox.Show("Es ist keine Export KML-Datei festgelegt.", _App.Version.AppTitle,
                                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            e.Cancel = True
                        End If
                    ' These five XML-based kinds share one warning text, because all of them write
                    ' an XML file.
                    Case eExportAssiType.XML_Beobachtungen_XML, eExportAssiType.XML_Beobachtungen_FloraMV,
                        eExportAssiType.XML_Beobachtungen_FlorWin, eExportAssiType.XML_Beobachtungen_Ornitho,
                        eExportAssiType.XML_Beobachtungen_Samson
                        If Me.txtShapeFile.Value = "" Then
                            MessageBox.Show("Es ist keine Export XML-Datei festgelegt.", _App.Version.AppTitle,
                                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            e.Cancel = True
                        End If
                    Case eExportAssiType.PictureDocuments
                        If Me.txtShapeFile.Value = "" Then
                            MessageBox.Show("Es ist keine Export MBFiles-Datei festgelegt.", _App.Version.AppTitle,
                                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            e.Cancel = True
                        End If
                    Case eExportAssiType.Excel_Beobachtungen
                        If Me.txtShapeFile.Value = "" Then
                            MessageBox.Show("Es ist keine Export Microsoft Excel-Datei festgelegt.",
                                            _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            e.Cancel = True
                        End If
                    ' The Access export is the only kind that checks whether the target file
                    ' already exists and asks how to treat it.
                    Case eExportAssiType.MDB_Beobachtungen
                        If Me.txtShapeFile.Value = "" Then
                            MessageBox.Show("Es ist keine Export Microsoft Access-Datenbank festgelegt.",
                                            _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            e.Cancel = True
                            Exit Sub
                        Else
                            ' If the file does not exist, no question is asked and _AppendDatabase
                            ' keeps whatever value it already held.
                            If File.Exists(Me.txtShapeFile.Value) Then
                                Select Case MessageBox.Show(
                                    "Die ausgewählte Microsoft Access-Datenbank ist bereits vorhanden." & vbCrLf &
                                    vbCrLf & "Möchten Sie diesen Export zu der vorhandenen Datenbank hinzufügen?" &
                                    vbCrLf & vbCrLf & "Andernfalls wird die bestehende Datenbank überschrieben.",
                                    _App.Version.AppTitle, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)

                                    ' Yes means the export is added to the existing database; No
                                    ' means the database will be overwritten, as the prompt text
                                    ' says.
                                    Case System.Windows.Forms.DialogResult.Yes
                                        _AppendDatabase = True
                                    Case System.Windows.Forms.DialogResult.No
                                        _AppendDatabase = False
                                    ' Covers the Cancel button and also closing the message box,
                                    ' which returns Cancel for a YesNoCancel box; the wizard then
                                    ' stays on the page.
                                    Case Else
                                        e.Cancel = True
                                        Exit Sub
                                End Select
                            End If
                        End If
                    Case eExportAssiType.GeoPackage_Beobachtungen,
                         eExportAssiType.GeoPackage_Orte

                        If Me.txtShapeFile.Value = "" Then
                            MessageBox.Show("Bitte geben Sie einen Speicherort und Dateinamen für den Export an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            e.Cancel = True
                            Exit Sub
                        Else
                            ' GeoPackage targets must be on a local drive; a path that
                            ' IsOnNetworkDrive reports as a network location is refused.
                            If NORNERIO.Standard.Components.clsGlobalFunctions.IsOnNetworkDrive(Me.txtShapeFile.Value) = True Then
                                MessageBox.Show("Der Export von Geo-Packages auf Netzlaufwerke ist nicht möglich.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                e.Cancel = True
                                Exit Sub
                            End If
                        End If


                        ' Trim makes a name of only spaces count as empty. It also guarantees at
                        ' least one character, so the Substring(0, 1) below has something to read.
                        If Me.txtLayerName.Value.Trim = "" Then
                            MessageBox.Show("Bitte geben Sie einen Layernamen für den Export an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            e.Cancel = True
                            Exit Sub
                        End If

                        ' The first character is uppercased and its Asc code must lie from 65 to
                        ' 90, the range 'A' to 'Z'. For example, "baum" gives "B" = 66 and is
                        ' accepted. "3Teil" gives 51, and " Teil" with a leading space gives 32,
                        ' so both are refused. '_' (95) is refused too. The untrimmed value is
                        ' tested here, so a leading space counts.
                        If Asc(Me.txtLayerName.Value.Substring(0, 1).ToUpper) < 65 Or Asc(Me.txtLayerName.Value.Substring(0, 1).ToUpper) > 90 Then
                            MessageBox.Show("Der Layername für den Export muss mit einem Buchstaben beginnen.",
                                            _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            e.Cancel = True
                            Exit Sub
                        End If

                    ' Every other kind, for example the Shape exports, only needs a target path.
                    Case Else

                        If Me.txtShapeFile.Value = "" Then
                            MessageBox.Show("Bitte geben Sie einen Speicherort und Dateinamen für den Export an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            e.Cancel = True
                            Exit Sub
                        End If
                End Select

            Case Page_DataFilter.Name
                If Me.cboZeitraumModus.Value = 3 Then 'Winterquartiersbeobachtungen
                    ' "2000" is appended so that an entry without a year can still be read as a
                    ' date. Under a German date format, "15.11." becomes "15.11.2000". An entry
                    ' that already holds a full date is accepted by the second IsDate call.
                    If IsDate(Me.txtWinterStart.Value & "2000") = False And IsDate(Me.txtWinterStart.Value) = False Then
                        MessageBox.Show("Es ist kein gültiges Startdatum für das Winterquartier festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        e.Cancel = True
                        Exit Sub
                    End If

                    If IsDate(Me.txtWinterEnde.Value & "2000") = False And IsDate(Me.txtWinterEnde.Value) = False Then
                        MessageBox.Show("Es ist kein gültiges Enddatum für das Winterquartier festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
            Case Page_Properties_Transponierte_Orte.Name

                ' The CInt conversions below run only after both year fields have passed IsNumber,
                ' so they see numeric text.
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.txtJahrVon.Value) = False Then
                    MessageBox.Show("Es ist kein gültiges Startjahr festgelegt.", _App.Version.AppTitle,
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    e.Cancel = True
                    Exit Sub
                End If

                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.txtJahrBis.Value) = False Then
                    MessageBox.Show("Es ist kein gültiges Endjahr festgelegt.", _App.Version.AppTitle,
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    e.Cancel = True
                    Exit Sub
                End If

                ' e1 is used for the end year because e already names the event arguments.
                Dim s, e1, AnzJahre As Integer
                s = CInt(Me.txtJahrVon.Value)
                e1 = CInt(Me.txtJahrBis.Value)
                If e1 < s Then
                    MessageBox.Show("Das Endjahr liegt zeitlich vor dem Startjahr.", _App.Version.AppTitle,
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    e.Cancel = True
                    Exit Sub
                Else
                    ' The count includes both ends: 2000 to 2005 gives 2005 - 2000 + 1 = 6 years.
                    AnzJahre = e1 - s + 1
                End If


            ' GetFields gives the number of selected attribute fields, and each export kind has
            ' its own maximum.
            Case Page_Elementauswahl.Name
                'prüfen ob Anzahl der zu exportierenden Attribute korrekt ist
                Select Case Me.Type
                    ' Excel exports are not limited, so no check runs here.
                    Case eExportAssiType.Excel_Beobachtungen
                        'alles ok! kein Limit
                    Case eExportAssiType.MDB_Beobachtungen
                        ' Access tables take at most 255 fields, so more than 255 selected
                        ' attributes are refused.
                        If GetFields() > 255 Then
                            MessageBox.Show(
                                "Sie können für diesen Export maximal 255 Attributfelder angeben.",
                                _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            e.Cancel = True
                            Exit Sub
                        End If

                    ' Only four XML kinds are listed here. FloraMV, FlorWin, Ornitho and Samson
                    ' reach the Case Else below, which applies the same limit of 255.
                    Case eExportAssiType.XML_Beobachtungen_KML,
                         eExportAssiType.XML_Beobachtungen_GML,
                         eExportAssiType.XML_Beobachtungen_GPX,
                         eExportAssiType.XML_Beobachtungen_XML
                        If GetFields() > 255 Then
                            MessageBox.Show(
                                "Sie können für diesen Export maximal 255 Attributfelder angeben.",
                                _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            e.Cancel = True
                            Exit Sub
                        End If

                    Case eExportAssiType.GeoPackage_Beobachtungen,
                         eExportAssiType.GeoPackage_Orte
                        ' GeoPackage exports allow more fields: up to 1024 instead of 255.
                        If GetFields() > 1024 Then
                            MessageBox.Show(
                                "Sie können für diesen Export maximal 1024 Attributfelder angeben.",
                                _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            e.Cancel = True
                            Exit Sub
                        End If

                    ' Shape exports keep the limit of 255 fields.
                    Case eExportAssiType.Shape_Beobachtungen,
                         eExportAssiType.Shape_Transponierte_Orte,
                         eExportAssiType.Shape_Orte
                        If GetFields() > 255 Then
                            MessageBox.Show(
                                "Sie können für diesen Export maximal 255 Attributfelder angeben.",
                                _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            e.Cancel = True
                            Exit Sub
                        End If

                    ' Any kind not named above falls back to the 255-field limit.
                    Case Else
                        If GetFields() > 255 Then
                            MessageBox.Show(
                                "Sie können für diesen Export maximal 255 Attributfelder angeben.",
                                _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            e.Cancel = True
                            Exit Sub
                        End If
                End Select
        End Select
        ' The cursor is reset only when no branch has left with Exit Sub. The file-path checks at
        ' the top cancel without Exit Sub, so they still reach this line.
        Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' DialogResult is set before Close, so code that opened the wizard with ShowDialog receives
    ''' Cancel.
    ''' </summary>
    Private Sub WizardControlPage1_CancelClick(sender As Object, e As EventArgs) Handles WizardControl.Cancel
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

End Class
