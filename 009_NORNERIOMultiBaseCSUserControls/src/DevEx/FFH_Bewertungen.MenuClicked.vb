' Handles the menu and button actions of the FFH_Bewertungen control and the dialogs they open.
' Menu_Clicked turns a menu item's numeric Tag into an eMenu value. Place actions raise ShowInMap,
' EditOrt, AddBeibeobachtung or AddFFHBeobachtung with Ort_UG or Ort_TF. Grid actions require
' exactly one selected row and pass its index to a helper. The helpers read named columns of
' DataGrid_Bewertungen or DataGrid_Gesamtbewertung, load a clsFFHKBSItem by ID_KBS, and show info
' windows, edit texts or delete a row. Edit helpers write the dialog result into the grid cell and
' then call RefreshRowStyle and RefreshStatusBar.
Imports System.IO
Imports NORNERIO.Standard
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars

Namespace DevEx

    Partial Public Class FFH_Bewertungen
        Inherits Standard.Controls.DevEx.ctlBase

        ''' <summary>
        ''' When no TF place GUID is set (blank, or equal to the empty GUID), the UG place goes
        ''' straight to ShowInMap. Otherwise the user picks from _ContextMenu_Map, because there are
        ''' two places to choose from.
        ''' </summary>
        Private Sub cmdShowMapUG_Click()
            If Me._GUID_Ort_TF.Trim = "" Or clsGlobalFunctions.GUID_Equal(Me._GUID_Ort_TF, Guid.Empty.ToString) Then
                If Me.Ort_UG Is Nothing Then Exit Sub
                RaiseEvent ShowInMap(Me.Ort_UG)
            Else
                Dim pPT As System.Drawing.Point
                ' Anchors the popup 72 pixels left of the group's right edge and 27 below its top.
                ' For example, Left 10 and Width 300 give x = 10 + 300 - 60 - 12 = 238.
                pPT = New System.Drawing.Point(Me.grpOrtsInfos.Left + Me.grpOrtsInfos.Width - 60 - 12, Me.grpOrtsInfos.Top + 27)
                ' The point is treated as a client point of grpOrtsInfos, converted to screen
                ' coordinates, and then back into this control's client coordinates, because
                ' ShowPopup is given Me as the reference control.
                pPT = Me.grpOrtsInfos.PointToScreen(pPT)
                Me._ContextMenu_Map.ShowPopup(Me, Me.PointToClient(pPT))
            End If
        End Sub

        ''' <summary>
        ''' Shared click handler for the menu items; the item's Tag carries the eMenu value that
        ''' selects the action.
        ''' </summary>
        Private Sub Menu_Clicked(sender As Object, e As EventArgs)

            Dim pMnuItem As DevExpress.Utils.Menu.DXMenuItem
            Dim pTag As Object = Nothing

            pMnuItem = TryCast(sender, DevExpress.Utils.Menu.DXMenuItem)
            ' Senders that are not DXMenuItem keep pTag as Nothing, so only a tag accepted by
            ' clsGlobalFunctions.IsNumber reaches the CInt conversion below.
            If pMnuItem IsNot Nothing Then pTag = pMnuItem.Tag

            If Not (clsGlobalFunctions.IsNumber(pTag)) Then Exit Sub

            ' Each place case first checks its Ort for Nothing, so the raised events never receive
            ' a missing place.
            Select Case CInt(pTag)
                Case eMenu.eShowUGInMap
                    If Me.Ort_UG Is Nothing Then Exit Sub
                    RaiseEvent ShowInMap(Me.Ort_UG)
                Case eMenu.eShowTeilflächeInMap
                    If Me.Ort_TF Is Nothing Then Exit Sub
                    RaiseEvent ShowInMap(Me.Ort_TF)
                Case eMenu.eEditUGOrt
                    If Me.Ort_UG Is Nothing Then Exit Sub
                    RaiseEvent EditOrt(Me.Ort_UG)
                Case eMenu.eEditTFOrt
                    If Me.Ort_TF Is Nothing Then Exit Sub
                    RaiseEvent EditOrt(Me.Ort_TF)

                ' The seven TF entries differ only in the fixed number 1 to 7 passed with the
                ' place GUID; the UG entries below repeat the pattern with Ort_UG.
                Case eMenu.eAddTeilFlächenBeibeob1
                    If Me.Ort_TF Is Nothing Then Exit Sub
                    RaiseEvent AddBeibeobachtung(Me.Ort_TF.GUID_Ort, 1)
                Case eMenu.eAddTeilFlächenBeibeob2
                    If Me.Ort_TF Is Nothing Then Exit Sub
                    RaiseEvent AddBeibeobachtung(Me.Ort_TF.GUID_Ort, 2)
                Case eMenu.eAddTeilFlächenBeibeob3
                    If Me.Ort_TF Is Nothing Then Exit Sub
                    RaiseEvent AddBeibeobachtung(Me.Ort_TF.GUID_Ort, 3)
                Case eMenu.eAddTeilFlächenBeibeob4
                    If Me.Ort_TF Is Nothing Then Exit Sub
                    RaiseEvent AddBeibeobachtung(Me.Ort_TF.GUID_Ort, 4)
                Case eMenu.eAddTeilFlächenBeibeob5
                    If Me.Ort_TF Is Nothing Then Exit Sub
                    RaiseEvent AddBeibeobachtung(Me.Ort_TF.GUID_Ort, 5)
                Case eMenu.eAddTeilFlächenBeibeob6
                    If Me.Ort_TF Is Nothing Then Exit Sub
                    RaiseEvent AddBeibeobachtung(Me.Ort_TF.GUID_Ort, 6)
                Case eMenu.eAddTeilFlächenBeibeob7
                    If Me.Ort_TF Is Nothing Then Exit Sub
                    RaiseEvent AddBeibeobachtung(Me.Ort_TF.GUID_Ort, 7)

                ' The two Booleans separate the three FFH variants: plain passes False, False; N2K
                ' passes True, False; Kart passes False, True. No entry passes both as True.
                Case eMenu.eAddTeilFlächenFFH
                    If Me.Ort_TF Is Nothing Then Exit Sub
                    RaiseEvent AddFFHBeobachtung(Me.Ort_TF.GUID_Ort, False, False)
                Case eMenu.eAddTeilFlächenFFH_N2K
                    If Me.Ort_TF Is Nothing Then Exit Sub
                    RaiseEvent AddFFHBeobachtung(Me.Ort_TF.GUID_Ort, True, False)
                Case eMenu.eAddTeilFlächenFFH_Kart
                    If Me.Ort_TF Is Nothing Then Exit Sub
                    RaiseEvent AddFFHBeobachtung(Me.Ort_TF.GUID_Ort, False, True)

                ' Mirrors the TF Beibeobachtung entries above, but every value comes from
                ' Ort_UG.GUID_Ort.
                Case eMenu.eAddUGBeibeob1
                    If Me.Ort_UG Is Nothing Then Exit Sub
                    RaiseEvent AddBeibeobachtung(Me.Ort_UG.GUID_Ort, 1)
                Case eMenu.eAddUGBeibeob2
                    If Me.Ort_UG Is Nothing Then Exit Sub
                    RaiseEvent AddBeibeobachtung(Me.Ort_UG.GUID_Ort, 2)
                Case eMenu.eAddUGBeibeob3
                    If Me.Ort_UG Is Nothing Then Exit Sub
                    RaiseEvent AddBeibeobachtung(Me.Ort_UG.GUID_Ort, 3)
                Case eMenu.eAddUGBeibeob4
                    If Me.Ort_UG Is Nothing Then Exit Sub
                    RaiseEvent AddBeibeobachtung(Me.Ort_UG.GUID_Ort, 4)
                Case eMenu.eAddUGBeibeob5
                    If Me.Ort_UG Is Nothing Then Exit Sub
                    RaiseEvent AddBeibeobachtung(Me.Ort_UG.GUID_Ort, 5)
                Case eMenu.eAddUGBeibeob6
                    If Me.Ort_UG Is Nothing Then Exit Sub
                    RaiseEvent AddBeibeobachtung(Me.Ort_UG.GUID_Ort, 6)
                Case eMenu.eAddUGBeibeob7
                    If Me.Ort_UG Is Nothing Then Exit Sub
                    RaiseEvent AddBeibeobachtung(Me.Ort_UG.GUID_Ort, 7)

                Case eMenu.eAddUGFFH
                    If Me.Ort_UG Is Nothing Then Exit Sub
                    RaiseEvent AddFFHBeobachtung(Me.Ort_UG.GUID_Ort, False, False)
                Case eMenu.eAddUGFFH_N2K
                    If Me.Ort_UG Is Nothing Then Exit Sub
                    RaiseEvent AddFFHBeobachtung(Me.Ort_UG.GUID_Ort, True, False)
                Case eMenu.eAddUGFFH_Kart
                    If Me.Ort_UG Is Nothing Then Exit Sub
                    RaiseEvent AddFFHBeobachtung(Me.Ort_UG.GUID_Ort, False, True)

                ' Grid actions work only on exactly one selected row; with zero or several rows
                ' they end silently. The index passed on is the first selected row index.
                Case eMenu.eBewEdit

                    If Me.DataGrid_Bewertungen.AnzahlAusgewaehlt <> 1 Then Exit Sub

                    ' The user gets a visible permission message here. The edit and delete helpers
                    ' check CanEdit again, but silently, so a direct call to them cannot bypass
                    ' the check.
                    If Not (CanEdit) Then
                        Me._App.ShowMsgBox_Error("Keine Berechtigung", "Sie besitzen keine Berechtigung für diese Aktion.")
                        Exit Sub
                    End If

                    EditBemerkung(Me.DataGrid_Bewertungen.AusgewaehlterZeilenindex(0))

                Case eMenu.eEditGutachterlichBegruendung

                    If Me.DataGrid_Bewertungen.AnzahlAusgewaehlt <> 1 Then Exit Sub

                    If Not (CanEdit) Then
                        Me._App.ShowMsgBox_Error("Keine Berechtigung", "Sie besitzen keine Berechtigung für diese Aktion.")
                        Exit Sub
                    End If

                    EditGutachterlichBegruendung(Me.DataGrid_Bewertungen.AusgewaehlterZeilenindex(0))

                ' Info and log views only read data and need no edit permission, only the
                ' single-row selection.
                Case eMenu.eBewInfo
                    If Me.DataGrid_Bewertungen.AnzahlAusgewaehlt <> 1 Then Exit Sub
                    ShowParameterInfos(Me.DataGrid_Bewertungen.AusgewaehlterZeilenindex(0))

                Case eMenu.eBewKriteriumBewertungsInfo
                    If Me.DataGrid_Bewertungen.AnzahlAusgewaehlt <> 1 Then Exit Sub
                    ShowParameterBewertungsInfo(Me.DataGrid_Bewertungen.AusgewaehlterZeilenindex(0))

                Case eMenu.eBewDelete

                    If Me.DataGrid_Bewertungen.AnzahlAusgewaehlt <> 1 Then Exit Sub

                    If Not (CanEdit) Then
                        Me._App.ShowMsgBox_Error("Keine Berechtigung", "Sie besitzen keine Berechtigung für diese Aktion.")
                        Exit Sub
                    End If

                    DeleteBewertung(Me.DataGrid_Bewertungen.AusgewaehlterZeilenindex(0))

                ' This case uses the overall-rating grid, so its selection count and row index
                ' come from DataGrid_Gesamtbewertung, not DataGrid_Bewertungen.
                Case eMenu.eEditGutachterlichBegruendungGesamtartbewertung

                    If Me.DataGrid_Gesamtbewertung.AnzahlAusgewaehlt <> 1 Then Exit Sub

                    If Not (CanEdit) Then
                        Me._App.ShowMsgBox_Error("Keine Berechtigung", "Sie besitzen keine Berechtigung für diese Aktion.")
                        Exit Sub
                    End If

                    EditGutachterlichBegruendungGesamtbewertung(Me.DataGrid_Gesamtbewertung.AusgewaehlterZeilenindex(0))

                Case eMenu.eBewShowLogs
                    If Me.DataGrid_Bewertungen.AnzahlAusgewaehlt <> 1 Then Exit Sub
                    ShowKBSLogs(Me.DataGrid_Bewertungen.AusgewaehlterZeilenindex(0))

            End Select

        End Sub

        ''' <summary>
        ''' Builds an HTML page describing the row's criterion and shows it in a non-modal
        ''' frmShowMsg window. Only one such window is kept open at a time, through the _FormInfo
        ''' field.
        ''' </summary>
        Private Sub ShowParameterBewertungsInfo(Zeilennummer As Integer)

            Dim pSb As System.Text.StringBuilder
            Dim ID_KBS As Integer
            Dim pKBS_Item As clsFFHKBSItem

            pSb = New Text.StringBuilder

            ' NZ turns a null cell into "", which IsNumber is then checked on, so rows without a
            ' numeric ID_KBS exit before the CInt conversion.
            If Not (clsGlobalFunctions.IsNumber(clsGlobalFunctions.NZ(Me.DataGrid_Bewertungen.Wert(Zeilennummer, "ID_KBS"), ""))) Then Exit Sub

            ID_KBS = CInt(clsGlobalFunctions.NZ(Me.DataGrid_Bewertungen.Wert(Zeilennummer, "ID_KBS"), ""))

            pKBS_Item = New clsFFHKBSItem(Me._App, ID_KBS)

            ' An ID_KBS of 0 after loading is taken as no matching criterion, and nothing is
            ' shown.
            If pKBS_Item.ID_KBS = 0 Then Exit Sub

            pSb.Append("<html lang=""de"">")
            pSb.Append("<head>")
            pSb.Append("<meta charset=""UTF-8"" />")
            pSb.Append("<style>")
            pSb.Append("body {font-family: Arial, sans-serif;background: #f7f7f7;margin: 5;padding: 5;color: #333;}")
            pSb.Append("header {background: #2c3e50;color: white;padding: 2rem;text-align: center;}")
            pSb.Append("h1 {margin: 0;font-size: 14pt;}")
            pSb.Append(".container {max-width: 800px;margin: 2rem auto;padding: 1rem;}")
            pSb.Append(".card {background: white;border-radius: 12px;padding: 1.5rem;margin-bottom: 1.5rem;box-shadow: 0 4px 10px rgba(0, 0, 0, 0.1);}")
            pSb.Append(".label {font-size: 1.6rem;font-weight: bold;color: #2c3e50;margin-bottom: 0.5rem;}")
            pSb.Append("p {line-height: 1.6;margin: 0.3rem 0 0;}")
            pSb.Append("</style>")
            pSb.Append("</head>")

            pSb.Append("<body>")
            pSb.Append("<div class=""container"">")

            pSb.Append("<div class=""card"">")
            pSb.Append($"<div class=""label"">{pKBS_Item.Kriterium}</div>")
            pSb.Append("<p>")
            ' Flag_Begruendung only adds the note that a justification is required; the data type
            ' description is written in both branches.
            If pKBS_Item.Flag_Begruendung Then
                pSb.Append($"Bewertungstyp: {clsEnums.GetEnumDescription(pKBS_Item.ID_DataType)}, zusätzlich ist eine Begründung notwendig<br/>")
            Else
                pSb.Append($"Bewertungstyp: {clsEnums.GetEnumDescription(pKBS_Item.ID_DataType)}<br/>")
            End If

            ' The mandatory flag depends only on IDs_Required_Text being non-blank after trimming;
            ' its content is not inspected.
            If Not (pKBS_Item.IDs_Required_Text.Trim = "") Then
                pSb.Append("Pflichtangabe: Ja<br/>")
            Else
                pSb.Append("Pflichtangabe: Nein<br/>")
            End If

            pSb.Append("</p>")

            ' The info card appears only if Kriterium_Info or Description has text, and each
            ' paragraph is added only when its own field is non-blank.
            If Not (pKBS_Item.Kriterium_Info.Trim = "") OrElse Not (pKBS_Item.Description.Trim = "") Then
                pSb.Append("<div class=""card"">")
                pSb.Append("<div class=""label"">Info zum Merkmal</div>")

                If Not (pKBS_Item.Kriterium_Info.Trim = "") Then
                    pSb.Append($"<p>{pKBS_Item.Kriterium_Info}</p>")
                End If
                If Not (pKBS_Item.Description.Trim = "") Then
                    pSb.Append($"<p>{pKBS_Item.Description}</p>")
                End If
                pSb.Append("</div>")
            End If
            ' Closes the criterion card opened earlier, so the info card is nested inside it.
            pSb.Append("</div>")

            ' The four text-like data types listed get no A/B/C cards; every other data type gets
            ' all three cards, even when a value is empty.
            Select Case pKBS_Item.ID_DataType

                Case eDataType.DezimalFläche_Text, eDataType.Text_Memo, eDataType.VorkommenAnzahl_Text, eDataType.RelativeMaßzahlenSammeln_Text

                Case Else

                    pSb.Append("<div class=""card"">")
                    pSb.Append($"<div class=""label"">A</div>")
                    pSb.Append($"<p>{pKBS_Item.A}</p>")
                    pSb.Append("</div>")

                    pSb.Append("<div class=""card"">")
                    pSb.Append($"<div class=""label"">B</div>")
                    pSb.Append($"<p>{pKBS_Item.B}</p>")
                    pSb.Append("</div>")

                    pSb.Append("<div class=""card"">")
                    pSb.Append($"<div class=""label"">C</div>")
                    pSb.Append($"<p>{pKBS_Item.C}</p>")
                    pSb.Append("</div>")

            End Select
            pSb.Append("</div>") 'ende Container
            pSb.Append("</body>")
            pSb.Append("</html>")

            ' Any earlier info window is closed before a new one is created, so repeated clicks do
            ' not stack windows.
            If Me._FormInfo IsNot Nothing Then Me._FormInfo.Close()

            Me._FormInfo = New Standard.Components.Forms.DevEx.frmShowMsg()
            With Me._FormInfo
                .Text = "Bewertungskriterium"
                .ShowIcon = False
                .MessageIcon = Standard.Components.Forms.DevEx.frmShowMsg.eIcon.eInfo
                .ShowInTaskbar = False
                .MessageText = pSb.ToString
                .FormBorderStyle = FormBorderStyle.Sizable
                .Size = New System.Drawing.Size(700, 800)
                .Owner = Application.System.MainWindow
                .FormFooter.OKButtonVisible = False
                .FormFooter.CancelButtonText = "&Schließen"
                ' Show is non-modal and returns at once; the form stays referenced in _FormInfo so
                ' the next call can close it.
                .Show(Application.System.MainWindow)
            End With

        End Sub

        ''' <summary>
        ''' Shows the row's criterion fields as rows of a property grid in a modal dialog. It uses
        ''' the same ID_KBS lookup and the same not-found rule as the HTML view.
        ''' </summary>
        Private Sub ShowParameterInfos(Zeilennummer As Integer)

            Dim pPropGrid As Standard.Controls.DevEx.PropertyGrid
            Dim ID_KBS As Integer
            Dim pKBS_Item As clsFFHKBSItem

            If Not (clsGlobalFunctions.IsNumber(clsGlobalFunctions.NZ(Me.DataGrid_Bewertungen.Wert(Zeilennummer, "ID_KBS"), ""))) Then Exit Sub

            ID_KBS = CInt(clsGlobalFunctions.NZ(Me.DataGrid_Bewertungen.Wert(Zeilennummer, "ID_KBS"), ""))

            pKBS_Item = New clsFFHKBSItem(Me._App, ID_KBS)

            If pKBS_Item.ID_KBS = 0 Then Exit Sub

            ' Using disposes the dialog once ShowDialog returns, so the grid rows need not be
            ' cleared afterwards.
            Using pForm As New Standard.Components.Forms.DevEx.frmShowProperties
                With pForm
                    .IsDescriptionVisible = False
                    ' A blank Kriterium falls back to the heading "Merkmal".
                    .Heading = If(pKBS_Item.Kriterium.Trim = "", "Merkmal", pKBS_Item.Kriterium.Trim())
                    .Text = "Merkmalsinformationen"
                    .Size = New System.Drawing.Size(500, 350)
                    .ShowInTaskbar = False
                    .Owner = Application.System.MainWindow
                End With

                pPropGrid = pForm.PropertyGridEx

                With pPropGrid

                    .ClearRows()

                    .Font = Me._App.Optionen.ViewSettings.ListFont

                    .AddRow("ID_KBS", pKBS_Item.ID_KBS, True, "Merkmalsinformationen", "", True)

                    ' A positive ID_Mapping adds the mapped ID and marks the criterion as a BfN
                    ' Merkmal; zero or negative values produce only the "Nein" row.
                    If pKBS_Item.ID_Mapping > 0 Then
                        .AddRow("ID_KBS (BfN)", pKBS_Item.ID_Mapping, True, "Merkmalsinformationen", "", True)
                        .AddRow("BfN Merkmal", "Ja", True, "Merkmalsinformationen", "", True)
                    Else
                        .AddRow("BfN Merkmal", "Nein", True, "Merkmalsinformationen", "", True)
                    End If

                    .AddRow("ID_Art", pKBS_Item.ID_Art, True, "Merkmalsinformationen", "", True)
                    .AddRow("ID_DataType", pKBS_Item.ID_DataType, True, "Merkmalsinformationen", "", True)
                    .AddRow("Datentyp", clsEnums.GetEnumDescription(pKBS_Item.ID_DataType), True, "Merkmalsinformationen", "", True)

                    .AddRow("Kategorie", pKBS_Item.KBSGruppe, True, "Merkmalsinformationen", "", True)

                    ' Validity years appear only when greater than 0, so a criterion without
                    ' limits shows neither row.
                    If pKBS_Item.JahrVon > 0 Then
                        .AddRow("Gültig ab", pKBS_Item.JahrVon, True, "Merkmalsinformationen", "", True)
                    End If

                    If pKBS_Item.JahrBis > 0 Then
                        .AddRow("Gültig bis", pKBS_Item.JahrBis, True, "Merkmalsinformationen", "", True)
                    End If


                    .AddRow("Grenzwert A", pKBS_Item.Grenze_A, True, "Merkmalsinformationen", "", True)
                    .AddRow("Grenzwert C", pKBS_Item.Grenze_C, True, "Merkmalsinformationen", "", True)
                    .AddRow("Einheit", pKBS_Item.Einheit, True, "Merkmalsinformationen", "", True)

                    .AddRow("ID_Sort", pKBS_Item.ID_Sort, True, "Merkmalsinformationen", "", True)
                    .AddRow("ID_Wichtung", pKBS_Item.ID_Wichtung, True, "Merkmalsinformationen", "", True)

                    .AddRow("Kriterium", pKBS_Item.Kriterium, True, "Merkmalsinformationen", "", True)
                    .AddRow("Kriterium Info", pKBS_Item.Kriterium_Info, True, "Merkmalsinformationen", "", True)

                    .AddRow("Wert A", pKBS_Item.A, True, "Merkmalsinformationen", "", True)
                    .AddRow("Wert B", pKBS_Item.B, True, "Merkmalsinformationen", "", True)
                    .AddRow("Wert C", pKBS_Item.C, True, "Merkmalsinformationen", "", True)

                    .AddRow("Pflichtangaben", pKBS_Item.IDs_Required_Text, True, "Merkmalsinformationen", "", True)
                    .AddRow("Begründung notwendig", IIf(pKBS_Item.Flag_Begruendung, "Ja", "Nein"), True, "Merkmalsinformationen", "", True)

                    ' The GUID row is added only when the grid row holds a non-empty GUID, and it
                    ' is formatted with FormatGUID_Std.
                    If Not (clsGlobalFunctions.GUID_Empty(clsGlobalFunctions.NZ(Me.DataGrid_Bewertungen.Wert(Zeilennummer, "GUID_Bewertung"), "").ToString)) Then
                        .AddRow("GUID_Bewertung", clsGlobalFunctions.FormatGUID_Std(CStr(clsGlobalFunctions.NZ(Me.DataGrid_Bewertungen.Wert(Zeilennummer, "GUID_Bewertung"), ""))), True, "Merkmalsinformationen", "", True)
                    End If

                    .Refresh()

                End With

                pForm.ShowDialog(Me)
            End Using

        End Sub

        ''' <summary>
        ''' Deletes the rating of one grid row after confirmation and then reloads the rating grid.
        ''' </summary>
        Private Sub DeleteBewertung(Zeilennummer As Integer)

            Dim pGUID As String
            Dim pBewertung As clsFFHBewertung

            If Not (CanEdit) Then Exit Sub

            pGUID = CStr(clsGlobalFunctions.NZ(Me.DataGrid_Bewertungen.Wert(Zeilennummer, "GUID_Bewertung"), ""))

            ' Rows with an empty GUID_Bewertung have no stored rating to delete, so the method
            ' ends before asking.
            If clsGlobalFunctions.GUID_Empty(pGUID) Then Exit Sub

            ' Any answer other than Yes, including closing the dialog, cancels the delete.
            If (Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Bewertung löschen?", "Möchten Sie die ausgewählte Bewertung wirklich löschen?", Me._App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes) Then Exit Sub

            ' Store runs before the delete and before ReloadData_Bewertungen(True), which rebuilds
            ' the grid afterwards.
            Me.Store()

            pBewertung = New clsFFHBewertung(Me._App, pGUID)
            pBewertung.Delete()

            Me.ReloadData_Bewertungen(True)

        End Sub

        ''' <summary>
        ''' Edits the justification text of a rating row, but only where an expert deviation exists.
        ''' </summary>
        Private Sub EditGutachterlichBegruendung(Zeilennummer As Integer)

            If Not (CanEdit) Then Exit Sub

            ' NZ maps a null deviation cell to 0, so rows without a deviation get the info message
            ' instead of the editor.
            If CInt(clsGlobalFunctions.NZ(Me.DataGrid_Bewertungen.Wert(Zeilennummer, "Bewertung_Gutachterlich_Grid"), 0)) = 0 Then
                Me._App.ShowMsgBox_Info("Keine gutachterliche Abweichung", "Es wurde bisher keine gutachterliche Abweichung für dieses Merkmal erfasst.")
                Exit Sub
            End If

            ' The dialog is prefilled with the current justification, or "" for a null cell, and
            ' limits input to 4000 characters.
            Using pBemerkungForm As New Standard.Components.Forms.DevEx.frmInputExt(Me._App.Version.AppTitle, "Begründung:", CStr(clsGlobalFunctions.NZ(Me.DataGrid_Bewertungen.Wert(Zeilennummer, "Gutachterlich_Begruendung_Grid"), "")))

                With pBemerkungForm
                    .IsShowHeader = True
                    .HeaderText = "Begründung bearbeiten"
                    .Height = 250
                    .MaxLength = 4000
                End With
                ' On cancel the method exits inside the Using block; the form is still disposed,
                ' and the refresh calls below are skipped.
                If (pBemerkungForm.ShowDialog(Me) <> DialogResult.OK) Then Exit Sub
                ' Only the grid cell is changed here; the row style and status bar are refreshed
                ' afterwards to reflect the new text.
                Me.DataGrid_Bewertungen.Wert(Zeilennummer, "Gutachterlich_Begruendung_Grid") = pBemerkungForm.Value
            End Using

            Me.RefreshRowStyle(False)
            Me.RefreshStatusBar()

        End Sub

        ''' <summary>
        ''' Same flow as the rating justification, but it reads and writes DataGrid_Gesamtbewertung
        ''' and calls RefreshRowStyle with True instead of False.
        ''' </summary>
        Private Sub EditGutachterlichBegruendungGesamtbewertung(Zeilennummer As Integer)

            If Not (CanEdit) Then Exit Sub

            If CInt(clsGlobalFunctions.NZ(Me.DataGrid_Gesamtbewertung.Wert(Zeilennummer, "Bewertung_Gutachterlich_Grid"), 0)) = 0 Then
                Me._App.ShowMsgBox_Info("Keine gutachterliche Abweichung", "Es wurde bisher keine gutachterliche Abweichung für diese Gesamtbewertung erfasst.")
                Exit Sub
            End If

            Using pBemerkungForm As New Standard.Components.Forms.DevEx.frmInputExt(Me._App.Version.AppTitle, "Begründung:", CStr(clsGlobalFunctions.NZ(Me.DataGrid_Gesamtbewertung.Wert(Zeilennummer, "Gutachterlich_Begruendung_Grid"), "")))

                With pBemerkungForm
                    .IsShowHeader = True
                    .HeaderText = "Begründung bearbeiten"
                    .Height = 250
                    .MaxLength = 4000
                End With
                If (pBemerkungForm.ShowDialog(Me) <> DialogResult.OK) Then Exit Sub
                Me.DataGrid_Gesamtbewertung.Wert(Zeilennummer, "Gutachterlich_Begruendung_Grid") = pBemerkungForm.Value
            End Using

            Me.RefreshRowStyle(True)
            Me.RefreshStatusBar()

        End Sub

        ''' <summary>
        ''' Edits the Bemerkung cell of a rating row. Unlike the justification editors, it needs no
        ''' deviation and sets no MaxLength.
        ''' </summary>
        Private Sub EditBemerkung(Zeilennummer As Integer)

            If Not (CanEdit) Then Exit Sub

            Using pBemerkungForm As New Standard.Components.Forms.DevEx.frmInputExt(Me._App.Version.AppTitle, "Bemerkung:", CStr(clsGlobalFunctions.NZ(Me.DataGrid_Bewertungen.Wert(Zeilennummer, "Bemerkung_Grid"), "")))

                With pBemerkungForm
                    .IsShowHeader = True
                    .HeaderText = "Bemerkung bearbeiten"
                    .Height = 250
                End With
                If (pBemerkungForm.ShowDialog(Me) <> DialogResult.OK) Then Exit Sub
                Me.DataGrid_Bewertungen.Wert(Zeilennummer, "Bemerkung_Grid") = pBemerkungForm.Value
            End Using

            Me.RefreshRowStyle(False)
            Me.RefreshStatusBar()

        End Sub

        ''' <summary>
        ''' Opens frmShowFFHBewertungen as a non-modal window for the current species and place. It
        ''' requires a non-zero ID_Art and a non-empty GUID_Ort_UG.
        ''' </summary>
        Public Sub ShowOtherData()

            If Me.ID_Art = 0 Then Exit Sub
            If clsGlobalFunctions.GUID_Empty(GUID_Ort_UG) Then Exit Sub

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            With New frmShowFFHBewertungen()
                .Application = Me.Application
                .Bundesland = Me.Application.System.Bundesland
                .GUID_Ort = Me.GUID_Ort
                .ID_Art = Me.ID_Art
                .Show(Me._App.System.MainWindow)
            End With

        End Sub

        ''' <summary>
        ''' Generates the registration form PDF into memory and shows it in a non-modal viewer. It
        ''' needs ID_Art, Jahr and GUID_Ort_UG to be set.
        ''' </summary>
        Public Sub ShowRegistrationForm()

            Dim pPDF As clsFFHRegistrationFormPDF
            Dim pMemstream As MemoryStream
            Dim pPDFViewer As Standard.Components.Forms.DevEx.frmShowPDF

            If Me.ID_Art = 0 Then Exit Sub
            If Me.Jahr = 0 Then Exit Sub
            If clsGlobalFunctions.GUID_Empty(GUID_Ort_UG) Then Exit Sub

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            pPDF = New clsFFHRegistrationFormPDF(Me.Application)
            With pPDF
                .ID_Art = Me.ID_Art
                .Jahr = Me.Jahr
                .GUID_Ort = Me.GUID_Ort_UG
                ' GetPDFDocumentEx returns the document as a MemoryStream; a Nothing result is
                ' treated as a failed generation.
                pMemstream = .GetPDFDocumentEx
            End With

            If pMemstream Is Nothing Then
                ' The cursor is reset before the warning, so the message is not shown under the
                ' wait cursor.
                Windows.Forms.Cursor.Current = Cursors.Default
                Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Erfassungsbogen nicht erstellt", "Der Erfassungsbogen konnte nicht erstellt werden.", Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            pPDFViewer = New Standard.Components.Forms.DevEx.frmShowPDF(Me._App.Version.AppTitle)

            With pPDFViewer
                .Text = "Erfassungsbogen"
                .Icon = Me._App.NetObjects.RessourcenFiles.GetIcon(Standard.RessourcenFiles.eIcons16.network_receive_16)
                .ShowIcon = True
                .Owner = Me._App.System.MainWindow
                .ShowInTaskbar = False
                ' The viewer is shown first and then given the stream, so the window is already
                ' open while the document loads.
                .Show()
                .LoadDocument(pMemstream)
                Windows.Forms.Cursor.Current = Cursors.Default
            End With

            Windows.Forms.Cursor.Current = Cursors.Default

        End Sub

    End Class

End Namespace
