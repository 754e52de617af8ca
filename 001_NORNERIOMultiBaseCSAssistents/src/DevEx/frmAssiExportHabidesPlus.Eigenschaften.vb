' Exposes the export wizard's settings as properties that callers set before showing the form and
' read back afterwards. Most string, date and flag properties have no storage of their own: each
' reads or writes the matching input control directly, so the control always holds the current
' value. The ID lists are the exception and live only in backing fields. Assigning Application is
' the one setter with side effects, because it runs Init and then RefreshDesign.
Imports DevExpress.XtraLayout
Imports DevExpress.XtraWizard

Namespace DevEx
Partial Public Class frmAssiExportHabidesPlus
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

#Region "Properties - Getter/Setter"

    ''' <summary>
    ''' Init and RefreshDesign run only after _App has been assigned, so anything they read from
    ''' _App already sees the new instance. Assigning the same object again repeats both calls.
    ''' </summary>
    Public Property Application As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As BaseClasses.clsApplication)
            _App = value
            Init()
            RefreshDesign()
        End Set
    End Property

    ''' <summary>
    ''' Both directions trim, so a value read back never has leading or trailing blanks. For
    ''' example, " export.xml " is stored and returned as "export.xml". The same pattern applies to
    ''' every trimmed string property below.
    ''' </summary>
    Public Property Filename As String
        Get
            Return txtFileName.Value.Trim
        End Get
        Set(ByVal value As String)
            txtFileName.Value = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' The selected IDs are held only in backing fields and are not bound to any control here. The
    ''' getter returns the same List instance that was assigned, so changes a caller makes to that
    ''' list are visible through this property.
    ''' </summary>
    Public Property IDs_Art As List(Of Integer)
        Get
            Return _IDs_Art
        End Get
        Set(ByVal value As List(Of Integer))
            _IDs_Art = value
        End Set
    End Property

    Public Property IDs_Regionen As List(Of Integer)
        Get
            Return _IDs_Regionen
        End Get
        Set(ByVal value As List(Of Integer))
            _IDs_Regionen = value
        End Set
    End Property

    Public Property IDs_Grund As List(Of Integer)
        Get
            Return _IDs_Grund
        End Get
        Set(ByVal value As List(Of Integer))
            _IDs_Grund = value
        End Set
    End Property

    Public Property IDs_WeitereTaetigkeit As List(Of Integer)
        Get
            Return _IDs_WeitereTaetigkeit
        End Get
        Set(ByVal value As List(Of Integer))
            _IDs_WeitereTaetigkeit = value
        End Set
    End Property

    Public Property IDs_Methoden As List(Of Integer)
        Get
            Return _IDs_Methoden
        End Get
        Set(ByVal value As List(Of Integer))
            _IDs_Methoden = value
        End Set
    End Property

    Public Property IDs_Befoerderungsmittel As List(Of Integer)
        Get
            Return _IDs_Befoerderungsmittel
        End Get
        Set(ByVal value As List(Of Integer))
            _IDs_Befoerderungsmittel = value
        End Set
    End Property

    Public Property IDs_Begruendung As List(Of Integer)
        Get
            Return _IDs_Begruendung
        End Get
        Set(ByVal value As List(Of Integer))
            _IDs_Begruendung = value
        End Set
    End Property

    Public Property IDs_Taetigkeit As List(Of Integer)
        Get
            Return _IDs_Taetigkeit
        End Get
        Set(ByVal value As List(Of Integer))
            _IDs_Taetigkeit = value
        End Set
    End Property

    ''' <summary>
    ''' Two reference numbers are kept in separate controls, with one for the user-entered value.
    ''' Neither is checked for emptiness or format here.
    ''' </summary>
    Public Property Referenznummer As String
        Get
            Return txtReferenznummer.Value.Trim
        End Get
        Set(ByVal value As String)
            txtReferenznummer.Value = value.Trim
        End Set
    End Property

    Public Property ReferenznummerUser As String
        Get
            Return txtReferenznummerUser.Value.Trim
        End Get
        Set(ByVal value As String)
            txtReferenznummerUser.Value = value.Trim
        End Set
    End Property

    Public Property Behoerde As String
        Get
            Return txtBehoerde.Value.Trim
        End Get
        Set(ByVal value As String)
            txtBehoerde.Value = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' The getter returns a date only when IsDate accepts the control's text. Empty or unparsable
    ''' text yields an empty Nullable whose HasValue is False. The setter always writes the
    ''' day.month.four-digit-year pattern, and Nothing clears the field to "", which the getter then
    ''' reads back as Nothing.
    ''' </summary>
    Public Property GueltigVon As DateTime?
        Get
            If IsDate(txtGueltigVon.Value) Then
                Return CDate(txtGueltigVon.Value)
            End If
            Return New DateTime?
        End Get
        Set(ByVal value As DateTime?)
            If value IsNot Nothing Then
                txtGueltigVon.Value = value.Value.ToString("dd.MM.yyyy")
            Else
                txtGueltigVon.Value = ""
            End If
        End Set
    End Property

    ''' <summary>
    ''' This works the same way as GueltigVon. The two dates are handled independently, and nothing
    ''' here checks that GueltigBis falls on or after GueltigVon.
    ''' </summary>
    Public Property GueltigBis As DateTime?
        Get
            If IsDate(txtGueltigBis.Value) Then
                Return CDate(txtGueltigBis.Value)
            End If
            Return New DateTime?
        End Get
        Set(ByVal value As DateTime?)
            If value IsNot Nothing Then
                txtGueltigBis.Value = value.Value.ToString("dd.MM.yyyy")
            Else
                txtGueltigBis.Value = ""
            End If
        End Set
    End Property

    ''' <summary>
    ''' The user ID is kept as text, trimmed like the other string fields, and is not converted to a
    ''' number.
    ''' </summary>
    Public Property UserID As String
        Get
            Return txtUserID.Value.Trim
        End Get
        Set(ByVal value As String)
            txtUserID.Value = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' The check-box properties return the control's Checked state as it is. Setting them changes
    ''' Checked, which can raise the control's change event.
    ''' </summary>
    Public Property AllBirdSpecies As Boolean
        Get
            Return chkAllBirdSpecies.Checked
        End Get
        Set(ByVal value As Boolean)
            chkAllBirdSpecies.Checked = value
        End Set
    End Property

    Public Property IsSensible As Boolean
        Get
            Return chkIsSensible.Checked
        End Get
        Set(ByVal value As Boolean)
            chkIsSensible.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Lagebeschreibung and RechtlicheBegruendung read and write the control's Text rather than
    ''' Value, unlike the single-line fields above. The trimming only strips the ends, so line
    ''' breaks inside the text stay.
    ''' </summary>
    Public Property Lagebeschreibung As String
        Get
            Return txtLage.Text.Trim
        End Get
        Set(ByVal value As String)
            txtLage.Text = value.Trim
        End Set
    End Property

    Public Property RechtlicheBegruendung As String
        Get
            Return txtBegruendung.Text.Trim
        End Get
        Set(ByVal value As String)
            txtBegruendung.Text = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Each of the three requirement fields is a free-text string taken from its own control. No
    ''' value is required, so an empty control returns "".
    ''' </summary>
    Public Property AnforderungGeringeBegrenzteAnzahl As String
        Get
            Return txtGeringeBegrenzteAnzahl.Value.Trim
        End Get
        Set(ByVal value As String)
            txtGeringeBegrenzteAnzahl.Value = value.Trim
        End Set
    End Property

    Public Property AnforderungAnwendungSelektiv As String
        Get
            Return txtAnwendungSelektiv.Value.Trim
        End Get
        Set(ByVal value As String)
            txtAnwendungSelektiv.Value = value.Trim
        End Set
    End Property

    Public Property AnforderungUeberwachteBedingungen As String
        Get
            Return txtUeberwachteBedingungen.Value.Trim
        End Get
        Set(ByVal value As String)
            txtUeberwachteBedingungen.Value = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' TaetigkeitWeitereAngaben and MethodeWeiteres also use Text, and they hold additional
    ''' free-form details alongside the ID selections.
    ''' </summary>
    Public Property TaetigkeitWeitereAngaben As String
        Get
            Return txtTaetigkeitWeitereAngaben.Text.Trim
        End Get
        Set(ByVal value As String)
            txtTaetigkeitWeitereAngaben.Text = value.Trim
        End Set
    End Property

    Public Property MethodeWeiteres As String
        Get
            Return txtMethodeWeiteres.Text.Trim
        End Get
        Set(ByVal value As String)
            txtMethodeWeiteres.Text = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' AnzahlRealAndere stays a string, so callers must parse any number themselves.
    ''' AnzahlRealNoValues is a separate flag, and nothing here clears or checks the count when the
    ''' flag is set.
    ''' </summary>
    Public Property AnzahlRealAndere As String
        Get
            Return txtAnzahlRealAndere.Value.Trim
        End Get
        Set(ByVal value As String)
            txtAnzahlRealAndere.Value = value.Trim
        End Set
    End Property

    Public Property AnzahlRealNoValues As Boolean
        Get
            Return chkAnzahlRealNoValues.Checked
        End Get
        Set(ByVal value As Boolean)
            chkAnzahlRealNoValues.Checked = value
        End Set
    End Property

#End Region

End Class
End Namespace
