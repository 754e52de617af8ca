' Edits the map-export settings held in one clsBeobachtungenMapExportProperties object. LoadData
' fills the input fields from a fresh object. The ValueChanged and CheckedChanged handlers copy
' field contents back into that object and set _HasChanged, and Store writes the object to the
' registry only when that flag is set. While LoadData fills the fields, _NoToDo keeps those
' handlers from reacting. The font buttons save to the registry immediately and then reload, and a
' chosen base map is accepted only after it opens as a georeferenced image with a reference system
' and extents.
Imports System.IO
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses

Public Class ctlMapExport
#Region " Declarations "
    ''' <summary>
    ''' Registry section and application key under which the folder of the last chosen base map is
    ''' remembered between dialog calls.
    ''' </summary>
    Private Const cRegistryName As String = "Options.ctlMapExport"
    Private Const cAppTitle As String = "MultiBaseCS"
    ''' <summary>
    ''' The single settings object that all handlers write into; LoadData replaces it, so any edits
    ''' not yet stored are dropped from it.
    ''' </summary>
    Private _MapExportProperties As clsBeobachtungenMapExportProperties = Nothing
    ''' <summary>
    ''' Set by the copy-back handlers, cleared by LoadData; Store writes to the registry only while
    ''' it is True.
    ''' </summary>
    Private _HasChanged As Boolean = False
    ''' <summary>
    ''' True only while LoadData is filling the fields, so that programmatic value changes are not
    ''' treated as user edits.
    ''' </summary>
    Private _NoToDo As Boolean = False

    Public ReadOnly Property HasChanged() As Boolean
        Get
            Return _HasChanged
        End Get
    End Property
#End Region
#Region " New "
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _MapExportProperties = New clsBeobachtungenMapExportProperties
    End Sub
