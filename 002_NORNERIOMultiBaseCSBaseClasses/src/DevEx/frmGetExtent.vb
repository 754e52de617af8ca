' A modal dialog for entering a WGS84 bounding box as west/east longitudes and south/north
' latitudes, with the fields prefilled from form settings stored under the application title. On
' OK, each field is range-checked in turn, and then west < east and south < north are checked
' where both values are given. Only after all checks pass are the four entered texts saved back
' and the dialog closed with OK. Callers then read the four properties, which return 0.0 for empty
' or non-numeric text.
Imports System.Windows.Forms

Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Controls.DevEx.clsTaskDialog

Namespace DevEx
Public Class frmGetExtent
    ''' <summary>
    ''' Settings section under the application title that holds the four stored boundary texts.
    ''' </summary>
    Private Const cRegistryName As String = "BaseClasses.frmGetExtent"

    Private _App As clsApplication

    Public Sub New(Application As clsApplication)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        _App = Application

        ' InitForm reads the registry through _App, so it must run after _App is assigned.
        InitForm()
    End Sub

    Private Sub InitForm()
        txtxMinWGS84.Value = GespeicherteGrenze("xMinWGS84")
        txtyMinWGS84.Value = GespeicherteGrenze("yMinWGS84")
        txtxMaxWGS84.Value = GespeicherteGrenze("xMaxWGS84")
        txtyMaxWGS84.Value = GespeicherteGrenze("yMaxWGS84")
    End Sub

    ''' <summary>
    ''' A stored "0" is shown as an empty field, so a boundary of 0 reappears blank on the next
    ''' opening.
    ''' </summary>
    Private Function GespeicherteGrenze(Schluessel As String) As String
        Dim Wert As String = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, Schluessel, "").Trim

        If Wert = "0" Then Return ""

        Return Wert
    End Function

    Public ReadOnly Property xMinWGS84 As Double
        Get
            ' Dots become commas before both IsNumber and CDbl_DE, so "12.5" and "12,5" are
            ' handled alike; empty or invalid text returns 0.0, which a caller cannot tell apart
            ' from an entered 0.
            If Not IsNumber(txtxMinWGS84.Value.Trim.Replace(".", ",")) Then Return 0.0

            Return CDbl_DE(txtxMinWGS84.Value.Trim.Replace(".", ","))
        End Get
    End Property

    Public ReadOnly Property yMinWGS84 As Double
        Get
            If Not IsNumber(txtyMinWGS84.Value.Trim.Replace(".", ",")) Then Return 0.0

            Return CDbl_DE(txtyMinWGS84.Value.Trim.Replace(".", ","))
        End Get
    End Property

    Public ReadOnly Property xMaxWGS84 As Double
        Get
            If Not IsNumber(txtxMaxWGS84.Value.Trim.Replace(".", ",")) Then Return 0.0

            Return CDbl_DE(txtxMaxWGS84.Value.Trim.Replace(".", ","))
        End Get
    End Property

    Public ReadOnly Property yMaxWGS84 As Double
        Get
            If Not IsNumber(txtyMaxWGS84.Value.Trim.Replace(".", ",")) Then Return 0.0

            Return CDbl_DE(txtyMaxWGS84.Value.Trim.Replace(".", ","))
        End Get
    End Property

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        Dim xMin As Double?
        ' Fields are checked west, east, south, north; the first invalid one shows its message,
        ' gets focus and stops the OK handling.
        If Not PruefeGrenze(txtxMinWGS84, "die Westgrenze", -180.0, 180.0, xMin) Then Return

        Dim xMax As Double?
        If Not PruefeGrenze(txtxMaxWGS84, "die Ostgrenze", -180.0, 180.0, xMax) Then Return

        Dim yMin As Double?
        If Not PruefeGrenze(txtyMinWGS84, "die Südgrenze", -90.0, 90.0, yMin) Then Return

        Dim yMax As Double?
        If Not PruefeGrenze(txtyMaxWGS84, "die Nordgrenze", -90.0, 90.0, yMax) Then Return

        ' Compared only when both sides are filled; equal values are rejected, e.g. west 10 and
        ' east 10.
        If xMin.HasValue AndAlso xMax.HasValue AndAlso xMin.Value >= xMax.Value Then
            ZeigeMeldung(Nothing, "Ungültiger Ausschnitt", "Die Westgrenze muss kleiner sein als die Ostgrenze.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            txtxMaxWGS84.Focus()
            Return
        End If

        If yMin.HasValue AndAlso yMax.HasValue AndAlso yMin.Value >= yMax.Value Then
            ZeigeMeldung(Nothing, "Ungültiger Ausschnitt", "Die Südgrenze muss kleiner sein als die Nordgrenze.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            txtyMaxWGS84.Focus()
            Return
        End If

        ' The normalized text is saved, not the parsed number, so empty fields are stored as
        ' empty.
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "xMinWGS84", txtxMinWGS84.Value.Trim.Replace(".", ","))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "yMinWGS84", txtyMinWGS84.Value.Trim.Replace(".", ","))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "xMaxWGS84", txtxMaxWGS84.Value.Trim.Replace(".", ","))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "yMaxWGS84", txtyMaxWGS84.Value.Trim.Replace(".", ","))

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns True with Wert = Nothing for an empty field, and True with the number when it lies
    ''' within the inclusive range (-180 passes, 180.5 fails); otherwise it warns, focuses the field
    ''' and returns False.
    ''' </summary>
    Private Function PruefeGrenze(Feld As NORNERIO.Standard.Controls.DevEx.EingabeText, Bezeichnung As String, Minimum As Double, Maximum As Double, ByRef Wert As Double?) As Boolean
        Wert = Nothing

        Dim Eintrag As String = Feld.Value.Trim.Replace(".", ",")

        If Eintrag = "" Then Return True

        If IsNumber(Eintrag) Then
            Dim Zahl As Double = CDbl_DE(Eintrag)

            If Zahl >= Minimum AndAlso Zahl <= Maximum Then
                Wert = Zahl

                Return True
            End If
        End If

        ZeigeMeldung(Nothing, "Ungültige Koordinate", "Bitte geben Sie für " & Bezeichnung & " eine Zahl von " & Minimum & " bis " & Maximum & " in Dezimalgrad ein, oder lassen Sie das Feld leer.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        Feld.Focus()

        Return False
    End Function

    ''' <summary>
    ''' Cancel closes the dialog without saving anything, so the stored boundaries stay as they
    ''' were.
    ''' </summary>
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
End Class
End Namespace
