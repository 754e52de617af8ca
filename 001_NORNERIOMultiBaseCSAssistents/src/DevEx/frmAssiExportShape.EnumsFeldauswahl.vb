' Holds the export enums and the data-field selection logic of an export assistant form. The
' fields in _Fields are the source of truth: UpdateTreeList draws their target names and
' visibility into a two-level tree, and WriteVisibleStatusToList copies the user's check marks
' back. The _IsLoading flag keeps tree rebuilds from being written back as user edits. A field
' configuration can be saved to and loaded from an XML file, and the last folder used is
' remembered in the registry.
Namespace DevEx
Partial Public Class frmAssiExportShape
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

#Region "Declares"

    <Global.System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> Friend WithEvents txtLayerName As Standard.Controls.DevEx.Eingabe
    ''' <summary>
    ''' Top-level nodes are field blocks; their child nodes are single fields, each keyed into
    ''' _Fields by its Tag.
    ''' </summary>
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> Friend WithEvents TreeListView As DevExpress.XtraTreeList.TreeList
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> Friend WithEvents grpDatenfelder As DevExpress.XtraLayout.LayoutControlGroup


    ''' <summary>
    ''' Only the first member is set explicitly, so the rest count up from 1: XML_Beobachtungen_KML
    ''' is 7 and GeoPackage_Orte is 19. Adding a member in the middle renumbers every member after
    ''' it.
    ''' </summary>
    Public Enum eExportAssiType As Integer
        Shape_Beobachtungen = 1
        Shape_BatBase
        Shape_Transponierte_Orte
        Shape_Orte
        Shape_Raster
        Shape_Verbreitungsgebiet

        XML_Beobachtungen_KML
        XML_Beobachtungen_GML
        XML_Beobachtungen_GPX
        XML_Beobachtungen_XML

        Excel_Beobachtungen

        XML_Beobachtungen_FloraMV
        XML_Beobachtungen_FlorWin
        XML_Beobachtungen_Ornitho
        XML_Beobachtungen_Samson

        PictureDocuments

        MDB_Beobachtungen
        GeoPackage_Beobachtungen
        GeoPackage_Orte
    End Enum

    Public Enum eExportModus_Shape_BatBase As Integer
        ''' <summary>
        ''' Zero is named here, so a variable of this type that was never assigned reads as
        ''' Unbekannt.
        ''' </summary>
        Unbekannt = 0
        Flugstrecke_Polyline = 1
        Flugstrecke_Single_Lines
        Flugstrecken_Beringung_Wiederfund
        Orte_Single
        Orte_Transponiert
        Beringung_Totfunde
        BaseArt
        BaseArtGruppe
    End Enum

    Public Enum eExportType_Transponierte_Liste As Integer
        ''' <summary>
        ''' Numbering starts at 1, so the default value 0 matches no member.
        ''' </summary>
        EinStatusFeldOhneDatenfelder = 1
        DreiStatusFeldOhneDatenfelder
        EinStatusFeldMitDatenfelder
        DreiStatusFeldMitDatenfelder
    End Enum


    Public Enum eRasterFehlendeGenauigkeit As Integer
        NoExport = 1
        UseToleranzFromBeobachtung
        UseGenauigkeitFromExport
    End Enum

    Public Enum eRasterModus As Integer
        PolygonWithEmptyItems = 1
        PolygonWithoutEmptyItems
        PointWithEmptyItems
        PointWithoutEmptyItems
    End Enum

#End Region


