' Two functions of the import control build letters as PDF documents and hand them to a letter
' object tied to the import. CreateRingbestand builds a ring-stock notice for one observer.
' CreateKontrollliste can first write a correction summary into each control-list entry, then
' collects lost rings into a note and builds the control-list letter. Both set up a letter editor
' with every insert option off, request a PDF by letter type, and pass it with the prefix and
' current year to SetPDFDocument_Import. CreateKontrollliste reads the shared _KontrolllisteItems
' and _RingeVerloren fields, so they must be filled before it runs.
Imports DocumentFormat.OpenXml
Imports System.IO
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.PDF.SyncfusionPDF
Imports ComponentFactory.Krypton.Toolkit
Imports DocumentFormat.OpenXml.EMMA
Imports System.Text
Imports TaskDialogInterop

Partial Public Class ctlImportBirdBase
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Returns True once the letter has been handed over, or False if any step throws; the
    ''' exception itself is not passed on.
    ''' </summary>
    Private Function CreateRingbestand(GUID_Import As String, GUID_Beobachter As String, Praefix As String, Aktenzeichen As String)
        Try

            Dim oBeobachter As New clsBeobachter(_App, GUID_Beobachter)

            Dim oBriefEditor As New clsBriefEditor(_App)
            With oBriefEditor
                .InsertZusammenfassung = False
                .InsertLoeschung = False
                .InsertLebensgeschichte = False
                .InsertKorrekur = False
                .InsertErinnerung = False
                .InsertEntwurf = False
                .Hinweis = ""

                .GUID_Beobachter = GUID_Beobachter
            End With

            Dim oPDFDocument As PDFDocument = oBriefEditor.GetPDFDocument(clsEnums.eBrieftypen.Ringbestandsmeldung)

            Dim oBrief As New clsBrief(_App)
            With oBrief
                .GUID_Import = GUID_Import
                .GUID_Beobachter = GUID_Beobachter
                .ID_Brieftyp = clsEnums.eBrieftypen.Ringbestandsmeldung

                ' The file reference fills the reference slot, and the file-name slot stays empty.
                .SetPDFDocument_Import(oPDFDocument, Praefix, CStr(Now.Year), Aktenzeichen, "")
            End With

        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function

    Private Function CreateKontrollliste(GUID_Import As String, GUID_Beobachter As String, Praefix As String, Dateipfad As String, ImportFileName As String, IsWithErrors As Boolean, AktenzeichenText As String, ID_Fundtyp As clsEnums.eFundTyp)
        Try
            Dim Korrekturinformationen As New StringBuilder

            '----------------------------------------------------------------------------
            If IsWithErrors Then
                Dim oBeobachtungen As New clsBirdBaseBeobachtungen(_App)

                With Progress
                    .Value = 0
                    ' The bar advances only for entries whose observation is found, so it can stop
                    ' short of Maximum.
                    .Maximum = _KontrolllisteItems.Count
                    .Refresh()
                End With

                lblStatus.Text = "Importiere Datei: " & Path.GetFileName(Dateipfad) & ": Fehlerprüfung"
                lblStatus.Refresh()
                ' Lets the form repaint the status label and progress bar while the loop runs on
                ' the UI thread.
                System.Windows.Forms.Application.DoEvents()

                For Each key As String In _KontrolllisteItems.Keys
                    With _KontrolllisteItems(key)
                        ' Loads the observations of this entry's ring, so the entry's own
                        ' observation can be looked up by its data GUID on the next line.
                        oBeobachtungen.SetNewRingnummer(.Zentrale, .Ringserie, .Ringnummer, False, "", False, False)
                        Dim oBeobachtung As clsBirdBaseBeobachtung = oBeobachtungen.GetBeobachtung(.GUID_Daten)
                        If IsNothing(oBeobachtung) Then
                        Else
                            ' The builder is shared across entries and later reused for the
                            ' lost-ring note, so it is cleared for each entry.
                            Korrekturinformationen.Clear()
                            Dim Korrekturen As List(Of clsKorrekturInformationenItem) = oBeobachtung.GetKorrekturInformationen
                            For Each oKorrekturItem As clsKorrekturInformationenItem In Korrekturen
                                If Korrekturinformationen.Length > 0 Then Korrekturinformationen.Append(", ")
                                ' Each correction adds its enum description, with its remark in
                                ' brackets when present. For example, corrections A and B, where B
                                ' has remark "x", give "A, B (x)".
                                Korrekturinformationen.Append(clsEnums.GetEnumDescription(oKorrekturItem.ID_KorrekturTyp))

                                If oKorrekturItem.Bemerkung.Trim <> "" Then Korrekturinformationen.Append(" (" & oKorrekturItem.Bemerkung & ")")
                            Next

                            ' Writes the text back into the shared dictionary entry, which the
                            ' letter editor reads below.
                            _KontrolllisteItems(key).KorrekturInformationen = Korrekturinformationen.ToString

                            Progress.PerformStep()
                            System.Windows.Forms.Application.DoEvents()
                        End If
                    End With
                Next
            End If

            Dim Hinweis As String = ""

            If _RingeVerloren.Count > 0 Then
                Korrekturinformationen.Clear()
                For Each oRing As clsBirdBaseRingnummer In _RingeVerloren
                    If Korrekturinformationen.Length > 0 Then Korrekturinformationen.Append(", ")
                    Korrekturinformationen.Append(oRing.RingnummerText(True, True, ""))
                Next

                ' With two lost rings R1 and R2, the note is a line break, the heading line,
                ' another line break, then "R1, R2".
                Hinweis = vbNewLine & "Folgende Ringe wurde als verloren gemeldet:" & vbNewLine & Korrekturinformationen.ToString
            End If

            '----------------------------------------------------------------------------
            Dim oBeobachter As clsBeobachter

            ' The observer is only loaded for a non-empty GUID, but the GUID is still passed to
            ' the editor and letter unchanged.
            If Not clsGlobalFunctions.GUID_Empty(GUID_Beobachter) Then
                oBeobachter = New clsBeobachter(_App, GUID_Beobachter)
            Else
                oBeobachter = Nothing
            End If

            Dim oBriefEditor As New clsBriefEditor(_App)
            With oBriefEditor
                .Kontrollliste_Items = _KontrolllisteItems
                .InsertZusammenfassung = False
                .InsertLoeschung = False
                .InsertLebensgeschichte = False
                .InsertKorrekur = False
                .InsertErinnerung = False
                .InsertEntwurf = False
                .Hinweis = Hinweis
                .Kontrollliste_Fundtyp = ID_Fundtyp

                .Kontrollliste_Aktenzeichen = AktenzeichenText

                .GUID_Beobachter = GUID_Beobachter
                .GUID_Import = GUID_Import
            End With

            Dim oPDFDocument As PDFDocument = oBriefEditor.GetPDFDocument(clsEnums.eBrieftypen.Kontrollliste)

            Dim oBrief As New clsBrief(_App)
            With oBrief
                .GUID_Import = GUID_Import
                .GUID_Beobachter = GUID_Beobachter
                .ID_Brieftyp = clsEnums.eBrieftypen.Kontrollliste

                ' This letter sets the import file name and leaves the file reference empty, the
                ' reverse of the ring-stock notice.
                .SetPDFDocument_Import(oPDFDocument, Praefix, CStr(Now.Year), "", ImportFileName)
            End With

        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function

End Class
