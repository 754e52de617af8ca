' Backs a coordinate-entry wizard form: it holds a WGS 84 position, a raster string and the
' wizard's outcome, and turns the text in txtBreite and txtLaenge into decimal degrees. The value
' of cboEingabeTyp drives the rest, because it picks one of four input formats; that choice sets
' the mask text returned by Mask_Breite and Mask_Laenge and the parsing branch taken by Breite and
' Laenge. Each parser strips mask padding, swaps the decimal point for a comma, splits on the
' degree and minute marks, range-checks every part and returns -9999 on any failure. Formats 2 to
' 4 convert through the GIS functions reached via Application, so Application must be set before
' Breite or Laenge is read in those formats.
Imports System.Diagnostics.CodeAnalysis
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.GIS
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraWizard
Imports NetTopologySuite.Algorithm

Namespace DevEx
Partial Public Class frmKoordinaten
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

#Region "Member variables"
    ''' <summary>
    ''' Starts as Cancel, so a dialog closed by any path that does not assign it reports Cancel
    ''' through Result.
    ''' </summary>
    Private _Result As Result_frmAssiKoordinaten = Result_frmAssiKoordinaten.Cancel
    Private _IsLoading As Boolean = False
    Private _IsSelectingPage As Boolean = False
    ''' <summary>
    ''' ReadOnly fixes only the reference; the clsFundpunkt instance is created with the form and
    ''' kept for its whole lifetime.
    ''' </summary>
    Private ReadOnly _Fundpunkt As New clsFundpunkt
    Private _xWGS84 As Double = 0
    Private _yWGS84 As Double = 0
    Private _Raster As String = ""
#End Region

#Region "Construction/destruction"
    ''' <summary>
    ''' Initializes a new instance of the <see cref="frmKoordinaten" /> class.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        _System = New clsCoordinateSystem(4326)
    End Sub