#Region "ExportAssistent"
#Region "UserDesigner"
    ''' <summary>
    ''' Writes the number of selected fields into the group caption, e.g. 0 gives "keine Felder", 1
    ''' the singular and 5 gives "5 Felder ausgewählt".
    ''' </summary>
    Private Sub UpdateFieldCount()

        If _IsLoading = True Then Exit Sub

        Dim Anzahl As Integer = GetFields()

        Select Case Anzahl
            Case 0
                Me.grpDatenfelder.Text = "Datenfelder (keine Felder ausgewählt)"
            Case 1
                Me.grpDatenfelder.Text = "Datenfelder (1 Feld ausgewählt)"
            Case Else
                Me.grpDatenfelder.Text = "Datenfelder (" & Anzahl & " Felder ausgewählt)"
        End Select
    End Sub

    ''' <summary>
    ''' After a target name is edited in the tree, stores it on the field, lets the collection
    ''' rebuild its names, and then redraws the tree so every row shows the resulting names.
    ''' </summary>
    Private Sub EndEdit(EditedNode As DevExpress.XtraTreeList.Nodes.TreeListNode, NewValue As String)

        If _IsLoading = True Then Exit Sub

        ' A node whose Tag matches no field gives Nothing, and the edit is dropped, although the
        ' names are still refreshed.
        Dim AppField As BaseClasses.clsShapeField = _Fields.Item(EditedNode.Tag)
        If AppField IsNot Nothing Then AppField.UserShapeFieldName = NewValue

        'add/update NewValue in AppProject
        _Fields.RefreshFieldNames()

        UpdateTreeList()

    End Sub


    ''' <summary>
    ''' Rebuilds the target column and check marks from the field objects, which is the direction
    ''' opposite to WriteVisibleStatusToList.
    ''' </summary>
    Private Sub UpdateTreeList()

        Dim AppField As BaseClasses.clsShapeField

        ' BeginUpdate/EndUpdate bundle the many cell and check changes into one redraw.
        Me.TreeListView.BeginUpdate()

        For Each FieldBlock As DevExpress.XtraTreeList.Nodes.TreeListNode In Me.TreeListView.Nodes
            For Each Node As DevExpress.XtraTreeList.Nodes.TreeListNode In FieldBlock.Nodes

                AppField = _Fields.Item(Node.Tag)

                If AppField IsNot Nothing Then
                    Node.SetValue(_colZiel, Zielfeldname(AppField))
                    Node.Checked = AppField.IsVisible
                End If

            Next
            'check parent
            ElternHakenNachziehen(FieldBlock)
        Next

        Me.TreeListView.EndUpdate()

    End Sub


    ''' <summary>
    ''' Standard fields stay visible even when their node is unchecked. Every other field follows
    ''' its check mark.
    ''' </summary>
    Private Sub WriteVisibleStatusToList()

        Dim AppField As BaseClasses.clsShapeField

        If _IsLoading = True Then Exit Sub

        For Each FieldBlock As DevExpress.XtraTreeList.Nodes.TreeListNode In Me.TreeListView.Nodes
            For Each Node As DevExpress.XtraTreeList.Nodes.TreeListNode In FieldBlock.Nodes

                AppField = _Fields.Item(Node.Tag)
                If AppField IsNot Nothing Then
                    If AppField.IsStandardField = True Or Node.Checked = True Then
                        AppField.IsVisible = True
                    Else
                        AppField.IsVisible = False
                    End If
                End If

            Next
        Next

    End Sub

    ''' <summary>
    ''' Same mapping from check marks to IsVisible, but it also runs while _IsLoading is set.
    ''' </summary>
    Private Sub LoadVisibleStatusFromList()

        Dim AppField As BaseClasses.clsShapeField

        For Each FieldBlock As DevExpress.XtraTreeList.Nodes.TreeListNode In Me.TreeListView.Nodes
            For Each Node As DevExpress.XtraTreeList.Nodes.TreeListNode In FieldBlock.Nodes

                AppField = _Fields.Item(Node.Tag)
                If AppField IsNot Nothing Then
                    If AppField.IsStandardField = True Or Node.Checked = True Then
                        AppField.IsVisible = True
                    Else
                        AppField.IsVisible = False
                    End If
                End If

            Next
        Next

    End Sub

    ''' <summary>
    ''' Handles both year pickers, so changing either one updates the field count in the caption.
    ''' </summary>
    Private Sub txtJahrBis_ValueChanged(Sender As Object) Handles txtJahrVon.ValueChanged, txtJahrBis.ValueChanged
        'datepicker geändert -> Anzahl ausgewählter Felder im Label anpassen
        UpdateFieldCount()

    End Sub

    Private Sub FeldauswahlSpeichern()
        'XML Datei erstellen

        Dim Dateiname As String = ""

        ' Dateiname stays empty when the dialog is cancelled, and the check below ends the method.
        Using dlgOpenFile As New SaveFileDialog
        With dlgOpenFile
            .Filter = "Extensible Markup Language Datei (*.xml)|*.xml"
            .FilterIndex = 1
            .Title = "Feldkonfiguration speichern"
            .CheckPathExists = True
            ' Opens in the last folder that either the save or the load dialog used, because both
            ' read and write the same registry key.
            .InitialDirectory = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastFieldConfigFolder", "")
            .DefaultExt = "*.xml"

            'dialog anzeigen
            If .ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                Dateiname = .FileName
            End If
        End With
        End Using

        'bearbeitung abbrechen, wenn cancel geklickt wurde
        If Dateiname = "" Then Exit Sub

        'neuen Ordnerpfad speichern
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastFieldConfigFolder", IO.Path.GetDirectoryName(Dateiname))


        'Felder speichern
        If _Fields.SaveProperties(Dateiname) = True Then
            'Meldung
            Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Feldkonfiguration gespeichert", "Die Feldkonfiguration wurde gespeichert.", _App.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information, System.Windows.Forms.MessageBoxDefaultButton.Button1)
        Else
            'Meldung
            Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Feldkonfiguration nicht gespeichert", "Die Feldkonfiguration konnte nicht gespeichert werden.", _App.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning, System.Windows.Forms.MessageBoxDefaultButton.Button1)
        End If

    End Sub

    ''' <summary>
    ''' Loads a field configuration and redraws the tree from it. The Finally block always disposes
    ''' the dialog and clears _IsLoading, even after a cancel or an error.
    ''' </summary>
    Private Sub FeldauswahlLaden()
        'XML Datei einlesen

        Dim dlgOpenFile As New OpenFileDialog


        Try

            Dim Dateiname As String

            With dlgOpenFile
                .Filter = "Extensible Markup Language Datei (*.xml)|*.xml"
                .FilterIndex = 1
                .Title = "Feldkonfiguration laden"
                .CheckPathExists = True
                .InitialDirectory = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastFieldConfigFolder", "")
                .DefaultExt = "*.xml"

                If .ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                    ' On cancel Dateiname stays Nothing, which VB treats as equal to "" in the
                    ' check below.
                    Dateiname = .FileName
                End If
            End With

            'Dateiname vorhanden?
            If Dateiname = "" Then Exit Sub

            'neuen Ordnerpfad speichern
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastFieldConfigFolder", IO.Path.GetDirectoryName(Dateiname))


            'Felder laden
            If _Fields.LoadProperties(Dateiname) = True Then
                ' Set before the redraw so the check changes it makes are not written back as user
                ' edits. This is done on both branches, because a failed load may still have
                ' changed fields.
                _IsLoading = True
                UpdateTreeList()
                'Meldung
                Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Feldkonfiguration geladen", "Die Feldkonfiguration wurde geladen.", _App.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information, System.Windows.Forms.MessageBoxDefaultButton.Button1)
            Else
                _IsLoading = True
                UpdateTreeList()
                'Meldung
                Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Feldkonfiguration nicht geladen", "Die Feldkonfiguration konnte nicht geladen werden.", _App.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning, System.Windows.Forms.MessageBoxDefaultButton.Button1)
            End If

        Catch ex As Exception
            ' Any failure, including one in the dialog or the registry, reaches the caller as a
            ' single exception, with the original kept as its inner exception.
            Throw New Exception("Die Feldkonfiguration konnte nicht erfolgreich geladen werden.", ex)
        Finally
            dlgOpenFile.Dispose()
            _IsLoading = False
        End Try
    End Sub

    ''' <summary>
    ''' The timer stops itself first, so each start gives exactly one write-back and count update.
    ''' If loading is under way, the tick just ends.
    ''' </summary>
    Private Sub _TimerCheckChanged_Tick(sender As Object, e As EventArgs) Handles _TimerCheckChanged.Tick
        _TimerCheckChanged.Enabled = False
        If _IsLoading = True Then Exit Sub
        WriteVisibleStatusToList()
        UpdateFieldCount()
    End Sub


    ''' <summary>
    ''' Spaces in the layer name become underscores once the box is left, e.g. "Meine Orte" turns
    ''' into "Meine_Orte".
    ''' </summary>
    Private Sub txtLayerName_Validated(sender As Object, e As EventArgs) Handles txtLayerName.Validated
        If txtLayerName.Value.Contains(" ") = True Then
            txtLayerName.Value = txtLayerName.Value.Replace(" ", "_")
        End If
    End Sub


#End Region
#End Region


End Class
End Namespace
