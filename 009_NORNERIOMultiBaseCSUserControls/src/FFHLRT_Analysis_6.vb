' A combo box offers period end years, filled from the application's period functions, and the
' user's pick is kept in an application setting. LoadData needs Application set first: it fills
' the list and restores the saved year while the loading flag is on, and the change handler stores
' later picks.
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Public Class FFHLRT_Analysis_6
    Private _App As MultiBaseCS.BaseClasses.clsApplication = Nothing

    ''' <summary>
    ''' While true, the change handler does not save the value LoadData sets.
    ''' </summary>
    Private _IsLoading As Boolean = False

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    Public Property Application() As MultiBaseCS.BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As MultiBaseCS.BaseClasses.clsApplication)
            ' A Nothing value is ignored and the previous application is kept.
            If value Is Nothing Then Exit Property
            _App = value
        End Set
    End Property

    Public Property Jahr() As Integer
        Get
            ' An empty or non-numeric selection returns 0.
            If IsNumber(cboJahr.Value) Then
                Return CInt(cboJahr.Value)
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            If value > 1752 Then
                cboJahr.Value = value
            End If
        End Set
    End Property

    Public Sub LoadData()
        Dim iVon As Integer
        Dim iBis As Integer

        Dim iEndJahrDefault As Integer

        _IsLoading = True

        Dim iFFHDaten As Integer = _App.NetObjects.Functions.GetFFHDataPeriodNumber(Now.Year)

        For i As Integer = 3 To iFFHDaten

            iVon = _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(i)
            iBis = _App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(i)

            ' The item value is the end year, while both displayed years are one higher, e.g. 2019
            ' and 2020 show "2020 - 2021".
            cboJahr.AddItem(iBis, CStr(iVon + 1) & " - " & CStr(iBis + 1), "", Nothing)

            ' If no period contains the current year, the default stays 0.
            If iVon <= Year(Now) And iBis >= Year(Now) Then
                iEndJahrDefault = iBis
            End If
        Next i

        ' A saved setting overrides the computed default.
        iBis = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, "FFHLRT_Analysis_6_Jahr", CStr(iEndJahrDefault))

        cboJahr.Value = CStr(iBis)

        _IsLoading = False

    End Sub

    Private Sub txtJahr_ValueChanged() Handles cboJahr.ValueChanged
        If _IsLoading = True Then Exit Sub

        If IsNumber(cboJahr.Value) Then
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, "FFHLRT_Analysis_6_Jahr", cboJahr.Value)
        End If
    End Sub

End Class