#End Region

    Private ReadOnly Property Fundpunkt As clsFundpunkt
        Get
            Return _Fundpunkt
        End Get
    End Property

    Public Property xWGS84 As Double
        Get
            Return _xWGS84
        End Get
        Set(value As Double)
            _xWGS84 = value
        End Set
    End Property

    Public Property yWGS84 As Double
        Get
            Return _yWGS84
        End Get
        Set(value As Double)
            _yWGS84 = value
        End Set
    End Property

    Public Property Raster As String
        Get
            Return _Raster
        End Get
        Set(value As String)
            _Raster = value
        End Set
    End Property


    ''' <summary>
    ''' Gets or sets the application.
    ''' </summary>
    ''' <value>The application.</value>
    Public Property Application As clsApplication
        Get
            Return Me._App
        End Get
        Set(value As clsApplication)
            ' A Nothing value is ignored and the previous application stays in place, so Breite
            ' and Laenge keep a usable NetObjects reference for formats 2 to 4.
            If value Is Nothing Then Exit Property
            Me._App = value
        End Set
    End Property
    ''' <summary>
    ''' Gets the mask laenge.
    ''' </summary>
    Private ReadOnly Property Mask_Laenge As String
        Get
            ' The combo value is held as a string, and Select Case compares it numerically against
            ' 1 to 4; any other value yields an empty mask.
            Dim Selected As String = cboEingabeTyp.Value
            Select Case Selected
                Case 1
                    ' Has one more leading slot than the matching Mask_Breite pattern, which
                    ' leaves room for a sign plus three-digit longitude degrees up to 180.
                    Return "#### . 9999999999"
                Case 2
                    Return "#### ° 00 . 9999999999"
                Case 3
                    Return "#### ° 00 ' 00 . 9999999999"
                Case 4
                    Return "#### ° 00 ' 00 ''"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets the mask breite.
    ''' </summary>
    Private ReadOnly Property Mask_Breite As String
        Get
            Dim Selected As String = cboEingabeTyp.Value
            Select Case Selected
                Case 1
                    Return "### . 9999999999"
                Case 2
                    Return "### ° 00 . 9999999999"
                Case 3
                    Return "### ° 00 ' 00 . 9999999999"
                Case 4
                    Return "### ° 00 ' 00 ''"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets the breite.
    ''' </summary>
    ''' <value>The breite.</value>
    Private ReadOnly Property Breite As Double
        Get
            Dim Splt() As String
            Dim Value As String
            Dim Teil1 As Double
            Dim GradD As Integer
            Dim MinutenD As Double

            Dim GradS As Integer
            Dim MinutenS As Double
            Dim SekundenS As Double

            Dim IsNegative As Boolean = False

            ' Spaces and underscores come from the mask's literal spacing and empty slots, so they
            ' are removed before any splitting or number checks.
            Value = txtBreite.Text.Replace(" ", "").Replace("_", "").Trim
            ' Drops the double quote mark that ends format 4 (seconds), so the later split on a
            ' single quote sees only the minute mark.
            Value = Value.Replace("''", "").Trim

            Select Case CStr(cboEingabeTyp.Value)
                Case 1
                    ' The text is switched to a comma decimal separator before IsNumber and
                    ' CDbl_DE see it; for example, "48.5" becomes "48,5" and returns 48.5.
                    Value = Value.Replace(".", ",")
                    If IsNumber(Value) = False Then Return -9999
                    Teil1 = CDbl_DE(Value)
                    ' -9999 lies outside every valid latitude and longitude, so callers can tell
                    ' it apart from a real coordinate.
                    If Teil1 < -90 Or Teil1 > 90 Then Return -9999
                    Return Teil1
                Case 2
                    'DM: DD° MM.MMMMMMMMMM'
                    Value = Value.Replace(".", ",")
                    ' Exactly one degree sign must be present; for example, "12°30,5" splits into
                    ' "12" and "30,5", and any other count is rejected.
                    Splt = Value.Split("°"c)
                    If Splt.Length <> 2 Then Return -9999

                    If IsNumber(Splt(0)) = False Then Return -9999
                    ' The sign is read from the text, not from GradD, because CInt of "-0" is 0; a
                    ' value such as "-0° 30" would otherwise lose its sign.
                    If Splt(0).Trim.StartsWith("-") Then IsNegative = True
                    GradD = CInt(Splt(0))
                    If (GradD < -90 Or GradD > 90) Then Return -9999

                    ' An empty minute field in the mask leaves only the converted decimal mark, so
                    ' "12°." arrives here as "," and counts as zero minutes.
                    If Splt(1).Trim = "," Then
                        MinutenD = 0
                    Else
                        If IsNumber(Splt(1)) = False Then Return -9999
                        Teil1 = CDbl_DE(Splt(1))
                        If Teil1 < 0 Or Teil1 >= 60 Then Return -9999
                        MinutenD = Me.Application.NetObjects.GISFunctions.MinuteToDezimal(Teil1)
                    End If

                    If IsNegative = True Then
                        ' GradD is already negative here, so subtracting the minute fraction moves
                        ' the result further from zero instead of back toward it.
                        Return GradD - MinutenD
                    Else
                        Return GradD + MinutenD
                    End If

                Case 3
                    'DMS: DD° MM' SS.SSSSSSSSSS"
                    Value = Value.Replace(".", ",")
                    Splt = Value.Split("°"c)
                    If Splt.Length <> 2 Then Return -9999

                    If IsNumber(Splt(0)) = False Then Return -9999
                    If Splt(0).Trim.StartsWith("-") Then IsNegative = True
                    GradS = CInt(Splt(0))
                    If (GradS < -90 Or GradS > 90) Then Return -9999

                    ' With both minute and seconds fields empty, the remainder after the degree
                    ' sign is just the minute mark and the converted decimal mark.
                    If Splt(1).Trim = "'," Then
                        MinutenS = 0
                    Else
                        ' Splt is reused: from here on, index 0 holds the minutes and index 1
                        ' holds the seconds; for example, "30'15,5" gives "30" and "15,5".
                        Splt = Splt(1).Split("'"c)
                        If Splt.Length <> 2 Then Return -9999
                        If IsNumber(Splt(0)) = False Then Return -9999
                        ' An empty seconds field leaves only "," after the minute mark, so only
                        ' the whole minutes are converted to a degree fraction.
                        If Splt(1).Trim = "," Then
                            Teil1 = CInt(Splt(0))
                            If Teil1 < 0 Or Teil1 >= 60 Then Return -9999
                            MinutenS = Me.Application.NetObjects.GISFunctions.MinuteToDezimal(Teil1)
                        Else
                            If IsNumber(Splt(1)) = False Then Return -9999
                            Teil1 = CDbl_DE(Splt(1))
                            If Teil1 < 0 Or Teil1 >= 60 Then Return -9999
                            ' The same conversion is applied twice: first the seconds are turned
                            ' into a fraction of a minute, which is added to the whole minutes,
                            ' and then that total is turned into a fraction of a degree.
                            SekundenS = Me.Application.NetObjects.GISFunctions.MinuteToDezimal(Teil1)

                            Teil1 = CInt(Splt(0))
                            If Teil1 < 0 Or Teil1 >= 60 Then Return -9999
                            Teil1 = Teil1 + SekundenS

                            MinutenS = Me.Application.NetObjects.GISFunctions.MinuteToDezimal(Teil1)
                        End If
                    End If

                    If IsNegative = True Then
                        Return GradS - MinutenS
                    Else
                        Return GradS + MinutenS
                    End If
                Case 4
                    'DMS mit spitzen Hochkommata DD° MM' SS''
                    Value = Value.Replace(".", ",")
                    Splt = Value.Split("°"c)
                    If Splt.Length <> 2 Then Return -9999

                    If IsNumber(Splt(0)) = False Then Return -9999
                    If Splt(0).Trim.StartsWith("-") Then IsNegative = True
                    ' The degrees are stored without sign, and IsNegative alone carries the sign,
                    ' which is applied once by multiplying the final result by -1.
                    GradS = Math.Abs(CInt(Splt(0)))
                    If (GradS < -90 Or GradS > 90) Then Return -9999

                    ' After the seconds marker has been removed, empty minute and seconds fields
                    ' leave only the minute mark.
                    If Splt(1).Trim = "'" Then
                        MinutenS = 0
                        SekundenS = 0
                    Else
                        Splt = Splt(1).Split("'"c)
                        If Splt.Length <> 2 Then Return -9999
                        If IsNumber(Splt(0)) = False Then Return -9999
                        ' Minutes and seconds in this format are whole numbers, because CInt
                        ' converts each part and no decimal part is kept from the mask.
                        MinutenS = CInt(Splt(0))
                        If MinutenS < 0 Or MinutenS >= 60 Then Return -9999

                        ' A missing seconds value after the minute mark counts as zero seconds, so
                        ' "12°30'" is accepted.
                        If Splt(1).Trim = "" Then
                            SekundenS = 0
                        Else
                            If IsNumber(Splt(1)) = False Then Return -9999
                            SekundenS = CInt(Splt(1))
                            If SekundenS < 0 Or SekundenS >= 60 Then Return -9999
                        End If
                    End If

                    If IsNegative = True Then
                        Return Me.Application.NetObjects.GISFunctions.Grad2Dezimalgrad_Ex(GradS, MinutenS, SekundenS, 0) * -1
                    Else
                        Return Me.Application.NetObjects.GISFunctions.Grad2Dezimalgrad_Ex(GradS, MinutenS, SekundenS, 0)
                    End If

                Case Else
                    Return -9999
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets the laenge.
    ''' </summary>
    ''' <value>The laenge.</value>
    Private ReadOnly Property Laenge As Double
        Get
            Dim Splt() As String
            Dim Value As String
            Dim Teil1 As Double
            Dim GradD As Integer
            Dim MinutenD As Double

            Dim GradS As Integer
            Dim MinutenS As Double
            Dim SekundenS As Double

            Dim IsNegative As Boolean = False

            ' Mirrors Breite step for step on txtLaenge; only the degree bound differs, widened to
            ' ±180.
            Value = txtLaenge.Text.Replace(" ", "").Replace("_", "").Trim
            Value = Value.Replace("''", "").Trim

            Select Case CStr(cboEingabeTyp.Value)
                Case 1
                    Value = Value.Replace(".", ",")
                    If IsNumber(Value) = False Then Return -9999
                    Teil1 = CDbl_DE(Value)
                    ' For example, "-179.25" becomes "-179,25", passes the ±180 check and is
                    ' returned unchanged.
                    If Teil1 < -180 Or Teil1 > 180 Then Return -9999
                    Return Teil1
                Case 2
                    'DM: DD° MM.MMMMMMMMMM'
                    Value = Value.Replace(".", ",")
                    Splt = Value.Split("°"c)
                    If Splt.Length <> 2 Then Return -9999

                    If IsNumber(Splt(0)) = False Then Return -9999
                    ' As in Breite, the sign is taken from the text so that "-0°" keeps a negative
                    ' result.
                    If Splt(0).Trim.StartsWith("-") Then IsNegative = True
                    GradD = CInt(Splt(0))
                    If (GradD < -180 Or GradD > 180) Then Return -9999

                    If Splt(1).Trim = "," Then
                        MinutenD = 0
                    Else
                        If IsNumber(Splt(1)) = False Then Return -9999
                        Teil1 = CDbl_DE(Splt(1))
                        If Teil1 < 0 Or Teil1 >= 60 Then Return -9999
                        MinutenD = Me.Application.NetObjects.GISFunctions.MinuteToDezimal(Teil1)
                    End If

                    If IsNegative = True Then
                        Return GradD - MinutenD
                    Else
                        Return GradD + MinutenD
                    End If
                Case 3
                    'DMS: DD° MM' SS.SSSSSSSSSS"
                    Value = Value.Replace(".", ",")
                    Splt = Value.Split("°"c)
                    If Splt.Length <> 2 Then Return -9999

                    If IsNumber(Splt(0)) = False Then Return -9999
                    If Splt(0).Trim.StartsWith("-") Then IsNegative = True
                    GradS = CInt(Splt(0))
                    If (GradS < -180 Or GradS > 180) Then Return -9999

                    ' Both minute and seconds fields are empty, so the value is whole degrees
                    ' only.
                    If Splt(1).Trim = "'," Then
                        MinutenS = 0
                    Else
                        Splt = Splt(1).Split("'"c)
                        If Splt.Length <> 2 Then Return -9999
                        If IsNumber(Splt(0)) = False Then Return -9999
                        If Splt(1).Trim = "," Then
                            Teil1 = CInt(Splt(0))
                            If Teil1 < 0 Or Teil1 >= 60 Then Return -9999
                            MinutenS = Me.Application.NetObjects.GISFunctions.MinuteToDezimal(Teil1)
                        Else
                            If IsNumber(Splt(1)) = False Then Return -9999
                            Teil1 = CDbl_DE(Splt(1))
                            If Teil1 < 0 Or Teil1 >= 60 Then Return -9999
                            ' Seconds are converted to a minute fraction, added to the whole
                            ' minutes, and the total is converted again to a degree fraction.
                            SekundenS = Me.Application.NetObjects.GISFunctions.MinuteToDezimal(Teil1)

                            Teil1 = CInt(Splt(0))
                            If Teil1 < 0 Or Teil1 >= 60 Then Return -9999
                            Teil1 = Teil1 + SekundenS

                            MinutenS = Me.Application.NetObjects.GISFunctions.MinuteToDezimal(Teil1)
                        End If
                    End If

                    If IsNegative = True Then
                        Return GradS - MinutenS
                    Else
                        Return GradS + MinutenS
                    End If
                Case 4
                    'DMS mit spitzen Hochkommata DD° MM' SS''
                    Value = Value.Replace(".", ",")
                    Splt = Value.Split("°"c)
                    If Splt.Length <> 2 Then Return -9999

                    If IsNumber(Splt(0)) = False Then Return -9999
                    If Splt(0).Trim.StartsWith("-") Then IsNegative = True
                    ' Math.Abs strips the sign from the degrees; the sign is restored at the end
                    ' from IsNegative.
                    GradS = Math.Abs(CInt(Splt(0)))
                    If (GradS < -180 Or GradS > 180) Then Return -9999

                    If Splt(1).Trim = "'" Then
                        MinutenS = 0
                        SekundenS = 0
                    Else
                        Splt = Splt(1).Split("'"c)
                        If Splt.Length <> 2 Then Return -9999
                        If IsNumber(Splt(0)) = False Then Return -9999
                        MinutenS = CInt(Splt(0))
                        If MinutenS < 0 Or MinutenS >= 60 Then Return -9999

                        ' An empty seconds part is treated as zero, as it is for latitude.
                        If Splt(1).Trim = "" Then
                            SekundenS = 0
                        Else
                            If IsNumber(Splt(1)) = False Then Return -9999
                            SekundenS = CInt(Splt(1))
                            If SekundenS < 0 Or SekundenS >= 60 Then Return -9999
                        End If
                    End If

                    If IsNegative = True Then
                        ' Negative longitudes come from applying the sign to the converted
                        ' absolute value, which keeps the minutes and seconds on the same side of
                        ' zero as the degrees.
                        Return Me.Application.NetObjects.GISFunctions.Grad2Dezimalgrad_Ex(GradS, MinutenS, SekundenS, 0) * -1
                    Else
                        Return Me.Application.NetObjects.GISFunctions.Grad2Dezimalgrad_Ex(GradS, MinutenS, SekundenS, 0)
                    End If

                Case Else
                    Return -9999
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets the result.
    ''' </summary>
    ''' <value>The result.</value>
    Public ReadOnly Property Result As Result_frmAssiKoordinaten
        Get
            Return _Result
        End Get
    End Property

    ''' <summary>
    ''' Gets the mtb.
    ''' </summary>
    ''' <value>The mtb.</value>
    Public ReadOnly Property MTB As Integer
        Get
            Return _MTB
        End Get
    End Property

    ''' <summary>
    ''' Gets the mtbq.
    ''' </summary>
    ''' <value>The mtbq.</value>
    Public ReadOnly Property MTBQ As Integer
        Get
            Return _MTBQ
        End Get
    End Property

    ''' <summary>
    ''' Handles the Cancel event of the WizardControl control.
    ''' </summary>
    ''' <param name="sender">Das Quellelement des Events.</param>
    ''' <param name="e">das <see cref="EventArgs" /> mit den Ereignisdaten.</param>
    Private Sub WizardControl_Cancel(sender As Object, e As EventArgs) Handles WizardControl.Cancel
        ' Result is set before the form closes, so a caller that reads Result after the dialog
        ' returns sees Cancel.
        Me._Result = Result_frmAssiKoordinaten.Cancel
        ' Setting DialogResult makes a modal ShowDialog call return Cancel, matching the value
        ' stored in _Result.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
End Namespace
