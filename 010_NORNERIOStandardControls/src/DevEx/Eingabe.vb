Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Mask
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.IO
Imports System.Text
Imports Microsoft.Data.SqlClient

Namespace DevEx
Public Class Eingabe
    Inherits PanelControl

#Region "Public Properties and Defines"
    ''' <summary>
    ''' Button mit Standardbild
    ''' Button mit Punkten
    ''' Button mit Auge
    ''' Button mit User-Image
    ''' </summary>
    Public Enum eButtonImage
        Standard
        Points
        Eye
        User
        Datenbank
    End Enum

    ''' <summary>
    ''' Textbox
    ''' Dropdownfeld
    ''' Liste
    ''' Dropdownliste
    ''' Datumsfeld
    ''' Datumsfeld mit Uhrzeit
    ''' Kennwort
    ''' Datei öffnen
    ''' Datei sichern
    ''' Verzeichnis auswählen
    ''' </summary>
    Public Enum eType
        Textbox = 1
        DropDown = 2
        DropDownList = 3
        DropDownListExt = 4
        Datum = 5
        DatumUhrzeit = 6
        Password = 7
        FileOpen = 8
        FileSave = 9
        FolderSelect = 10
    End Enum

    ''' <summary>
    ''' Art des Dateidialogs
    ''' </summary>
    Public Enum eDialogType
        OpenFileDialog = 1
        SaveFileDialog = 2
        FolderBrowserDialog = 3
    End Enum

    ''' <summary>
    ''' Event dann, wenn der Button im Control angeklickt wird
    ''' </summary>
    ''' <param name="Sender"></param>
    Public Event ButtonClick(Sender As Object)

    ''' <summary>
    ''' Event dann, wenn sich der Wert geaendert hat
    ''' </summary>
    ''' <param name="Sender"></param>
    Public Event ValueChanged(Sender As Object)

    ''' <summary>
    ''' Event dann, wenn die Entfernen-Schaltflaeche angeklickt wird
    ''' </summary>
    ''' <param name="Sender"></param>
    Public Event ClearClick(Sender As Object)

    ''' <summary>
    ''' Event dann, wenn ein nicht in der Liste enthaltener Eintrag ausgewählt wird
    ''' </summary>
    ''' <param name="Sender"></param>
    Public Event ItemNotInList(Sender As Object, ByRef Cancel As Boolean)

    ''' <summary>
    ''' Ruft das Dateidialogereignis auf
    ''' </summary>
    ''' <param name="Cancel"></param>
    ''' <param name="DialogType"></param>
    ''' <param name="Title"></param>
    ''' <param name="FileFilter"></param>
    ''' <param name="FilterIndex"></param>
    ''' <param name="sFileName"></param>
    ''' <param name="OverwritePromt"></param>
    Public Event FileDialog(ByRef Cancel As Boolean, ByRef DialogType As eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef sFileName As String, ByRef OverwritePromt As Boolean)

    ''' <summary>
    ''' Event, das die Änderung nach einem Datei- oder Verzeichnisdialog bestätigt
    ''' </summary>
    Public Event FileDialogFinished()

    ''' <summary>
    ''' Event, das bei Eingabe und Bestätigung eines Pfads mit einem anschließenden Dateidialog aufgerufen wird
    ''' </summary>
    ''' <param name="Cancel">Bei True wird der Wert als nicht gültig erachtet, das Eingabefeld erhält wieder den Fokus und erneute Eingaben sind möglich</param>
    ''' <remarks></remarks>
    Public Event FileValidating(sender As [Object], ByRef Cancel As Boolean)

    Public Enum eCheckListItemsMode
        CancelEvent = 1
        UseFirst = 2
        kein_Check = 3
    End Enum

    ''' <summary>
    ''' Event dann, wenn eine Taste gedrückt wird
    ''' </summary>
    ''' <param name="Sender"></param>
    ''' <param name="e"></param>
    Public Event ControlKeyDown(Sender As Object, e As KeyEventArgs)

    ''' <summary>
    ''' Event dann, wenn eine Taste gedrückt wird
    ''' </summary>
    ''' <param name="Sender"></param>
    ''' <param name="e"></param>
    Public Event ControlKeyPress(Sender As Object, e As KeyPressEventArgs)

    ''' <summary>
    ''' Event dann, wenn eine Taste losgelassen wird
    ''' </summary>
    ''' <param name="Sender"></param>
    ''' <param name="e"></param>
    Public Event ControlKeyUp(Sender As Object, e As KeyEventArgs)

    ''' <summary>
    ''' Event dann, wenn eine Maustaste gedrückt wird
    ''' </summary>
    ''' <param name="Sender"></param>
    ''' <param name="e"></param>
    Public Event ControlMouseClick(Sender As Object, e As MouseEventArgs)

    ''' <summary>
    ''' Event dann, wenn eine Maustaste doppelt gedrückt wird
    ''' </summary>
    ''' <param name="Sender"></param>
    ''' <param name="e"></param>
    Public Event ControlMouseDoubleClick(Sender As Object, e As MouseEventArgs)

    ''' <summary>
    ''' Event dann, wenn der Wert den Fokus erhält, Ergänzung zum Standardverhalten
    ''' </summary>
    ''' <param name="Sender"></param>
    Public Event GotFocusEx(Sender As Object)

#End Region

#Region "Private Properties and Defines"
    Private WithEvents _TextBox As ButtonEdit
    Private WithEvents _Memo As MemoEdit
    Private WithEvents _Date As DateEdit
    Private WithEvents _Combo As ComboBoxEdit
    Private WithEvents _Button As SimpleButton
    Private _AllowedChars As String = ""
    Private _IsCheckForNumericFormat As Boolean = False
    Private _IsButtonVisible As Boolean = True
    Private _IsClearButtonVisible As Boolean = False
    Private _ClearValue As String = ""
    Private _ClearButtonToolTip As String = "Leeren"
    Private _IsButtonEnabled As Boolean = True
    Private _IsMultiLine As Boolean = False
    Private _IsReadOnly As Boolean = False
    Private _IsSorted As Boolean = True
    Private _IsLoading As Boolean = True
    Private _IsRefreshDesign As Boolean = False
    Private _IsButtonMouseOver As Boolean = False
    Private _CheckListItemsMode As eCheckListItemsMode = eCheckListItemsMode.CancelEvent
    Private _ButtonTabStop As Boolean = False
    Private _SelectOnFocus As Boolean = True
    Private _DatumMinimum As Date? = Nothing
    Private _DatumMaximum As Date? = Nothing
    Private _HasFocus As Boolean = False
    Private _IsDisableEvents As Boolean = False
    Private _IsUseAdjustWidthComboBox As Boolean = True
    Private _AccessibleName As String = ""
    Private _AccessibleRole As AccessibleRole? = Nothing
    Private _DisplayMember As String = ""
    Private _ValueMember As String = ""
    Private _Value As String = ""
    Private _LastValue As String = ""
    Private _DisplayText As String = ""
    Private _Einheit As String = ""
    Private _FeldHatFokus As Boolean = False
    Private _IsAnzeigeSchreiben As Boolean = False
    Private _FileDialog_FileFilter As String = "Alle Dateien|*.*"
    Private _FileDialog_FilterIndex As Integer = 1
    Private _FileDialog_ShowNewFolderButton As Boolean = True
    Private _FileDialog_FolderBrowserDescription As String = "Bitte wählen Sie ein Verzeichnis aus."
    Private _Datasource As Object = Nothing
    Private _Connection As Object = Nothing
    Private _SelectSQL As String = ""
    Private _Type As eType = eType.Textbox
    Private _RahmenSichtbar As Boolean = True
    Private _TextBorderColor As Color? = Nothing
    Private _IsCheckForDistinctValues As Boolean = True
    Private _IsCheckForListItems As Boolean = False
    Private _ValueBack As String = ""
    Private _ButtonToolTip As String = ""
    Private _ButtonImage As eButtonImage = eButtonImage.Standard
    Private _ButtonImageUser As Image = Nothing
    Private _EingabeToolTip As String = ""
    Private _AutoCompleteMode As AutoCompleteMode = AutoCompleteMode.None
    Private _DropDownWidth As Integer = 80
    Private _ContextMenuDev As DXPopupMenu = Nothing
    Private _Items As New List(Of ListItem)
#End Region

#Region "Constructor"

    ''' <summary>
    ''' Erstellt ein neues Eingabe-Control
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        InitializeComponents()

        ' _IsLoading is True while the editors are built, so RefreshDesign and OnResize do nothing
        ' until this point. The first layout happens here.
        _IsLoading = False
        RefreshDesign()
    End Sub

    Private Sub InitializeComponents()

        BorderStyle = BorderStyles.NoBorder
        LookAndFeel.UseDefaultLookAndFeel = True

        _TextBox = New ButtonEdit With {
            .AccessibleRole = Windows.Forms.AccessibleRole.Text
        }

        _TextBox.Properties.Buttons(0).Kind = ButtonPredefines.Ellipsis
        _TextBox.Properties.Buttons(0).Visible = False

        _TextBox.Properties.Buttons.Add(New EditorButton(ButtonPredefines.Delete))
        _TextBox.Properties.Buttons(1).Visible = False

        _TextBox.Properties.NullValuePromptShowForEmptyValue = True
        _TextBox.Properties.ShowNullValuePromptWhenFocused = True

        _Memo = New MemoEdit With {
            .AccessibleRole = Windows.Forms.AccessibleRole.Text
        }

        _Date = New DateEdit With {
            .AccessibleRole = Windows.Forms.AccessibleRole.Text
        }

        _Date.Properties.Buttons.Add(New EditorButton(ButtonPredefines.Ellipsis))
        _Date.Properties.Buttons(1).Visible = False

        _Date.Properties.Buttons.Add(New EditorButton(ButtonPredefines.Delete))
        _Date.Properties.Buttons(2).Visible = False

        _Combo = New ComboBoxEdit With {
            .AccessibleRole = Windows.Forms.AccessibleRole.ComboBox
        }

        _Combo.Properties.Buttons.Add(New EditorButton(ButtonPredefines.Ellipsis))
        _Combo.Properties.Buttons(1).Visible = False

        _Combo.Properties.Buttons.Add(New EditorButton(ButtonPredefines.Delete))
        _Combo.Properties.Buttons(2).Visible = False

        _Button = New SimpleButton()
        _Button.Text = "..."
        _Button.AccessibleRole = Windows.Forms.AccessibleRole.PushButton

        Controls.Add(_TextBox)
        Controls.Add(_Memo)
        Controls.Add(_Date)
        Controls.Add(_Combo)
        Controls.Add(_Button)

    End Sub
#End Region

