' A modal input dialog whose single editor is picked at run time: a one-line text box, a combo
' list with or without free entry, or a resizable memo. Setting InputType, Caption or
' IsShowCaption calls RefreshDesign, which shows only the matching layout item and adjusts the
' free-entry flag, the accept button and the border. Value, DisplayText and the Shown focus all
' branch on the same input type, so callers set InputType and add list items before assigning
' Value, then show the dialog and read Value after OK. OnLoad may move a legacy header text into
' the window title and replace the header with a generic prompt.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout
Imports DevExpress.XtraLayout.Utils

Namespace DevEx
''' <summary>
''' Formular zur Eingabe eines Texts bzw. Auswahl aus einer Liste von Texten
''' </summary>
''' <remarks>
''' Die Eingabe eines Werts erfolgt ausschließlich durch die Code-Eigenschaft "Value",
''' da eine Komponente für die Eingabe nicht direkt im Designer zugewiesen wird. Dadurch
''' kann zur Laufzeit ein Eingabetyp gewählt werden:
''' - Einzeilige Eingabe (Default)
''' - Auswahl aus einer Liste
''' - Einzeilige Eingabe und mehrzeilige Eingabe
''' </remarks>
Public Class frmInput

    Public Enum eInputType
        Textbox = 1
        ComboBox = 2
        Memo = 3
        ComboBoxMitEingabe = 4
    End Enum

#Region "Eigenschaften"

    Private ReadOnly Property IstListe As Boolean
        Get
            ' Both list types share one combo control; only its FreieEingabe flag, set in
            ' RefreshDesign, tells them apart.
            Return _InputType = eInputType.ComboBox OrElse _InputType = eInputType.ComboBoxMitEingabe
        End Get
    End Property

    ''' <summary>
    ''' Text, der über dem Eingabefeld erscheint
    ''' </summary>
    ''' <returns></returns>
    Public Property Caption As String
        Get
            Return LabelControl.Text
        End Get
        Set(value As String)
            LabelControl.Text = value
            RefreshDesign()
        End Set
    End Property

    ''' <summary>
    ''' Wenn das Label über dem Eingabefeld angezeigt werden soll
    ''' </summary>
    Private _IsShowCaption As Boolean = False
    Public Property IsShowCaption As Boolean
        Get
            Return _IsShowCaption
        End Get
        Set(value As Boolean)
            _IsShowCaption = value
            RefreshDesign()
        End Set
    End Property

    ''' <summary>
    ''' Eingabetyp (bzw. festgelegte Komponente für die Eingabe)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>Table: Textbox, Combobox, Memo</remarks>
    Private _InputType As eInputType = eInputType.Textbox
    Public Property InputType As eInputType
        Get
            Return _InputType
        End Get
        Set(value As eInputType)
            _InputType = value
            RefreshDesign()
        End Set
    End Property

    ''' <summary>
    ''' Eingegebener Wert
    ''' </summary>
    ''' <value>Text oder Listenobjekt (z.B. einzelner Datensatz oder primitiver Datentyp)</value>
    ''' <returns></returns>
    ''' <remarks>
    ''' Der Code, der die Eingabe anstößt, setzt zunächst die <see cref="Value"/> des Dialogs.
    ''' Danach wird der Dialog gestartet.
    ''' Nach erfolgreichem Schließen des Dialogs wird die <see cref="Value"/>
    ''' abgefragt.
    ''' </remarks>
    Public Property Value As Object
        Get
            ' Reads whichever editor matches the current type, so changing InputType after
            ' assigning Value makes the getter read a different control than the one that received
            ' the value.
            If IstListe Then
                Return txtValueComboBox.Value
            ElseIf _InputType = eInputType.Memo Then
                Return txtValueMemo.Value
            Else
                Return txtValueText.Value
            End If
        End Get
        Set(value As Object)
            ' List types store the object unchanged, while text and memo turn Nothing into an
            ' empty string and anything else into its ToString.
            If IstListe Then
                txtValueComboBox.Value = value
            ElseIf _InputType = eInputType.Memo Then
                txtValueMemo.Value = (If(value, "")).ToString
            Else
                txtValueText.Value = (If(value, "")).ToString
            End If
        End Set
    End Property

    Public Property AllowedChars As String
        Get
            ' The getter reports only the text box; the setter applies the limit to text and memo
            ' but not to the combo.
            Return txtValueText.AllowedChars
        End Get
        Set(value As String)
            txtValueText.AllowedChars = value
            txtValueMemo.AllowedChars = value
        End Set
    End Property
    Public Property MaxLength As Integer
        Get
            ' The getter reports only the text box; the combo gets no length limit.
            Return txtValueText.MaxLength
        End Get
        Set(value As Integer)
            txtValueText.MaxLength = value
            txtValueMemo.MaxLength = value
        End Set
    End Property

    Public ReadOnly Property DisplayText As String
        Get
            If IstListe Then
                ' For list types this is the combo's shown text, which can differ from the stored
                ' item object that Value returns.
                Return txtValueComboBox.Text
            ElseIf _InputType = eInputType.Memo Then
                Return txtValueMemo.Text
            Else
                Return txtValueText.Text
            End If
        End Get
    End Property

    Public Property IsReadOnly As Boolean
        Get
            ' The setter writes all three editors, but the getter reports only the text box.
            Return txtValueText.IsReadOnly
        End Get
        Set(value As Boolean)
            txtValueText.IsReadOnly = value
            txtValueComboBox.IsReadOnly = value
            txtValueMemo.IsReadOnly = value
        End Set
    End Property

    Public Property Title As String
        Get
            Return Text
        End Get
        Set(value As String)
            Text = value
        End Set
    End Property

    Public Property HeaderText As String
        Get
            Return Header.Text
        End Get
        Set(value As String)
            Header.Text = value
        End Set
    End Property

    Public Property Feldbeschriftung As String
        Get
            Return LayoutControlItemControl.Text
        End Get
        Set(value As String)
            ' All three layout items get the same label, and a blank or whitespace-only label such
            ' as "  " also hides the label text.
            Dim s As String = If(value, "")
            For Each item In {LayoutControlItemControl, LayoutControlItemComboBox, LayoutControlItemMemo}
                item.Text = s
                item.TextVisible = (s.Trim <> "")
            Next
        End Set
    End Property

    Public Property IsHeaderVisible As Boolean
        Get
            Return Header.TextVisible
        End Get
        Set(value As Boolean)
            Header.TextVisible = value
        End Set
    End Property

#End Region

    '04.10.2017 #15430
    'Standard abbrechen
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        ' DialogResult is set before Close so that the caller sees Cancel.
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Focus goes to the editor chosen by the same branch that Value uses.
    ''' </summary>
    Private Sub frmInput_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If IstListe Then
            txtValueComboBox.Focus()
        ElseIf _InputType = eInputType.Memo Then
            txtValueMemo.Focus()
        Else
            txtValueText.Focus()
        End If
    End Sub

    Public Sub New()
        InitializeComponent()
        ' The Caption setter runs RefreshDesign, so the default Textbox layout takes effect right
        ' after construction.
        Caption = ""
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        ' Title and header are settled before the base OnLoad raises the Load event.
        TitelUndKopfFestlegen()
        MyBase.OnLoad(e)
    End Sub

    Private Sub TitelUndKopfFestlegen()
        Dim strKopfvorgabe As String = Header.Text.Trim
        ' A header of exactly "Text" counts as having no legacy caption.
        Dim strBeschriftungLegacy As String = If(strKopfvorgabe = "Text", "", strKopfvorgabe)
        ' Example: the title is "Eingabe" and the header is "Kundennummer", so the title becomes
        ' "Kundennummer". The header then equals the title, so it is replaced by a generic prompt
        ' below.
        If IstProgrammtitel(Text) AndAlso strBeschriftungLegacy <> "" Then
            Text = strBeschriftungLegacy
        End If
        If Header.TextVisible _
        AndAlso String.Equals(strBeschriftungLegacy, Text.Trim, StringComparison.OrdinalIgnoreCase) Then
            ' Read-only is tested first, so a read-only combo also gets "Text anzeigen". Memo and
            ' Textbox both fall through to "Text eingeben".
            If IsReadOnly Then
                Header.Text = "Text anzeigen"
            ElseIf _InputType = frmInput.eInputType.ComboBox Then
                Header.Text = "Eintrag auswählen"
            ElseIf _InputType = frmInput.eInputType.ComboBoxMitEingabe Then
                Header.Text = "Eintrag auswählen oder eingeben"
            Else
                Header.Text = "Text eingeben"
            End If
        End If
    End Sub

    Private Shared Function IstProgrammtitel(Titel As String) As Boolean
        ' Nothing is treated as empty, and the title is trimmed before it is compared with the
        ' fixed list of generic titles.
        Dim s As String = If(Titel, "").Trim
        Return (s = "" Or s = "Eingabe" Or s = "MultiBaseCS") _
            OrElse (s = "MultiBaseCS Service-Konfiguration")
    End Function

    Public Sub RefreshDesign()
        ' Each editor item is visible only when its type matches, and both list types show the
        ' combo item.
        LayoutControlItemLabel.Visibility = Sichtbarkeit(IsShowCaption)
        LayoutControlItemControl.Visibility = Sichtbarkeit(_InputType = eInputType.Textbox)
        LayoutControlItemComboBox.Visibility = Sichtbarkeit(IstListe)
        LayoutControlItemMemo.Visibility = Sichtbarkeit(_InputType = eInputType.Memo)
        txtValueComboBox.FreieEingabe = (_InputType = eInputType.ComboBoxMitEingabe)
        ' Memo turns off AutoAcceptButton and gets a sizable border, while every other type keeps
        ' a fixed dialog border.
        Me.AutoAcceptButton = (_InputType <> eInputType.Memo)
        If _InputType = eInputType.Memo Then
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Else
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        End If
    End Sub

    Private Shared Function Sichtbarkeit(bSichtbar As Boolean) As LayoutVisibility
        Return If(bSichtbar, LayoutVisibility.Always, LayoutVisibility.Never)
    End Function

    Public Sub AddItem(Value As Object, Text As String)
        ' Each entry pairs a stored object with its shown text. For list types, Value returns the
        ' stored object and DisplayText returns the text.
        txtValueComboBox.AddItem(Value, Text)
    End Sub

    Public Sub ClearItems()
        ' Removes all entries added through AddItem from the combo.
        txtValueComboBox.Clear()
    End Sub

End Class
End Namespace
