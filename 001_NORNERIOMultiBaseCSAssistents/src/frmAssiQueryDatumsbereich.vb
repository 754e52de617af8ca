' A one-page wizard dialog in which the user picks one of four date columns and an optional start
' date, end date or both, and gets back a SQL condition for the database engine in use. The
' constructor fills the column list and restores the last entries from the registry. Finish writes
' them back and closes with OK. FilterModus and FilterText read the controls directly. FilterText
' first builds an engine-specific condition around the #FIELDDATUM# placeholder, then swaps in the
' tblDaten column for the selected mode.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtungenList
Imports Syncfusion.Windows.Forms
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses

Public Class frmAssiQueryDatumsbereich

    ''' <summary>
    ''' The registry key is built from the class name, so renaming the class makes the dialog stop
    ''' finding its saved settings.
    ''' </summary>
    Private Const cRegistryName As String = "Assistents." & NameOf(frmAssiQueryDatumsbereich)

    ''' <summary>
    ''' Set in the constructor. FilterText reads Database.DBMS from it to choose the SQL dialect.
    ''' </summary>
    Private _App As clsApplication = Nothing

#Region " Eigenschaften "

    ''' <summary>
    ''' The combo's Value is the integer key given to AddItem in the constructor, so it converts
    ''' straight back to the enum.
    ''' </summary>
    Public ReadOnly Property FilterModus() As eFilterModus
        Get
            Return CType(CInt(cboFilterField.Value), eFilterModus)
        End Get
    End Property

    ''' <summary>
    ''' Returns an empty string when neither date field parses as a date, or when the engine is none
    ''' of the three handled ones. The Replace calls then do nothing.
    ''' </summary>
    Public ReadOnly Property FilterText() As String
        Get
            Dim txtWhere As New StringBuilder
            Dim strSql As String = ""

            ' Each branch casts or truncates the column to a plain date so the time of day is
            ' ignored. BETWEEN includes both ends, so a record on the end day still matches.
            Select Case _App.Database.DBMS
                Case eDBMS.ePostGreSQL
                    If IsDate(txtDatumStart.Value) AndAlso IsDate(txtDatumEnde.Value) Then
                        ' PostgreSQL: both dates are written as dd.MM.yyyy and parsed back with
                        ' the matching to_date mask, so the result does not depend on the server's
                        ' date settings.
                        txtWhere.Append("#FIELDDATUM#::date BETWEEN to_date('" & CDate(txtDatumStart.Value).ToString("dd.MM.yyyy") & "','dd.mm.yyyy') AND to_date('" & CDate(txtDatumEnde.Value).ToString("dd.MM.yyyy") & "','dd.mm.yyyy')")
                    ElseIf IsDate(txtDatumStart.Value) Then
                        ' Only a start date means an open-ended range upward. Only an end date,
                        ' below, gives the mirror case.
                        txtWhere.Append("#FIELDDATUM#::date >= to_date('" & CDate(txtDatumStart.Value).ToString("dd.MM.yyyy") & "','dd.mm.yyyy')")
                    ElseIf IsDate(txtDatumEnde.Value) Then
                        txtWhere.Append("#FIELDDATUM#::date <= to_date('" & CDate(txtDatumEnde.Value).ToString("dd.MM.yyyy") & "','dd.mm.yyyy')")
                    End If
                Case eDBMS.eOracle
                    If IsDate(txtDatumStart.Value) AndAlso IsDate(txtDatumEnde.Value) Then
                        ' Oracle uses trunc to drop the time part. The to_date masks match the
                        ' PostgreSQL branch.
                        txtWhere.Append("trunc(#FIELDDATUM#) BETWEEN to_date('" & CDate(txtDatumStart.Value).ToString("dd.MM.yyyy") & "','dd.mm.yyyy') AND to_date('" & CDate(txtDatumEnde.Value).ToString("dd.MM.yyyy") & "','dd.mm.yyyy')")
                    ElseIf IsDate(txtDatumStart.Value) Then
                        txtWhere.Append("trunc(#FIELDDATUM#) >= to_date('" & CDate(txtDatumStart.Value).ToString("dd.MM.yyyy") & "','dd.mm.yyyy')")
                    ElseIf IsDate(txtDatumEnde.Value) Then
                        txtWhere.Append("trunc(#FIELDDATUM#) <= to_date('" & CDate(txtDatumEnde.Value).ToString("dd.MM.yyyy") & "','dd.mm.yyyy')")
                    End If
                Case eDBMS.eSQLServer
                    If IsDate(txtDatumStart.Value) AndAlso IsDate(txtDatumEnde.Value) Then
                        ' SQL Server gets ISO yyyy-MM-dd literals. CONVERT to DATE on the column
                        ' strips the time in the same way the other engines do.
                        txtWhere.Append("CONVERT(DATE, #FIELDDATUM#) BETWEEN CONVERT(DATE, '" & CDate(txtDatumStart.Value).ToString("yyyy-MM-dd") & "', 102) AND CONVERT(DATE, '" & CDate(txtDatumEnde.Value).ToString("yyyy-MM-dd") & "', 102)")
                    ElseIf IsDate(txtDatumStart.Value) Then
                        txtWhere.Append("CONVERT(DATE, #FIELDDATUM#) >= CONVERT(DATE, '" & CDate(txtDatumStart.Value).ToString("yyyy-MM-dd") & "', 102)")
                    ElseIf IsDate(txtDatumEnde.Value) Then
                        txtWhere.Append("CONVERT(DATE, #FIELDDATUM#) <= CONVERT(DATE, '" & CDate(txtDatumEnde.Value).ToString("yyyy-MM-dd") & "', 102)")
                    End If
            End Select

            strSql = txtWhere.ToString

            ' The placeholder is replaced only after the dialect text is built, so each engine
            ' template is written once for all four columns. A mode outside these four cases
            ' leaves #FIELDDATUM# in the result unchanged.
            Select Case FilterModus
                Case eFilterModus.Datum_Aenderung
                    strSql = strSql.Replace("#FIELDDATUM#", "tblDaten.Date_Changed")
                Case eFilterModus.Datum_Beobachtung
                    strSql = strSql.Replace("#FIELDDATUM#", "tblDaten.Datum")
                Case eFilterModus.Datum_Erstellung
                    strSql = strSql.Replace("#FIELDDATUM#", "tblDaten.Date_Create")
                Case eFilterModus.Datum_Insert
                    strSql = strSql.Replace("#FIELDDATUM#", "tblDaten.Date_Insert")
            End Select

            Return strSql
        End Get
    End Property

#End Region

#Region " Ereignisse "

    Public Sub New(ByVal Application As clsApplication)
        MyBase.New()

        InitializeComponent()

        _App = Application

        With Page_Main
            .Description = "Geben Sie das Datenfeld und den Datumsbereich für die Filterung an." & vbNewLine & "Entfernen Sie eine Datumsangabe, falls Sie nicht beide Werte benötigen."
            .Title = "Nach Datumsbereich filtern"
        End With

        With cboFilterField
            .Items.Clear()
            ' Turning sorting off keeps the list in insertion order, with the observation date
            ' first.
            .IsSorted = False
            .AddItem(CInt(eFilterModus.Datum_Beobachtung), "Datum", "", Nothing)
            .AddItem(CInt(eFilterModus.Datum_Erstellung), "Erstellungsdatum", "", Nothing)
            .AddItem(CInt(eFilterModus.Datum_Insert), "Einfügedatum", "", Nothing)
            .AddItem(CInt(eFilterModus.Datum_Aenderung), "Änderungsdatum", "", Nothing)
        End With

        'Datei-Informationen aus der Registry holen ..
        cboFilterField.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "FilterModus", CStr(CInt(eFilterModus.Datum_Beobachtung)))
        ' An empty default leaves that bound unset, which FilterText treats as no limit on that
        ' side.
        txtDatumStart.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "DatumStart", "")
        txtDatumEnde.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "DatumEnde", "")

    End Sub

    ''' <summary>
    ''' The wizard has a single page, so Next and Back are hidden and Finish is usable immediately.
    ''' </summary>
    Private Sub frmAssiSaveSQL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Me.WizardControl.CancelButton.Text = "&Abbrechen"
        Me.WizardControl.FinishButton.Text = "&Übernehmen"

        Me.WizardControl.NextButton.Visible = False
        Me.WizardControl.BackButton.Visible = False
        Me.WizardControl.FinishButton.Enabled = True

    End Sub

    Private Sub WizardControlPage1_CancelClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Page_Main.CancelClick
        ' Cancel closes without saving, so the registry keeps the previous entries.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub WizardControlPage1_FinishClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Page_Main.FinishClick

        ' Settings are saved before closing. The date texts are stored exactly as entered, even
        ' when invalid. FilterText ignores such values on the next use because IsDate rejects
        ' them.
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "FilterModus", CStr(CInt(FilterModus)))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "DatumStart", txtDatumStart.Value)
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "DatumEnde", txtDatumEnde.Value)

        Me.DialogResult = DialogResult.OK

        Me.Close()

    End Sub

    Private Sub ShowDatePicker_DatumStart()
        Dim frmDP As New NORNERIO.Standard.Components.Forms.frmDatePicker

        ' The text box's Location is relative to GroupBox1, so it is converted through GroupBox1
        ' to screen coordinates. The offset moves the picker past the label and just below the
        ' input.
        Dim pt As Point = GroupBox1.PointToScreen(txtDatumStart.Location)
        pt.Offset(txtDatumStart.LabelWidth, txtDatumStart.Height)

        With frmDP
            .Location = pt
            ' The picker offers no day after today. A future date typed by hand is still accepted.
            .MaxDate = Now.Date
            .Width = 200
            ' The picker is preselected only when the field already holds a parseable date.
            If IsDate(txtDatumStart.Value) Then .Datum = CDate(txtDatumStart.Value)
            If .ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                txtDatumStart.Value = frmDP.Datum.ToString("dd.MM.yyyy")
            End If
        End With
        ' A form shown with ShowDialog is not disposed when it closes, so it is released here.
        frmDP.Dispose()

    End Sub

    ''' <summary>
    ''' Same steps as the start picker, but for the end field.
    ''' </summary>
    Private Sub ShowDatePicker_DatumEnde()
        Dim frmDP As New NORNERIO.Standard.Components.Forms.frmDatePicker

        Dim pt As Point = GroupBox1.PointToScreen(txtDatumEnde.Location)
        pt.Offset(txtDatumEnde.LabelWidth, txtDatumEnde.Height)

        With frmDP
            .Location = pt
            .MaxDate = Now.Date
            .Width = 200
            If IsDate(txtDatumEnde.Value) Then .Datum = CDate(txtDatumEnde.Value)
            If .ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                txtDatumEnde.Value = frmDP.Datum.ToString("dd.MM.yyyy")
            End If
        End With
        frmDP.Dispose()
    End Sub

    Private Sub txtDatumEnde_ButtonClick(ByVal Sender As Object) Handles txtDatumEnde.ButtonClick
        Call Me.ShowDatePicker_DatumEnde()
    End Sub

    Private Sub txtDatumStart_ButtonClick(ByVal Sender As Object) Handles txtDatumStart.ButtonClick
        Call Me.ShowDatePicker_DatumStart()
    End Sub

    ''' <summary>
    ''' When the header shows an image, the description label is narrowed by a wider margin so it
    ''' does not overlap the image. LogicalToDeviceUnits scales both margins for the display DPI.
    ''' </summary>
    Private Sub frmAssiQueryDatumsbereich_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        If PictureBox.Image Is Nothing Then
            lblDescription.Size = New Size(GradientPanel.Width - Me.LogicalToDeviceUnits(30), Me.LogicalToDeviceUnits(35))
        Else
            lblDescription.Size = New Size(GradientPanel.Width - Me.LogicalToDeviceUnits(97), Me.LogicalToDeviceUnits(35))
        End If
    End Sub

#End Region

End Class
