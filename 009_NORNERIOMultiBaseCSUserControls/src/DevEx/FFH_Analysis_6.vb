Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses

Namespace DevEx
Public Class FFH_Analysis_6
    Private _App As clsApplication = Nothing
    Private _IsLoading As Boolean = False


    Public Sub New()
        InitializeComponent() 
    End Sub


    <System.ComponentModel.Browsable(False), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            If value Is Nothing Then Exit Property
            _App = value
        End Set
    End Property

    Public Property Jahr As Integer
        Get
            If IsNumber(cboJahr.Value) Then
                Return CInt(cboJahr.Value)
            End If

            ' A non-numeric value, such as an empty selection, reads as 0.
            Return 0
        End Get
        Set(value As Integer)
            ' Years up to 1752 are ignored and the current selection is kept.
            If value > 1752 Then
                cboJahr.Value = CStr(value)
            End If
        End Set
    End Property

    Public Sub LoadData()
        Dim Value As Integer = Nothing       ' Der gespeicherte Wert für die Selektion
        Dim StartJahr As Integer = Nothing   ' Startjahr einer einzulesenden Daten-Ära
        Dim EndJahr As Integer = Nothing     ' Endjahr einer einzulesenden Daten-Ära

        ' Stops the ValueChanged handler from saving while the list is filled and the stored value
        ' applied.
        _IsLoading = True
        ' Nun alle weiteren Ären einlesen, diese sind immer sechs Jahre
        For i As Integer = 3 To _App.NetObjects.Functions.GetFFHDataPeriodNumber(Now.Year)
            StartJahr = _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(i)
            EndJahr = _App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(i)

            ' In ComboBox einfügen
            cboJahr.AddItem(EndJahr, CStr(StartJahr + 1) & " - " & CStr(EndJahr + 1), "", Nothing)

            ' Prüfen, ob das aktuelle Jahr enthalten ist, wenn, dann diesen Zeitraum per Default selektieren
            If StartJahr <= Year(Now) And EndJahr >= Year(Now) Then
                ' If no listed period contains the current year, Value stays 0, and 0 becomes the
                ' fallback setting.
                Value = EndJahr
            End If
        Next i

        ' Nun den gespeicherten Zeitraum aus den Settings laden
        EndJahr = CInt(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, "FFH_Analysis_6_Jahr", CStr(Value)))

        ' The saved setting overrides this default; both hold a period's end year, which is the
        ' list key, not the displayed range.
        cboJahr.Value = CStr(EndJahr)
        _IsLoading = False
    End Sub

    Private Sub txtJahr_ValueChanged(Sender As Object) Handles cboJahr.ValueChanged
        If _IsLoading Then Return

        If IsNumber(cboJahr.Value) Then 
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, "FFH_Analysis_6_Jahr", cboJahr.Value)
        End If
    End Sub

End Class
End Namespace
