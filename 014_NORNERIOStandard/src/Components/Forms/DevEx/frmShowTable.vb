' Shows a grid in a dialog with a header and an OK/Cancel footer. The constructor adds three
' header buttons, and the click handler tells them apart by the same identifier constants. The
' public properties pass through to the footer, header and grid. Column widths are fitted on first
' display and again on demand. OK or Cancel sets the dialog result before closing.
Imports NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraEditors.ButtonsPanelControl

Namespace Components.Forms.DevEx
Partial Public Class frmShowTable
  Inherits Controls.DevEx.frmBase

  ''' <summary>
  ''' Identifiers given to each header button when it is created, then used to find the button again
  ''' and to dispatch its clicks.
  ''' </summary>
  Private Const cKnopfSpaltenbreiten As String = "Spaltenbreiten"
  Private Const cKnopfExcel As String = "ExportExcel"
  Private Const cKnopfXML As String = "ExportXML"

  Sub New()
    InitializeComponent()

    With New clsRessourcen
      Anlegen(Header, .GetImage(eIcons16.Table_Width), "Spaltenbreiten anpassen", cKnopfSpaltenbreiten)
      Anlegen(Header, .GetImage(eIcons16.Excel_xlsx), "Tabelle als Excel-Datei exportieren", cKnopfExcel)
      Anlegen(Header, .GetImage(eIcons16.XML), "Tabelle als XML-Datei exportieren", cKnopfXML)

    End With
  End Sub

  Public Property CancelButtonVisible As Boolean
    Get
      Return FormFooter.CancelButtonVisible
    End Get
    Set(value As Boolean)
      FormFooter.CancelButtonVisible = value
    End Set
  End Property

  Public Shadows Property CancelButtonText As String
    Get
      Return FormFooter.CancelButtonText
    End Get
    Set(value As String)
      FormFooter.CancelButtonText = value
    End Set
  End Property

  Public Shadows Property OKButtonText As String
    Get
      Return FormFooter.OKButtonText
    End Get
    Set(value As String)
      FormFooter.OKButtonText = value
    End Set
  End Property

  Public Property IsAllowExport As Boolean
    Get
      ' Reports only the Excel button's visibility; it matches the XML button as long as both are
      ' set through this property, and a missing button reads as False.
      Dim B As GroupBoxButton = Knopf(Header, cKnopfExcel)
      Return B IsNot Nothing AndAlso B.Visible
    End Get
    Set(value As Boolean)
      For Each N As String In {cKnopfExcel, cKnopfXML}
        Dim B As GroupBoxButton = Knopf(Header, N)
        If B IsNot Nothing Then B.Visible = value
      Next
    End Set
  End Property

  Public Property Heading As String
    Get
      Return Header.Text
    End Get
    Set(value As String)
      Header.Text = value
    End Set
  End Property

  Public Property Description As String
    Get
      Return GridGroupingEx.Fusszeilentext
    End Get
    Set(value As String)
      GridGroupingEx.Fusszeilentext = value
    End Set
  End Property

  Public Sub AnzahlAnzeigen(Anzahl As Integer)
    ' Writes the count into the grid footer: 1 gives "1 Element" and 0 gives "0 Elemente". N0
    ' groups digits by the current culture, so 12345 gives "12.345 Elemente" under German
    ' settings.
    If Anzahl = 1 Then    'Einzahl
      Description = "1 Element"
    Else                  'Mehrzahl
      Description = Anzahl.ToString("N0") & " Elemente"
    End If

  End Sub

  Protected Overrides Sub ApplyCancelButton()
    MyBase.ApplyCancelButton()

    ' With no cancel button assigned and the footer's cancel hidden, Escape is bound to the
    ' footer's accept button so the dialog can still be left with that key.
    If CancelButton Is Nothing AndAlso Not FormFooter.CancelButtonVisible Then CancelButton = FormFooter.AcceptButton
  End Sub

  Private Sub Header_CustomButtonClick(sender As Object, e As BaseButtonEventArgs) Handles Header.CustomButtonClick
    Select Case KennungVon(e)
      Case cKnopfSpaltenbreiten : SpaltenbreitenAnpassen()
      Case cKnopfExcel : ExportExcel()
      Case cKnopfXML : GridGroupingEx.ExportToXML("", "", "")
    End Select

  End Sub

  Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
    DialogResult = DialogResult.OK
    Close()

  End Sub

  Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
    DialogResult = DialogResult.Cancel
    Close()

  End Sub

  Private Sub frmShowTable_Shown(sender As Object, e As EventArgs) Handles Me.Shown
    ' Runs once on first display; the header button later reapplies a fit through
    ' SpaltenbreitenAnpassen with the same width argument.
    GridGroupingEx.SpaltenbreitenAutomatischAnpassen(600)
  End Sub

  Private Sub SpaltenbreitenAnpassen()
    GridGroupingEx.SetColumnWidthsResizeToFit(600, True)

  End Sub

  Private Sub frmShowTable_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
    GridGroupingEx.Dispose()

  End Sub

  Private Sub ExportExcel()
    Dim DateiName As String
    Using SaveFileDialog1 As New System.Windows.Forms.SaveFileDialog()
    With SaveFileDialog1
      .Filter = "Microsoft Excel-Dateien (*.xlsx)|*.xlsx|OpenDocument Spreadsheet (*.ods)|*.ods"
      .FilterIndex = 1
      .DefaultExt = "*.xlsx"
      .Title = "Daten exportieren"
      .CheckPathExists = True
      .RestoreDirectory = True

      ' Cancelling the dialog or an empty file name ends without exporting; the name is copied out
      ' so the dialog is disposed before the export runs.
      If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub
      DateiName = .FileName
      If DateiName = "" Then Exit Sub

    End With
    End Using

    GridGroupingEx.ExportToXLSX(DateiName, "Tabelle1")
  End Sub

End Class
End Namespace