#End Region
#Region " Public Methods "
    Public Function LoadData() As Boolean
        Dim sText As String = ""
        Try
            ' Set before any field is assigned: otherwise each assignment would fire ValueChanged,
            ' mark the data as changed and copy half-loaded field values back into the new object.
            ' Finally resets it on every exit.
            _NoToDo = True
            ' We load data from the registry
            _MapExportProperties = New clsBeobachtungenMapExportProperties

            ' And store it in text boxes
            txtLegendeFile.Value = _MapExportProperties.Legende
            txtLogoFile.Value = _MapExportProperties.Logo
            txtMapFile.Value = _MapExportProperties.Grundkarte

            ' Positions are shown as "X; Y" text and parsed back by TextToPosition in
            ' ValueChanged.
            txtLegendePosition.Value = PositionToText(_MapExportProperties.Legende_Position)
            txtLogoPosition.Value = PositionToText(_MapExportProperties.Logo_Position)
            txtTextPosition.Value = PositionToText(_MapExportProperties.Beschriftung_Position)

            sText = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.GetStringFromFont(_MapExportProperties.Beschriftung_Schriftart)
            ' Only the "Font:" marker is removed from the formatted font string, wherever it
            ' appears, and the rest is trimmed for display.
            txtTextFont.Value = sText.Replace("Font:", "").Trim

            sText = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.GetStringFromFont(_MapExportProperties.Legende_Schriftart)
            txtLegendeFont.Value = sText.Replace("Font:", "").Trim

            txtTextText.Value = _MapExportProperties.Beschriftung_Standard

            chkUseLegende.Checked = _MapExportProperties.UseLegende
            chkUseLogo.Checked = _MapExportProperties.UseLogo
            chkUseText.Checked = _MapExportProperties.UseText

            ' Reset after filling the fields, because loading alone is not a user change.
            _HasChanged = False
            Return True
        Catch ex As Exception
            ' Any failure reports False; fields assigned before the failure keep their new values.
            Return False
        Finally
            _NoToDo = False
        End Try
    End Function
    ''' <summary>
    ''' Formats a nullable point, e.g. Point(120, 45) gives "120; 45"; a point without a value gives
    ''' "0; 0".
    ''' </summary>
    Private Function PositionToText(ByVal Position As Point?) As String
        Try
            If Not Position.HasValue Then Return "0; 0"
            If Not Position.HasValue Then Return "0; 0"
            Return Position.Value.X & "; " & Position.Value.Y
        Catch ex As Exception
            Return "0; 0"
        End Try
    End Function
    ''' <summary>
    ''' Parses "X; Y" text back into a point; every unparsable input, including empty text, Nothing
    ''' (Trim throws and the catch handles it) or fewer than two parts, yields 0,0.
    ''' </summary>
    Private Function TextToPosition(ByVal Text As String) As Point
        Try
            If Text.Trim = "" Then Return New Point(0, 0)

            ' Commas are accepted as separators, so "120, 45" becomes "120;45" and parses to
            ' Point(120, 45); a decimal comma is split as well, e.g. "1,5; 2" becomes "1;5;2" and
            ' parses to Point(1, 5).
            Text = Text.Replace(",", ";").Trim
            Text = Text.Replace(" ", "").Trim

            Dim Pos() As String = Split(Text, ";")
            If Pos.Length < 2 Then Return New Point(0, 0)
            ' Only the first two parts are used; any further parts are ignored.
            If IsNumeric(Pos(0)) And IsNumeric(Pos(1)) Then
                Return New Point(CInt(Pos(0)), CInt(Pos(1)))
            End If

            Return New Point(0, 0)
        Catch ex As Exception
            Return New Point(0, 0)
        End Try
    End Function
    ''' <summary>
    ''' Returns True both when nothing changed and after saving; False only if SaveToRegistry
    ''' throws.
    ''' </summary>
    Public Function Store() As Boolean
        Try
            If _HasChanged Then
                _MapExportProperties.SaveToRegistry()

                Return True
            Else
                Return True
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region
#Region " EventHandler "
    ''' <summary>
    ''' Fills in the ByRef arguments for the input control's own file dialog: start from the current
    ''' value, open mode, image filter. Cancel = False lets the dialog proceed.
    ''' </summary>
    Private Sub txtLegendeFile_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As NORNERIO.Standard.Controls.Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef sFileName As String) Handles txtLegendeFile.FileDialog
        Cancel = False

        sFileName = txtLegendeFile.Value

        DialogType = NORNERIO.Standard.Controls.Eingabe.eDialogType.OpenFileDialog
        FileFilter = "Alle unterstützten Bildformate|*.png;*.jpg;*.gif;*.tif"
        Title = "Bilddatei für die Legende auswählen..."
    End Sub
    Private Sub txtLogoFile_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As NORNERIO.Standard.Controls.Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef sFileName As String) Handles txtLogoFile.FileDialog
        Cancel = False

        sFileName = txtLogoFile.Value

        DialogType = NORNERIO.Standard.Controls.Eingabe.eDialogType.OpenFileDialog
        FileFilter = "Alle unterstützten Bildformate|*.png;*.jpg;*.gif;*.tif"
        Title = "Bilddatei für das Logo auswählen..."
    End Sub
    ''' <summary>
    ''' Whichever checkbox changed, all three states are copied, so the object always mirrors every
    ''' checkbox.
    ''' </summary>
    Private Sub CheckedChanged() Handles _
        chkUseText.CheckedChanged, _
        chkUseLogo.CheckedChanged, _
        chkUseLegende.CheckedChanged
        Try
            If _NoToDo Then Exit Sub

            _HasChanged = True
            _MapExportProperties.UseText = chkUseText.Checked
            _MapExportProperties.UseLogo = chkUseLogo.Checked
            _MapExportProperties.UseLegende = chkUseLegende.Checked
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Uses a plain OpenFileDialog rather than the control's FileDialog event, so that the chosen
    ''' image can be validated before it is accepted.
    ''' </summary>
    Private Sub txtMapFile_ButtonClick(ByVal Sender As System.Object) Handles txtMapFile.ButtonClick
        ' Create objects
        Dim DefaultRegistry As New clsRegistry
        Dim dlg As New OpenFileDialog

        Try
            Dim FileName As String = ""
            ' define filter
            With dlg
                .Filter = "Alle unterstützten Bildformate|*.png;*.jpg;*.gif;*.tif"

                ' Get Registry settings for the initial folder
                Dim LastFilename As String = DefaultRegistry.Get34uFormSetting(cAppTitle, cRegistryName, "LastOpenMapFile", "")
                ' Initialize directory
                If Not LastFilename = "" Then
                    ' Only the folder of the remembered file is used as the dialog's starting
                    ' directory.
                    Dim FI As New IO.FileInfo(LastFilename)
                    LastFilename = FI.DirectoryName
                End If

                ' Initialize dialog
                .InitialDirectory = LastFilename
                .Title = "Grundkarte auswählen"
                .CheckPathExists = True
                .RestoreDirectory = True
                ' Show dialog, check if ok was clicked and get filename
                If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                FileName = .FileName ' Check for "Cancel" and get filename
                If FileName = "" Then Exit Sub

                ' The path is remembered before validation, so the next dialog opens in this
                ' folder even if the image is rejected below.
                DefaultRegistry.Save34uFormSetting(cAppTitle, cRegistryName, "LastOpenMapFile", FileName)
            End With

            ' Check if file exists 
            If Not File.Exists(FileName) Then Exit Sub

            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor

            ' The georeferenced image is loaded here; its EPSG and BAx/BAy values decide
            ' acceptance below.
            Dim KarteGeo As New NORNERIO.Standard.GIS.clsGeoRefImage(FileName, 5000)

            If KarteGeo Is Nothing Then
                Me.UseWaitCursor = False
                Me.Cursor = Cursors.Default

                MessageBox.Show("Die ausgewählte Bilddatei kann nicht verwendet werden, da die Bilddatei nicht geöffnet werden kann." & vbNewLine & vbNewLine & "Bitte wählen Sie eine andere georeferenzierte Bilddatei aus.", cAppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            ElseIf KarteGeo.EPSG = 0 Then
                Me.UseWaitCursor = False
                Me.Cursor = Cursors.Default

                MessageBox.Show("Die ausgewählte Bilddatei kann nicht verwendet werden, da kein gültiges Referenzsystem für die Bilddatei ermittelt werden kann." & vbNewLine & vbNewLine & "Bitte wählen Sie eine andere georeferenzierte Bilddatei aus.", cAppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            ElseIf KarteGeo.BAx = 0 Or KarteGeo.BAy = 0 Then
                Me.UseWaitCursor = False
                Me.Cursor = Cursors.Default

                MessageBox.Show("Die ausgewählte Bilddatei kann nicht verwendet werden, da keine gültige Ausdehnung für die Bilddatei ermittelt werden kann." & vbNewLine & vbNewLine & "Bitte wählen Sie eine andere georeferenzierte Bilddatei aus.", cAppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            Else
                ' Initialize text
                txtMapFile.Value = FileName
            End If
        Catch ex As Exception
        Finally
            ' Runs on every path, including the early Exit Sub branches inside Try, so the wait
            ' cursor never stays on.
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Copies every text field back on each change, not just the one that changed. Invalid position
    ''' text is stored as 0,0 while the field still shows what was typed. The font fields trigger
    ''' this too, but fonts are only set by the font buttons.
    ''' </summary>
    Private Sub ValueChanged() Handles _
        txtLogoFile.ValueChanged, _
        txtLegendeFile.ValueChanged, _
        txtMapFile.ValueChanged, _
        txtTextText.ValueChanged, _
        txtLogoPosition.ValueChanged, _
        txtLegendePosition.ValueChanged, _
        txtTextPosition.ValueChanged, _
        txtTextFont.ValueChanged, _
        txtLegendeFont.ValueChanged
        Try
            If _NoToDo Then Exit Sub

            _HasChanged = True
            _MapExportProperties.Logo = txtLogoFile.Value
            _MapExportProperties.Legende = txtLegendeFile.Value
            _MapExportProperties.Grundkarte = txtMapFile.Value

            _MapExportProperties.Beschriftung_Standard = txtTextText.Value

            _MapExportProperties.Logo_Position = TextToPosition(txtLogoPosition.Value)
            _MapExportProperties.Legende_Position = TextToPosition(txtLegendePosition.Value)
            _MapExportProperties.Beschriftung_Position = TextToPosition(txtTextPosition.Value)
        Catch ex As Exception
        End Try
    End Sub
    Private Sub txtTextFont_ButtonClick(ByVal Sender As System.Object) Handles txtTextFont.ButtonClick
        Try
            ' FontDialog is prefilled from the current label font and color, so cancelling leaves
            ' the settings unchanged.
            With FontDialog
                .ShowColor = True
                .Font = _MapExportProperties.Beschriftung_Schriftart
                .Color = _MapExportProperties.Beschriftung_Farbe

                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    _MapExportProperties.Beschriftung_Schriftart = FontDialog.Font
                    _MapExportProperties.Beschriftung_Farbe = FontDialog.Color
                    ' Saves immediately instead of waiting for Store. The save is called on the
                    ' same object that holds any pending field edits, and LoadData then rebuilds
                    ' the object and resets _HasChanged.
                    _MapExportProperties.SaveToRegistry()

                    Me.LoadData()
                End If
            End With
        Catch ex As Exception
        End Try
    End Sub
    Private Sub txtLegendeFont_ButtonClick(ByVal Sender As System.Object) Handles txtLegendeFont.ButtonClick
        Try
            With FontDialog
                ' The legend keeps only a font; the color is hidden and set to black purely for
                ' the dialog's display.
                .ShowColor = False
                .Font = _MapExportProperties.Legende_Schriftart
                .Color = Color.Black
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    _MapExportProperties.Legende_Schriftart = FontDialog.Font
                    _MapExportProperties.SaveToRegistry()

                    ' Reloads so that the legend font field shows the newly saved font.
                    Me.LoadData()
                End If
            End With
        Catch ex As Exception
        End Try
    End Sub
    Private Sub ValueChanged(ByVal Sender As System.Object) Handles _
        txtTextFont.ValueChanged, _
        txtTextPosition.ValueChanged, _
        txtLegendePosition.ValueChanged, _
        txtLegendeFile.ValueChanged, _
        txtLogoPosition.ValueChanged, _
        txtLogoFile.ValueChanged, _
        txtMapFile.ValueChanged, _
        txtLegendeFont.ValueChanged, _
        txtTextText.ValueChanged
    End Sub
#End Region
End Class