#Region "Internal and External Properties"

    ''' <summary>
    ''' Erweiterte Tags
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property TagExt As Object = Nothing

    ''' <summary>
    ''' Gibt zurück, ob ein Kombifeld aufgeklappt ist oder nicht
    ''' </summary>
    ''' <value>Nur lesend</value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property IsDroppedDown As Boolean
        Get
            Select Case Type
                Case eType.DropDown, eType.DropDownList, eType.DropDownListExt
                    Return _Combo.IsPopupOpen
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Zeigt bei Dateien oder Verzeichnisdialogen die Schaltflaeche zum Anlegen neuer Ordner an
    ''' </summary>
    Public Property FileDialog_ShowNewFolderButton As Boolean
        Get
            Return _FileDialog_ShowNewFolderButton
        End Get
        Set(ByVal value As Boolean)
            _FileDialog_ShowNewFolderButton = value
        End Set
    End Property

    ''' <summary>
    ''' Beschreibungstext im Ordner-Auswahl-Dialog
    ''' </summary>
    Public Property FileDialog_FolderBrowserDescription As String
        Get
            Return _FileDialog_FolderBrowserDescription
        End Get
        Set(ByVal value As String)
            _FileDialog_FolderBrowserDescription = value
        End Set
    End Property

    ''' <summary>
    ''' Ruft einen Eigenschaftswert fuer den Datei(en)-Dialog ab oder legt diesen fest.
    ''' </summary>
    ''' <value>Den Dateifilter.</value>
    ''' <returns>Einen Dateifilter.</returns>
    Public Property FileDialog_FileFilter As String
        Get
            Return _FileDialog_FileFilter
        End Get
        Set(ByVal value As String)
            _FileDialog_FileFilter = value
        End Set
    End Property

    ''' <summary>
    ''' Legt den Standard-Index des Dateifilters fest
    ''' </summary>
    ''' <value>Den Standard-Index des Dateifilters</value>
    ''' <returns></returns>
    Public Property FileDialog_FilterIndex As Integer
        Get
            Return _FileDialog_FilterIndex
        End Get
        Set(ByVal value As Integer)
            _FileDialog_FilterIndex = value
        End Set
    End Property

    ''' <summary>
    ''' Ruft einen Eigenschaftswert ab, der angibt, ob die Breite der Combobox automatisch angepasst wird. 
    ''' Sie legt auch fest, ob die Breite der Combobox automatisch angepasst wird.
    ''' </summary>
    ''' <value>True, wenn Breite der Combobox automatisch angepasst wird, andernfalls False.</value>
    ''' <returns>True, wenn Breite der Combobox automatisch angepasst wird, andernfalls False.</returns>
    Public Property IsUseAdjustWidthComboBox As Boolean
        Get
            Return _IsUseAdjustWidthComboBox
        End Get
        Set(ByVal value As Boolean)
            _IsUseAdjustWidthComboBox = value
        End Set
    End Property

    ''' <summary>
    ''' Ruft einen Wert ab, der angibt, ob die Zeichen eines Textfelds in Groß- oder Kleinbuchstaben geschrieben werden. 
    ''' Sie legt auch fest, ob die eingegebenen Zeichen in Großbuchstaben oder Kleinbuchstaben umgewandelt werden.
    ''' </summary>
    ''' <value>Einer der System.Windows.Forms.CharacterCasing-Werte.</value>
    ''' <returns>Einer der System.Windows.Forms.CharacterCasing-Werte. Der Standardwert lautet Normal.</returns>
    Public Property CharacterCasing As CharacterCasing
        Get
            Return _TextBox.Properties.CharacterCasing
        End Get
        Set(ByVal value As CharacterCasing)
            _TextBox.Properties.CharacterCasing = value
            _Memo.Properties.CharacterCasing = value
        End Set
    End Property

    ''' <summary>
    ''' Ruft einen Wert ab, der angibt, ob Ereignisse deaktiviert sind, oder legt ihn fest.
    ''' </summary>
    ''' <value>True, wenn Ereignisse deaktiviert sind, andernfalls False.</value>
    ''' <returns>True, wenn Ereignisse deaktiviert sind, andernfalls False.</returns>
    Public Property IsDisableEvents As Boolean
        Get
            Return _IsDisableEvents
        End Get
        Set(ByVal value As Boolean)
            ' FileValidating and FileDialogFinished are raised regardless of this flag.
            _IsDisableEvents = value
        End Set
    End Property

    ''' <summary>
    ''' Ruft ein DXPopupMenu ab oder legt es fest, das als Kontextmenü angezeigt wird.
    ''' </summary>
    ''' <value>Ein DXPopupMenu, das als Kontextmenü angezeigt wird.</value>
    ''' <returns>Ein DXPopupMenu, das als Kontextmenü angezeigt wird.</returns>
    Public Property ContextMenuDev As DXPopupMenu
        Get
            Return _ContextMenuDev
        End Get
        Set(ByVal value As DXPopupMenu)
            _ContextMenuDev = value
        End Set
    End Property

    ''' <summary>
    ''' Ruft einen Wert ab, der angibt, welche Bildlaufleisten dem mehrzeiligen Editor zugewiesen sind, oder legt ihn fest.
    ''' </summary>
    ''' <value>Einer der ScrollBars-Werte.</value>
    ''' <returns>Einer der ScrollBars-Werte.</returns>
    Public Property Scrollbars As ScrollBars
        Get
            Return _Memo.Properties.ScrollBars
        End Get
        Set(ByVal value As ScrollBars)
            _Memo.Properties.ScrollBars = value
        End Set
    End Property

    ''' <summary>
    ''' Liefert die Anzahl der vorhandenen Einträge im Combo-Feld.
    ''' Bei Textfeldern und Datumsfeldern wird immer 0 zurückgegeben.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property CountItems As Integer
        Get
            Select Case _Type
                Case eType.Textbox, eType.Datum, eType.DatumUhrzeit, eType.Password, eType.FileOpen, eType.FileSave, eType.FolderSelect
                    Return 0
            End Select

            ' Also counts entries added by typing into a DropDown.
            Return _Items.Count
        End Get
    End Property

    ''' <summary>
    ''' Ruft einen Wert ab, der angibt, welche Farbe der Rahmen eines Bedienelements anzeigt, oder legt ihn fest.
    ''' </summary>
    ''' <value>Nothing für die Standardfarbe, andernfalls die Rahmenfarbe.</value>
    ''' <returns>Nothing für die Standardfarbe, andernfalls die Rahmenfarbe.</returns>
    Public Property TextBorderColor As Color?
        Get
            Return _TextBorderColor
        End Get
        Set(value As Color?)
            If value.HasValue Then
                If _TextBorderColor.HasValue Then
                    ' Compares by ARGB only, so a named color and an unnamed one with the same
                    ' channels count as equal and are not applied again.
                    If _TextBorderColor.Value.ToArgb() = value.Value.ToArgb() Then
                        Return                               ' nicht erneut einstellen
                    End If
                End If
            Else
                If Not _TextBorderColor.HasValue Then
                    Return                               ' nicht erneut einstellen
                End If
            End If
            _TextBorderColor = value
            SetBorderColor()
        End Set
    End Property

    ''' <summary>
    ''' Liefert den letzten Wert
    ''' </summary>
    ''' <value>Nur lesend.</value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property LastValue As String
        Get
            Return _LastValue
        End Get
    End Property

    ''' <summary>
    ''' Legt fest, ob der Button aktiviert ist oder nicht
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IsButtonEnabled As Boolean
        Get
            Return _IsButtonEnabled
        End Get
        Set(value As Boolean)
            If _IsButtonEnabled = value Then
                Exit Property
            End If

            _IsButtonEnabled = value
            _Button.Enabled = _IsButtonEnabled
            KnopfImFeldEinrichten()
        End Set
    End Property

    ''' <summary>
    ''' Legt fest, ob der Feldinhalt geändert werden kann oder nicht
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IsReadOnly As Boolean
        Get
            Return _IsReadOnly
        End Get
        Set(value As Boolean)
            If _IsReadOnly = value Then
                Exit Property
            End If

            _IsReadOnly = value
            RefreshDesign()
        End Set
    End Property

    ''' <summary>
    ''' Liefert die tatsächlich verwendete Art des Bildes im Button
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private ReadOnly Property ButtonImageInt As eButtonImage
        Get
            ' A user image without a picture falls back to the standard button.
            If ButtonImage = eButtonImage.User AndAlso ButtonImageUser Is Nothing Then
                Return eButtonImage.Standard
            End If

            Return ButtonImage
        End Get
    End Property

    ''' <summary>
    ''' Legt die Art des Bildes im Button fest
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ButtonImage As eButtonImage
        Get
            Return _ButtonImage
        End Get
        Set(value As eButtonImage)
            If _ButtonImage = value Then
                Exit Property
            End If

            _ButtonImage = value
            RefreshDesign()
        End Set
    End Property

    ''' <summary>
    ''' Legt das Image fuer den Userbutton fest
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)>
    Public Property ButtonImageUser As Image
        Get
            Return _ButtonImageUser
        End Get
        Set(value As Image)
            _ButtonImageUser = value
            RefreshDesign()
        End Set
    End Property

    ''' <summary>
    ''' Legt die Breite der Dialogbox fest
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property DropDownWidth As Integer
        Get
            Return _DropDownWidth
        End Get
        Set(ByVal Value As Integer)
            _DropDownWidth = Value
            ' Assigning any width makes the popup resizable.
            _Combo.Properties.PopupSizeable = True
        End Set
    End Property

    ''' <summary>
    ''' Legt die Verbindung fest, anhand dieser die Datenquelle gefüllt wird
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property OLEDBConnection As Object
        Get
            Return _Connection
        End Get
        Set(ByVal value As Object)
            _Connection = value
        End Set
    End Property

    ''' <summary>
    ''' Gibt die Elemente fuer den Combobox-Inhalt zurueck
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Items As List(Of ListItem)
        Get
            ' Returns a copy. Changing it does not change the list, so use AddItem or
            ' SetDataSource instead.
            Return New List(Of ListItem)(_Items)
        End Get
    End Property

    ''' <summary>
    ''' Legt die SQL-Abfrage fest, die auf die Datenquelle angewendet wird
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SelectSQL As String
        Get
            Return _SelectSQL
        End Get
        Set(ByVal value As String)
            _SelectSQL = value
            _Datasource = Nothing
            ' This clears the list. The query itself runs later, when RefreshDesign calls
            ' FillDatasource, and only if a connection is set.
            FillData()
        End Set
    End Property

    ''' <summary>
    ''' Legt den ToolTip fuer den Ellipsis-Button fest
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ButtonToolTip As String
        Get
            ' The password tooltip is fixed, and a set value is ignored for that type. File and
            ' folder types fall back to a default text only while no tooltip is set.
            Select Case Type
                Case eType.Password
                    Return "Kennwort anzeigen"
                Case eType.FileSave
                    If _ButtonToolTip.Trim() = "" Then
                        Return "Dateidialog öffnen"
                    End If
                Case eType.FileOpen
                    If _ButtonToolTip.Trim() = "" Then
                        Return "Dateidialog öffnen"
                    End If
                Case eType.FolderSelect
                    If _ButtonToolTip.Trim() = "" Then
                        Return "Verzeichnisdialog öffnen"
                    End If
            End Select
            Return _ButtonToolTip
        End Get
        Set(ByVal value As String)
            ' A new tooltip that differs only in case or surrounding spaces is ignored.
            If _ButtonToolTip.Trim().ToLower() = value.Trim().ToLower() Then
                Exit Property
            End If

            _ButtonToolTip = value
            RefreshDesign()
        End Set
    End Property

    ''' <summary>
    ''' Legt den Tooltip fuer das Eingabefeld fest
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property EingabeToolTip As String
        Get
            Return _EingabeToolTip
        End Get
        Set(ByVal value As String)
            If _EingabeToolTip.Trim().ToLower() = value.Trim().ToLower() Then
                Exit Property
            End If

            _EingabeToolTip = value
            _Combo.ToolTip = _EingabeToolTip
            _TextBox.ToolTip = _EingabeToolTip
            _Memo.ToolTip = _EingabeToolTip
            _Date.ToolTip = _EingabeToolTip
        End Set
    End Property

    ''' <summary>
    ''' Legt fest, wie mit nicht gefundenen Einträgen verfahren wird
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property CheckListItemsMode As eCheckListItemsMode
        Get
            Return _CheckListItemsMode
        End Get
        Set(value As eCheckListItemsMode)
            _CheckListItemsMode = value
        End Set
    End Property

    ''' <summary>
    ''' Legt die erlaubten Zeichen abhängig vom angegebenen Feldtyp fest
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AllowedChars As String
        Get
            ' Date types always report a fixed character set.
            Select Case _Type
                Case eType.Datum
                    Return "0123456789."
                Case eType.DatumUhrzeit
                    Return "0123456789.: "
            End Select

            Return _AllowedChars
        End Get
        Set(ByVal value As String)
            Select Case _Type
                Case eType.Datum, eType.DatumUhrzeit
                    ' Bei Datumsfeldern sind die erlaubten Zeichen fest vorgegeben
                Case Else
                    ' A value assigned while the type is a date type is dropped. It is not kept
                    ' for a later change of type.
                    _AllowedChars = value
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Legt fest, ob bei der Eingabe auf Ganz- und Dezimalzahlen geprüft wird
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IsCheckForNumericFormat As Boolean
        Get
            Return _IsCheckForNumericFormat
        End Get
        Set(value As Boolean)
            _IsCheckForNumericFormat = value
        End Set
    End Property

    ''' <summary>
    ''' Legt fest, ob bei der Eingabe auf bestehende Felder in der Liste geprüft wird.
    ''' Ist für Dropdownfelder vorgesehen, bei Datums- und Textfeldern kann kein Item hinzugefügt werden.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IsCheckForDistinctValues As Boolean
        Get
            Return _IsCheckForDistinctValues
        End Get
        Set(value As Boolean)
            _IsCheckForDistinctValues = value
        End Set
    End Property

    ''' <summary>
    ''' Legt fest, ob Zeilenumbrüche als Mehrzeilig dargestellt werden sollen
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IsMultiLine As Boolean
        Get
            Select Case Type
                Case eType.Datum, eType.DatumUhrzeit, eType.Password, eType.FileOpen, eType.FileSave, eType.FolderSelect
                    Return False
            End Select

            Return _IsMultiLine
        End Get
        Set(ByVal value As Boolean)
            ' Date, password and file types ignore the setter. A value stored earlier comes back
            ' if the type is later switched to a text type.
            Select Case Type
                Case eType.Datum, eType.DatumUhrzeit, eType.Password, eType.FileOpen, eType.FileSave, eType.FolderSelect
                    Exit Property
            End Select

            If _IsMultiLine = value Then
                Exit Property
            End If

            _IsMultiLine = value
            RefreshDesign()
        End Set
    End Property

    ''' <summary>
    ''' Legt fest, ob bei Dropdownfeldern geprüft wird, ob der eingegebene Text in der Liste enthalten ist
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IsCheckForListItems As Boolean
        Get
            Return _IsCheckForListItems
        End Get
        Set(value As Boolean)
            _IsCheckForListItems = value
        End Set
    End Property

    ''' <summary>
    ''' Legt fest, ob der Text im Feld ausgewählt werden soll, wenn das Feld den Fokus erhält
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SelectOnFocus As Boolean
        Get
            Return _SelectOnFocus
        End Get
        Set(value As Boolean)
            _SelectOnFocus = value
        End Set
    End Property

    ''' <summary>
    ''' Ruft einen Wert ab, der angibt, ob das Steuerelement einen eigenen Rahmen zeichnet, oder legt ihn fest.
    ''' </summary>
    ''' <value>true, dann wird der Rahmen gezeichnet, andernfalls false.</value>
    ''' <returns>true, dann wird gerade der Rahmen gezeichnet, andernfalls false.</returns>
    <DefaultValue(True)>
    <Category("Darstellung")>
    <Description("Ob der Editor einen eigenen Rahmen zeichnet.")>
    Public Property RahmenSichtbar As Boolean
        Get
            Return _RahmenSichtbar
        End Get
        Set
            If _RahmenSichtbar = Value Then
                Exit Property
            End If
            _RahmenSichtbar = Value

            Dim Border As BorderStyles = CInt(IIf(_RahmenSichtbar, BorderStyles.Default, BorderStyles.NoBorder))

            _TextBox.Properties.BorderStyle = Border
            _Memo.Properties.BorderStyle = Border
            _Date.Properties.BorderStyle = Border
            _Combo.Properties.BorderStyle = Border
        End Set
    End Property

    ''' <summary>
    ''' Legt die Länge des Textfeldes fest
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property MaxLength As Integer
        Get
            Select Case _Type
                Case eType.DropDown
                    Return _Combo.Properties.MaxLength
                Case eType.DropDownList
                    Return 0
                Case eType.Textbox, eType.Password
                    Return _TextBox.Properties.MaxLength
                Case eType.FileOpen, eType.FileSave, eType.FolderSelect
                    Return 255
                Case eType.Datum, eType.DatumUhrzeit
                    Return _Date.Properties.MaxLength
            End Select

            Return 0
        End Get
        Set(ByVal value As Integer)
            ' Only text and list types take a length. Date and file types ignore the setter, and
            ' file types always report 255.
            Select Case _Type
                Case eType.Textbox, eType.DropDown, eType.DropDownList, eType.DropDownListExt, eType.Password
                    _TextBox.Properties.MaxLength = value
                    _Memo.Properties.MaxLength = value
                    _Combo.Properties.MaxLength = value
                Case Else
                    Exit Property
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Legt das minimale Datum im Datumseditor fest
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property DatumMinimum As Date?
        Get
            Return _DatumMinimum
        End Get
        Set(ByVal value As Date?)
            _DatumMinimum = value
            DatumsgrenzenSetzen()
        End Set
    End Property

    ''' <summary>
    ''' Legt das maximale Datum im Datumseditor fest
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property DatumMaximum As Date?
        Get
            Return _DatumMaximum
        End Get
        Set(ByVal value As Date?)
            _DatumMaximum = value
            DatumsgrenzenSetzen()
        End Set
    End Property

    ''' <summary>
    ''' Legt die horizontale Ausrichtung des Textes fest
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property TextAlign As HorizontalAlignment
        Get
            Select Case _Type
                Case eType.DropDown, eType.DropDownList
                    'Text muss immer links ausgerichtet sein
                    Return HorizontalAlignment.Left

                Case eType.Textbox, eType.Password, eType.FileOpen, eType.FileSave, eType.FolderSelect
                    Return HAlignmentToWinForms(_TextBox.Properties.Appearance.TextOptions.HAlignment)

                Case eType.Datum, eType.DatumUhrzeit
                    Return HAlignmentToWinForms(_Date.Properties.Appearance.TextOptions.HAlignment)
            End Select

            ' Nothing converts to 0, which is HorizontalAlignment.Left.
            Return Nothing
        End Get
        Set(ByVal value As HorizontalAlignment)
            Select Case _Type
                Case eType.Textbox, eType.Password, eType.FileOpen, eType.FileSave, eType.FolderSelect
                    _TextBox.Properties.Appearance.TextOptions.HAlignment = WinFormsToHAlignment(value)
                    _Memo.Properties.Appearance.TextOptions.HAlignment = WinFormsToHAlignment(value)
                Case eType.Datum, eType.DatumUhrzeit
                    _Date.Properties.Appearance.TextOptions.HAlignment = WinFormsToHAlignment(value)
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Autovervollständigungsmodus
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AutoCompleteMode As AutoCompleteMode
        Get
            Select Case _Type
                Case eType.DropDown, eType.DropDownList
                    Return _AutoCompleteMode
            End Select

            Return AutoCompleteMode.None
        End Get
        Set(ByVal value As AutoCompleteMode)
            ' For any type other than DropDown and DropDownList the mode is reset to None, so Type
            ' must be set first.
            Select Case _Type
                Case eType.DropDown, eType.DropDownList
                    _AutoCompleteMode = value
                Case Else
                    _AutoCompleteMode = AutoCompleteMode.None
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Legt fest, ob der Button als Tabstop aktiviert ist
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ButtonTabStop As Boolean
        Get
            Return _ButtonTabStop
        End Get
        Set(value As Boolean)
            If _ButtonTabStop = value Then
                Exit Property
            End If

            _ButtonTabStop = value
            RefreshDesign()
        End Set
    End Property

    Private _IsButtonVisibleGesetzt As Boolean = False

    ''' <summary>
    ''' Legt fest, ob der Button angezeigt wird
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IsButtonVisible As Boolean
        Get
            Select Case _Type
                ' These types always show their button: the password reveal, or the file and
                ' folder dialogs. IsButtonVisible cannot hide it for them.
                Case eType.Password, eType.FileOpen, eType.FileSave, eType.FolderSelect
                    Return True
            End Select

            If _IsButtonVisibleGesetzt Then
                Return _IsButtonVisible
            End If

            ' ButtonClickEvent is the delegate field that Visual Basic generates for the
            ' ButtonClick event. Until the property is assigned, the button shows only while a
            ' handler is attached.
            Return ButtonClickEvent IsNot Nothing
        End Get
        Set(value As Boolean)
            ' The flag is set even when the value does not change. After the first assignment the
            ' handler-based default no longer applies.
            _IsButtonVisibleGesetzt = True
            If _IsButtonVisible = value Then
                Exit Property
            End If

            _IsButtonVisible = value
            RefreshDesign()
        End Set
    End Property

    ''' <summary>
    ''' Legt fest, ob die Schaltfläche zum Leeren des Feldes als Bildchen im Editor dargestellt werden soll
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DefaultValue(False)>
    Public Property IsClearButtonVisible As Boolean
        Get
            Return _IsClearButtonVisible
        End Get
        Set(value As Boolean)
            If _IsClearButtonVisible = value Then
                Exit Property
            End If

            _IsClearButtonVisible = value
            LoeschknopfEinrichten()
        End Set
    End Property

    ''' <summary>
    ''' Legt fest, welcher Wert beim Löschen gesetzt wird
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DefaultValue("")>
    Public Property ClearValue As String
        Get
            Return _ClearValue
        End Get
        Set(value As String)
            If value Is Nothing Then
                value = ""
            End If

            If _ClearValue = value Then
                Exit Property
            End If

            _ClearValue = value
            LoeschknopfEinrichten()
        End Set
    End Property

    ''' <summary>
    ''' Legt den Tooltip der Schaltfläche zum Entfernen fest
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DefaultValue("Leeren")>
    Public Property ClearButtonToolTip As String
        Get
            Return _ClearButtonToolTip
        End Get
        Set(value As String)
            If value Is Nothing Then
                value = ""
            End If

            If _ClearButtonToolTip = value Then
                Exit Property
            End If

            _ClearButtonToolTip = value
            LoeschknopfEinrichten()
        End Set
    End Property

    Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
        MyBase.OnHandleCreated(e)

        ' Repeats the layout once the window handle exists, so that sizes are computed for the
        ' real control.
        RefreshDesign()
    End Sub

    ''' <summary>
    ''' Legt fest, ob die Einträge sortiert sind oder nicht
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IsSorted As Boolean
        Get
            Return _IsSorted
        End Get
        Set(value As Boolean)
            If _IsSorted = value Then
                Exit Property
            End If

            _IsSorted = value
            RefreshDesign()
        End Set
    End Property

    ''' <summary>
    ''' Legt die Spalte fest, die als Darstellungsspalte herangezogen wird
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property DisplayMember As String
        Get
            Return _DisplayMember
        End Get
        Set(ByVal value As String)
            _DisplayMember = value
        End Set
    End Property

    ''' <summary>
    ''' Legt die Spalte fest, die als Wert herangezogen wird
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ValueMember As String
        Get
            Return _ValueMember
        End Get
        Set(ByVal value As String)
            _ValueMember = value
        End Set
    End Property

    ''' <summary>
    ''' Einheit des Werts. Im Feld steht der Wert gefolgt von der Einheit.
    ''' Beim Bearbeiten erscheint wieder nur der Wert.
    ''' </summary>
    <DefaultValue("")>
    <Category("Darstellung")>
    <Description("Einheit des Werts; steht im Feld hinter dem Wert und faellt beim Bearbeiten weg.")>
    Public Property Einheit As String
        Get
            Return _Einheit
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then
                value = ""
            End If
            ' The unit is trimmed, so surrounding spaces never widen the gap added in AnzeigeText.
            value = value.Trim()
            If _Einheit = value Then
                Exit Property
            End If
            _Einheit = value
            RefreshDesign()
        End Set
    End Property

    ''' <summary>
    ''' Legt den Feldnamen für Barrieren-Software fest
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shadows Property AccessibleName As String
        Get
            Return _AccessibleName
        End Get
        Set(value As String)
            _AccessibleName = value.Trim()
            ' The name is passed on to every inner editor, because the editor that has the focus
            ' is the one a screen reader reads.
            For Each Ctrl In InnereEditoren()
                Ctrl.AccessibleName = _AccessibleName
            Next
        End Set
    End Property

    ''' <summary>
    ''' Legt die Feldbeschreibung für Barrieren-Software fest
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shadows Property AccessibleDescription As String
        Get
            Return MyBase.AccessibleDescription
        End Get
        Set(value As String)
            MyBase.AccessibleDescription = value
            For Each Ctrl In InnereEditoren()
                Ctrl.AccessibleDescription = value
            Next
        End Set
    End Property

    Private Function InnereEditoren() As IEnumerable(Of Control)
        Dim Liste As New List(Of Control)
        If _TextBox IsNot Nothing Then Liste.Add(_TextBox)
        If _Memo IsNot Nothing Then Liste.Add(_Memo)
        If _Date IsNot Nothing Then Liste.Add(_Date)
        If _Combo IsNot Nothing Then Liste.Add(_Combo)
        Return Liste
    End Function

    ''' <summary>
    ''' Legt die Barrieren-Rolle fest
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shadows Property AccessibleRole As AccessibleRole
        Get
            ' An assigned role overrides the default. The default is DropList for list types and
            ' Text otherwise, and it is not passed on to the inner editors.
            If _AccessibleRole.HasValue Then
                Return _AccessibleRole.Value
            End If

            Select Case Type
                Case eType.DropDown, eType.DropDownList, eType.DropDownListExt
                    Return Windows.Forms.AccessibleRole.DropList
            End Select

            Return Windows.Forms.AccessibleRole.Text
        End Get
        Set(value As AccessibleRole)
            _AccessibleRole = value
        End Set
    End Property

    ''' <summary>
    ''' Gibt die Datenquelle zurück
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Datasource As Object
        Get
            Return _Datasource
        End Get
    End Property

    ''' <summary>
    ''' Legt den Feldtyp fest
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Type As eType
        Get
            Return _Type
        End Get
        Set(Value As eType)
            If _Type = Value Then
                Exit Property
            End If

            _Type = Value
            RefreshDesign()
        End Set
    End Property

    ''' <summary>
    ''' Legt den Text im Feld explizit fest
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property DisplayText As String
        Get
            Return _DisplayText
        End Get
        Set(value As String)
            ' A change of case alone is ignored. The stored text is trimmed.
            If _DisplayText.Trim().ToLower() = value.Trim().ToLower() Then
                Exit Property
            End If

            _DisplayText = value.Trim()
            RefreshDesign()
        End Set
    End Property

    ''' <summary>
    ''' Liefert den sichtbaren Anzeigetext im Editor.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property DisplayTextInt As String
        Get
            Select Case _Type
                Case eType.Textbox, eType.Password, eType.FileOpen, eType.FileSave, eType.FolderSelect
                    Return ActiveTextControlText()
                Case eType.DropDown, eType.DropDownList, eType.DropDownListExt
                    If _IsReadOnly Then
                        Return _TextBox.Text
                    End If
                    Return _Combo.Text
                Case eType.Datum, eType.DatumUhrzeit
                    Return _Date.Text
            End Select

            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Legt den Wert des Feldes fest
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Value As String
        Get
            Return _Value
        End Get
        Set(Value As String)
            If Value Is Nothing Then
                Value = ""
            End If

            If _Value.Trim() = Value.Trim() Then
                Exit Property
            End If

            Select Case Type
                Case eType.DropDownList, eType.DropDownListExt
                    ' Only DropDownList and DropDownListExt enforce list membership. An unknown
                    ' value is replaced by the first entry in combo order, which is sorted when
                    ' IsSorted is on. If the combo is empty, the assignment is ignored and the old
                    ' value stays.
                    If Not ValueExists(Value) Then
                        Dim FirstValue As String = ErsterEintrag()
                        If FirstValue Is Nothing Then
                            Exit Property
                        End If

                        Value = FirstValue

                        ' Substituting the first entry can give back the current value. In that
                        ' case nothing changes and no event fires.
                        If _Value.Trim() = Value.Trim() Then
                            Exit Property
                        End If
                    End If
            End Select

            ' _LastValue is taken before the overwrite, so it holds the previous value and not the
            ' new one.
            _LastValue = _Value

            _Value = Value.Trim()
            ' _ValueBack is the last value known to the editors. RefreshDesign writes _Value into
            ' the editor below, and that change event then matches _ValueBack, so it raises no
            ' second ValueChanged.
            _ValueBack = _Value

            ' SetValue forces a read-only dropdown to refill and resolve its display text even
            ' when a display text already exists.
            RefreshDesign(SetValue:=True)

            ' Keeps the whole text selected after a change made by code while the user is in the
            ' field.
            If SelectOnFocus AndAlso ContainsFocus Then
                SelectAll()
            End If

            If _IsDisableEvents Then
                Exit Property
            End If

            ' Event auslösen.
            RaiseEvent ValueChanged(Me)
        End Set
    End Property
#End Region

#Region "Public Functions"

    Private Sub SetBorderColor()
        clsRahmenfarbe.Setzen(_TextBox, _TextBorderColor)
        clsRahmenfarbe.Setzen(_Memo, _TextBorderColor)
        clsRahmenfarbe.Setzen(_Date, _TextBorderColor)
        clsRahmenfarbe.Setzen(_Combo, _TextBorderColor)
    End Sub

    ''' <summary>
    ''' Legt eine Datenquelle fest und füllt die Liste daraus
    ''' </summary>
    ''' <param name="oDataSource"></param>
    ''' <param name="sValueMember"></param>
    ''' <param name="sDisplayMember"></param>
    ''' <remarks></remarks>
    Public Sub SetDataSource(ByVal oDataSource As Object, ByVal sValueMember As String, ByVal sDisplayMember As String)
        _ValueMember = sValueMember
        _DisplayMember = sDisplayMember
        _Datasource = oDataSource

        ' Fills the list at once and selects the first entry as the value.
        FillData()
    End Sub

    ''' <summary>
    ''' Füllt die Liste der Combo mit den Daten aus der Datenquelle.
    ''' Ohne Datenquelle werden die manuell hinzugefügten Einträge übernommen.
    ''' Die Spalte ValueMember wird als Wert und Tag, die Spalte DisplayMember als Anzeigetext verwendet.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FillData()
        _Items.Clear()

        Dim DTable As DataTable

        If _Datasource Is Nothing Then
            RebuildComboItems()
            Return
        End If

        _IsLoading = True

        DTable = Nothing

        ' Only the first table of a DataSet is used. A source that is neither a DataSet nor a
        ' DataTable yields an empty list.
        If TypeOf _Datasource Is DataSet Then
            DTable = CType(_Datasource, DataSet).Tables(0)
        ElseIf TypeOf _Datasource Is DataTable Then
            DTable = CType(_Datasource, DataTable)
        End If

        If Not DTable Is Nothing Then
            For Each oRow As DataRow In DTable.Rows
                Dim objItem As New ListItem

                ' A missing or empty ValueMember or DisplayMember column leaves that part of the
                ' item unset. A row is still added for it.
                If _ValueMember.Trim() <> "" AndAlso DTable.Columns.Contains(_ValueMember) Then
                    objItem.Value = oRow.Item(_ValueMember)
                    objItem.Tag = oRow.Item(_ValueMember)
                End If
                If _DisplayMember.Trim() <> "" AndAlso DTable.Columns.Contains(_DisplayMember) Then
                    objItem.DisplayText = oRow.Item(_DisplayMember).ToString()
                    objItem.ShortText = oRow.Item(_DisplayMember).ToString()
                End If

                _Items.Add(objItem)
            Next
        End If

        RebuildComboItems()
        ' _IsLoading must be False again before SetFirstValue, or the Value setter's RefreshDesign
        ' would be skipped.
        _IsLoading = False

        ' Ersten Wert als Standardwert herausgeben
        SetFirstValue()
    End Sub

    Private Sub FillDatasource()
        Dim Dataset As New DataSet
        If _Datasource IsNot Nothing Then
            Return
        End If

        If _Connection Is Nothing Then
            Return
        End If
        ' The query runs only when no data source is cached yet. Its result is kept in _Datasource
        ' until SelectSQL, SetDataSource or Clear resets it.
        If _SelectSQL = "" Then
            Return
        End If

        If TypeOf _Connection Is OleDbConnection Then
            Dim SqlConnect As OleDbConnection = _Connection
            ' State 0 is ConnectionState.Closed. A connection that was already open is used as is
            ' and left open afterwards. Only one opened here is closed again.
            Dim WasClosed As Boolean = SqlConnect.State = 0
            If WasClosed Then
                SqlConnect.Open()
            End If

            Try
                Using objCommand As New OleDbCommand(_SelectSQL, SqlConnect), objAdapter As New OleDbDataAdapter(objCommand)
                    objAdapter.Fill(Dataset)
                End Using
            Finally
                If WasClosed Then
                    SqlConnect.Close()
                End If
            End Try
        ElseIf TypeOf _Connection Is SqlConnection Then
            Dim SqlConnect As SqlConnection = _Connection
            Dim WasClosed As Boolean = SqlConnect.State = 0
            If WasClosed Then
                SqlConnect.Open()
            End If

            Try
                Using objCommand As New SqlCommand(_SelectSQL, SqlConnect), objAdapter As New SqlDataAdapter(objCommand)
                    objAdapter.Fill(Dataset)
                End Using
            Finally
                If WasClosed Then
                    SqlConnect.Close()
                End If
            End Try
        End If

        If Dataset.Tables.Count = 0 Then
            Exit Sub
        End If

        _Datasource = Dataset.Tables(0)
        FillData()
    End Sub

    Private Sub RebuildComboItems()
        ' The previous _IsLoading state is restored rather than reset. This keeps callers such as
        ' FillData in loading mode while the combo is rebuilt.
        Dim Loading As Boolean = _IsLoading

        _IsLoading = True

        With _Combo.Properties.Items
            .BeginUpdate()
            .Clear()
        End With

        Dim Items As IEnumerable(Of ListItem) = _Items

        ' Only the combo is sorted, and _Items keeps insertion order. SetFirstValue uses _Items
        ' while ErsterEintrag uses the combo, so with sorting on they can pick different entries.
        ' OrderBy is stable, so equal keys keep their insertion order.
        If _IsSorted Then
            Items = _Items.OrderBy(Function(i) i.ToString())
        End If

        For Each objItem As ListItem In Items
            _Combo.Properties.Items.Add(objItem)
        Next

        _Combo.Properties.Items.EndUpdate()
        _IsLoading = Loading
    End Sub

    ''' <summary>
    ''' Löscht sämtliche Elemente der Comboliste
    ''' </summary>
    ''' <remarks></remarks>
    Public Overloads Sub Clear()

        ' Resets the fields directly, without the Value setter, so no ValueChanged is raised and
        ' the layout is not refreshed.
        _TextBox.Text = ""
        _Memo.Text = ""
        _Date.EditValue = Nothing

        _Items.Clear()
        _Combo.Properties.Items.Clear()

        _SelectSQL = ""
        _DisplayMember = ""
        _ValueMember = ""
        _Value = ""
        _LastValue = ""
        _DisplayText = ""

        _Datasource = Nothing

        LoeschknopfEinrichten()
    End Sub

    ''' <summary>
    ''' Fügt der Liste ein weiteres Element hinzu
    ''' Nur möglich, solange keine Datenquelle festgelegt ist
    ''' </summary>
    ''' <param name="Value">Wert</param>
    ''' <param name="Text">Anzeigetext</param>
    ''' <param name="Description">Langtext</param>
    ''' <param name="Image">Bild</param>
    ''' <returns></returns>
    ''' <remarks>Wertespeicherung erfolgt in Tag</remarks>
    Public Function AddItem(ByVal Value As Object, ByVal Text As String, Optional ByVal Description As String = "", Optional ByVal Image As System.Drawing.Image = Nothing) As Boolean
        ' Items can be added by hand only while no data source is set. Afterwards the list comes
        ' from the source alone.
        If _Datasource IsNot Nothing Then
            Return False
        End If

        ' Duplicates are judged by the short text, normalized as in NormalizeGuid, not by the
        ' value. A rejected duplicate returns False.
        If _IsCheckForDistinctValues Then
            If DisplayTextExists(Text) Then
                Return False
            End If
        End If

        Dim NewItem As New ListItem With {
            .ShortText = Text,
            .DisplayText = Text,
            .Image = Image,
            .Tag = Value,
            .Value = Value,
            .LongText = Description
        }

        _Items.Add(NewItem)
        RebuildComboItems()
        Return True
    End Function

    ''' <summary>
    ''' Liefert einen ersten Eintrag
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ErsterEintrag() As String

        For i As Integer = 0 To _Combo.Properties.Items.Count - 1
            Dim oItem As ListItem = TryCast(_Combo.Properties.Items(i), ListItem)
            If oItem IsNot Nothing Then
                Return TagText(oItem.Tag)
            End If
        Next

        ' Nothing means that the combo holds no entries. An entry with a Nothing tag gives ""
        ' instead.
        Return Nothing
    End Function

    ''' <summary>
    ''' Setzt den Wert als erstes vorhandenes Element
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetFirstValue()
        If _Items.Count = 0 Then
            Exit Sub
        End If

        ' Takes the first entry in insertion order, not the sorted display order. A Nothing tag
        ' becomes an empty value through the setter.
        Value = TagText(_Items(0).Tag)
    End Sub

    ''' <summary>
    ''' Gibt an, ob ein bestimmter Wert in der Liste vorhanden ist.
    ''' </summary>
    ''' <param name="CheckValue"></param>
    ''' <returns>True, falls der Wert vorhanden ist, ansonsten False</returns>
    ''' <remarks></remarks>
    Public Function ValueExists(ByVal CheckValue As String) As Boolean
        For Each oItem As ListItem In _Items
            ' Items without a Tag compare as "". ValueExists("") is therefore True as soon as one
            ' such item exists.
            Dim TagValue As String = TagText(oItem.Tag)
            If NormalizeGuid(TagValue) = NormalizeGuid(CheckValue) Then
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Prüft, ob ein angegebener Text in der Liste vorhanden ist
    ''' </summary>
    ''' <param name="CheckValue"></param>
    ''' <returns>True, falls der Text bereits vorhanden ist, ansonsten False</returns>
    ''' <remarks></remarks>
    Public Function DisplayTextExists(ByVal CheckValue As String) As Boolean
        If CheckValue Is Nothing Then
            Return False
        End If

        For Each oItem As ListItem In _Items
            Dim ShortTextValue As String = If(oItem.ShortText, "")
            If NormalizeGuid(ShortTextValue) = NormalizeGuid(CheckValue) Then
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Selektiert einen bestimmten Wert in der Combo
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SelectValue()
        ' Index des gefundenen Eintrags
        Dim FirstIndex As Integer = -1
        Dim FirstTagValue As String = Nothing

        ' Keeps Combo_SelectedIndexChanged from writing the selection back into _Value while the
        ' index is set below. Every exit path must reset the flag.
        _IsLoading = True

        For i As Integer = 0 To _Combo.Properties.Items.Count - 1
            Dim li As ListItem = TryCast(_Combo.Properties.Items(i), ListItem)
            If li Is Nothing Then
                Continue For
            End If

            Dim TagValue As String = TagText(li.Tag)

            If FirstTagValue Is Nothing Then
                FirstTagValue = TagValue
            End If

            If NormalizeGuid(TagValue) <> NormalizeGuid(_Value) Then
                Continue For
            End If

            ' Eintrag zum Wert gefunden, Anzeigetext setzen.
            ' Der wird für die Dropdownliste benötigt.
            _DisplayText = li.ShortText
            FirstIndex = i
            Exit For
        Next

        ' FirstIndex -1 means that no entry has this value. A DropDown then shows the raw value,
        ' while the list types switch to the first entry. With an empty combo SelectedIndex
        ' becomes -1.
        If FirstIndex = -1 Then
            Select Case Type
                Case eType.DropDown
                    ' Wert wird als Anzeigetext herangezogen
                    _DisplayText = _Value
                Case eType.DropDownList, eType.DropDownListExt
                    If FirstTagValue IsNot Nothing Then
                        ' Der erste Eintrag wird verwendet
                        _IsLoading = False
                        Value = FirstTagValue
                        Exit Sub
                    End If
            End Select
        End If

        ' Wert markieren, Anzeigetext kann sich geändert haben.
        _Combo.SelectedIndex = FirstIndex
        _IsLoading = False
    End Sub

    Private Sub RefreshDesign(Optional SetValue As Boolean = False)

        If _IsLoading Then
            Exit Sub
        End If

        Dim Schreibgeschuetzt As Boolean

        _IsRefreshDesign = True

        ' The separate SimpleButton is used only for multi-line fields, because the memo editor
        ' has no built-in button slot. Single-line editors show the button inside the editor
        ' instead.
        _Button.Visible = IsButtonVisible AndAlso IstMehrzeilig()

        ' Knopf einrichten
        KnopfImFeldEinrichten()

        Select Case Type
            Case eType.Password
                _TextBox.Properties.UseSystemPasswordChar = True
            Case Else
                _TextBox.Properties.UseSystemPasswordChar = False
        End Select

        WasserzeichenEinrichten()

        _Button.ToolTip = ButtonToolTip

        HideAllEditors()

        Select Case Type
            Case eType.FileOpen, eType.FileSave, eType.FolderSelect

                _TextBox.Visible = True

                Schreibgeschuetzt = IsReadOnly
                _TextBox.Properties.ReadOnly = TextfeldSchreibgeschuetzt(Schreibgeschuetzt)

                _TextBox.Text = _Value

            Case eType.Textbox, eType.Password

                If IsMultiLine Then

                    _Memo.Visible = True

                    Schreibgeschuetzt = IsReadOnly
                    _Memo.Properties.ReadOnly = Schreibgeschuetzt

                    _Memo.Text = _Value
                Else

                    _TextBox.Visible = True

                    Schreibgeschuetzt = IsReadOnly
                    _TextBox.Properties.ReadOnly = TextfeldSchreibgeschuetzt(Schreibgeschuetzt)

                    _TextBox.Text = _Value

                    AnzeigeSchreiben()
                End If

            Case eType.Datum, eType.DatumUhrzeit

                _Date.Visible = True

                _Date.Properties.ReadOnly = IsReadOnly

                ConfigureDateEditor()
                SetDateValue(_Value)

            Case eType.DropDown, eType.DropDownList, eType.DropDownListExt

                If IsReadOnly Then

                    ' Kombofuellung, damit der Anzeigewert richtig ermittelt werden kann
                    If (_DisplayText.Trim() = "" AndAlso _Value.Trim() <> "") OrElse SetValue Then
                        FillDatasource()
                        SelectValue()
                    End If

                    _TextBox.Visible = True

                    _TextBox.Properties.ReadOnly = TextfeldSchreibgeschuetzt(True)
                    _TextBox.Text = _DisplayText
                Else

                    ' Liste neu befüllen
                    FillDatasource()
                    SelectValue()

                    _Combo.Visible = True

                    Select Case Type
                        Case eType.DropDownList
                            _Combo.Properties.TextEditStyle = TextEditStyles.DisableTextEditor
                        Case eType.DropDownListExt
                            _Combo.Properties.TextEditStyle = TextEditStyles.Standard
                        Case Else
                            _Combo.Properties.TextEditStyle = TextEditStyles.Standard
                            ' A free-text DropDown whose value matches no entry still shows the
                            ' value as typed.
                            If _Combo.SelectedIndex = -1 Then
                                _Combo.Text = _Value
                            End If
                    End Select
                End If

        End Select

        ' Dynamische Höhe ermitteln, aber bei Mehrzeiligen nicht setzen, 
        ' da ein Wert festgelegt wird und sich die Höhe der inneren Elemente dann nicht anpasst

        Dim Ziel As BaseControl = ZielEditor()
        If Ziel Is Nothing Then
            Ziel = ActiveEditor()
        End If

        Dim ControlHeight As Integer = Height
        ' Single-line fields take the natural height of their editor. Multi-line fields keep the
        ' height set from outside, because the memo fills whatever height it gets.
        If Ziel IsNot Nothing AndAlso Ziel.Height > 0 AndAlso IsMultiLine = False Then
            ControlHeight = Ziel.Height
        End If

        If ControlHeight > 0 AndAlso Height <> ControlHeight Then
            Height = ControlHeight
        End If

        ' The external button is two font heights wide, but at least 20. Example: Font.Height 15
        ' gives a 30 px button of full control height.
        _Button.Size = New Size(Math.Max(Font.Height * 2, 20), Math.Max(Height, 1))

        ' Position im Ziel errechnen
        Dim LeftLocation As New Point(0, 0)
        Dim RightMargin As Integer = 0

        Dim Border As Integer = 0

        Dim RightLocation As Point
        If _Button.Visible Then
            ' The 5 px keeps a gap between the editor and the external button. Example: Width 200
            ' with a 30 px button leaves 165 px for the editor.
            RightMargin = RightMargin + _Button.Width + 5
        End If

        If _Button.Visible Then
            RightLocation = New Point(Width - _Button.Width, 0)
            _Button.Location = RightLocation
        End If

        ' The editor width never drops below 10, even when the control is narrower than the
        ' button.
        Dim ControlSize As New Size(Math.Max(Width - Border - RightMargin, 10), Height)

        _TextBox.Location = LeftLocation
        ' Single-line editors are capped at their own height, so a taller control does not stretch
        ' them.
        _TextBox.Size = New Size(ControlSize.Width, Math.Min(ControlSize.Height, _TextBox.Height))

        _Memo.Location = LeftLocation
        _Memo.Size = ControlSize

        _Date.Location = LeftLocation
        _Date.Size = New Size(ControlSize.Width, Math.Min(ControlSize.Height, _Date.Height))

        _Combo.Location = LeftLocation
        _Combo.Size = New Size(ControlSize.Width, Math.Min(ControlSize.Height, _Combo.Height))

        _Button.TabStop = ButtonTabStop

        _IsRefreshDesign = False
    End Sub

    Private Sub HideAllEditors()
        Dim Editor As BaseControl = ZielEditor()

        ' The editor that is about to be shown is never hidden. Hiding the focused control would
        ' move the focus away.
        If Editor IsNot _TextBox Then
            _TextBox.Visible = False
        End If

        If Editor IsNot _Memo Then
            _Memo.Visible = False
        End If

        If Editor IsNot _Date Then
            _Date.Visible = False
        End If

        If Editor IsNot _Combo Then
            _Combo.Visible = False
        End If
    End Sub

    Private Function ZielEditor() As BaseControl
        Select Case Type
            Case eType.FileOpen, eType.FileSave, eType.FolderSelect
                Return _TextBox

            Case eType.Textbox, eType.Password
                If IsMultiLine Then
                    Return _Memo
                End If

                Return _TextBox

            Case eType.Datum, eType.DatumUhrzeit
                Return _Date

            Case eType.DropDown, eType.DropDownList, eType.DropDownListExt
                If IsReadOnly Then
                    Return _TextBox
                End If

                Return _Combo

        End Select

        Return Nothing
    End Function

    Private Function ActiveEditor() As BaseControl

        ' Fallback when ZielEditor has no target. The first visible editor wins, in the order
        ' TextBox, Memo, Date, Combo.
        If _TextBox.Visible Then
            Return _TextBox
        ElseIf _Memo.Visible Then
            Return _Memo
        ElseIf _Date.Visible Then
            Return _Date
        ElseIf _Combo.Visible Then
            Return _Combo
        End If

        Return Nothing
    End Function

    Private Function ActiveTextControlText() As String

        If IsMultiLine AndAlso _Type = eType.Textbox Then
            Return _Memo.Text
        End If

        Return _TextBox.Text

    End Function

    Private Sub ConfigureDateEditor()
        _Date.Properties.Mask.MaskType = MaskType.DateTime
        _Date.Properties.Mask.UseMaskAsDisplayFormat = True

        Select Case _Type

            Case eType.DatumUhrzeit

                _Date.Properties.EditMask = "dd.MM.yyyy HH:mm"
                _Date.Properties.Mask.EditMask = "dd.MM.yyyy HH:mm"
                _Date.Properties.DisplayFormat.FormatType = FormatType.DateTime
                _Date.Properties.DisplayFormat.FormatString = "dd.MM.yyyy HH:mm"
                ' 16 is the length of "dd.MM.yyyy HH:mm", and 10 below is the length of
                ' "dd.MM.yyyy".
                _Date.Properties.MaxLength = 16

            Case Else

                _Date.Properties.EditMask = "dd.MM.yyyy"
                _Date.Properties.Mask.EditMask = "dd.MM.yyyy"
                _Date.Properties.DisplayFormat.FormatType = FormatType.DateTime
                _Date.Properties.DisplayFormat.FormatString = "dd.MM.yyyy"
                _Date.Properties.MaxLength = 10

        End Select

        clsDatumsfeld.Einrichten(_Date)
        DatumsgrenzenSetzen()
    End Sub

    Private Sub DatumsgrenzenSetzen()
        ' A bound that is not set falls back to the full range of Date.
        _Date.Properties.MinValue = If(_DatumMinimum.HasValue, _DatumMinimum.Value, Date.MinValue)
        _Date.Properties.MaxValue = If(_DatumMaximum.HasValue, _DatumMaximum.Value, Date.MaxValue)
    End Sub

    Private Sub SetDateValue(ByVal sValue As String)

        ' Input made only of dots, colons and spaces, such as ". .:", counts as empty, like a
        ' blank mask.
        If sValue IsNot Nothing AndAlso sValue.Trim() <> "" AndAlso sValue.Replace(".", "").Replace(":", "").Trim() <> "" Then

            Dim DValue As Date

            ' Date.TryParse uses the current culture. A value that cannot be read empties the
            ' editor instead of raising an error.
            If Date.TryParse(sValue, DValue) Then
                _Date.EditValue = DValue
            Else
                _Date.EditValue = Nothing
            End If
        Else
            _Date.EditValue = Nothing
        End If

    End Sub

