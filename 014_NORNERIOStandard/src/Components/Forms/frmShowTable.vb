Namespace Components.Forms
Public Class frmShowTable

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Dim objRessource As New NORNERIO.Standard.RessourcenFiles.clsRessourcen
        ' Runs after InitializeComponent so these icons replace the placeholder image the designer
        ' assigns to both export buttons.
        cmdExportExcel.Image = objRessource.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Excel_xlsx)
        cmdExportXML.Image = objRessource.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.XML)

    End Sub
    ''' <summary>Gibt den Status ab, ob der primäre Abbrechen-Button im Footer des Formulars angezeigt wird.</summary>
    ''' <returns>True, wenn der primäre Abbrechen-Button im Footer praesentiert wird, anderenfalls False</returns>
    Public Property CancelButtonVisible As Boolean
        Get
            ' These properties forward to the footer and keep no state of their own, so values set
            ' in the designer footer stay in effect.
            Return FormFooter.CancelButtonVisible
        End Get
        Set(value As Boolean)
            FormFooter.CancelButtonVisible = value
        End Set
    End Property

    ''' <summary>Gibt den Text des primären Abbrechen-Buttons im Footer ab oder setzt diesen.</summary>
    ''' <returns>Der aktuell eingestellte Text des Abbrechen-Buttons</returns>
    Public Property CancelButtonText As String
        Get
            Return FormFooter.CancelButtonText
        End Get
        Set(value As String)
            FormFooter.CancelButtonText = value
        End Set
    End Property

    ''' <summary>Gibt den Text des primären Ok-Buttons im Footer ab oder setzt diesen.</summary>
    ''' <returns>Der aktuell eingestellte Text des Ok-Buttons</returns>
    Public Property OKButtonText As String
        Get
            Return FormFooter.OKButtonText
        End Get
        Set(value As String)
            FormFooter.OKButtonText = value
        End Set
    End Property
    Public Property IsAllowExport() As Boolean
        Get
            ' Only the Excel button is read; the setter keeps both buttons in step, so hiding one
            ' alone would make this value misreport the XML button.
            If cmdExportExcel.Visible = True Then Return True
            Return False
        End Get
        Set(value As Boolean)
            cmdExportExcel.Visible = value
            cmdExportXML.Visible = value
        End Set
    End Property
    ''' <summary>Gibt den Textwert des Gruppen-Headers ab, oder setzt diesen Textwert.</summary>
    ''' <returns>Der aktuell eingestellte Text des Gruppen-Headers</returns>
    Public Property Heading As String
        Get
            Return KryptonHeaderGroup.ValuesPrimary.Heading
        End Get
        Set(value As String)
            KryptonHeaderGroup.ValuesPrimary.Heading = value
        End Set
    End Property

    ''' <summary>Gibt den Textwert der Beschreibung ab, oder setzt diesen Textwert.</summary>
    ''' <returns>Der aktuell eingestellte Text der Beschreibung</returns>
    Public Property Description As String
        Get
            Return KryptonHeaderGroup.ValuesSecondary.Heading
        End Get
        Set(value As String)
            KryptonHeaderGroup.ValuesSecondary.Heading = value
        End Set
    End Property

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ' The result is set before closing so a caller of ShowDialog receives OK.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        ' A caller of ShowDialog receives Cancel here.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmShowTable_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        GridGroupingEx.Dispose()
    End Sub

    Private Sub cmdExportXML_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExportXML.Click
        Me.GridGroupingEx.ExportToXML("", "", "")
    End Sub

    Private Sub cmdExportExcel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExportExcel.Click
        Dim dateiname As String
        Dim datStartDatum As Date = Now

        'schreibe die Inhalte als xlsx
        Using saveFileDialog1 As New SaveFileDialog()

        With saveFileDialog1
            .Filter = "Microsoft Excel-Dateien (*.xlsx)|*.xlsx|OpenDocument Spreadsheet (*.ods)|*.ods"
            ' FilterIndex is 1-based, so the xlsx entry is preselected.
            .FilterIndex = 1
            .DefaultExt = "*.xlsx"
            .Title = "Daten exportieren"
            .CheckPathExists = True
            .RestoreDirectory = True

            ' Any result other than OK ends the export without writing a file.
            If .ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If

            dateiname = .FileName
            ' An empty file name also ends the export.
            If dateiname = "" Then
                Exit Sub
            End If
        End With
        End Using

        ' The data is written to a sheet named "Tabelle1".
        Me.GridGroupingEx.ExportToXLSX(dateiname, "Tabelle1")

    End Sub

End Class
End Namespace
