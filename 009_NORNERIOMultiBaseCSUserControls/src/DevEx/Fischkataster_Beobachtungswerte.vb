Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses

Namespace DevEx
''' <summary>
''' Panel for the values that apply to all fish observations of one record. It loads, checks and
''' stores them through IFischkatasterBereich.
''' </summary>
Public Class Fischkataster_Beobachtungswerte : Inherits Standard.Controls.DevEx.ctlBase : Implements IFischkatasterBereich
    ''' <summary>
    ''' Section under which the default values are read from the form settings.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.Fischkataster"

    Private _App As clsApplication = Nothing
    Private _Aufnahme As clsAufnahme = Nothing
    Private _CanEdit As Boolean = False
    Private _IsNeueAufnahme As Boolean = False
    Private _HatBeobachtungen As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Properties"
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Overloads Property Application As clsApplication Implements IFischkatasterBereich.Application
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property Aufnahme As clsAufnahme Implements IFischkatasterBereich.Aufnahme
        Get
            Return _Aufnahme
        End Get
        Set(value As clsAufnahme)
            _Aufnahme = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Overloads Property CanEdit As Boolean Implements IFischkatasterBereich.CanEdit
        Get
            Return _CanEdit
        End Get
        Set(value As Boolean)
            _CanEdit = value
            ' The setter applies the edit state to the fields at once, so it does not wait for the
            ' next refresh.
            RefreshEnabled()
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Overloads Property IsNeueAufnahme As Boolean Implements IFischkatasterBereich.IsNeueAufnahme
        Get
            Return _IsNeueAufnahme
        End Get
        Set(value As Boolean)
            _IsNeueAufnahme = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Overloads Property HatBeobachtungen As Boolean Implements IFischkatasterBereich.HatBeobachtungen
        Get
            Return _HatBeobachtungen
        End Get
        Set(value As Boolean)
            _HatBeobachtungen = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Refresht die Daten auf den Bedienfeldern
    ''' </summary>
    Public Overloads Sub RefreshData(ReloadCombos As Boolean) Implements IFischkatasterBereich.RefreshData
        Dim sVal As String

        ' Clearing the data tables makes the combos build their lists again on the next fill. This
        ' runs even when no record is set.
        If ReloadCombos Then
            ' Alle Datenquellen der Combos zurücksetzen (sofern Anzeigewerte aus Registry herrühren)...
            txtToleranz.ClearDataTable()
            txtNachweistyp.ClearDataTable()
            txtHerkunft.ClearDataTable()
            txtHerausgabe.ClearDataTable()
            txtVerwendung.ClearDataTable()
        End If

        ' Without a record, only the clearing above takes place and the fields keep their current
        ' values.
        If _Aufnahme Is Nothing Then Exit Sub

        ' A missing value becomes "0" and a non-numeric value is forced to "0", so the CInt below
        ' always gets a number. Toleranz has no saved default.
        sVal = NZ(_Aufnahme.GetDataFromBeobachtungen("ID_Toleranz", ""), "0")
        If IsNumber(sVal) = False Then sVal = "0"
        CheckCombo(txtToleranz, CInt(sVal))

        ' The filter ID_Kategorie=2 must match the category 2 that CheckCombo passes when filling
        ' txtNachweistyp. Otherwise the loaded value and the offered list come from different
        ' categories.
        sVal = NZ(_Aufnahme.GetDataFromBeobachtungen("ID_Nachweistyp", "ID_Kategorie=2"), "0")
        If IsNumber(sVal) = False Then sVal = "0"
        ' Defaults from the form settings are used only while the record has no observations yet.
        ' Once observations exist, a stored 0 is kept as it is, so a saved default cannot
        ' overwrite it.
        If sVal = "0" AndAlso _HatBeobachtungen = False Then
            ' Bei neuer Aufnahme nicht verknüpfter Fische die Form-Settings benutzen
            sVal = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Default_Nachweistyp", "0")
        End If
        ' The registry value is checked again because it can be any string. Anything that is not
        ' numeric becomes 0, the "nothing selected" value.
        If IsNumber(sVal) = False Then sVal = "0"
        CheckCombo(txtNachweistyp, CInt(sVal))

        ' Herkunft uses "" instead of "0" as its empty value. Only a valid GUID is kept.
        sVal = NZ(_Aufnahme.GetDataFromBeobachtungen("GUID_Herkunft", ""), "")
        If IsGUID(sVal) = False Then sVal = ""
        If sVal = "" AndAlso _HatBeobachtungen = False Then ' Bei neuer Aufnahme nicht verknüpfter Fische die Form-Settings benutzen
            sVal = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Default_Herkunft", "")
        End If
        ' As with the numeric fields, the value from the registry is checked once more before it
        ' is used.
        If IsGUID(sVal) = False Then sVal = ""
        CheckCombo(txtHerkunft, sVal)

        sVal = NZ(_Aufnahme.GetDataFromBeobachtungen("ID_Herausgabegenauigkeit", ""), "0")
        If IsNumber(sVal) = False Then sVal = "0"
        If sVal = "0" AndAlso _HatBeobachtungen = False Then
            ' Bei neuer Aufnahme nicht verknüpfter Fische die Form-Settings benutzen
            sVal = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Default_Herausgabe", "0")
        End If
        If IsNumber(sVal) = False Then sVal = "0"
        CheckCombo(txtHerausgabe, CInt(sVal))

        sVal = NZ(_Aufnahme.GetDataFromBeobachtungen("ID_Verwendung", ""), "0")
        If IsNumber(sVal) = False Then sVal = "0"
        If sVal = "0" AndAlso _HatBeobachtungen = False Then
            ' Bei neuer Aufnahme nicht verknüpfter Fische die Form-Settings benutzen
            sVal = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Default_Verwendung", "0")
        End If
        If IsNumber(sVal) = False Then sVal = "0"
        CheckCombo(txtVerwendung, CInt(sVal))
    End Sub

    ''' <summary>
    ''' Schreibt die Daten in die Ausgangsaufnahme
    ''' </summary>
    Public Overloads Function WriteDataToAufnahme() As Boolean Implements IFischkatasterBereich.WriteDataToAufnahme
        If _Aufnahme Is Nothing Then Return False

        Return True
    End Function

    ''' <summary>
    ''' Speichert die aktuellen Daten in die Aufnahme
    ''' Diese Funktion wird direkt vor dem Erzeugen von Beobachtungen aufgerufen, um die Aufnahme mit allen
    ''' notwendigen Einstellungen den Beobachtungserfassungs-Schritten zu übergeben. Hier muss also sichergestellt sein
    ''' dass alle Eingaben direkt in die Aufnahme-Property gehen! Bei einer neuen Aufnahme wahrscheinlich der letzte
    ''' Zeitpunkt, um die Daten in die Aufnahme zu übertragen (da sich vorher noch die Nummer ändern kann). Es kann aber
    ''' auch nötig sein, die Daten bereits vorher zu übertragen, um bei Schritt-zu-Schritt-Aufnahmen die Maske nicht wieder
    ''' leer zu sehen. Auch bietet es sich an, die Eingaben direkt in die Aufnahmeeigenschaften eines Fangprotokolls zu übertragen,
    ''' um dort Zusatzinformationen für die GIS-Analyse von Informationen abrufen zu können.
    ''' </summary>
    Public Overloads Function StoreAufnahmeDetails() As Boolean Implements IFischkatasterBereich.StoreAufnahmeDetails
        If _Aufnahme Is Nothing Then Return False

        ' The arguments follow the parameter order of StoreDataToBeobachtungenFischkataster, not
        ' the order on screen. Herkunft is passed as a GUID string, all others as integers. Zahl
        ' turns an empty or non-numeric field into 0.
        _Aufnahme.StoreDataToBeobachtungenFischkataster(Zahl(txtToleranz), Zahl(txtHerausgabe), Zahl(txtVerwendung), Zahl(txtNachweistyp), Wert(txtHerkunft))
        Return True
    End Function

    ''' <summary>
    ''' Prüft, ob die Aufnahme bzw. der Beobachtungsteil gespeichert werden kann. Also z.B. ob alle Pflichtfelder korrekt
    ''' eingegeben wurden. Hier sollten auch die Eigenschaften der Aufnahme auf Vollständigkeit geprüft werden.
    ''' </summary>
    ''' <param name="Errors">Enthält eine Liste von Fehlermeldungen</param>
    ''' <returns>False = noch nicht speicherbar</returns>
    Public Overloads Function CanStore(ByRef Errors As List(Of String)) As Boolean Implements IFischkatasterBereich.CanStore
        Dim ReturnValue = True
        ' Errors is ByRef, so a list created here reaches the caller. This lets callers pass
        ' Nothing.
        If Errors Is Nothing Then Errors = New List(Of String)

        ' Without a record there is nothing to check, so it counts as storable.
        If _Aufnahme Is Nothing Then Return True

        ' Each check runs only when the application options mark the field as required. Messages
        ' are collected, so all missing fields are reported at once.
        If _App.Optionen.RequiredFields.Herkunft Then
            If GUID_Empty(Wert(txtHerkunft)) Then
                If _IsNeueAufnahme Then
                    Errors.Add("Bitte geben Sie eine Herkunft an.")
                    ReturnValue = False
                Else
                    If GUID_Empty(_Aufnahme.GetDataFromBeobachtungen("GUID_Herkunft", "")) = False Then
                        ' Sicherheitshalber DB-Daten nochmals prüfen
                        Errors.Add("Bitte geben Sie eine Herkunft an.")
                        ReturnValue = False
                    End If
                End If
            End If
        End If

        If _App.Optionen.RequiredFields.Herausgabe Then
            ' For these fields "0" stands for no selection.
            If Wert(txtHerausgabe) = "0" Then
                If _IsNeueAufnahme Then
                    Errors.Add("Bitte geben Sie eine Herausgabegenauigkeit an.")
                    ReturnValue = False
                Else
                    If CStr(_Aufnahme.GetDataFromBeobachtungen("ID_Herausgabegenauigkeit", "")) <> "0" Then
                        ' Sicherheitshalber DB-Daten nochmals prüfen
                        Errors.Add("Bitte geben Sie eine Herausgabegenauigkeit an.")
                        ReturnValue = False
                    End If
                End If
            End If
        End If

        If _App.Optionen.RequiredFields.Verwendung Then
            If Wert(txtVerwendung) = "0" Then
                If _IsNeueAufnahme Then
                    Errors.Add("Bitte geben Sie eine Verwendung an.")
                    ReturnValue = False
                Else
                    If CStr(_Aufnahme.GetDataFromBeobachtungen("ID_Verwendung", "")) <> "0" Then
                        ' Sicherheitshalber DB-Daten nochmals prüfen
                        Errors.Add("Bitte geben Sie eine Verwendung an.")
                        ReturnValue = False
                    End If
                End If
            End If
        End If

        If _App.Optionen.RequiredFields.Nachweistyp Then
            If Wert(txtNachweistyp) = "0" Then
                If _IsNeueAufnahme Then
                    Errors.Add("Bitte geben Sie einen Nachweistyp an.")
                    ReturnValue = False
                Else
                    If CStr(_Aufnahme.GetDataFromBeobachtungen("ID_Nachweistyp", "ID_Kategorie=2")) <> "0" Then
                        ' Sicherheitshalber DB-Daten nochmals prüfen
                        Errors.Add("Bitte geben Sie einen Nachweistyp an.")
                        ReturnValue = False
                    End If
                End If
            End If
        End If

        Return ReturnValue
    End Function

    ''' <summary>
    ''' Setzt die Bedienfelder zurück
    ''' </summary>
    Public Overloads Sub ClearForm() Implements IFischkatasterBereich.ClearForm
        ' These are the same empty values that RefreshData uses: "0" for numeric fields, "" for
        ' Herkunft.
        CheckCombo(txtToleranz, "0")
        CheckCombo(txtNachweistyp, "0")
        CheckCombo(txtHerausgabe, "0")
        CheckCombo(txtVerwendung, "0")
        CheckCombo(txtHerkunft, "")

        ' The enabled state is applied again after refilling, so the fields still follow CanEdit.
        RefreshEnabled()
    End Sub

    ''' <summary>
    ''' Schließt geöffnete Combos ohne Änderungen zu speichern
    ''' </summary>
    ''' <remarks>
    ''' Wird direkt vor dem Speichern der Aufnahme oder direkt nach dem Neuzeichnen der Aufnahme aufgerufen. 
    ''' Hintergrund: Kombofelder aktualisieren ihren Wert erst, wenn sie verlassen werden. Damit Klick der Speichern- oder
    ''' Neu-Funktion den Combofokus verlässt, muss hier der Wert ausgelesen und bearbeitet werden.
    ''' </remarks>
    Public Sub CloseCombos() Implements IFischkatasterBereich.CloseCombos
        txtToleranz.ClosePopup(False)
        txtNachweistyp.ClosePopup(False)
        txtHerkunft.ClosePopup(False)
        txtHerausgabe.ClosePopup(False)
        txtVerwendung.ClosePopup(False)
    End Sub

    Public Sub RefreshPflichtfelder() Implements IFischkatasterBereich.RefreshPflichtfelder
        ' Without the application the options are unknown, so the markings are left unchanged.
        If _App Is Nothing Then Exit Sub

        Dim bKennzeichnen = _App.Optionen.ViewSettings.IsMarkRequiredControls
        With _App.Optionen.RequiredFields
            ' A field is marked only when marking is switched on and the field is required.
            Standard.Controls.DevEx.Pflichtfelder.Kennzeichnen(txtToleranz, bKennzeichnen AndAlso .Toleranz)
            Standard.Controls.DevEx.Pflichtfelder.Kennzeichnen(txtNachweistyp, bKennzeichnen AndAlso .Nachweistyp)
            Standard.Controls.DevEx.Pflichtfelder.Kennzeichnen(txtHerkunft, bKennzeichnen AndAlso .Herkunft)
            Standard.Controls.DevEx.Pflichtfelder.Kennzeichnen(txtHerausgabe, bKennzeichnen AndAlso .Herausgabe)
            Standard.Controls.DevEx.Pflichtfelder.Kennzeichnen(txtVerwendung, bKennzeichnen AndAlso .Verwendung)
        End With
    End Sub

    Protected Overrides Sub ApplyLayoutZeilen()
        MyBase.ApplyLayoutZeilen()

        FischkatasterZeilen.Verdichten(LayoutMain, Font)
    End Sub

    Private Sub RefreshEnabled()
        ' Fields are made read-only and their buttons are disabled together, so a value cannot be
        ' picked from the list either.
        For Each oFeld In {txtToleranz, txtNachweistyp, txtHerkunft, txtHerausgabe, txtVerwendung}
            oFeld.IsReadOnly = Not _CanEdit
            oFeld.IsButtonEnabled = _CanEdit
        Next
    End Sub

    Private Sub CheckCombo(oFeld As Standard.Controls.DevEx.FilterTextBox, sValue As String)
        ' Every fill uses the application's combo datasets, so without them the field keeps its
        ' current content.
        If _App Is Nothing Then Exit Sub

        If oFeld Is txtHerkunft Then
            If sValue.Trim = "" Then
                ' An empty Herkunft is passed on as the formatted empty GUID, so the Herkunft list
                ' always receives a GUID-shaped value and never an empty string.
                Dim g As Guid : g = Guid.Empty
                sValue = FormatGUID_Std(g.ToString)
            End If

            _App.NetObjects.ComboBoxDatasets.FuelleAuswahlfeld(oFeld, clsComboBoxDatasets.eComboDatasetTyp.Herkunft, sValue, 0, "", True)
        ElseIf oFeld Is txtHerausgabe Then
            _App.NetObjects.ComboBoxDatasets.FuelleAuswahlfeld(oFeld, clsComboBoxDatasets.eComboDatasetTyp.Herausgabe, sValue, 0, "", False)
        ElseIf oFeld Is txtVerwendung Then
            _App.NetObjects.ComboBoxDatasets.FuelleAuswahlfeld(oFeld, clsComboBoxDatasets.eComboDatasetTyp.Verwendung, sValue, 0, "", False)
        Else
            If sValue.Trim = "" Then sValue = "0"
            If IsNumber(sValue.Trim) = False Then sValue = "0"

            If oFeld Is txtNachweistyp Then
                ' The 2 is the category that limits the Nachweistyp list; it has to stay in step
                ' with the filter in RefreshData.
                _App.NetObjects.ComboBoxDatasets.FuelleAuswahlfeld(oFeld, clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp, sValue, 2, "", False)
            ElseIf oFeld Is txtToleranz Then
                _App.NetObjects.ComboBoxDatasets.FuelleAuswahlfeld(oFeld, clsComboBoxDatasets.eComboDatasetTyp.Toleranz, sValue, 0, "", False)
            End If
        End If
    End Sub

    Private Shared Function Wert(oFeld As Standard.Controls.DevEx.FilterTextBox) As String
        ' A Nothing value gives "", so callers never get Nothing.
        Return If(oFeld.Value?.ToString(), "").Trim()
    End Function

    ''' <summary>
    ''' Example: "12" gives 12, while "" or "abc" gives 0.
    ''' </summary>
    Private Shared Function Zahl(oFeld As Standard.Controls.DevEx.FilterTextBox) As Integer
        Dim s = Wert(oFeld)
        If IsNumber(s) = False Then Return 0
        Return CInt(s)
    End Function
End Class
End Namespace
