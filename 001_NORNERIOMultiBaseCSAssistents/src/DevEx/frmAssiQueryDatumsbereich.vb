' Presents a one-page wizard dialog in which the user picks one of the date columns of tblDaten
' and an optional start and end day, then exposes that choice as an SQL condition string. The
' constructor fills the column list and restores the last column and dates from per-form registry
' settings. Finish writes them back in the same dd.MM.yyyy text the constructor parses, then
' closes with OK. Callers read FilterModus and FilterText afterwards. FilterText first builds
' engine-specific SQL around a #FIELDDATUM# placeholder and then swaps in the chosen column.
Namespace DevEx
''' <summary>
''' Assistent zum Filtern nach einem Datumsbereich.
''' </summary>
Public Class frmAssiQueryDatumsbereich

    'Eindeutiger Name für die Endungen in der Registry
    Private Const cRegistryName As String = "Assistents.frmAssiQueryDatumsbereich"

    ''' <summary>
    ''' Application context set by the constructor. The constructor, FilterText and Finish all reach
    ''' the database type, the registry and the application title through it, so it must be assigned
    ''' before any of them run.
    ''' </summary>
    Private _App As BaseClasses.clsApplication = Nothing
    ''' <summary>
    ''' Casts the combo's current value to the enum; the selectable values are the four date modes
    ''' added in the constructor.
    ''' </summary>
    Public ReadOnly Property FilterModus As BaseClasses.clsBeobachtungenList.eFilterModus
        Get
            Return CType(cboFilterField.Value, BaseClasses.clsBeobachtungenList.eFilterModus)
        End Get
    End Property
    ''' <summary>
    ''' Only the day part of the start editor is used, or Nothing when HatDatum finds it empty, so
    ''' an open start bound simply drops out of the condition.
    ''' </summary>
    Private ReadOnly Property DatumStart As Date?
        Get
            If HatDatum(txtDatumStart) Then Return txtDatumStart.DateTime.Date
            Return Nothing
        End Get
    End Property
    Private ReadOnly Property DatumEnde As Date?
        Get
            If HatDatum(txtDatumEnde) Then Return txtDatumEnde.DateTime.Date
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Picks the clause shape from the dates that are set: both give BETWEEN, only a start gives
    ''' &gt;=, only an end gives &lt;=, and neither gives an empty string, as does an engine not
    ''' listed here. Example: PostgreSQL with Datum_Aenderung and only an end day yields
    ''' tblDaten.Date_Changed::date &lt;= to_date('&lt;end as dd.MM.yyyy&gt;','dd.mm.yyyy').
    ''' </summary>
    Public ReadOnly Property FilterText As String
        Get
            Dim sbFilter As New Text.StringBuilder
            Dim sFilter As String = ""
            Select Case _App.Database.DBMS
                Case Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                    'PostgreSQL (Beachten Sie die Nutzung von datetime und date)
                    If DatumStart.HasValue AndAlso DatumEnde.HasValue Then
                        ' Casting the column to date drops the time of day, so BETWEEN includes
                        ' every record on the end day. The to_date mask matches the day-month-year
                        ' layout the .NET format string produces.
                        sbFilter.Append("#FIELDDATUM#::date BETWEEN to_date('" + DatumStart.Value.ToString("dd.MM.yyyy") + "','dd.mm.yyyy') AND to_date('" + DatumEnde.Value.ToString("dd.MM.yyyy") + "','dd.mm.yyyy')")
                    ElseIf DatumStart.HasValue Then
                        sbFilter.Append("#FIELDDATUM#::date >= to_date('" + DatumStart.Value.ToString("dd.MM.yyyy") + "','dd.mm.yyyy')")
                    ElseIf DatumEnde.HasValue Then
                        sbFilter.Append("#FIELDDATUM#::date <= to_date('" + DatumEnde.Value.ToString("dd.MM.yyyy") + "','dd.mm.yyyy')")
                    End If
                Case Standard.BaseClasses.Enums.eDBMS.eOracle
                    'Oracle
                    If DatumStart.HasValue AndAlso DatumEnde.HasValue Then
                        ' In Oracle, trunc removes the time part, giving the same inclusive
                        ' whole-day comparison as the PostgreSQL branch.
                        sbFilter.Append("trunc(#FIELDDATUM#) BETWEEN to_date('" + DatumStart.Value.ToString("dd.MM.yyyy") + "','dd.mm.yyyy') AND to_date('" + DatumEnde.Value.ToString("dd.MM.yyyy") + "','dd.mm.yyyy')")
                    ElseIf DatumStart.HasValue Then
                        sbFilter.Append("trunc(#FIELDDATUM#) >= to_date('" + DatumStart.Value.ToString("dd.MM.yyyy") + "','dd.mm.yyyy')")
                    ElseIf DatumEnde.HasValue Then
                        sbFilter.Append("trunc(#FIELDDATUM#) <= to_date('" + DatumEnde.Value.ToString("dd.MM.yyyy") + "','dd.mm.yyyy')")
                    End If
                Case Standard.BaseClasses.Enums.eDBMS.eSQLServer
                    'MS SQL Server
                    If DatumStart.HasValue AndAlso DatumEnde.HasValue Then
                        ' SQL Server gets ISO yyyy-MM-dd text converted with style 102, and the
                        ' column itself is converted to DATE so the end day counts in full.
                        sbFilter.Append("CONVERT(DATE, #FIELDDATUM#) BETWEEN CONVERT(DATE, '" & DatumStart.Value.ToString("yyyy-MM-dd") & "', 102) AND CONVERT(DATE, '" & DatumEnde.Value.ToString("yyyy-MM-dd") & "', 102)")
                    ElseIf DatumStart.HasValue Then
                        sbFilter.Append("#FIELDDATUM# >= CONVERT(DATE, '" & DatumStart.Value.ToString("yyyy-MM-dd") & "', 102)")
                    ElseIf DatumEnde.HasValue Then
                        sbFilter.Append("CONVERT(DATE, #FIELDDATUM#) <= CONVERT(DATE, '" & DatumEnde.Value.ToString("yyyy-MM-dd") & "', 102)")
                    End If
            End Select

            ' The placeholder is replaced only after the engine-specific text exists, so the
            ' branches above stay independent of the chosen column; an empty filter stays empty.
            sFilter = sbFilter.ToString

            Select Case FilterModus
                Case BaseClasses.clsBeobachtungenList.eFilterModus.Datum_Aenderung
                    sFilter = sFilter.Replace("#FIELDDATUM#", "tblDaten.Date_Changed")
                Case BaseClasses.clsBeobachtungenList.eFilterModus.Datum_Beobachtung
                    sFilter = sFilter.Replace("#FIELDDATUM#", "tblDaten.Datum")
                Case BaseClasses.clsBeobachtungenList.eFilterModus.Datum_Erstellung
                    sFilter = sFilter.Replace("#FIELDDATUM#", "tblDaten.Date_Create")
                Case BaseClasses.clsBeobachtungenList.eFilterModus.Datum_Insert
                    sFilter = sFilter.Replace("#FIELDDATUM#", "tblDaten.Date_Insert")
            End Select

            Return sFilter
        End Get
    End Property

    Public Sub New(Application As BaseClasses.clsApplication)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        _App = Application

        Dim sTempVal As String
        Dim dTempVal As Date

        With Page_Main
            .DescriptionText = "Geben Sie das Datenfeld und den Datumsbereich für die Filterung an." & vbCrLf &
                "Entfernen Sie eine Datumsangabe, falls Sie nicht beide Werte benötigen."
            .Text = "Nach Datumsbereich filtern"
        End With

        With cboFilterField
            .Clear()
            .AddItem(BaseClasses.clsBeobachtungenList.eFilterModus.Datum_Beobachtung, "Datum")
            .AddItem(BaseClasses.clsBeobachtungenList.eFilterModus.Datum_Erstellung, "Erstellungsdatum")
            .AddItem(BaseClasses.clsBeobachtungenList.eFilterModus.Datum_Insert, "Einfügedatum")
            .AddItem(BaseClasses.clsBeobachtungenList.eFilterModus.Datum_Aenderung, "Änderungsdatum")
        End With
        ' The mode is stored as the enum's integer in text form, matching what Finish saves; on
        ' first use Datum_Beobachtung is the default.
        cboFilterField.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "FilterModus", CStr(CInt(BaseClasses.clsBeobachtungenList.eFilterModus.Datum_Beobachtung)))

        sTempVal = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "DatumStart", "")
        ' TryParseExact rejects the empty string saved for a missing date and any unreadable value,
        ' leaving the field empty. It reads the text in the saved dd.MM.yyyy form, whatever the culture.
        If Date.TryParseExact(sTempVal, "dd.MM.yyyy", Global.System.Globalization.CultureInfo.InvariantCulture, Global.System.Globalization.DateTimeStyles.None, dTempVal) Then
            txtDatumStart.EditValue = dTempVal
        Else
            txtDatumStart.EditValue = Nothing
        End If

        sTempVal = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "DatumEnde", "")
        If Date.TryParseExact(sTempVal, "dd.MM.yyyy", Global.System.Globalization.CultureInfo.InvariantCulture, Global.System.Globalization.DateTimeStyles.None, dTempVal) Then
            txtDatumEnde.EditValue = dTempVal
        Else
            txtDatumEnde.EditValue = Nothing
        End If
    End Sub

    ''' <summary>
    ''' A bound counts only when the editor exists, has a value, and that value is not
    ''' Date.MinValue, so a cleared editor means no bound.
    ''' </summary>
    Private Shared Function HatDatum(oFeld As DevExpress.XtraEditors.DateEdit) As Boolean
        If oFeld Is Nothing Then Return False
        Return oFeld.EditValue IsNot Nothing AndAlso oFeld.DateTime <> Date.MinValue
    End Function

    ''' <summary>
    ''' Produces the registry text for a bound: dd.MM.yyyy, the layout the constructor's
    ''' TryParseExact expects, or an empty string, which the constructor reads back as no date.
    ''' </summary>
    Private Shared Function DatumAlsText(oDatum As Date?) As String
        If oDatum Is Nothing Then Return ""
        Return oDatum.Value.ToString("dd.MM.yyyy")
    End Function

#Region "Form"
    ''' <summary>
    ''' Runs the wizard as a single step with a custom finish caption, no back button and finish
    ''' enabled at once.
    ''' </summary>
    Private Sub frmAssiQueryDatumsbereich_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        WizardControl.FertigText = "&Übernehmen"
        WizardControl.ZurueckSichtbar = False
        WizardControl.FertigErlaubt = True
    End Sub

    ''' <summary>
    ''' Cancel writes nothing, so the next opening shows the values saved at the last Finish.
    ''' </summary>
    Private Sub WizardControl_Cancel(sender As Object, e As EventArgs) Handles WizardControl.Cancel
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves the current choice before closing with OK so the next dialog opens with it. FilterText
    ''' itself is not stored; it is recomputed from the controls each time it is read.
    ''' </summary>
    Private Sub WizardControl_Finish(sender As Object, e As EventArgs) Handles WizardControl.Finish
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "FilterModus", CStr(CInt(FilterModus)))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "DatumStart", DatumAlsText(DatumStart))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "DatumEnde", DatumAlsText(DatumEnde))

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

#End Region

End Class
End Namespace
