' A user control shows and edits the location part of a record (Aufnahme): location description,
' section, stretch length and width, a site ID, the water body and a coordinate. The host sets
' Application, Aufnahme, Ort, Fundpunkt and CanEdit, then calls RefreshData to fill the fields
' from the record and from its detail values 126, 130 and 131. When saving, CanStore validates the
' record, WriteDataToAufnahme copies the two plain text fields back, and StoreAufnahmeDetails
' writes or deletes the detail values. The water body and coordinate fields are display-only; a
' water body search is requested from the host through SearchOrtClick.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
Public Class Fischkataster_Probestelle
    Inherits ctlBase
    Implements IFischkatasterBereich

    Public Sub New()
        MyBase.New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

#Region " Properties "

    Private _App As clsApplication = Nothing
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property Application As clsApplication Implements IFischkatasterBereich.Application
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
        End Set
    End Property

    Private _Aufnahme As clsAufnahme = Nothing
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property Aufnahme As clsAufnahme Implements IFischkatasterBereich.Aufnahme
        Get
            Return _Aufnahme
        End Get
        Set(ByVal value As clsAufnahme)
            _Aufnahme = value
        End Set
    End Property

    Private _Ort As clsOrt = Nothing
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property Ort As clsOrt
        Get
            Return _Ort
        End Get
        Set(ByVal value As clsOrt)
            _Ort = value
        End Set
    End Property

    Private _Fundpunkt As clsFundpunkt = Nothing
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property Fundpunkt As clsFundpunkt
        Get
            Return _Fundpunkt
        End Get
        Set(ByVal value As clsFundpunkt)
            _Fundpunkt = value
        End Set
    End Property

    Private _CanEdit As Boolean = False
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property CanEdit As Boolean Implements IFischkatasterBereich.CanEdit
        Get
            Return _CanEdit
        End Get
        Set(ByVal value As Boolean)
            _CanEdit = value
            ' Setting CanEdit immediately reapplies the read-only state of all fields, so the host
            ' needs no separate refresh call.
            RefreshEnabled()
        End Set
    End Property

    Private _IsNeueAufnahme As Boolean = False
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property IsNeueAufnahme As Boolean Implements IFischkatasterBereich.IsNeueAufnahme
        Get
            Return _IsNeueAufnahme
        End Get
        Set(ByVal value As Boolean)
            _IsNeueAufnahme = value
        End Set
    End Property

    Private _HatBeobachtungen As Boolean = False
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property HatBeobachtungen As Boolean Implements IFischkatasterBereich.HatBeobachtungen
        Get
            Return _HatBeobachtungen
        End Get
        Set(ByVal value As Boolean)
            _HatBeobachtungen = value
        End Set
    End Property

#End Region

