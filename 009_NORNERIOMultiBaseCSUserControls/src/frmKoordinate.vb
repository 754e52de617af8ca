Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Controls.Eingabe
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Public Class frmKoordinate

#Region " -- Declarations -- "
    '^
    ' // Schlüssel für Registry-Eintrag zur Formularposition
    '^
    Private Const cRegistryName As String = "UserControls.frmKoordinate"

    '^
    ' // MultiBaseCS-Applikation
    '^
    Private _App As clsApplication

    '^
    ' // Flag zur Kennzeichnung, ob Formular noch geladen wird
    ' // (Display-Events unterdrücken)
    '^
    Private _IsLoading As Boolean = True

    ''' <summary>
    ''' X-Koordinate in WGS84
    ''' </summary>
    Private _xWGS84 As Double

    ''' <summary>
    ''' Y-Koordinate in WGS84
    ''' </summary>
    Private _yWGS84 As Double
#End Region ' Declarations

#Region " -- Properties -- "
    '^
    ' // Properties setzen / lesen
    '^
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As clsApplication)
            _App = Value
            ' Setting the application clears both fields, so set it before filling in any values.
            ' Setting Nothing leaves the form unchanged.
            InitForm()
        End Set
    End Property

    ''' <summary>
    ''' X-Koordinate (Ostwert)
    ''' </summary>
    Public ReadOnly Property X() As Double
        Get
            ' The field accepts both dot and comma, so dots become commas before conversion;
            ' "7.25" is converted as "7,25".
            Return StringToDouble(txtX.Value.Replace(".", ","), "")
        End Get
    End Property

    ''' <summary>
    ''' Y-Koordinate (Nordwert)
    ''' </summary>
    Public ReadOnly Property Y() As Double
        Get
            Return StringToDouble(txtY.Value.Replace(".", ","), "")
        End Get
    End Property

#End Region ' Properties

#Region " -- Methods -- "
    '^
    ' // Formular initialsieren
    '^
    Private Sub InitForm()

        ' Exit, wenn Applikation nicht entsprechend gesetzt
        If _App Is Nothing Then Exit Sub

        ' Initialisieren
        txtX.Clear()
        txtY.Clear()

        ' Controls initialisieren
        cmdRasterAssistent.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.zoom)

        ' Loading mit Erfolg abgeschlossen
        _IsLoading = False

    End Sub

    '^
    ' // Formular abbrechen
    '^
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        ' DialogResult is set before closing so the caller of ShowDialog gets Cancel.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    '^
    ' // Formular akzeptieren
    '^
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick, FormFooter.ApplyButtonClick
        ' Apply also confirms the dialog, because the OK button is hidden in the footer.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    '^
    ' // Focus initial für X-Eingabefeld setzen
    '^
    Private Sub frmKoordinate_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        ' Focus is set in Shown because a control cannot take focus before the form is visible.
        txtX.Focus()

    End Sub

    '^
    ' // KeyDown-Event für txtX-Eingabe aufgängen
    ' //
    ' // Bei Enter Focus für txtY setzen
    '^
    Private Sub txtX_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtX.KeyDown, txtX.ControlKeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Selecting all means the next keystrokes replace the old Y value.
                txtY.Focus()
                txtY.SelectAll()
            Case Keys.Escape
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                Me.Close()
        End Select
    End Sub

    '^
    ' // KeyDown-Event für txtY-Eingabe aufgängen
    ' //
    ' // Bei Enter akzeptieren
    '^
    Private Sub txtY_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtY.KeyDown, txtY.ControlKeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            Case Keys.Escape
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                Me.Close()
        End Select
    End Sub

    '^
    ' // Raster-Assistent öffnen
    '^
    Private Sub cmdRasterAssistent_Click(sender As System.Object, e As System.EventArgs) Handles cmdRasterAssistent.Click

        ShowRasterAssistent()

    End Sub

    ''' <summary>
    ''' Raster-Assistent öffnen
    ''' </summary>
    Public Sub ShowRasterAssistent()

        ' The assistant is disposed when the Using block ends, so its coordinates must be read
        ' inside the block.
        Using myKoord As New DevEx.frmKoordinaten
            With myKoord
                .Application = _App

                ' RasterAssistent anzeigen
                If .ShowDialog = DialogResult.OK Then
                    ' CStr formats with the current culture. X and Y turn any dot into a comma
                    ' when reading the value back.
                    txtX.Value = CStr(.xWGS84)
                    txtY.Value = CStr(.yWGS84)
                End If

            End With
        End Using

    End Sub

#End Region ' Methods

End Class
