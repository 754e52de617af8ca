Imports System.IO

Namespace DevEx

    Partial Public Class Eingabe
        ''' <summary>Setzt den Fokus in das Eingabefeld (Textfeld, Liste oder Datum, je nach Typ).</summary>
        Public Sub FocusEditor()
            Focus()
        End Sub
    End Class

    Partial Public Class EingabeFileDialog

        Public Shadows Enum eDialogType
            OpenFileDialog = 1
            SaveFileDialog = 2
            FolderBrowserDialog = 3
            eOpenFolder = 3
        End Enum

        Public Property DialogType As eDialogType
            Get
                Select Case Type
                    Case eType.FileSave : Return eDialogType.SaveFileDialog
                    Case eType.FolderSelect : Return eDialogType.FolderBrowserDialog
                    Case Else : Return eDialogType.OpenFileDialog
                End Select
            End Get
            Set(value As eDialogType)
                Select Case value
                    Case eDialogType.SaveFileDialog : Type = eType.FileSave
                    Case eDialogType.FolderBrowserDialog : Type = eType.FolderSelect
                    Case Else : Type = eType.FileOpen
                End Select
            End Set
        End Property

        ''' <summary>
        ''' True, wenn das Feld leer ist (Pflichtfelder prüfen die Aufrufer vorher) oder der eingegebene Pfad besteht (Verzeichnis bzw. Datei; beim Speichern das Zielverzeichnis).
        ''' Sonst Meldung (falls angegeben), Fokus ins Feld und False.
        ''' </summary>
        Public Function PfadGueltig(Meldung As String, Optional Titel As String = "", Optional Hinweis As String = "") As Boolean
            Dim Pfad As String = If(Value, "").Trim
            Dim Gueltig As Boolean = (Pfad = "")
            If Pfad <> "" Then
                Select Case Type
                    Case eType.FolderSelect : Gueltig = Directory.Exists(Pfad)
                    Case eType.FileSave
                        Dim Verzeichnis As String = Path.GetDirectoryName(Pfad)
                        Gueltig = Verzeichnis <> "" AndAlso Directory.Exists(Verzeichnis)
                    Case Else : Gueltig = File.Exists(Pfad)
                End Select
            End If
            If Not Gueltig Then
                If Meldung <> "" Then clsTaskDialog.ZeigeMeldung(FindForm(), Meldung, Hinweis, Titel, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Focus()
            End If
            Return Gueltig
        End Function

    End Class

End Namespace