#Region " Interface Functions "

    Public Sub RefreshData(ByVal ReloadCombos As Boolean) Implements IFischkatasterBereich.RefreshData
        ' Without a record nothing is loaded, the fields keep their previous contents, and
        ' RefreshOrt is skipped as well.
        If _Aufnahme Is Nothing Then Return

        txtLagebeschreibung.Value = _Aufnahme.Lagebeschreibung.Trim
        txtAbschnitt.Value = _Aufnahme.Abschnitt.Trim

        ' Detail 126 is shown only when clsGlobalFunctions.IsNumber accepts it; any other stored
        ' value leaves the field blank.
        If clsGlobalFunctions.IsNumber(_Aufnahme.Details.GetWert(126)) Then
            txtStreckenlaenge.Value = _Aufnahme.Details.GetWert(126)
        Else
            txtStreckenlaenge.Value = ""
        End If

        If clsGlobalFunctions.IsNumber(_Aufnahme.Details.GetWert(130)) Then
            txtStreckenbreite.Value = _Aufnahme.Details.GetWert(130)
        Else
            txtStreckenbreite.Value = ""
        End If

        ' Detail 131 is shown unchecked, unlike the two numeric details.
        txtProbestellenID.Value = _Aufnahme.Details.GetWert(131)

        ' Water body and coordinate come from Ort and Fundpunkt, which the host sets separately
        ' from Aufnahme.
        RefreshOrt()
    End Sub

    Public Event SearchOrtClick()

    ''' <summary>
    ''' It can be called on its own after the host changes Ort or Fundpunkt, without reloading the
    ''' record fields.
    ''' </summary>
    Public Sub RefreshOrt()
        If _Ort Is Nothing Then
            txtGewaesser.Value = ""
        Else
            txtGewaesser.Value = _Ort.Ortsbezeichnung
        End If

        ' A point at exactly X = 0 and Y = 0 counts as no coordinate and shows an empty field; X =
        ' 0 with Y = 5 is still formatted, using the notation from the view settings.
        If _App IsNot Nothing AndAlso _Fundpunkt IsNot Nothing AndAlso (_Fundpunkt.X <> 0 Or _Fundpunkt.Y <> 0) Then
            txtKoordinate.Value = _App.NetObjects.Functions.GetKoordinatenText(_App, _Fundpunkt.X, _Fundpunkt.Y, _App.Optionen.ViewSettings.Notation, False)
        Else
            txtKoordinate.Value = ""
        End If
    End Sub

    ''' <summary>
    ''' Only description and section are written; the detail values go through StoreAufnahmeDetails,
    ''' and water body and coordinate are never written back from this control.
    ''' </summary>
    Public Function WriteDataToAufnahme() As Boolean Implements IFischkatasterBereich.WriteDataToAufnahme
        If _Aufnahme Is Nothing Then Return False

        With _Aufnahme
            .Lagebeschreibung = txtLagebeschreibung.Value.Trim
            .Abschnitt = txtAbschnitt.Value.Trim
        End With

        Return True
    End Function

    Public Function StoreAufnahmeDetails() As Boolean Implements IFischkatasterBereich.StoreAufnahmeDetails
        If _Aufnahme Is Nothing Then Return False

        With _Aufnahme
            ' The site ID is stored even when it is empty after trimming.
            .Details.Add(131, txtProbestellenID.Value.Trim, 0)

            ' A numeric length is stored, and anything else deletes detail 126, so clearing the
            ' field or typing text removes a previously stored length.
            If clsGlobalFunctions.IsNumber(txtStreckenlaenge.Value.Trim) Then
                .Details.Add(126, txtStreckenlaenge.Value.Trim, 0)
            Else
                .Details.Delete(126)
            End If

            If clsGlobalFunctions.IsNumber(txtStreckenbreite.Value.Trim) Then
                .Details.Add(130, txtStreckenbreite.Value.Trim, 0)
            Else
                .Details.Delete(130)
            End If
        End With

        Return True
    End Function

    ''' <summary>
    ''' Errors is ByRef so that a list created here for a Nothing argument reaches the caller;
    ''' messages are appended to any existing entries.
    ''' </summary>
    Public Function CanStore(ByRef Errors As System.Collections.Generic.List(Of String)) As Boolean Implements IFischkatasterBereich.CanStore
        Dim ret As Boolean = True

        If Errors Is Nothing Then Errors = New List(Of String)

        ' Without a record there is nothing to check, so storing is allowed.
        If Aufnahme Is Nothing Then Return True

        ' The check reads the record's GUID_Ort, not the Ort property, so the host must have set
        ' the water body on the record itself.
        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(Aufnahme.GUID_Ort) Then
            Errors.Add("Bitte geben Sie ein Gewässer für die Befischung an.")
            ret = False
        End If

        ' The coordinate is checked on the record's WGS84 values, and a missing one (0, 0) blocks
        ' storing only for a new record; an existing record without a coordinate still passes.
        If Aufnahme.xWGS84 = 0 AndAlso Aufnahme.yWGS84 = 0 Then
            If IsNeueAufnahme Then
                Errors.Add("Bitte geben Sie eine Koordinate für die Befischung an.")
                ret = False
            End If
        End If

        Return ret
    End Function

    ''' <summary>
    ''' Only the displayed values are reset; Aufnahme, Ort, Fundpunkt and CanEdit are kept.
    ''' </summary>
    Public Sub ClearForm() Implements IFischkatasterBereich.ClearForm
        txtGewaesser.Value = ""
        txtAbschnitt.Value = ""
        txtStreckenlaenge.Value = ""
        txtStreckenbreite.Value = ""
        txtLagebeschreibung.Value = ""
        txtKoordinate.Value = ""
        txtProbestellenID.Value = ""

        RefreshEnabled()
    End Sub

    Public Sub CloseCombos() Implements IFischkatasterBereich.CloseCombos
        ' Keine DropDowns vorhanden
        ' --> Sub nicht notwendig, bleibt aber der Schnittstelle halber erhalten
    End Sub

    ''' <summary>
    ''' Only water body and coordinate are marked, the same two fields CanStore requires; without an
    ''' application nothing is marked.
    ''' </summary>
    Public Sub RefreshPflichtfelder() Implements IFischkatasterBereich.RefreshPflichtfelder
        If _App Is Nothing Then Return

        Dim IsMark As Boolean = _App.Optionen.ViewSettings.IsMarkRequiredControls

        Pflichtfelder.Kennzeichnen(txtGewaesser, IsMark)
        Pflichtfelder.Kennzeichnen(txtKoordinate, IsMark)
    End Sub

    ''' <summary>
    ''' verdichtet die Zeilen des Layouts
    ''' </summary>
    Protected Overrides Sub ApplyLayoutZeilen()
        MyBase.ApplyLayoutZeilen()

        ' The compaction runs after the base class layout, so it works on the rows as the base
        ' class left them.
        FischkatasterZeilen.Verdichten(LayoutMain, Font)
    End Sub

#End Region

    Private Sub RefreshEnabled()
        ' Water body and coordinate stay read-only regardless of CanEdit because their values come
        ' only from Ort and Fundpunkt.
        txtGewaesser.IsReadOnly = True
        txtLagebeschreibung.IsReadOnly = Not _CanEdit
        txtAbschnitt.IsReadOnly = Not _CanEdit
        txtStreckenlaenge.IsReadOnly = Not _CanEdit
        txtStreckenbreite.IsReadOnly = Not _CanEdit
        txtKoordinate.IsReadOnly = True
        txtProbestellenID.IsReadOnly = Not _CanEdit
    End Sub

    Private Sub txtGewaesser_ButtonClick(ByVal Sender As Object) Handles txtGewaesser.ButtonClick

        ' The search request is raised only while editing is allowed; otherwise the button click
        ' is ignored.
        If Not _CanEdit Then Return

        RaiseEvent SearchOrtClick()
    End Sub

End Class
End Namespace