#End Region

#Region "Protected Functions"

    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        MyBase.OnResize(e)

        If _IsLoading Then Exit Sub

        ' RefreshDesign sets Height itself. Reacting to that resize would start it again from
        ' inside.
        If _IsRefreshDesign Then Exit Sub

        RefreshDesign()
    End Sub
#End Region

#Region "Checking and Functions"

    ''' <summary>
    ''' Führt die Prüfung auf erlaubte Zeichen und die Textumwandlung durch
    ''' </summary>
    Private Function CheckText() As Boolean

        Dim LastChar As String = ""
        Dim s As String
        Dim TextContent As String = ""
        Dim CursorPosition As Integer = 0
        Dim HasError As Boolean = False
        Dim anzZeichen As Integer = 0
        Dim Editor As TextEdit = Nothing

        ' An empty AllowedChars switches the check off entirely. Date editors and DropDownList
        ' types also pass unchecked, because no Editor is chosen for them.
        If AllowedChars.Trim() = "" Then
            Return True
        End If

        Select Case _Type
            Case eType.Textbox, eType.Password, eType.FileOpen, eType.FileSave, eType.FolderSelect
                Editor = If(IsMultiLine AndAlso _Type = eType.Textbox, _Memo, _TextBox)
            Case eType.DropDown
                Editor = Me._Combo
        End Select

        If Editor Is Nothing Then
            Return True
        End If

        LastChar = Editor.Text
        TextContent = Editor.Text
        CursorPosition = Editor.SelectionStart
        anzZeichen = Editor.Text.Length

        For i As Integer = 0 To anzZeichen - 1
            s = LastChar.Substring(i, 1)
            ' The comparison ignores case, and every occurrence of a character not allowed is
            ' removed. Example: AllowedChars "0123456789", input "12a3a" gives "123".
            If AllowedChars.ToLower.Contains(s.ToLower) = False Then
                TextContent = TextContent.Replace(s, String.Empty)
                HasError = True
            End If
        Next

        If _IsCheckForNumericFormat Then
            TextContent = CheckNumericFormat(TextContent, HasError)
        End If

        If Editor.Text <> TextContent Then
            Editor.Text = TextContent
            ' The caret steps back by exactly one position whenever anything was removed, however
            ' many characters were dropped. It never goes below 0.
            Dim NewVal As Integer = CursorPosition - If(HasError, 1, 0)
            If NewVal < 0 Then
                NewVal = 0
            End If

            Editor.SelectionStart = NewVal
            Editor.SelectionLength = 0
        End If

        Return Not HasError

    End Function

    ''' <summary>
    ''' Lässt nur ein Dezimaltrennzeichen und ein führendes Minuszeichen zu
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CheckNumericFormat(ByVal Text As String, ByRef Change As Boolean) As String

        Dim Result As New StringBuilder()
        Dim HasPoint As Boolean = False

        For i As Integer = 0 To Text.Length - 1
            Dim c As Char = Text(i)

            Select Case c
                Case ".", ","
                    If HasPoint Then
                        Change = True
                    Else
                        HasPoint = True
                        Result.Append(c)
                    End If

                Case "-"
                    If Result.Length = 0 Then
                        Result.Append(c)
                    Else
                        Change = True
                    End If
                Case Else
                    Result.Append(c)

            End Select

        Next

        Return Result.ToString()
    End Function

    ''' <summary>
    ''' Prüft, ob die Einheit im Feld angezeigt wird
    ''' </summary>
    Private Function EinheitAktiv() As Boolean
        ' The unit is only shown in a single-line Textbox, and only while IsEinheitVisible is on.
        ' Multi-line, password, file, date and list fields ignore Einheit.
        Return _Type = eType.Textbox AndAlso Not IsMultiLine AndAlso _Einheit <> "" AndAlso IsEinheitVisible
    End Function

    Private Function IstInBearbeitung() As Boolean
        Return _FeldHatFokus AndAlso Not IsReadOnly
    End Function

    ''' <summary>
    ''' Liefert den Text, der im Feld stehen soll: beim Bearbeiten nur den Wert, sonst Wert und Einheit
    ''' </summary>
    Private Function AnzeigeText() As String
        ' While the field is being edited only the bare value is shown. Otherwise the unit is
        ' appended. Example: value "12", unit "kg" shows "12 kg". An empty value stays empty, so
        ' the watermark "in kg" can appear.
        If _Value = "" OrElse Not EinheitAktiv() OrElse IstInBearbeitung() Then
            Return _Value
        End If

        Return _Value & " " & _Einheit
    End Function

    Private Sub AnzeigeSchreiben()
        If Not EinheitAktiv() Then
            Exit Sub
        End If

        Dim Anzeige As String = AnzeigeText()
        If _TextBox.Text = Anzeige Then
            Exit Sub
        End If

        _IsAnzeigeSchreiben = True
        Try
            _TextBox.Text = Anzeige
        Finally
            _IsAnzeigeSchreiben = False
        End Try
    End Sub

    Private Sub WasserzeichenEinrichten()
        ' The prompt stays visible even while the field has focus, because
        ' ShowNullValuePromptWhenFocused is set during initialization.
        _TextBox.Properties.NullValuePrompt = If(EinheitAktiv(), "in " & _Einheit, "")
    End Sub

#End Region

#Region "Focus and Select"

    Public Shadows Sub Focus()

        Select Case _Type

            Case eType.DropDown, eType.DropDownList, eType.DropDownListExt
                ' A read-only dropdown is shown in _TextBox, so the focus has to go there.
                If _IsReadOnly Then
                    _TextBox.Focus()
                Else
                    _Combo.Focus()
                End If

            Case eType.Textbox, eType.Password, eType.FileOpen, eType.FileSave, eType.FolderSelect
                If IsMultiLine AndAlso _Type = eType.Textbox Then
                    _Memo.Focus()
                Else
                    _TextBox.Focus()
                End If

            Case eType.Datum, eType.DatumUhrzeit
                _Date.Focus()
        End Select

    End Sub

    Public Shadows Sub SelectAll()
        If _TextBox.Visible Then
            _TextBox.SelectAll()
        End If

        If _Memo.Visible Then
            _Memo.SelectAll()
        End If

        If _Combo.Visible Then
            _Combo.SelectAll()
        End If

        If _Date.Visible Then
            _Date.SelectAll()
        End If
    End Sub

    Public Sub ClearSelection()
        SelectText(0, 0)
    End Sub

    Public Sub SelectText(Start As Integer, Length As Integer)
        ' Works only on the visible editor, which HideAllEditors keeps to one.
        Dim ActiveControl As TextEdit = TryCast(ActiveEditor, TextEdit)

        If ActiveControl Is Nothing Then
            Exit Sub
        End If

        ActiveControl.SelectionStart = Start
        ActiveControl.SelectionLength = Length
    End Sub

#End Region

#Region "Füllung, Refresh, Darstellung, Tasterfunktionen"

    ''' <summary>
    ''' Öffnet einen Dateidialog
    ''' </summary>
    ''' <param name="nDialogType"></param>
    ''' <param name="sTitle"></param>
    ''' <param name="sFile"></param>
    ''' <param name="sFileFilter"></param>
    ''' <param name="nFilterIndex"></param>
    ''' <remarks></remarks>
    Public Sub ShowFileDialog(ByVal nDialogType As eDialogType, ByVal sTitle As String, ByVal sFile As String, ByVal sFileFilter As String, ByVal nFilterIndex As Integer, Optional OverwritePrompt As Boolean = True)

        If sFileFilter = "" Then
            sFileFilter = "Alle Dateien|*.*"
            nFilterIndex = 1
        End If

        ' FilterIndex of a file dialog is 1-based. Values of 1 or less become 1.
        If nFilterIndex <= 1 Then
            nFilterIndex = 1
        End If

        If sTitle.Trim() = "" Then
            Select Case nDialogType

                Case eDialogType.FolderBrowserDialog
                    sTitle = "Verzeichnis wählen"
                Case eDialogType.OpenFileDialog
                    sTitle = "Datei öffnen..."
                Case eDialogType.SaveFileDialog
                    sTitle = "Datei speichern..."
            End Select
        End If

        Select Case nDialogType
            Case eDialogType.FolderBrowserDialog

                ' sTitle is not used by the folder dialog. It shows
                ' FileDialog_FolderBrowserDescription instead.
                Using fbd As New FolderBrowserDialog

                    ' Gibt an, ob der neue Ordnernamen button angezeigt wird.
                    fbd.ShowNewFolderButton = FileDialog_ShowNewFolderButton
                    fbd.Description = FileDialog_FolderBrowserDescription

                    If sFile.Trim() <> "" Then
                        ' FileInfo.DirectoryName is the parent of the given path. For FolderSelect
                        ' the dialog therefore starts in the parent of the current folder, not in
                        ' the folder itself.
                        Dim File As New FileInfo(sFile)

                        If Directory.Exists(File.DirectoryName) Then
                            fbd.SelectedPath = File.DirectoryName
                        End If
                    End If

                    ' Ausgabe des Auswahldialogs
                    If fbd.ShowDialog(Me) <> DialogResult.OK Then
                        Exit Sub
                    End If

                    ' Auswahl auf gegebene Variable übertragen
                    sFile = fbd.SelectedPath
                End Using

            Case eDialogType.OpenFileDialog

                Using odf As New OpenFileDialog

                    If Not sFile.Trim() = "" Then
                        Dim DefInfo As New FileInfo(sFile)
                        If Directory.Exists(DefInfo.DirectoryName) Then
                            odf.InitialDirectory = DefInfo.DirectoryName
                        End If

                        odf.FileName = DefInfo.Name
                    End If

                    odf.Filter = sFileFilter
                    odf.FilterIndex = nFilterIndex
                    odf.Title = sTitle
                    ' Überprüft ob der Pfad vorhanden ist.
                    odf.CheckPathExists = True
                    ' gibt an, ob vor dem Schließen des Dialogfelds das aktuelle Verzeichnis wiederhergestellt wird
                    odf.RestoreDirectory = True

                    ' Ausgabe des Auswahldialogs
                    If odf.ShowDialog(Me) <> DialogResult.OK Then
                        Exit Sub
                    End If

                    ' Auswahl auf gegebene Variable übertragen
                    sFile = odf.FileName
                    If sFile = "" Then
                        Exit Sub
                    End If
                End Using

            Case eDialogType.SaveFileDialog

                Using sfd As New SaveFileDialog

                    If sFile.Trim() <> "" Then
                        Dim DefInfo As New FileInfo(sFile)

                        If Directory.Exists(DefInfo.DirectoryName) Then
                            sfd.InitialDirectory = DefInfo.DirectoryName
                        End If
                        sfd.FileName = DefInfo.Name
                    End If

                    sfd.Filter = sFileFilter
                    sfd.FilterIndex = nFilterIndex
                    sfd.Title = sTitle
                    ' Überprüft ob der Pfad vorhanden ist.
                    sfd.CheckPathExists = False
                    ' gibt an, ob vor dem Schließen des Dialogfelds das aktuelle Verzeichnis wiederhergestellt wird
                    sfd.RestoreDirectory = True
                    ' überprüft ob der gewählte Dateiname vorhanden ist.
                    sfd.CheckFileExists = False
                    ' gibt an, ob beim Überschreiben bereits vorhandener Dateien eine Warnung angezeigt wird
                    sfd.OverwritePrompt = OverwritePrompt

                    ' Ausgabe des Auswahldialogs
                    If sfd.ShowDialog(Me) <> DialogResult.OK Then
                        Exit Sub
                    End If

                    ' Auswahl auf gegebene Variable übertragen
                    sFile = sfd.FileName
                    If sFile = "" Then
                        Exit Sub
                    End If
                End Using

        End Select

        ' Control eintragen
        Value = sFile

        ' Event aufrufen
        RaiseEvent FileDialogFinished()

        ' Fokus wieder zurück zur Textbox
        _TextBox.Focus()

    End Sub

    ''' <summary>
    ''' Wert eines Eintrags als Text: ein Enum-Wert gibt seine Zahl (CStr), nicht seinen Namen
    ''' </summary>
    Private Shared Function TagText(Tag As Object) As String
        Return If(TypeOf Tag Is [Enum], CStr(Tag), Tag?.ToString()) & ""
    End Function

    ''' <summary>
    ''' Texte für Vergleiche normalisieren
    ''' </summary>
    Private Shared Function NormalizeGuid(s As String) As String
        If s Is Nothing Then
            Return ""
        End If
        ' Comparisons ignore case, surrounding spaces and braces. Example: "{AB-12}" and " ab-12 "
        ' both become "ab-12".
        Return s.Trim().ToLower().Replace("{", "").Replace("}", "")
    End Function

    Private Shared Function HAlignmentToWinForms(h As HorzAlignment) As HorizontalAlignment
        Select Case h
            Case HorzAlignment.Far : Return HorizontalAlignment.Right
            Case HorzAlignment.Center : Return HorizontalAlignment.Center
            Case Else : Return HorizontalAlignment.Left
        End Select
    End Function

    Private Shared Function WinFormsToHAlignment(h As HorizontalAlignment) As HorzAlignment
        Select Case h
            Case HorizontalAlignment.Right : Return HorzAlignment.Far
            Case HorizontalAlignment.Center : Return HorzAlignment.Center
            Case Else : Return HorzAlignment.Near
        End Select
    End Function

    ' Funktionen basierend auf Events

    Private Sub Editor_GotFocus(sender As Object, e As EventArgs) Handles _TextBox.GotFocus, _Memo.GotFocus, _Date.GotFocus
        ' Only _TextBox tracks focus for the unit, because that is the only editor that ever shows
        ' it.
        If sender Is _TextBox Then _FeldHatFokus = True
        ' Strips the unit on entry, so the user edits the plain value.
        AnzeigeSchreiben()

        ' _HasFocus marks that the select-all on entry has already happened. Repeated GotFocus
        ' events then neither select again nor raise GotFocusEx.
        If _HasFocus = True Then
            Exit Sub
        End If

        If _SelectOnFocus Then
            _HasFocus = False
            ' Control.MouseButtons reads the buttons pressed right now. On keyboard entry the text
            ' is selected here. On a mouse click, Editor_MouseUp selects it instead, so that the
            ' click does not undo the selection.
            If MouseButtons = MouseButtons.None Then
                CType(sender, TextEdit).SelectAll()
                _HasFocus = True
            End If
        End If

        If Not _IsDisableEvents Then
            RaiseEvent GotFocusEx(Me)
        End If

    End Sub

    Private Sub Combo_GotFocus(sender As Object, e As EventArgs) Handles _Combo.GotFocus

        If _SelectOnFocus Then
            _HasFocus = False
            If MouseButtons = MouseButtons.None Then
                _Combo.SelectAll()
                _HasFocus = True
            End If
        End If

        If Not _IsDisableEvents Then
            RaiseEvent GotFocusEx(Me)
        End If

    End Sub

    Private Sub Editor_LostFocus(sender As Object, e As EventArgs) Handles _Combo.LostFocus, _TextBox.LostFocus, _Memo.LostFocus, _Date.LostFocus
        _HasFocus = False

        If sender Is _TextBox Then
            _FeldHatFokus = False
        End If

        If sender Is _TextBox OrElse sender Is _Memo Then
            ' Clears the error text set by TextEditor_EditValueChanging once the field is left.
            CType(sender, BaseEdit).ErrorText = ""
        End If
        ' Appends the unit again once the field is left.
        AnzeigeSchreiben()
    End Sub

    Private Sub TextEditor_EditValueChanging(sender As Object, e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles _TextBox.EditValueChanging, _Memo.EditValueChanging
        If _IsLoading OrElse _IsAnzeigeSchreiben Then
            Exit Sub
        End If

        Select Case _Type
            Case eType.Textbox, eType.Password, eType.FileOpen, eType.FileSave, eType.FolderSelect
            Case Else
                Exit Sub
        End Select

        Dim MEditor As TextEdit = CType(sender, TextEdit)

        ' Only changes typed while the editor has focus are checked. Text written by code while
        ' the focus is elsewhere passes unchecked.
        If Not MEditor.EditorContainsFocus Then
            Return
        End If

        ' A non-empty result is treated as an error text: it is shown on the editor and the change
        ' is rejected.
        Dim NewText As String = ErlaubteZeichen.Pruefen(Convert.ToString(e.NewValue), AllowedChars, IsCheckForNumericFormat)
        If NewText = "" Then
            Return
        End If

        MEditor.ErrorText = NewText
        e.Cancel = True
    End Sub

    Private Sub TextEditor_TextChanged(sender As Object, e As EventArgs) Handles _TextBox.EditValueChanged, _Memo.EditValueChanged

        ' Without the _IsAnzeigeSchreiben guard, showing "12 kg" would store the unit as part of
        ' Value.
        If _IsLoading OrElse _IsAnzeigeSchreiben Then
            Exit Sub
        End If

        If Not CType(sender, Control).IsHandleCreated Then
            Exit Sub
        End If

        Select Case _Type
            Case eType.Textbox, eType.Password, eType.FileOpen, eType.FileSave, eType.FolderSelect
            Case Else
                Exit Sub
        End Select

        ' When CheckText removes characters it writes the corrected text back into the editor.
        ' That write raises this event again and is accepted on that second pass, so the first
        ' pass must stop here.
        If Not CheckText() Then
            Exit Sub
        End If

        Dim currentText As String

        currentText = ActiveTextControlText()
        ' Exits when the editor text only mirrors the stored value, for example after
        ' RefreshDesign or the Value setter wrote it.
        If _ValueBack.Trim() = currentText.Trim() Then
            Exit Sub
        End If

        _LastValue = _Value
        _Value = currentText.Trim()
        _ValueBack = _Value.Trim()

        LoeschknopfEinrichten()

        If _IsDisableEvents Then
            Exit Sub
        End If

        ' Event auslösen.
        RaiseEvent ValueChanged(Me)

    End Sub

    Private Sub Date_EditValueChanged(sender As Object, e As EventArgs) Handles _Date.EditValueChanged

        If _IsLoading Then
            Exit Sub
        End If

        If _Type <> eType.Datum AndAlso _Type <> eType.DatumUhrzeit Then
            Exit Sub
        End If

        Dim currentText As String = ""

        ' Anything that is not a Date, such as an empty editor, gives an empty value. Otherwise
        ' the value is formatted with the same pattern as the edit mask.
        If TypeOf _Date.EditValue Is Date Then
            Dim rdte As Date

            rdte = CDate(_Date.EditValue)

            currentText = rdte.ToString(If(_Type = eType.DatumUhrzeit, "dd.MM.yyyy HH:mm", "dd.MM.yyyy"))
        End If

        If _ValueBack.Trim() = currentText.Trim() Then
            Exit Sub
        End If

        _LastValue = _Value
        _Value = currentText.Trim()
        _ValueBack = _Value.Trim()

        LoeschknopfEinrichten()

        If _IsDisableEvents Then
            Exit Sub
        End If

        ' Event auslösen.
        RaiseEvent ValueChanged(Me)

    End Sub

    Private Sub Combo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles _Combo.SelectedIndexChanged

        If _IsLoading Then
            Exit Sub
        End If

        SetNewSelectedValue()

    End Sub

    ''' <summary>
    ''' Wert und Darstellungstext aus der Combo übernehmen
    ''' </summary>
    Private Sub SetNewSelectedValue()
        Dim MItem As ListItem = TryCast(_Combo.SelectedItem, ListItem)

        If MItem IsNot Nothing Then
            _Value = TagText(MItem.Tag)
            _DisplayText = MItem.ShortText
        Else
            ' Hier ist der Text vom Control aktuell

            _Value = _Combo.Text.Trim()
            _DisplayText = _Combo.Text.Trim()

            ' Ergänzen des neuen Datensatzes, wenn nicht bereits vorhanden und bei Combofeldern mit manueller Füllung.

            If Type = eType.DropDown AndAlso _Value <> "" AndAlso _Datasource Is Nothing Then
                If Not DisplayTextExists(_DisplayText) Then
                    Dim MListItem As ListItem

                    MListItem = New ListItem
                    MListItem.ShortText = _DisplayText
                    MListItem.DisplayText = _DisplayText
                    MListItem.Tag = _Value
                    MListItem.Value = _Value

                    _Items.Add(MListItem)
                End If
            End If
        End If

        ' ValueChanged fires only when the value differs from the last value known to the editors.
        If _ValueBack.Trim() <> _Value.Trim() Then

            _ValueBack = _Value

            LoeschknopfEinrichten()

            If _IsDisableEvents Then
                Exit Sub
            End If

            ' Event auslösen.
            RaiseEvent ValueChanged(Me)

        End If
    End Sub

    ''' <summary>
    ''' Eingabevalidierung und Einordnung der Werte
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Combo_Validating(sender As Object, e As CancelEventArgs) Handles _Combo.Validating

        Dim ItemExists As Boolean = False
        ' Cancel starts True. Without a handler, or with events disabled, an entry that is not in
        ' the list fails validation and the focus stays in the combo. A handler must set Cancel to
        ' False to accept it.
        Dim Cancel As Boolean = True

        Select Case _Type
            Case eType.Textbox, eType.Password
                ' Keine Validierung der Listeneinträge
                Exit Sub
            Case eType.DropDown
                If Not _IsCheckForListItems Then
                    ' Nachprüfung auf Listeneinträge nicht notwendig, nur Wert übernehmen
                    SetNewSelectedValue()
                    Exit Sub
                End If
        End Select

        ' An empty list with empty text is accepted without any check.
        If _Items.Count = 0 And _Combo.Text.Trim() = "" Then
            Exit Sub
        End If

        ' Prüfen, ob der Eintrag in der Liste vorhanden ist
        For Each LItm As ListItem In _Items
            ' Matching is done on the short text, ignoring case and surrounding spaces, not on the
            ' value.
            If If(LItm.ShortText, "").Trim().ToLower() = _Combo.Text.Trim().ToLower() Then
                ItemExists = True
                Exit For
            End If
        Next

        If Not ItemExists Then
            Select Case _CheckListItemsMode
                Case eCheckListItemsMode.CancelEvent
                    If Not _IsDisableEvents Then
                        RaiseEvent ItemNotInList(Me, Cancel)
                    End If
                    e.Cancel = Cancel

                    If Cancel Then
                        Exit Sub
                    End If
                Case eCheckListItemsMode.UseFirst
                    SelectFirstItem(_Combo.Text.Trim().ToLower())
            End Select
        End If

        SetNewSelectedValue()

    End Sub

    Private Sub SelectFirstItem(ByVal Value As String)

        For Each LItm As ListItem In _Items
            ' Picks the first entry, in insertion order, whose short text starts with the typed
            ' text, ignoring case. Without a match it picks the first entry at all. Empty text
            ' therefore always takes the first entry.
            If If(LItm.ShortText, "").ToLower().StartsWith(Value.Trim().ToLower()) Then
                _Value = TagText(LItm.Tag)
                SelectValue()
                Exit Sub
            End If
        Next

        If _Items.Count > 0 Then
            _Value = TagText(_Items(0).Tag)
            SelectValue()
        End If

    End Sub

    Private Sub Combo_KeyDown(sender As Object, e As KeyEventArgs) Handles _Combo.KeyDown

        ' Event auslösen.
        If Not _IsDisableEvents Then
            RaiseEvent ControlKeyDown(Me, e)
        End If

    End Sub

    Private Sub Editor_KeyDown(sender As Object, e As KeyEventArgs) Handles _Date.KeyDown, _TextBox.KeyDown, _Memo.KeyDown

        ' Event auslösen.
        If Not _IsDisableEvents Then
            RaiseEvent ControlKeyDown(Me, e)
        End If

    End Sub

    Private Sub Editor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles _Date.KeyPress, _TextBox.KeyPress, _Memo.KeyPress

        ' Event auslösen.
        If Not _IsDisableEvents Then
            RaiseEvent ControlKeyPress(Me, e)
        End If

    End Sub

    Private Sub Editor_KeyUp(sender As Object, e As KeyEventArgs) Handles _Date.KeyUp, _TextBox.KeyUp, _Memo.KeyUp

        ' Event auslösen.
        If Not _IsDisableEvents Then
            RaiseEvent ControlKeyUp(Me, e)
        End If

    End Sub

    Private Sub Editor_MouseClick(sender As Object, e As MouseEventArgs) Handles _Date.MouseClick, _TextBox.MouseClick, _Combo.MouseClick, _Memo.MouseClick

        ' Event auslösen.
        If Not _IsDisableEvents Then
            RaiseEvent ControlMouseClick(Me, e)
        End If

    End Sub

    Private Sub Editor_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles _Date.MouseDoubleClick, _TextBox.MouseDoubleClick, _Combo.MouseDoubleClick, _Memo.MouseDoubleClick

        ' Event auslösen.
        If Not _IsDisableEvents Then
            RaiseEvent ControlMouseDoubleClick(Me, e)
        End If

    End Sub


    ''' <summary>
    ''' Auswahl bei Loslassen der Maustaste anwenden
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Editor_MouseUp(sender As Object, e As MouseEventArgs) Handles _Date.MouseUp, _TextBox.MouseUp, _Combo.MouseUp, _Memo.MouseUp
        Dim tEdit As TextEdit = TryCast(sender, TextEdit)

        If tEdit Is Nothing Then
            Exit Sub
        End If

        ' A right click with a context menu shows the popup and skips the selection logic.
        If _ContextMenuDev IsNot Nothing AndAlso e IsNot Nothing AndAlso e.Button = MouseButtons.Right Then
            _ContextMenuDev.ShowPopup(tEdit, e.Location)
            Exit Sub
        End If

        'Eintrag selektieren
        If (Not _HasFocus) And tEdit.SelectionLength = 0 Then
            tEdit.SelectAll()
            _HasFocus = True
        End If
    End Sub

    Private Sub Editor_Validating(sender As Object, e As CancelEventArgs) Handles _TextBox.Validating

        Dim Verzeichnis As String = ""
        Dim Cancel As Boolean = False

        If _IsLoading Then
            Exit Sub
        End If

        Select Case Type

            Case eType.FileOpen

                Verzeichnis = Value

                ' Annullierung bei Klick auf Ellipsis-Button abfangen
                If _IsButtonMouseOver Then
                    Verzeichnis = ""
                End If

                If Verzeichnis.Trim() <> "" Then

                    ' Existenzcheck (a field whose host asks for a save dialog takes a new file)
                    If Not File.Exists(Verzeichnis) AndAlso Not IsNewFileToSave(Verzeichnis) Then
                        clsTaskDialog.ZeigeMeldung(Nothing, "Ungültige Datei", "Bitte geben Sie eine gültige Datei an.", "Datei öffnen", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                        e.Cancel = True
                        Exit Sub
                    End If

                    ' Benutzereventauslösung
                    RaiseEvent FileValidating(Me, Cancel)

                    If Cancel Then
                        e.Cancel = True
                        _TextBox.Focus()
                    End If
                End If

            Case eType.FileSave

                Verzeichnis = Value

                ' Annullierung bei Klick auf Ellipsis-Button abfangen
                If _IsButtonMouseOver Then
                    Verzeichnis = ""
                End If

                If Verzeichnis.Trim() <> "" Then
                    ' Existenzcheck
                    If Not Directory.Exists(Path.GetDirectoryName(Verzeichnis)) Then
                        clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiger Dateipfad", "Bitte geben Sie einen gültigen Dateipfad an.", "Datei speichern", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                        e.Cancel = True
                        Exit Sub
                    End If

                    ' Benutzereventauslösung
                    RaiseEvent FileValidating(Me, Cancel)

                    If Cancel Then
                        e.Cancel = True
                        _TextBox.Focus()
                    End If
                End If

            Case eType.FolderSelect

                Verzeichnis = Value

                ' Annullierung bei Klick auf Ellipsis-Button abfangen
                If _IsButtonMouseOver Then
                    Verzeichnis = ""
                End If

                If Verzeichnis.Trim() <> "" Then
                    If Not Directory.Exists(Verzeichnis) Then
                        clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiges Verzeichnis", "Bitte geben Sie ein gültiges Verzeichnis an.", "Verzeichnis auswählen", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                        e.Cancel = True
                        Exit Sub
                    End If

                    ' Benutzereventauslösung
                    RaiseEvent FileValidating(Me, Cancel)

                    If Cancel Then
                        e.Cancel = True
                        _TextBox.Focus()
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Prüft, ob der Inhalt mehrzeilig ist
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function IstMehrzeilig() As Boolean
        Select Case Type
            Case eType.Textbox, eType.Password
                Return IsMultiLine
        End Select

        Return False
    End Function

    Private Function KnopfImFeld() As EditorButton
        Select Case Type
            Case eType.DropDown, eType.DropDownList, eType.DropDownListExt
                If IsReadOnly Then
                    Return _TextBox.Properties.Buttons(0)
                End If
                Return _Combo.Properties.Buttons(1)

            Case eType.Datum, eType.DatumUhrzeit
                Return _Date.Properties.Buttons(1)
            Case Else

                If IstMehrzeilig() Then
                    Return Nothing
                End If
                Return _TextBox.Properties.Buttons(0)
        End Select
    End Function

    Private Sub KnopfImFeldEinrichten()
        Dim Image As Image = Nothing
        Dim Caption As String = ""
        Dim Kind As ButtonPredefines = ButtonPredefines.Ellipsis

        Select Case ButtonImageInt
            Case eButtonImage.Standard
                ' With the standard image only the password field gets a picture. All other types
                ' show the predefined ellipsis.
                If Type = eType.Password Then
                    Image = My.Resources.Eye
                    Kind = ButtonPredefines.Glyph
                End If

            Case eButtonImage.Points
                Image = My.Resources._3Point
                Kind = ButtonPredefines.Glyph

            Case eButtonImage.Eye
                Image = My.Resources.Eye
                Kind = ButtonPredefines.Glyph
            Case eButtonImage.User
                Image = _ButtonImageUser
                Kind = ButtonPredefines.Glyph

        End Select


        Dim Button As EditorButton = KnopfImFeld()
        Dim Buttons As EditorButton() = New EditorButton() {
            _TextBox.Properties.Buttons(0),
            _Date.Properties.Buttons(1),
            _Combo.Properties.Buttons(1)
        }

        For Each B As EditorButton In Buttons
            ' All three candidate buttons get the same settings, and only the one for the current
            ' type and mode is made visible. A change of type or read-only state then leaves no
            ' stale button showing.
            B.Visible = (IsButtonVisible AndAlso B Is Button)
            B.Enabled = _IsButtonEnabled
            B.Kind = Kind
            B.ImageOptions.Image = Image
            B.Caption = Caption
            B.ToolTip = ButtonToolTip
        Next

        LoeschknopfEinrichten()
        SchreibschutzDarstellungEinrichten()
    End Sub

    Private Function LoeschknopfImFeld() As EditorButton
        Select Case Type
            Case eType.DropDown, eType.DropDownList, eType.DropDownListExt
                If IsReadOnly Then
                    Return _TextBox.Properties.Buttons(1)
                End If
                Return _Combo.Properties.Buttons(2)

            Case eType.Datum, eType.DatumUhrzeit
                Return _Date.Properties.Buttons(2)
            Case Else
                If IstMehrzeilig() Then
                    Return Nothing
                End If
                Return _TextBox.Properties.Buttons(1)
        End Select
    End Function

    Private Sub LoeschknopfEinrichten()
        Dim Ziel As EditorButton = LoeschknopfImFeld()
        ' The clear button appears only when it is switched on and the current value differs from
        ' ClearValue, as judged by clsLeerwert.IstGleich. It is re-evaluated after each value
        ' change, so it disappears once the field is cleared.
        Dim Vorhanden As Boolean = _IsClearButtonVisible AndAlso Not clsLeerwert.IstGleich(_Value, _ClearValue)

        Dim Buttons As EditorButton() = New EditorButton() {
            _TextBox.Properties.Buttons(1),
            _Date.Properties.Buttons(2),
            _Combo.Properties.Buttons(2)
        }

        For Each B As EditorButton In Buttons
            B.Visible = (Vorhanden AndAlso B Is Ziel)
            B.ToolTip = ClearButtonToolTip
        Next
    End Sub

    Private Sub Loeschen()
        ' This goes through the Value setter, so ValueChanged is raised before ClearClick. In a
        ' DropDownList a ClearValue that is not in the list is replaced by the first entry.
        Value = _ClearValue

        LoeschknopfEinrichten()

        If _IsDisableEvents Then
            Exit Sub
        End If

        RaiseEvent ClearClick(Me)

    End Sub

    Private Sub SchreibschutzDarstellungEinrichten()

        Dim Art As TextEditStyles
        Dim Aenderbar As Boolean = UeberKnopfAenderbar()

        Dim Ziel As BaseControl = ZielEditor()

        ' Aktivierung des Spezial-Schreibschutzes für den Eingabebereich
        _TextBox.Properties.UseReadOnlyAppearance = True

        ' In that case typing is blocked with DisableTextEditor instead of ReadOnly, so the
        ' in-editor button stays usable.
        Art = If(Aenderbar, TextEditStyles.DisableTextEditor, TextEditStyles.Standard)

        If _TextBox.Properties.TextEditStyle <> Art Then
            _TextBox.Properties.TextEditStyle = Art
        End If

        If Ziel Is _TextBox Then
            ' A read-only dropdown shown in _TextBox only holds the display text. It is always
            ' read-only unless the button path above applies.
            Dim Wert As Boolean = TextfeldSchreibgeschuetzt(IsReadOnly OrElse IstAuswahlfeld())
            If _TextBox.Properties.ReadOnly <> Wert Then
                _TextBox.Properties.ReadOnly = Wert
            End If
        End If

        _Memo.Properties.UseReadOnlyAppearance = Not Aenderbar
        _Date.Properties.UseReadOnlyAppearance = Not Aenderbar
        _Combo.Properties.UseReadOnlyAppearance = Not Aenderbar
    End Sub

    Private Function UeberKnopfAenderbar() As Boolean
        ' A read-only field whose button is enabled and visible can still be changed through the
        ' button, for example with a file dialog. The password reveal does not count.
        Return IsReadOnly AndAlso _IsButtonEnabled AndAlso IsButtonVisible AndAlso Type <> eType.Password
    End Function

    Private Function IstAuswahlfeld() As Boolean
        Return Type = eType.DropDown OrElse Type = eType.DropDownList OrElse Type = eType.DropDownListExt
    End Function

    Private Function TextfeldSchreibgeschuetzt(Schreibgeschuetzt As Boolean) As Boolean
        Return Schreibgeschuetzt AndAlso Not UeberKnopfAenderbar()
    End Function

    Private Sub Date_ButtonClick(sender As Object, e As ButtonPressedEventArgs) Handles _Date.ButtonClick
        If e.Button Is Nothing Then
            Return
        End If

        If e.Button Is _Date.Properties.Buttons(2) Then
            Loeschen()

        ElseIf e.Button Is _Date.Properties.Buttons(1) Then
            Button_Click(sender, EventArgs.Empty)
        End If
    End Sub

    Private Sub Combo_ButtonClick(sender As Object, e As ButtonPressedEventArgs) Handles _Combo.ButtonClick
        If e.Button Is Nothing Then
            Return
        End If

        If e.Button Is _Combo.Properties.Buttons(2) Then
            Loeschen()

        ElseIf e.Button Is _Combo.Properties.Buttons(1) Then
            Button_Click(sender, EventArgs.Empty)
        End If
    End Sub

    Private Sub TextBox_ButtonClick(sender As Object, e As ButtonPressedEventArgs) Handles _TextBox.ButtonClick
        If e.Button IsNot Nothing AndAlso e.Button Is _TextBox.Properties.Buttons(1) Then
            Loeschen()
            Exit Sub
        End If

        ' A password field never raises ButtonClick or opens a dialog. Its button only masks the
        ' text again on release.
        If Type = eType.Password Then
            _TextBox.Properties.UseSystemPasswordChar = True
            Exit Sub
        End If

        Button_Click(sender, EventArgs.Empty)
    End Sub

    Private Sub TextBox_ButtonPressed(sender As Object, e As ButtonPressedEventArgs) Handles _TextBox.ButtonPressed

        If Type <> eType.Password Then
            Exit Sub
        End If

        ' Press and hold reveals the password. ButtonPressed shows the plain text, and the
        ' following ButtonClick masks it again.
        _TextBox.Properties.UseSystemPasswordChar = False
    End Sub

    Private Sub Button_Click(sender As Object, e As EventArgs) Handles _Button.Click

        Dim DialogType As eDialogType
        Dim Abort As Boolean = True
        Dim sFileName As String = ""
        Dim sFileTitle As String = ""
        Dim sFileFilter As String = FileDialog_FileFilter
        Dim nFilterIndex As Integer = FileDialog_FilterIndex
        Dim OverwritePromt As Boolean

        ' Eigentlichen Typ bestimmen und Dateiname uebergeben
        Select Case Type
            Case eType.Textbox
                ' For a plain Textbox the button first offers the FileDialog event. Abort starts
                ' True, so a dialog opens only if a handler sets it to False and fills in the
                ' dialog settings. Otherwise ButtonClick is raised.
                If Not _IsDisableEvents Then
                    RaiseEvent FileDialog(Abort, DialogType, sFileTitle, sFileFilter, nFilterIndex, sFileName, OverwritePromt)
                End If
            Case eType.FolderSelect
                DialogType = eDialogType.FolderBrowserDialog
                sFileName = _TextBox.Text
            Case eType.FileSave
                DialogType = eDialogType.SaveFileDialog
                sFileName = _TextBox.Text
            Case eType.FileOpen
                DialogType = eDialogType.OpenFileDialog
                sFileName = _TextBox.Text
        End Select

        ' Event oder Filedialog
        Select Case Type
            Case eType.FileOpen, eType.FileSave, eType.FolderSelect
            Case Else
                ' Date and list types never get a dialog here. Abort stays True, so they always
                ' raise ButtonClick.
                If Abort Then
                    ' Eigenes Event ausloesen
                    If Not _IsDisableEvents Then
                        RaiseEvent ButtonClick(Me)
                    End If
                    Exit Sub
                End If
        End Select

        ' Filedialog ausloesen
        ShowFileDialog(DialogType, sFileTitle, sFileName, sFileFilter, nFilterIndex, OverwritePromt)

    End Sub

    Private Sub Button_MouseDown(sender As Object, e As MouseEventArgs) Handles _Button.MouseDown
        If Type <> eType.Password Then
            Exit Sub
        End If

        ' The external button follows the same rule as the in-editor one: visible while the mouse
        ' is held down, masked again on release.
        _TextBox.Properties.UseSystemPasswordChar = False
    End Sub

    Private Sub Button_MouseUp(sender As Object, e As MouseEventArgs) Handles _Button.MouseUp
        If Type <> eType.Password Then
            Exit Sub
        End If

        _TextBox.Properties.UseSystemPasswordChar = True
    End Sub

    Private Sub Button_MouseEnter(sender As Object, e As EventArgs) Handles _Button.MouseEnter
        _IsButtonMouseOver = True
    End Sub

    Private Sub Button_MouseLeave(sender As Object, e As EventArgs) Handles _Button.MouseLeave
        _IsButtonMouseOver = False
    End Sub

    Private Sub Button_GotFocus(sender As Object, e As EventArgs) Handles _Button.GotFocus
        If _IsDisableEvents Then
            Exit Sub
        End If

        RaiseEvent GotFocusEx(Me)

    End Sub


#End Region

End Class
End Namespace
