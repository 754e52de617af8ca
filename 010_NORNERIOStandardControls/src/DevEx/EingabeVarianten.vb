Namespace DevEx

    ''' <summary>
    ''' Filterfeld für die DevEx-Formulare: dasselbe Steuerelement wie NORNERIO.Standard.Controls.FilterTextBox.
    ''' </summary>
    Public Class FilterTextBox
        Inherits NORNERIO.Standard.Controls.FilterTextBox
        Implements System.ComponentModel.ISupportInitialize

        ''' <summary>Die Beschriftung zeigt das Layout-Element; die eigene («Label1») bleibt aus.</summary>
        Public Sub New()
            IsLabelVisible = False
        End Sub

        ''' <summary>Die DevEx-Designer rahmen das Feld mit BeginInit/EndInit ein.</summary>
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        ''' <summary>Die Liste des Feldes (eine DataTable).</summary>
        Public Property DataSource As Object
            Get
                Return DataTable
            End Get
            Set(value As Object)
                DataTable = TryCast(value, DataTable)
            End Set
        End Property

        ''' <summary>Der Hinweistext im leeren Feld.</summary>
        Public Property NullText As String
            Get
                Return WatermarkText
            End Get
            Set(value As String)
                WatermarkText = value
            End Set
        End Property

        ''' <summary>Die Suche des Feldes läuft immer über den Filter der Liste; der Wert wird nur gehalten.</summary>
        Public Property SearchMode As DevExpress.XtraEditors.Controls.SearchMode
    End Class

    ''' <summary>
    ''' Einzeiliges Textfeld (Eingabe vom Typ Textbox).
    ''' </summary>
    Public Class EingabeText
        Inherits Eingabe
    End Class

    ''' <summary>
    ''' Auswahlfeld mit Liste (Eingabe vom Typ DropDown).
    ''' </summary>
    Public Class EingabeComboListBox
        Inherits Eingabe

        Public Sub New()
            MyBase.New()
            Type = eType.DropDown
        End Sub

        ''' <summary>
        ''' Freie Eingabe neben der Liste erlaubt (Typ DropDown); sonst nur Auswahl aus der Liste (DropDownList).
        ''' </summary>
        Public Property FreieEingabe As Boolean
            Get
                Return Type = eType.DropDown
            End Get
            Set(value As Boolean)
                Type = If(value, eType.DropDown, eType.DropDownList)
            End Set
        End Property

        Private _IsReadOnlyList As Boolean
        Private _TypeBeforeReadOnly As eType = eType.DropDown

        ''' <summary>
        ''' Schreibgeschützt heißt bei der Auswahlliste: kein Tippen, die Liste bleibt wählbar (DropDownList).
        ''' </summary>
        Public Shadows Property IsReadOnly As Boolean
            Get
                Return _IsReadOnlyList
            End Get
            Set(value As Boolean)
                If _IsReadOnlyList = value Then Exit Property
                _IsReadOnlyList = value
                If value Then _TypeBeforeReadOnly = Type
                Type = If(value, eType.DropDownList, _TypeBeforeReadOnly)
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Mehrzeiliges Textfeld (Eingabe vom Typ Textbox, mehrzeilig).
    ''' </summary>
    Public Class EingabeTextMemo
        Inherits Eingabe

        Public Sub New()
            MyBase.New()
            IsMultiLine = True
        End Sub
    End Class

    ''' <summary>
    ''' Textfeld mit Schaltfläche; der Klick kommt als ButtonClick.
    ''' </summary>
    Public Class EingabeTextButton
        Inherits Eingabe

        Public Sub New()
            MyBase.New()
            IsButtonVisible = True
        End Sub
    End Class

    ''' <summary>
    ''' Datei- oder Verzeichnisfeld (Eingabe vom Typ FileOpen; FileSave/FolderSelect über Type).
    ''' </summary>
    Public Class EingabeFileDialog
        Inherits Eingabe

        Public Sub New()
            MyBase.New()
            Type = eType.FileOpen
        End Sub
    End Class

    ''' <summary>
    ''' Kennwortfeld (Eingabe vom Typ Password).
    ''' </summary>
    Public Class EingabePassword
        Inherits Eingabe

        Public Sub New()
            MyBase.New()
            Type = eType.Password
        End Sub
    End Class

End Namespace
