' A DevExpress layout panel that captures an observation date, a month/year value and a set of
' lookup and text fields. Its rows and required-field markers are driven by the options of the
' application object passed in through Application. RefreshDesign rebuilds the rows through the
' Zeilenlayout helper, then refreshes the markers, then reports the content height. The date and
' month editors validate each other, and selected child-editor events are re-raised as this
' control's own events.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions

Namespace DevEx
Public Class Monitoring_Wolf_Allgemein
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

#Region "Felder"
    ''' <summary>
    ''' Raised only from the handlers at the end of this class, which forward events from specific
    ''' child editors unchanged.
    ''' </summary>
    Public Event ValueChanged(ByVal Sender As Object)
    Public Event ButtonClick(ByVal Sender As Object)
    Public Event ControlKeyDown(ByVal Sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

    ''' <summary>
    ''' Stays Nothing until Application is assigned; RefreshDesign and RefreshPflichtfelder return
    ''' early while it is Nothing, but Optionen and the validation messages dereference it directly.
    ''' </summary>
    Private _App As BaseClasses.clsApplication = Nothing
    ''' <summary>
    ''' Created lazily by the Zeilenlayout property from Root on first use, then reused for every
    ''' RefreshDesign.
    ''' </summary>
    Private _Zeilenlayout As clsZeilenlayout = Nothing
#End Region

#Region "Properties"
    Public Overloads Property Application() As BaseClasses.clsApplication
        Get
            Return _App

        End Get
        Set(ByVal value As BaseClasses.clsApplication)
            ' Assigning Nothing is ignored, so a previously set application object stays in place
            ' and InitControl is not re-run.
            If value Is Nothing Then Exit Property
            _App = value

            InitControl()

        End Set
    End Property
    ''' <summary>
    ''' Has no Nothing check, so it may only be read after Application has been set.
    ''' </summary>
    Private ReadOnly Property Optionen() As BaseClasses.clsOptionen
        Get
            Return _App.Optionen

        End Get
    End Property
    Private ReadOnly Property Zeilenlayout() As clsZeilenlayout
        Get
            If _Zeilenlayout Is Nothing Then _Zeilenlayout = New clsZeilenlayout(Root)

            Return _Zeilenlayout

        End Get
    End Property

    Friend ReadOnly Property HatDatum() As Boolean
        Get
            ' A cleared editor (EditValue Nothing) and a value equal to DateTime's default both
            ' count as "no date", which lets the month/year field be edited on its own.
            Return (txtDatum.EditValue IsNot Nothing AndAlso txtDatum.DateTime <> Nothing)

        End Get
    End Property

    Friend ReadOnly Property Datum() As System.DateTime
        Get
            Return txtDatum.DateTime

        End Get
    End Property

#End Region

#Region "Public-Methoden"
    Public Sub InitControl()
        ' Seven characters fit a two-digit month, a slash and a four-digit year, the longest text
        ' the validators below write back.
        txtMonat.MaxLength = 7

    End Sub
    ''' <summary>
    ''' Closes the drop-downs of the lookup editors listed here; the date, month, place, coordinate
    ''' and additional-observer editors are not touched.
    ''' </summary>
    Public Sub CloseCombos()
        txtBeobachter.ClosePopup(False)
        txtBestimmer.ClosePopup(False)
        txtHerkunft.ClosePopup(False)
        txtQualitaet.ClosePopup(False)
        txtQuelle.ClosePopup(False)
        txtSammlung.ClosePopup(False)
        txtNachweissicherheit.ClosePopup(False)
        txtNachweissicherheit_Erstbewertung.ClosePopup(False)
        txtTerritorium.ClosePopup(False)
        txtToleranz.ClosePopup(False)
        txtHerausgabe.ClosePopup(False)
        txtVerwendung.ClosePopup(False)

    End Sub
    Public Sub RefreshDesign()
        Dim bSichtbar As Boolean

        If _App Is Nothing Then Exit Sub

        ' BeginUpdate/EndUpdate batch the visibility and row changes into one relayout;
        ' MeldeInhaltshoehe runs after EndUpdate so it measures the finished layout.
        Me.LayoutMain.BeginUpdate()

        With Optionen.ViewControlSettingsWolf
            ' Beginne and Abschluss must bracket the Zeile calls; the call order sets the row
            ' order, and Nothing in the second slot makes a single-item row.
            Zeilenlayout.Beginne()

            ' Items placed without setting Visibility here keep whatever visibility they already
            ' had.
            Zeilenlayout.Zeile(Me.itemDatum, Me.itemMonat)

            ' A required field is always shown: with IsBestimmer False but
            ' RequiredFields.Bestimmer True, itemBestimmer is still visible.
            bSichtbar = .IsBestimmer
            If Optionen.RequiredFields.Bestimmer = True Then bSichtbar = True
            Me.itemBestimmer.Visibility = Sichtbarkeit(bSichtbar)
            Zeilenlayout.Zeile(Me.itemBeobachter, Me.itemBestimmer)

            ' This item, and Sammlung, Koordinaten, Territorium and Aktenzeichen, follow the view
            ' setting alone, with no required-field override.
            Me.itemWeitereBeobachter.Visibility = Sichtbarkeit(.IsWeitereBeobachter)
            Zeilenlayout.Zeile(Me.itemWeitereBeobachter, Nothing)

            Zeilenlayout.Zeile(Me.itemNachweissicherheit_Erstbewertung, Me.itemNachweissicherheit)

            bSichtbar = .IsQuelle
            If Optionen.RequiredFields.Quelle = True Then bSichtbar = True
            Me.itemQuelle.Visibility = Sichtbarkeit(bSichtbar)
            Me.itemSammlung.Visibility = Sichtbarkeit(.IsSammlung)
            Zeilenlayout.Zeile(Me.itemQuelle, Me.itemSammlung)

            bSichtbar = .IsHerkunft
            If Optionen.RequiredFields.Herkunft = True Then bSichtbar = True
            Dim bSichtbar2 As Boolean = .IsQualitaet
            If Optionen.RequiredFields.Qualitaet = True Then bSichtbar2 = True
            Me.itemHerkunft.Visibility = Sichtbarkeit(bSichtbar)
            Me.itemQualitaet.Visibility = Sichtbarkeit(bSichtbar2)

            Zeilenlayout.Zeile(Me.itemHerkunft, Me.itemQualitaet)

            bSichtbar = .IsHerausgabe
            If Optionen.RequiredFields.Herausgabe = True Then bSichtbar = True
            bSichtbar2 = .IsVerwendung
            If Optionen.RequiredFields.Verwendung = True Then bSichtbar2 = True
            Me.itemHerausgabe.Visibility = Sichtbarkeit(bSichtbar)
            Me.itemVerwendung.Visibility = Sichtbarkeit(bSichtbar2)
            Zeilenlayout.Zeile(Me.itemHerausgabe, Me.itemVerwendung)

            Zeilenlayout.Zeile(Me.itemOrtsbezeichnung, Nothing)

            Me.itemKoordinaten.Visibility = Sichtbarkeit(.IsKoordinaten)
            Zeilenlayout.Zeile(Me.itemToleranz, Me.itemKoordinaten)

            Me.itemTerritorium.Visibility = Sichtbarkeit(.IsTerritorium)
            Me.itemAktenzeichen.Visibility = Sichtbarkeit(.IsAktenzeichen)
            Zeilenlayout.Zeile(Me.itemTerritorium, Me.itemAktenzeichen)

            bSichtbar = .IsShapeInformationen
            ' CanGetShapeInfo is only queried when the option is on, and the item shows only when
            ' both are True.
            If bSichtbar = True Then bSichtbar = _App.ShapeInfo.CanGetShapeInfo
            Me.itemShapeInfo.Visibility = Sichtbarkeit(bSichtbar)

            Zeilenlayout.Zeile(Me.itemShapeInfo, Nothing)

            Zeilenlayout.Abschluss()

        End With

        RefreshPflichtfelder()

        Me.LayoutMain.EndUpdate()

        MeldeInhaltshoehe()

    End Sub
    Public Sub RefreshPflichtfelder()
        If _App Is Nothing Then Exit Sub

        With Optionen
            ' Each editor gets marking-enabled AND its own required flag, so a field is marked
            ' only when both settings are on; txtMonat is driven by the Jahr flag.
            Dim bMarkRequired = .ViewSettings.IsMarkRequiredControls

            With .RequiredFields
                NORNERIO.Standard.Controls.DevEx.Pflichtfelder.Kennzeichnen(Me.txtDatum, bMarkRequired AndAlso .Datum)
                NORNERIO.Standard.Controls.DevEx.Pflichtfelder.Kennzeichnen(Me.txtMonat, bMarkRequired AndAlso .Jahr)
                NORNERIO.Standard.Controls.DevEx.Pflichtfelder.Kennzeichnen(Me.txtBeobachter, bMarkRequired AndAlso .Beobachter)
                NORNERIO.Standard.Controls.DevEx.Pflichtfelder.Kennzeichnen(Me.txtBestimmer, bMarkRequired AndAlso .Bestimmer)
                NORNERIO.Standard.Controls.DevEx.Pflichtfelder.Kennzeichnen(Me.txtQuelle, bMarkRequired AndAlso .Quelle)
                NORNERIO.Standard.Controls.DevEx.Pflichtfelder.Kennzeichnen(Me.txtHerkunft, bMarkRequired AndAlso .Herkunft)
                NORNERIO.Standard.Controls.DevEx.Pflichtfelder.Kennzeichnen(Me.txtQualitaet, bMarkRequired AndAlso .Qualitaet)
                NORNERIO.Standard.Controls.DevEx.Pflichtfelder.Kennzeichnen(Me.txtHerausgabe, bMarkRequired AndAlso .Herausgabe)
                NORNERIO.Standard.Controls.DevEx.Pflichtfelder.Kennzeichnen(Me.txtVerwendung, bMarkRequired AndAlso .Verwendung)
                NORNERIO.Standard.Controls.DevEx.Pflichtfelder.Kennzeichnen(Me.txtOrtsbezeichnung, bMarkRequired AndAlso .Ortsbezeichnung)
                NORNERIO.Standard.Controls.DevEx.Pflichtfelder.Kennzeichnen(Me.txtToleranz, bMarkRequired AndAlso .Toleranz)
                NORNERIO.Standard.Controls.DevEx.Pflichtfelder.Kennzeichnen(Me.txtKoordinaten, bMarkRequired AndAlso .Koordinaten)

            End With
        End With

    End Sub

#End Region

#Region "Private Methoden"
    ''' <summary>
    ''' Maps True to Always and False to Never, so hidden items cannot be shown by the layout's
    ''' customization settings.
    ''' </summary>
    Private Function Sichtbarkeit(ByVal bSichtbar As Boolean) As DevExpress.XtraLayout.Utils.LayoutVisibility
        If bSichtbar = True Then
            Return DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Else
            Return DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        End If

    End Function
    ''' <summary>
    ''' Only these two editors feed the public ValueChanged event; changes in the other editors are
    ''' not forwarded.
    ''' </summary>
    Private Sub Textbox_ValueChanged(ByVal Sender As Object) Handles txtMonat.ValueChanged, txtNachweissicherheit_Erstbewertung.ValueChanged
        RaiseEvent ValueChanged(Sender)

    End Sub
    Private Sub Textbox_ControlKeyDown(ByVal Sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtOrtsbezeichnung.ControlKeyDown
        RaiseEvent ControlKeyDown(Sender, e)

    End Sub
    Private Sub Textbox_ButtonClick(ByVal Sender As Object) Handles txtOrtsbezeichnung.ButtonClick
        RaiseEvent ButtonClick(Sender)

    End Sub
    ''' <summary>
    ''' With no date entered the check is skipped entirely, so an empty date always passes.
    ''' </summary>
    Private Sub txtDatum_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDatum.Validating
        If HatDatum = False Then Exit Sub

        ' Setting e.Cancel rejects the value; dates before 1753 and those later than the current
        ' moment (Now includes the time of day) are refused.
        If txtDatum.DateTime.Year < 1753 Then
            NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiges Datum", "Bitte geben Sie ein gültiges Datum an." & vbNewLine & "Hinweis: Das Beobachtungsdatum darf nicht vor 1753 liegen.", _App.Version.AppTitle,
                                            Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation, Windows.Forms.MessageBoxDefaultButton.Button1)
            e.Cancel = True
        ElseIf txtDatum.DateTime > Now Then
            NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiges Datum", "Bitte geben Sie ein gültiges Datum an." & vbNewLine & "Hinweis: Das Beobachtungsdatum darf nicht in der Zukunft liegen.", _App.Version.AppTitle,
                                            Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation, Windows.Forms.MessageBoxDefaultButton.Button1)
            e.Cancel = True
        Else
            ' A valid date overwrites the month/year text, without a leading zero: month 3 becomes
            ' "3/" followed by the four-digit year.
            txtMonat.Value = txtDatum.DateTime.Month & "/" & txtDatum.DateTime.Year
        End If

    End Sub
    Private Sub txtMonat_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMonat.Validating
        Dim sInput As String
        Dim iMonat, iJahr As Integer

        If HatDatum = True Then
            ' When a date is present it takes precedence: the date check is re-run with a
            ' throwaway CancelEventArgs, so its Cancel does not block leaving this field, though
            ' its message can still appear.
            txtDatum_Validating(Nothing, New System.ComponentModel.CancelEventArgs)
        Else
            sInput = txtMonat.Value.Trim()

            ' Blank input is accepted as is and is not written back trimmed.
            If sInput.Trim <> "" Then
                ' GetMonatJahrFromText comes from the imported clsGlobalFunctions; on success the
                ' text is rewritten in normalized form.
                If GetMonatJahrFromText(sInput, iMonat, iJahr) = True Then
                    If iMonat > 0 Then
                        txtMonat.Value = iMonat & "/" & iJahr
                    Else
                        ' A month of zero or less from the parser means only a year was given, so
                        ' just the year is stored.
                        txtMonat.Value = iJahr

                    End If

                Else
                    NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiges Jahr", "Bitte geben Sie ein gültiges Jahr an.", _App.Version.AppTitle,
                                                       Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation, Windows.Forms.MessageBoxDefaultButton.Button1)
                    e.Cancel = True

                End If
            End If

        End If

    End Sub
#End Region
End Class
End Namespace
