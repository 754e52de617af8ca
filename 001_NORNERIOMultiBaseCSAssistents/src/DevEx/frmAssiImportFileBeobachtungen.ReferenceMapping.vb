' Supports the reference-mapping area of the import assistant form. The field-mapping grid shows a
' tooltip on its Caption column from the row's "Beispielwerte" value. Beispielwerte builds a short
' list of distinct sample values for one column of _Import_DataTable. The mapping group box's
' header buttons are found by their Tag key, and a click is routed to the mapping routine for that
' key. A progress sink is pushed to ProgressService when the form is shown and popped when it
' closes, and _ProgressSenke links the two handlers.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports System.Text

Namespace DevEx
Partial Public Class frmAssiImportFileBeobachtungen
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

#Region " Mapping Definitionen "

#Region "Konstanten für die Kopfknöpfe"
    ''' <summary>
    ''' These keys are compared with the Tag string of each header button, both by Kopfknopf and by
    ''' the click handler.
    ''' </summary>
    Const cKnopfSetArtMapping As String = "SetArtMapping"
    Const cKnopfImportMapping As String = "ImportMapping"
    Const cKnopfExportMapping As String = "ExportMapping"
    Const cKnopfExportMappingItems As String = "ExportMappingItems"
#End Region

#End Region

#Region "Objektvariablen und Eigenschaften"

    'Dies ist die Ziel-Datentabelle

    Public Enum eImportMode
        None
        DataTable
        Features
    End Enum

    'Für die Ausgabe des Fortschritts


#End Region


#Region "Eventhandler - ReferenceMapping"

    'Formatiert die Zellen in der Spalte "Caption" neu
    Private Sub DataGrid_FieldMapping_ZelleFormatieren(e As ZellFormatEventArgs) Handles DataGrid_FieldMapping.ZelleFormatieren
        ' Trim and ToUpper make the column-name match ignore case and padding; a null sample value
        ' becomes an empty tooltip.
        If e.Spaltenname.Trim.ToUpper = "CAPTION" Then
            'Beispielwerte aus der DatenTabelle holen
            e.Kurzinfo = NZ(e.Wert("Beispielwerte"), "").ToString
        End If
    End Sub

    'Erstellt einen Text mit Beispielwerten für ein gegebenes Feld der Import-Datentabelle
    Private Function Beispielwerte(Feldname As String) As String
        Dim Text As New StringBuilder
        Dim Werte As New List(Of String)
        Dim Wert As String
        Dim ZeichenAnzahl As Integer = 0

        ' Without a table, with a blank name or with an unknown column, the result is an empty
        ' string.
        If _Import_DataTable Is Nothing Then Return ""
        If Feldname Is Nothing OrElse Feldname.Trim = "" Then Return ""
        If Not _Import_DataTable.Columns.Contains(Feldname) Then Return ""

        For i As Integer = 0 To _Import_DataTable.Rows.Count - 1
            Wert = NZ(_Import_DataTable.Rows(i)(Feldname), "").ToString.Trim
            If Wert.Trim = "" Then Continue For
            ' The duplicate test uses the shortened form, so two long values that share their
            ' first 100 characters count as one.
            If Werte.Contains(If(Wert.Length > 100, Wert.Substring(0, 100) & "...", Wert).Trim) Then Continue For
            ' This check runs before the add, so at most ten values are collected; the eleventh
            ' new value ends the loop.
            If Werte.Count > 9 Then Exit For
            If Wert.Length > 100 Then Wert = Wert.Substring(0, 100) & "..."
            Werte.Add(Wert.Trim)
        Next

        For Each w As String In Werte
            If Text.Length > 0 Then
                ' ZeichenAnzahl counts characters since the last break. For values of 60 and 50
                ' characters it reaches 110 after the second, so the third starts on a new line.
                If ZeichenAnzahl > 100 Then
                    Text.Append("; " & vbCrLf)
                    ZeichenAnzahl = 0
                Else
                    Text.Append("; ")
                End If
            End If
            Text.Append(w)
            ZeichenAnzahl += w.Length
        Next

        Return Text.ToString
    End Function


    ''' <summary>
    ''' Returns the first header button whose Tag equals the key, or Nothing; the callers then do
    ''' nothing.
    ''' </summary>
    Private Function Kopfknopf(Kennung As String) As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton
        For Each k As DevExpress.XtraEditors.ButtonPanel.IBaseButton In grp_ReferenceMapping.CustomHeaderButtons
            Dim kb = TryCast(k, DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton)
            If kb IsNot Nothing AndAlso TryCast(kb.Tag, String) = Kennung Then
                Return kb
            End If
        Next
        Return Nothing
    End Function

    Private Sub SymbolSetzen(Kennung As String, Symbol As NORNERIO.Standard.RessourcenFiles.eIcons16)
        Dim kb = Kopfknopf(Kennung)
        If kb Is Nothing Then Return
        kb.ImageOptions.Image = Application.NetObjects.RessourcenFiles.GetImage(Symbol)
    End Sub

    Private Sub KnopfZeigen(Kennung As String, Sichtbar As Boolean)
        Dim kb = Kopfknopf(Kennung)
        If kb Is Nothing Then Return
        kb.Visible = Sichtbar
    End Sub

    Private Sub grp_ReferenceMapping_CustomButtonClick(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles grp_ReferenceMapping.CustomButtonClick
        Dim kb = TryCast(e.Button, DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton)
        If kb Is Nothing Then Return
        Dim K = TryCast(kb.Tag, String)
        Select Case K
            Case cKnopfSetArtMapping
                SetArtMapping(-1)
            Case cKnopfImportMapping
                ImportMapping()
            Case cKnopfExportMapping
                ExportMapping()
            Case cKnopfExportMappingItems
                ExportMappingItems()
        End Select
    End Sub

#End Region


    Private Sub Assistent_ProgressAnmelden(sender As Object, e As EventArgs) Handles Me.Shown
        ' Guards against pushing a second sink if Shown is raised again.
        If _ProgressSenke IsNot Nothing Then Return
        _ProgressSenke = New NORNERIO.Standard.Components.Forms.DevEx.clsProgressSinkDialog(Me, False)
        NORNERIO.Standard.BaseClasses.ProgressService.Push(_ProgressSenke)
    End Sub

    Private Sub Assistent_ProgressAbmelden(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If _ProgressSenke Is Nothing Then Return
        ' Pops the same sink that was pushed; clearing it afterwards stops a second pop.
        NORNERIO.Standard.BaseClasses.ProgressService.Pop(_ProgressSenke)
        _ProgressSenke = Nothing
    End Sub

End Class
End Namespace
