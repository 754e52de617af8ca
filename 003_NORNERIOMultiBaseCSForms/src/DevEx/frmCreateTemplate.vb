' Dialog form for setting up a template: a map-type list and a Bundesland selector are filled from
' the application object, and a chosen background image is checked and its coordinate system shown
' in the EPSG box. Assigning the Application property, which the constructor does, triggers
' InitForm, so the form must be built with a non-null application before its lists hold anything.
' OpenAndCheckImageFile leaves the EPSG box disabled unless the image passes every test. The OK
' button closes the form with DialogResult.OK only when CreateTemplate reports success; Cancel
' always closes it with DialogResult.Cancel.
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.GIS
Imports NORNERIO.MultiBaseCS.BaseClasses
Namespace DevEx


Public Class frmCreateTemplate
    ' ======================================================================================
    ' Konstanten
    ' --------------------------------------------------------------------------------------
    Private Const cRegistryName As String = "Forms.frmCreateTemplate"


    ' ======================================================================================
    ' Variable Member
    ' --------------------------------------------------------------------------------------
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Backing field for the read-only XML_TemplateFile property; it starts as an empty string and
    ''' can only be read from outside.
    ''' </summary>
    Private _XML_TemplateFile As String = ""

    ' ======================================================================================
    ' Öffentliche Eigenschaften
    ' --------------------------------------------------------------------------------------
    <System.ComponentModel.Browsable(False)> _
    Public Property Application() As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As BaseClasses.clsApplication)
            _App = value

            ' Every assignment rebuilds the map-type list and resets its selection, so reassigning
            ' the application discards the user's current choice.
            Call InitForm()
        End Set
    End Property

    Public ReadOnly Property XML_TemplateFile As String
        Get
            Return _XML_TemplateFile
        End Get
    End Property

    ' ======================================================================================
    ' Konstruktur
    ' --------------------------------------------------------------------------------------
    Public Sub New(NewApplication As clsApplication)
        InitializeComponent()
        ' Runs after InitializeComponent so that InitForm, triggered by the setter, finds the
        ' combo boxes already created.
        Application = NewApplication
        ' Wired by hand rather than with Handles; connects the image text box's file-dialog event
        ' to its handler.
        AddHandler txtImageFile.FileDialog, AddressOf txtImageFile_FileDialog
    End Sub

    ' ======================================================================================
    ' Routinen für das Formular
    ' --------------------------------------------------------------------------------------
    Private Sub frmCreateTemplate_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        txtBezeichnung.FocusEditor()
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = DialogResult.Cancel

        Call Me.Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ' If CreateTemplate returns False the form stays open so the user can correct the input.
        If CreateTemplate() = True Then
            Me.DialogResult = DialogResult.OK

            Call Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Initialisieren des Formulars
    ''' </summary>
    Public Sub InitForm()
        ' Later lines read _App.System, so without an application nothing is filled.
        If Application Is Nothing Then Return

        With Me.cboMapType
            .Clear()
            ' Keys are not in display order: key 3 is listed before key 2, so code must compare by
            ' key, not by list position.
            .AddItem(1, "Fundpunktkarte / Rasterkarte")
            .AddItem(3, "Anzahlkarte: Arten pro Rastereinheit")
            .AddItem(2, "Anzahlkarte: Beobachtungen pro Rastereinheit")
            .AddItem(4, "Zeitraumkarte: Diagrammdarstellung")
            .AddItem(5, "Zeitraumkarte: Icondarstellung")
            .AddItem(6, "Nachweissicherheit")

            ' Selects key 1 as the default; the value is passed as a string.
            .Value = CStr(1)
        End With

        Me.cboBundesland.Bundesland = _App.System.Bundesland
    End Sub

    ''' <summary>
    ''' Öffnet die angegebene Bilddatei und liest das Koordinatensystem aus
    ''' </summary>
    ''' <param name="ImageFile">Name der zu öffnenden Bilddatei</param>
    ''' <returns>Gibt true zurück, wenn das Auslesen erfolgreich war. Ansonsten false</returns>
    Private Function OpenAndCheckImageFile(ImageFile As String) As Boolean
        Dim mImage As clsGeoRefImage = Nothing

        Try
            ' A blank name returns before the EPSG box is reset, so its previous value and enabled
            ' state stay as they were. A Nothing name throws on Trim and ends in the Catch
            ' message.
            If ImageFile.Trim = "" Then Return False

            ' From here on every failure path leaves the EPSG box at Unknown and disabled; only a
            ' fully checked image re-enables it at the end.
            With cboEPSG
                .EPSG = clsCoordinateSystems.eKnownEPSGSystems.Unknown
                .Enabled = False
            End With

            If IO.File.Exists(ImageFile) = False Then
                Call clsTaskDialog.ZeigeMeldung(Nothing,
                                                "Ungültige Bilddatei", "Bitte geben Sie eine gültige Bilddatei für die Hintergrundkarte an.",
                                                _App.Version.AppTitle,
                                                MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

                Return False
            End If

            mImage = New clsGeoRefImage(ImageFile, 5000, False)

            ' A zero extent in either direction rejects the file.
            If mImage.BAx = 0 OrElse mImage.BAy = 0 Then
                Call clsTaskDialog.ZeigeMeldung(Nothing,
                                                "Ungültige Bilddatei", "Bitte geben Sie eine gültige Bilddatei für die Hintergrundkarte an." & vbNewLine & vbNewLine &
                                                       "Die angegebene Bilddatei besitzt keine Ausdehnung.",
                                                _App.Version.AppTitle,
                                                MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

                Return False
            End If

            ' A left or top coordinate of exactly zero is treated as missing georeferencing and
            ' gets the same message as a missing extent.
            If mImage.xLeft = 0 OrElse mImage.yTop = 0 Then
                Call clsTaskDialog.ZeigeMeldung(Nothing,
                                                "Ungültige Bilddatei", "Bitte geben Sie eine gültige Bilddatei für die Hintergrundkarte an." & vbNewLine & vbNewLine &
                                                       "Die angegebene Bilddatei besitzt keine Ausdehnung.",
                                                _App.Version.AppTitle,
                                                MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

                Return False
            End If

            ' An EPSG code stored with the image wins; otherwise the system is chosen from the x
            ' midpoint of the image.
            If mImage.EPSG > 0 Then
                cboEPSG.EPSG = CType(mImage.EPSG, clsCoordinateSystems.eKnownEPSGSystems)
            Else
                ' Example: xLeft 3,400,000 and xRight 3,600,000 give mX 3,500,000, which fails the
                ' 180 and 3,000,000 tests and lands on 31467.
                Dim mX As Double = (mImage.xRight + mImage.xLeft) / 2

                If mX < 180 Then  ' Grad
                    cboEPSG.EPSG = CType(4326, clsCoordinateSystems.eKnownEPSGSystems)
                ElseIf mX < 3000000 Then  ' Gauß-Krüger Zone 2
                    cboEPSG.EPSG = CType(31466, clsCoordinateSystems.eKnownEPSGSystems)
                ElseIf mX < 4000000 Then  ' Gauß-Krüger Zone 3
                    cboEPSG.EPSG = CType(31467, clsCoordinateSystems.eKnownEPSGSystems)
                ElseIf mX < 5000000 Then  ' Gauß-Krüger Zone 4
                    cboEPSG.EPSG = CType(31468, clsCoordinateSystems.eKnownEPSGSystems)
                ElseIf mX < 6000000 Then  ' Gauß-Krüger Zone 5
                    cboEPSG.EPSG = CType(31469, clsCoordinateSystems.eKnownEPSGSystems)
                Else
                    ' Any midpoint at 6,000,000 or above falls through to 5650.
                    cboEPSG.EPSG = CType(5650, clsCoordinateSystems.eKnownEPSGSystems)
                End If
            End If

            mImage?.Dispose()
            ' Clearing the reference after disposing makes the Finally block's null-conditional
            ' Dispose skip, so on success the image is disposed once; early returns and exceptions
            ' rely on Finally alone.
            mImage = Nothing

            cboEPSG.Enabled = True

            Return True

        Catch ex As Exception
            ' Any exception, including one from opening the image, is shown with its message and
            ' reported as False.
            Call clsTaskDialog.ZeigeMeldung(Nothing,
                                            "Bilddatei nicht lesbar", "Das Öffnen und Prüfen der Bilddatei war nicht erfolgreich." & vbNewLine & vbNewLine &
                                                   ex.Message,
                                            _App.Version.AppTitle,
                                            MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

            Return False
        Finally
            mImage?.Dispose()
        End Try
    End Function

End Class
End Namespace
