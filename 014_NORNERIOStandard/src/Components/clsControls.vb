Imports System.Windows.Forms
Imports System.Drawing
Imports NORNERIO.Standard.BaseClasses
Imports System.Xml

Namespace Components

''' <summary>
'''   Klasse zum Erstellen von Steuerelementen wie Button, etc.
''' </summary>
''' <remarks></remarks>
Partial Public Class clsControls

  ''' <summary>
  ''' Erstellt ein ToolStripButton-Control
  ''' </summary>
  ''' <param name="Name">Interner Name des Buttons</param>
  ''' <param name="Text">Sichtbarer Text des Buttons</param>
  ''' <param name="Tag">Object-Tag-Eigenschaft des Buttons</param>
  ''' <param name="Image">Optional ein Bild, welches dem Button zugewiesen werden soll</param>
  ''' <param name="ToolTipText">Zu zeigender Tooltip-Text des Buttons</param>
  ''' <param name="DisplayStyle">Wie wird der Button bzw. der Inhalt (Bild, Text) angezeigt</param>
  ''' <param name="Visible">Ist der Button sichtbar oder nicht</param>
  ''' <returns>Ist das Erstellen des Buttons erfolgreich, wird der ToolStripButton zurückgegeben.
  '''   Im Fehlerfall wird 'NOTHING' zurückgegeben.</returns>
  ''' <remarks></remarks>
  Public Function CreateToolStripButton(ByVal Name As String, _
                                        Optional ByVal Text As String = "", _
                                        Optional ByVal Tag As Object = Nothing, _
                                        Optional ByRef Image As System.Drawing.Image = Nothing, _
                                        Optional ByVal ToolTipText As String = "", _
                                        Optional ByVal DisplayStyle As System.Windows.Forms.ToolStripItemDisplayStyle = ToolStripItemDisplayStyle.ImageAndText,
                                        Optional ByVal Visible As Boolean = True) As ToolStripButton

    Dim oButton As ToolStripButton

    ' An empty Name returns Nothing before anything is created. The Add overloads pass this
    ' Nothing on.
    If Name = "" Then Return Nothing

    ' Without a Text, the Name is shown. Name "btnSave" with no Text displays "btnSave".
    If Text = "" Then Text = Name

    Try
      'Erstellen des Buttons
      oButton = New ToolStripButton
      'Zuweisen des Namens
      'Setzen der Eigenschaften
      With oButton
        .Name = Name
        .Text = Text
        .Tag = Tag
        .ToolTipText = ToolTipText
        .DisplayStyle = DisplayStyle
        .Visible = Visible
        ' Without an Image, the button keeps no image.
        If Not Image Is Nothing Then
          .Image = Image
        End If
      End With

      Return oButton
    Catch ex As Exception
      'Error
      Return Nothing
    End Try
  End Function

  ''' <summary>
  ''' Erstellt ein ToolStripMenuItem-Control
  ''' </summary>
  ''' <param name="Name">Interner Name des Menupunktes</param>
  ''' <param name="Text">Sichtbarer Text des Menupunktes</param>
  ''' <param name="Tag">Object-Tag-Eigenschaft des Menupunktes</param>
  ''' <param name="Image">Optional ein Bild, welches dem Menupunkt zugewiesen werden soll</param>
  ''' <param name="ToolTipText">Zu zeigender Tooltip-Text des Menupunktes</param>
  ''' <param name="DisplayStyle">Wie wird der Menupunkt bzw. der Inhalt (Bild, Text) angezeigt</param>
  ''' <param name="Visible">Ist der Menupunkt sichtbar oder nicht</param>
  ''' <returns>Ist das Erstellen des Menupunktes erfolgreich, wird der ToolStripMenuItem zurückgegeben.
  '''   Im Fehlerfall wird 'NOTHING' zurückgegeben.</returns>
  ''' <remarks></remarks>
  Public Function CreateToolStripMenuItem(ByVal Name As String, _
                                        Optional ByVal Text As String = "", _
                                        Optional ByVal Tag As Object = Nothing, _
                                        Optional ByRef Image As System.Drawing.Image = Nothing, _
                                        Optional ByVal ToolTipText As String = "", _
                                        Optional ByVal DisplayStyle As ToolStripItemDisplayStyle = ToolStripItemDisplayStyle.ImageAndText,
                                        Optional ByVal ShortcutKeys As Keys = Keys.None,
                                        Optional ByVal Visible As Boolean = True) As ToolStripMenuItem

    Dim oMenuItem As ToolStripMenuItem

    ' An empty Name returns Nothing before anything is created.
    If Name = "" Then Return Nothing

    ' Without a Text, the Name is shown as the item text.
    If Text = "" Then Text = Name

    Try
      'Erstellen des Items
      oMenuItem = New ToolStripMenuItem
      'Setzen der Eigenschaften
      With oMenuItem
        .Name = Name
        .Text = Text
        .Tag = Tag
        .ToolTipText = ToolTipText
        .DisplayStyle = DisplayStyle
        .ShortcutKeys = ShortcutKeys
        .Visible = Visible
        If Not Image Is Nothing Then
          .Image = Image
        End If
      End With

      Return oMenuItem
    Catch ex As Exception
      'Error
      Return Nothing
    End Try
  End Function

  ''' <summary>
  ''' Erstellt ein KryptonContextMenuItem-Control
  ''' </summary>
  ''' <param name="Name">Interner Name des Menupunktes</param>
  ''' <param name="Text">Sichtbarer Text des Menupunktes</param>
  ''' <param name="ExtraText">Menupunkt ExtraText</param>
  ''' <param name="Tag">Object-Tag-Eigenschaft des Menupunktes</param>
  ''' <param name="Image">Optional ein Bild, welches dem Menupunkt zugewiesen werden soll</param>
  ''' <param name="ToolTipText">Zu zeigender Tooltip-Text des Menupunktes</param>
  ''' <param name="ShortcutKeys">ShortcutKeys</param>
  ''' <param name="Visible">Ist der Menupunkt sichtbar oder nicht</param>
  ''' <returns>Ist das Erstellen des Menupunktes erfolgreich, wird der ToolStripMenuItem zurückgegeben.
  '''   Im Fehlerfall wird 'NOTHING' zurückgegeben.</returns>
  ''' <remarks></remarks>
  Public Function CreateKryptonContextMenuItem(ByVal Name As String, _
                                        Optional ByVal Text As String = "", _
                                        Optional ByVal ExtraText As String = "", _
                                        Optional ByVal Tag As Object = Nothing, _
                                        Optional ByRef Image As System.Drawing.Image = Nothing, _
                                        Optional ByVal ToolTipText As String = "", _
                                        Optional ByVal ShortcutKeys As Keys = Keys.None,
                                        Optional ByVal Visible As Boolean = True) As ComponentFactory.Krypton.Toolkit.KryptonContextMenuItem

    Dim oMenuItem As ComponentFactory.Krypton.Toolkit.KryptonContextMenuItem

    ' Name only gates creation and supplies the default Text. It is not assigned to the Krypton
    ' item.
    If Name = "" Then Return Nothing

    ' Without a Text, the Name is shown as the item text.
    If Text = "" Then Text = Name

    Try
      'Erstellen des Items
      oMenuItem = New ComponentFactory.Krypton.Toolkit.KryptonContextMenuItem()
      'Setzen der Eigenschaften
      With oMenuItem
        .Text = Text
        .ExtraText = ExtraText
        .Tag = Tag
        .ShortcutKeys = ShortcutKeys
        .Visible = Visible
        If Not Image Is Nothing Then
          .Image = Image
        End If
      End With

      Return oMenuItem
    Catch ex As Exception
      'Error
      Return Nothing
    End Try
  End Function

  ''' <summary>
  ''' Erstellt ein KryptonContextMenuHeading-Control
  ''' </summary>
  ''' <param name="Name">Interner Name des Menupunktes</param>
  ''' <param name="Text">Sichtbarer Text des Menupunktes</param>
  ''' <param name="ExtraText">Menupunkt ExtraText</param>
  ''' <param name="Tag">Object-Tag-Eigenschaft des Menupunktes</param>
  ''' <param name="Image">Optional ein Bild, welches dem Menupunkt zugewiesen werden soll</param>
  ''' <param name="Visible">Ist der Menupunkt sichtbar oder nicht</param>
  ''' <returns>Ist das Erstellen des Menupunktes erfolgreich, wird der ToolStripMenuItem zurückgegeben.
  '''   Im Fehlerfall wird 'NOTHING' zurückgegeben.</returns>
  ''' <remarks></remarks>
  Public Function CreateContextMenuHeading(ByVal Name As String, _
                                        Optional ByVal Text As String = "", _
                                        Optional ByVal ExtraText As String = "", _
                                        Optional ByVal Tag As Object = Nothing, _
                                        Optional ByRef Image As System.Drawing.Image = Nothing, _
                                        Optional ByVal Visible As Boolean = True) As ComponentFactory.Krypton.Toolkit.KryptonContextMenuHeading

    Dim oContextMenuHeading As ComponentFactory.Krypton.Toolkit.KryptonContextMenuHeading

    ' Name only gates creation and supplies the default Text. It is not assigned to the Krypton
    ' heading.
    If Name = "" Then Return Nothing

    If Text = "" Then Text = Name

    Try
      'Erstellen des Items
      oContextMenuHeading = New ComponentFactory.Krypton.Toolkit.KryptonContextMenuHeading()
      'Setzen der Eigenschaften
      With oContextMenuHeading
        .Text = Text
        .Tag = Tag
        .Visible = Visible
        .ExtraText = ExtraText
        If Not Image Is Nothing Then
          .Image = Image
        End If
      End With

      Return oContextMenuHeading
    Catch ex As Exception
      'Error
      Return Nothing
    End Try
  End Function

  ''' <summary>
  ''' Erstellt ein ToolStripButton-Control und fügt es in die angegebene Menu-Auflistung ein.
  ''' </summary>
  ''' <param name="Menu">Menu, in welches die Button eingefügt werden soll</param>
  ''' <param name="Name">Interner Name des Buttons</param>
  ''' <param name="Text">Sichtbarer Text des Buttons</param>
  ''' <param name="Tag">Object-Tag-Eigenschaft des Buttons</param>
  ''' <param name="Image">Optional ein Bild, welches dem Button zugewiesen werden soll</param>
  ''' <param name="ToolTipText">Zu zeigender Tooltip-Text des Buttons</param>
  ''' <param name="DisplayStyle">Wie wird der Button bzw. der Inhalt (Bild, Text) angezeigt</param>
  ''' <param name="ClickHandler">ClickHandler für den Button-Click-Event</param>
  ''' <param name="Visible">Ist der Button sichtbar oder nicht</param>
  ''' <returns>Ist das Erstellen des Buttons erfolgreich, wird das ToolStripButton-Control zurückgegeben.
  '''   Im Fehlerfall wird 'NOTHING' zurückgegeben.</returns>
  ''' <remarks></remarks>
  Public Function AddToolStripButton(ByRef Menu As ContextMenuStrip,
                                     ByVal Name As String,
                                     Optional ByVal Text As String = "",
                                     Optional ByVal Tag As Object = Nothing,
                                     Optional ByRef Image As System.Drawing.Image = Nothing,
                                     Optional ByVal ToolTipText As String = "",
                                     Optional ByVal DisplayStyle As System.Windows.Forms.ToolStripItemDisplayStyle = ToolStripItemDisplayStyle.ImageAndText,
                                     Optional ByRef ClickHandler As EventHandler = Nothing,
                                     Optional ByVal Visible As Boolean = True) As System.Windows.Forms.ToolStripButton

    Dim oButton As System.Windows.Forms.ToolStripButton

    Try
      ' A Nothing return means an empty Name or a failed creation. A Nothing Menu throws on Add
      ' and also ends in Nothing.
      oButton = CreateToolStripButton(Name, Text, Tag, Image, ToolTipText, DisplayStyle, Visible)

      'Button erstellt?
      If Not oButton Is Nothing Then
        'Zur Liste hinzufügen
        Menu.Items.Add(oButton)

        'ClickEvent-Handler hinzufügen
        If Not ClickHandler Is Nothing Then
          ' The handler is attached after the item is added. Each call adds its own subscription,
          ' so calling twice with one handler raises it twice per click.
          AddHandler oButton.Click, ClickHandler
        End If
        Return oButton
      End If

      Return Nothing

    Catch ex As Exception
      'Error
      Return Nothing
    End Try

  End Function

  ''' <summary>
  ''' Erstellt ein ToolStripButton-Control und fügt es in die angegebene Menu-Auflistung ein.
  ''' </summary>
  ''' <param name="Menu">Menu, in welches die Button eingefügt werden soll</param>
  ''' <param name="Name">Interner Name des Buttons</param>
  ''' <param name="Text">Sichtbarer Text des Buttons</param>
  ''' <param name="Tag">Object-Tag-Eigenschaft des Buttons</param>
  ''' <param name="Image">Optional ein Bild, welches dem Button zugewiesen werden soll</param>
  ''' <param name="ToolTipText">Zu zeigender Tooltip-Text des Buttons</param>
  ''' <param name="DisplayStyle">Wie wird der Button bzw. der Inhalt (Bild, Text) angezeigt</param>
  ''' <param name="ClickHandler">ClickHandler für den Button-Click-Event</param>
  ''' <param name="Visible">Ist der Button sichtbar oder nicht</param>
  ''' <returns>Ist das Erstellen des Buttons erfolgreich, wird das ToolStripButton-Control zurückgegeben.
  '''   Im Fehlerfall wird 'NOTHING' zurückgegeben.</returns>
  ''' <remarks></remarks>
  Public Function AddToolStripButton(ByRef Menu As MenuStrip,
                                     ByVal Name As String,
                                     Optional ByVal Text As String = "",
                                     Optional ByVal Tag As Object = Nothing,
                                     Optional ByRef Image As System.Drawing.Image = Nothing,
                                     Optional ByVal ToolTipText As String = "",
                                     Optional ByVal DisplayStyle As System.Windows.Forms.ToolStripItemDisplayStyle = ToolStripItemDisplayStyle.ImageAndText,
                                     Optional ByRef ClickHandler As EventHandler = Nothing,
                                     Optional ByVal Visible As Boolean = True) As System.Windows.Forms.ToolStripButton

    Dim oButton As System.Windows.Forms.ToolStripButton

    Try
      oButton = CreateToolStripButton(Name, Text, Tag, Image, ToolTipText, DisplayStyle, Visible)

      'Button erstellt?
      If Not oButton Is Nothing Then
        'Zur Liste hinzufügen
        Menu.Items.Add(oButton)

        'ClickEvent-Handler hinzufügen
        If Not ClickHandler Is Nothing Then
          AddHandler oButton.Click, ClickHandler
        End If
        Return oButton
      End If

      Return Nothing

    Catch ex As Exception
      'Error
      Return Nothing
    End Try

  End Function

  ''' <summary>
  ''' Erstellt ein ToolStripButton-Control und fügt es in die angegebene Menu-Auflistung ein.
  ''' </summary>
  ''' <param name="Menu">Menu, in welches die Button eingefügt werden soll</param>
  ''' <param name="Name">Interner Name des Buttons</param>
  ''' <param name="Text">Sichtbarer Text des Buttons</param>
  ''' <param name="Tag">Object-Tag-Eigenschaft des Buttons</param>
  ''' <param name="Image">Optional ein Bild, welches dem Button zugewiesen werden soll</param>
  ''' <param name="ToolTipText">Zu zeigender Tooltip-Text des Buttons</param>
  ''' <param name="DisplayStyle">Wie wird der Button bzw. der Inhalt (Bild, Text) angezeigt</param>
  ''' <param name="ClickHandler">ClickHandler für den Button-Click-Event</param>
  ''' <param name="Visible">Ist der Button sichtbar oder nicht</param>
  ''' <returns>Ist das Erstellen des Buttons erfolgreich, wird das ToolStripButton-Control zurückgegeben.
  '''   Im Fehlerfall wird 'NOTHING' zurückgegeben.</returns>
  ''' <remarks></remarks>
  Public Function AddToolStripButton(ByRef Menu As ToolStripMenuItem,
                                     ByVal Name As String,
                                     Optional ByVal Text As String = "",
                                     Optional ByVal Tag As Object = Nothing,
                                     Optional ByRef Image As System.Drawing.Image = Nothing,
                                     Optional ByVal ToolTipText As String = "",
                                     Optional ByVal DisplayStyle As System.Windows.Forms.ToolStripItemDisplayStyle = ToolStripItemDisplayStyle.ImageAndText,
                                     Optional ByRef ClickHandler As EventHandler = Nothing,
                                     Optional ByVal Visible As Boolean = True) As System.Windows.Forms.ToolStripButton

    Dim oButton As System.Windows.Forms.ToolStripButton

    Try
      oButton = CreateToolStripButton(Name, Text, Tag, Image, ToolTipText, DisplayStyle, Visible)

      'Button erstellt?
      If Not oButton Is Nothing Then
        'Zur Liste hinzufügen
        Menu.DropDownItems.Add(oButton)

        'ClickEvent-Handler hinzufügen
        If Not ClickHandler Is Nothing Then
          AddHandler oButton.Click, ClickHandler
        End If
        Return oButton
      End If

      Return Nothing

    Catch ex As Exception
      'Error
      Return Nothing
    End Try

  End Function

  ''' <summary>
  ''' Erstellt ein ToolStripButton-Control und fügt es in die angegebene Menu-Auflistung ein.
  ''' </summary>
  ''' <param name="Menu">Menu, in welches die Button eingefügt werden soll</param>
  ''' <param name="Name">Interner Name des Buttons</param>
  ''' <param name="Text">Sichtbarer Text des Buttons</param>
  ''' <param name="Tag">Object-Tag-Eigenschaft des Buttons</param>
  ''' <param name="Image">Optional ein Bild, welches dem Button zugewiesen werden soll</param>
  ''' <param name="ToolTipText">Zu zeigender Tooltip-Text des Buttons</param>
  ''' <param name="DisplayStyle">Wie wird der Button bzw. der Inhalt (Bild, Text) angezeigt</param>
  ''' <param name="ClickHandler">ClickHandler für den Button-Click-Event</param>
  ''' <param name="Visible">Ist der Button sichtbar oder nicht</param>
  ''' <returns>Ist das Erstellen des Buttons erfolgreich, wird das ToolStripButton-Control zurückgegeben.
  '''   Im Fehlerfall wird 'NOTHING' zurückgegeben.</returns>
  ''' <remarks></remarks>
  Public Function AddToolStripButton(ByRef Menu As ToolStrip,
                                     ByVal Name As String,
                                     Optional ByVal Text As String = "",
                                     Optional ByVal Tag As Object = Nothing,
                                     Optional ByRef Image As System.Drawing.Image = Nothing,
                                     Optional ByVal ToolTipText As String = "",
                                     Optional ByVal DisplayStyle As System.Windows.Forms.ToolStripItemDisplayStyle = ToolStripItemDisplayStyle.ImageAndText,
                                     Optional ByRef ClickHandler As EventHandler = Nothing,
                                     Optional ByVal Visible As Boolean = True) As System.Windows.Forms.ToolStripButton

    Dim oButton As System.Windows.Forms.ToolStripButton

    Try
      oButton = CreateToolStripButton(Name, Text, Tag, Image, ToolTipText, DisplayStyle, Visible)

      'Button erstellt?
      If Not oButton Is Nothing Then
        'Zur Liste hinzufügen
        Menu.Items.Add(oButton)

        'ClickEvent-Handler hinzufügen
        If Not ClickHandler Is Nothing Then
          AddHandler oButton.Click, ClickHandler
        End If
        Return oButton
      End If

      Return Nothing

    Catch ex As Exception
      'Error
      Return Nothing
    End Try

  End Function

  ''' <summary>
  ''' Erstellt ein ToolStripMenuItem-Control und fügt es in die angegebene Menu-Auflistung ein.
  ''' </summary>
  ''' <param name="Menu">Menu, in welches der Menupunkt eingefügt werden soll</param>
  ''' <param name="Name">Interner Name des Menupunktes</param>
  ''' <param name="Text">Sichtbarer Text des Menupunktes</param>
  ''' <param name="Tag">Object-Tag-Eigenschaft des Menupunktes</param>
  ''' <param name="Image">Optional ein Bild, welches dem Menupunkt zugewiesen werden soll</param>
  ''' <param name="ToolTipText">Zu zeigender Tooltip-Text des Menupunktes</param>
  ''' <param name="DisplayStyle">Wie wird der Menupunkt bzw. der Inhalt (Bild, Text) angezeigt</param>
  ''' <param name="ClickHandler">ClickHandler für den Menupunkt-Click-Event</param>
  ''' <param name="ShortcutKeys">ShortcutKeys</param>
  ''' <returns>Ist das Erstellen des Menupunktes erfolgreich, wird der ToolStripMenuItem zurückgegeben.
  '''   Im Fehlerfall wird 'NOTHING' zurückgegeben.</returns>
  ''' <remarks></remarks>
  Public Function AddToolStripMenuItem(ByRef Menu As ContextMenuStrip,
                                     ByVal Name As String,
                                     Optional ByVal Text As String = "",
                                     Optional ByVal Tag As Object = Nothing,
                                     Optional ByRef Image As System.Drawing.Image = Nothing,
                                     Optional ByVal ToolTipText As String = "",
                                     Optional ByVal DisplayStyle As System.Windows.Forms.ToolStripItemDisplayStyle = ToolStripItemDisplayStyle.ImageAndText,
                                     Optional ByRef ClickHandler As EventHandler = Nothing,
                                     Optional ByVal ShortcutKeys As Keys = Keys.None) As ToolStripMenuItem
    Dim oMenuItem As ToolStripMenuItem

    Try
      ' Visible is not passed, so the item is always created visible.
      oMenuItem = CreateToolStripMenuItem(Name, Text, Tag, Image, ToolTipText, DisplayStyle, ShortcutKeys)

      'Menupunkt erstellt?
      If Not oMenuItem Is Nothing Then
        'Zur Liste hinzufügen
        Menu.Items.Add(oMenuItem)
        'ClickEvent-Handler hinzufügen
        If Not ClickHandler Is Nothing Then
          AddHandler oMenuItem.Click, ClickHandler
        End If
        Return oMenuItem
      End If

      Return Nothing

    Catch ex As Exception
      'Error
      Return Nothing
    End Try

  End Function

  ''' <summary>
  ''' Erstellt ein KryptonContextMenuItem-Control und fügt es in die angegebene Menu-Auflistung ein.
  ''' </summary>
  ''' <param name="oItems">Menu, in welches der Menupunkt eingefügt werden soll</param>
  ''' <param name="Name">Interner Name des Menupunktes</param>
  ''' <param name="Text">Sichtbarer Text des Menupunktes</param>
  ''' <param name="ExtraText">Menupunkt ExtraText</param>
  ''' <param name="Tag">Object-Tag-Eigenschaft des Menupunktes</param>
  ''' <param name="Image">Optional ein Bild, welches dem Menupunkt zugewiesen werden soll</param>
  ''' <param name="ToolTipText">Zu zeigender Tooltip-Text des Menupunktes</param>
  ''' <param name="DisplayStyle">Wie wird der Menupunkt bzw. der Inhalt (Bild, Text) angezeigt</param>
  ''' <param name="ClickHandler">ClickHandler für den Menupunkt-Click-Event</param>
  ''' <param name="ShortcutKeys">ShortcutKeys</param>
  ''' <returns>Ist das Erstellen des Menupunktes erfolgreich, wird der ToolStripMenuItem zurückgegeben.
  '''   Im Fehlerfall wird 'NOTHING' zurückgegeben.</returns>
  ''' <remarks></remarks>
  Public Function AddToolStripMenuItem(ByRef oItems As ComponentFactory.Krypton.Toolkit.KryptonContextMenuItems,
                                     ByVal Name As String,
                                     Optional ByVal Text As String = "",
                                     Optional ByVal ExtraText As String = "",
                                     Optional ByVal Tag As Object = Nothing,
                                     Optional ByRef Image As System.Drawing.Image = Nothing,
                                     Optional ByVal ToolTipText As String = "",
                                     Optional ByVal DisplayStyle As System.Windows.Forms.ToolStripItemDisplayStyle = ToolStripItemDisplayStyle.ImageAndText,
                                     Optional ByRef ClickHandler As EventHandler = Nothing,
                                     Optional ByVal ShortcutKeys As Keys = Keys.None) As ComponentFactory.Krypton.Toolkit.KryptonContextMenuItem
    Dim oMenuItem As ComponentFactory.Krypton.Toolkit.KryptonContextMenuItem

    Try
      ' The item is added to oItems.Items, and the handler is attached only when the item was
      ' created.
      oMenuItem = CreateKryptonContextMenuItem(Name, Text, ExtraText, Tag, Image, ToolTipText, ShortcutKeys)

      'Menupunkt erstellt?
      If Not oMenuItem Is Nothing Then
        'Zur Liste hinzufügen
        oItems.Items.Add(oMenuItem)
        'ClickEvent-Handler hinzufügen
        If Not ClickHandler Is Nothing Then
          AddHandler oMenuItem.Click, ClickHandler
        End If
        Return oMenuItem
      End If

      Return Nothing

    Catch ex As Exception
      'Error
      Return Nothing
    End Try

  End Function


  ''' <summary>
  ''' Erstellt ein ToolStripMenuItem-Control und fügt es in die angegebene Menu-Auflistung ein.
  ''' </summary>
  ''' <param name="Menu">Menu, in welches der Menupunkt eingefügt werden soll</param>
  ''' <param name="Name">Interner Name des Menupunktes</param>
  ''' <param name="Text">Sichtbarer Text des Menupunktes</param>
  ''' <param name="Tag">Object-Tag-Eigenschaft des Menupunktes</param>
  ''' <param name="Image">Optional ein Bild, welches dem Menupunkt zugewiesen werden soll</param>
  ''' <param name="ToolTipText">Zu zeigender Tooltip-Text des Menupunktes</param>
  ''' <param name="DisplayStyle">Wie wird der Menupunkt bzw. der Inhalt (Bild, Text) angezeigt</param>
  ''' <param name="ClickHandler">ClickHandler für den Menupunkt-Click-Event</param>
  ''' <param name="ShortcutKeys">ShortcutKeys</param>
  ''' <returns>Ist das Erstellen des Menupunktes erfolgreich, wird der ToolStripMenuItem zurückgegeben.
  '''   Im Fehlerfall wird 'NOTHING' zurückgegeben.</returns>
  ''' <remarks></remarks>
  Public Function AddToolStripMenuItem(ByRef Menu As MenuStrip,
                                     ByVal Name As String,
                                     Optional ByVal Text As String = "",
                                     Optional ByVal Tag As Object = Nothing,
                                     Optional ByRef Image As System.Drawing.Image = Nothing,
                                     Optional ByVal ToolTipText As String = "",
                                     Optional ByVal DisplayStyle As System.Windows.Forms.ToolStripItemDisplayStyle = ToolStripItemDisplayStyle.ImageAndText,
                                     Optional ByRef ClickHandler As EventHandler = Nothing,
                                     Optional ByVal ShortcutKeys As Keys = Keys.None) As ToolStripMenuItem
    Dim oMenuItem As ToolStripMenuItem

    Try
      oMenuItem = CreateToolStripMenuItem(Name, Text, Tag, Image, ToolTipText, DisplayStyle, ShortcutKeys)

      'Menupunkt erstellt?
      If Not oMenuItem Is Nothing Then
        'Zur Liste hinzufügen
        Menu.Items.Add(oMenuItem)
        'ClickEvent-Handler hinzufügen
        If Not ClickHandler Is Nothing Then
          AddHandler oMenuItem.Click, ClickHandler
        End If
        Return oMenuItem
      End If

      Return Nothing

    Catch ex As Exception
      'Error
      Return Nothing
    End Try

  End Function

  ''' <summary>
  ''' Erstellt ein ToolStripMenuItem-Control und fügt es in die angegebene Menu-Auflistung ein.
  ''' </summary>
  ''' <param name="Menu">Menu, in welches der Menupunkt eingefügt werden soll</param>
  ''' <param name="Name">Interner Name des Menupunktes</param>
  ''' <param name="Text">Sichtbarer Text des Menupunktes</param>
  ''' <param name="Tag">Object-Tag-Eigenschaft des Menupunktes</param>
  ''' <param name="Image">Optional ein Bild, welches dem Menupunkt zugewiesen werden soll</param>
  ''' <param name="ToolTipText">Zu zeigender Tooltip-Text des Menupunktes</param>
  ''' <param name="DisplayStyle">Wie wird der Menupunkt bzw. der Inhalt (Bild, Text) angezeigt</param>
  ''' <param name="ClickHandler">ClickHandler für den Menupunkt-Click-Event</param>
  ''' <returns>Ist das Erstellen des Menupunktes erfolgreich, wird der ToolStripMenuItem zurückgegeben.
  '''   Im Fehlerfall wird 'NOTHING' zurückgegeben.</returns>
  ''' <remarks></remarks>
  Public Function AddToolStripMenuItem(ByRef Menu As ToolStripMenuItem,
                                     ByVal Name As String,
                                     Optional ByVal Text As String = "",
                                     Optional ByVal Tag As Object = Nothing,
                                     Optional ByRef Image As System.Drawing.Image = Nothing,
                                     Optional ByVal ToolTipText As String = "",
                                     Optional ByVal DisplayStyle As System.Windows.Forms.ToolStripItemDisplayStyle = ToolStripItemDisplayStyle.ImageAndText,
                                     Optional ByRef ClickHandler As EventHandler = Nothing,
                                     Optional ByVal ShortcutKeys As Keys = Keys.None) As System.Windows.Forms.ToolStripMenuItem
    Dim oMenuItem As ToolStripMenuItem

    Try
      'Zu erweitertem Menupunkt hinzufügen
      If Menu Is Nothing Then Return Nothing

      ' A Nothing Menu is rejected before the item is created, so no item is left unattached.
      oMenuItem = CreateToolStripMenuItem(Name, Text, Tag, Image, ToolTipText, DisplayStyle, ShortcutKeys)

      'Menupunkt erstellt?
      If Not oMenuItem Is Nothing Then
        'Zur Liste hinzufügen
        Menu.DropDownItems.Add(oMenuItem)
        'ClickEvent-Handler hinzufügen
        If Not ClickHandler Is Nothing Then
          AddHandler oMenuItem.Click, ClickHandler
        End If
        Return oMenuItem
      End If

      Return Nothing

    Catch ex As Exception
      'Error
      Return Nothing
    End Try

  End Function

  ''' <summary>
  ''' Erstellt ein ToolStripMenuItem-Control und fügt es in die angegebene Menu-Auflistung ein.
  ''' </summary>
  ''' <param name="Menu">Menu, in welches der Menupunkt eingefügt werden soll</param>
  ''' <param name="Name">Interner Name des Menupunktes</param>
  ''' <param name="Text">Sichtbarer Text des Menupunktes</param>
  ''' <param name="Tag">Object-Tag-Eigenschaft des Menupunktes</param>
  ''' <param name="Image">Optional ein Bild, welches dem Menupunkt zugewiesen werden soll</param>
  ''' <param name="ToolTipText">Zu zeigender Tooltip-Text des Menupunktes</param>
  ''' <param name="DisplayStyle">Wie wird der Menupunkt bzw. der Inhalt (Bild, Text) angezeigt</param>
  ''' <param name="ClickHandler">ClickHandler für den Menupunkt-Click-Event</param>
  ''' <returns>Ist das Erstellen des Menupunktes erfolgreich, wird der ToolStripMenuItem zurückgegeben.
  '''   Im Fehlerfall wird 'NOTHING' zurückgegeben.</returns>
  ''' <remarks></remarks>
  Public Function AddToolStripMenuItem(ByRef Menu As ToolStrip,
                                     ByVal Name As String,
                                     Optional ByVal Text As String = "",
                                     Optional ByVal Tag As Object = Nothing,
                                     Optional ByRef Image As System.Drawing.Image = Nothing,
                                     Optional ByVal ToolTipText As String = "",
                                     Optional ByVal DisplayStyle As System.Windows.Forms.ToolStripItemDisplayStyle = ToolStripItemDisplayStyle.ImageAndText,
                                     Optional ByRef ClickHandler As EventHandler = Nothing,
                                     Optional ByVal ShortcutKeys As Keys = Keys.None) As ToolStripMenuItem

    Dim oMenuItem As ToolStripMenuItem

    Try
      oMenuItem = CreateToolStripMenuItem(Name, Text, Tag, Image, ToolTipText, DisplayStyle, ShortcutKeys)

      'Menupunkt erstellt?
      If Not oMenuItem Is Nothing Then
        'Zur Liste hinzufügen
        Menu.Items.Add(oMenuItem)
        'ClickEvent-Handler hinzufügen
        If Not ClickHandler Is Nothing Then
          AddHandler oMenuItem.Click, ClickHandler
        End If
        Return oMenuItem
      End If

      Return Nothing

    Catch ex As Exception
      'Error
      Return Nothing
    End Try

  End Function

  ''' <summary>
  ''' Erstellt ein KryptonContextMenuHeading-Control und fügt es in die angegebene Menu-Auflistung ein.
  ''' </summary>
  ''' <param name="Menu">Menu, in welches der Menupunkt eingefügt werden soll</param>
  ''' <param name="Name">Interner Name des Menupunktes</param>
  ''' <param name="Text">Sichtbarer Text des Menupunktes</param>
  ''' <param name="ExtraText">Menupunkt ExtraText</param>
  ''' <param name="Tag">Object-Tag-Eigenschaft des Menupunktes</param>
  ''' <param name="Image">Optional ein Bild, welches dem Menupunkt zugewiesen werden soll</param>
  ''' <returns>Ist das Erstellen des Menupunktes erfolgreich, wird der KryptonContextMenuHeading zurückgegeben.
  '''   Im Fehlerfall wird 'NOTHING' zurückgegeben.</returns>
  ''' <remarks></remarks>
  Public Function AddToolStripHeading(ByRef Menu As ComponentFactory.Krypton.Toolkit.KryptonContextMenu,
                                     ByVal Name As String,
                                     Optional ByVal Text As String = "",
                                     Optional ByVal ExtraText As String = "",
                                     Optional ByVal Tag As Object = Nothing,
                                     Optional ByRef Image As System.Drawing.Image = Nothing) As ComponentFactory.Krypton.Toolkit.KryptonContextMenuHeading
    Dim oContextMenuHeading As ComponentFactory.Krypton.Toolkit.KryptonContextMenuHeading

    Try
      ' Headings get no click handler and are created visible.
      oContextMenuHeading = CreateContextMenuHeading(Name, Text, ExtraText, Tag, Image)

      'Menupunkt erstellt?
      If Not oContextMenuHeading Is Nothing Then
        'Zur Liste hinzufügen
        Menu.Items.Add(oContextMenuHeading)
        Return oContextMenuHeading
      End If

      Return Nothing

    Catch ex As Exception
      'Error
      Return Nothing
    End Try

  End Function

  ''' <summary>
  ''' Fügt dem Kontextmenu einen ToolStripSeparator hinzu
  ''' </summary>
  ''' <param name="Menu">Menu, in welches der Menupunkt eingefügt werden soll</param>
  ''' <returns>Ist das Erstellen des Menupunktes erfolgreich, wird TRUE zurückgegeben.
  '''   Im Fehlerfall wird 'FALSE zurückgegeben.</returns>
  ''' <remarks></remarks>
  Public Function AddToolStripSeparator(ByRef Menu As ContextMenuStrip, Optional ByVal Name As String = "", Optional ByVal Tag As Object = Nothing) As Boolean
    ' Unlike buttons and menu items, separators accept an empty Name.
    Dim oMenuItem As New ToolStripSeparator

    Try
      oMenuItem.Name = Name
      oMenuItem.Tag = Tag
      Menu.Items.Add(oMenuItem)
      Return True

    Catch ex As Exception
      'Error
      Return False
    End Try

  End Function


  ''' <summary>
  ''' Fügt dem Kontextmenu einen KryptonContextMenuSeparator hinzu
  ''' </summary>
  ''' <param name="Menu">Menu, in welches der Menupunkt eingefügt werden soll</param>
  ''' <returns>Ist das Erstellen des Menupunktes erfolgreich, wird TRUE zurückgegeben.
  '''   Im Fehlerfall wird 'FALSE zurückgegeben.</returns>
  ''' <remarks></remarks>
  Public Function AddToolStripSeparator(ByRef Menu As ComponentFactory.Krypton.Toolkit.KryptonContextMenu, Optional ByVal Tag As Object = Nothing) As Boolean
    ' The Krypton separator takes no Name, only a Tag. A Nothing Menu throws on Add and the
    ' function returns False.
    Dim oMenuItem As New ComponentFactory.Krypton.Toolkit.KryptonContextMenuSeparator()

    Try
      oMenuItem.Tag = Tag
      Menu.Items.Add(oMenuItem)
      Return True

    Catch ex As Exception
      'Error
      Return False
    End Try

  End Function

  ''' <summary>
  ''' Fügt dem Menu einen Separator hinzu
  ''' </summary>
  ''' <param name="Menu">Menu, in welches der Menupunkt eingefügt werden soll</param>
  ''' <returns>Ist das Erstellen des Menupunktes erfolgreich, wird TRUE zurückgegeben.
  '''   Im Fehlerfall wird 'FALSE zurückgegeben.</returns>
  ''' <remarks></remarks>
  Public Function AddToolStripSeparator(ByRef Menu As MenuStrip, Optional ByVal Name As String = "", Optional ByVal Tag As Object = Nothing) As Boolean
    Dim oMenuItem As New ToolStripSeparator

    Try
      oMenuItem.Name = Name
      oMenuItem.Tag = Tag
      Menu.Items.Add(oMenuItem)
      Return True

    Catch ex As Exception
      'Error
      Return False
    End Try

  End Function

  ''' <summary>
  ''' Fügt einem Kontextmenupunkt einen Separator hinzu
  ''' </summary>
  ''' <param name="Menu">Menu, in welches der Menupunkt eingefügt werden soll</param>
  ''' <returns>Ist das Erstellen des Menupunktes erfolgreich, wird TRUE zurückgegeben.
  '''   Im Fehlerfall wird 'FALSE zurückgegeben.</returns>
  ''' <remarks></remarks>
  Public Function AddToolStripSeparator(ByRef Menu As ToolStripMenuItem, Optional ByVal Name As String = "", Optional ByVal Tag As Object = Nothing) As Boolean
    Dim oMenuItem As New ToolStripSeparator

    Try
      oMenuItem.Name = Name
      oMenuItem.Tag = Tag
      Menu.DropDownItems.Add(oMenuItem)
      Return True

    Catch ex As Exception
      'Error
      Return False
    End Try

  End Function

  ''' <summary>
  ''' Fügt einem Toolstrip einen Separator hinzu
  ''' </summary>
  ''' <param name="Menu">Menu, in welches der Menupunkt eingefügt werden soll</param>
  ''' <returns>Ist das Erstellen des Menupunktes erfolgreich, wird TRUE zurückgegeben.
  '''   Im Fehlerfall wird 'FALSE zurückgegeben.</returns>
  ''' <remarks></remarks>
  Public Function AddToolStripSeparator(ByRef Menu As ToolStrip, Optional ByVal Name As String = "", Optional ByVal Tag As Object = Nothing) As Boolean
    Dim oMenuItem As New ToolStripSeparator

    Try
      oMenuItem.Name = Name
      oMenuItem.Tag = Tag
      Menu.Items.Add(oMenuItem)
      Return True

    Catch ex As Exception
      'Error
      Return False
    End Try

  End Function

  ''' <summary>
  ''' Füllt die angegebene TreeView-Collection mit den Nodes der angegebenen XML-knoten
  ''' </summary>
  ''' <param name="node">Knoten, welcher in den Tree eingefügt werden soll</param>
  ''' <param name="parentnode">Knoten-Container, in welchem der Knoten hinzugefügt werden soll</param>
  ''' <param name="AddAttributesAsNodes">Sollen die Attribute des Knotens als weitere Tree-Knoten erfasst werden etc.</param>
  ''' <remarks></remarks>
  Public Sub FillTree(ByVal node As System.Xml.XmlNode, _
                      ByVal parentnode As System.Windows.Forms.TreeNodeCollection, _
                      ByVal AddAttributesAsNodes As Boolean)

    Dim newparentnode As TreeNodeCollection = Nothing

    Try
      ' Text and CDATA nodes are skipped, so element content never appears in the tree. Only node
      ' names and, through AddNodeToTree, attributes are shown.
      If node Is Nothing Or _
         node.NodeType = XmlNodeType.Text Or _
         node.NodeType = XmlNodeType.CDATA Then Exit Sub

      ' The returned collection belongs to the new tree node and becomes the parent for this
      ' node's children.
      newparentnode = Me.AddNodeToTree(node, parentnode)
      ' Without AddAttributesAsNodes, the attribute nodes just added under the new node are removed again.
      If Not AddAttributesAsNodes AndAlso Not newparentnode Is Nothing AndAlso Not newparentnode Is parentnode Then newparentnode.Clear()

      For Each objChildNode As XmlNode In node.ChildNodes
        ' Recursion depth follows the XML depth. An exception anywhere is swallowed and leaves the
        ' tree filled up to that point.
        FillTree(objChildNode, newparentnode, AddAttributesAsNodes)
      Next

    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' Fügt einen neuen TreeNode in die übergebene Collection ein
  ''' </summary>
  ''' <param name="node">Hinzufügender Knoten</param>
  ''' <param name="parentnode">Container, in welchem der Knoten erfasst werden soll</param>
  ''' <returns>Der neu erstellte Knoten</returns>
  ''' <remarks></remarks>
  Private Function AddNodeToTree(ByVal node As System.Xml.XmlNode, _
                                 ByVal parentnode As System.Windows.Forms.TreeNodeCollection) As System.Windows.Forms.TreeNodeCollection

    Dim objTreeNode As TreeNode

    objTreeNode = CreateTreeNodeFromXmlNode(node)

    Try
      'Node konnte nicht erstellt werden
      If objTreeNode Is Nothing Then Return parentnode

      'Eigenschaften hinzufügen
      If Not parentnode Is Nothing Then
        parentnode.Add(objTreeNode)
        ' Attributes are added as child nodes before the element children are filled in, so they
        ' appear first under the node.
        If Not node.Attributes Is Nothing AndAlso node.Attributes.Count > 0 Then
          Dim objAttributeTreeNode As TreeNode
          For intC As Integer = 0 To node.Attributes.Count - 1
            ' Each attribute becomes one node with the text "name: value". id="7" shows as "id:
            ' 7".
            objAttributeTreeNode = New TreeNode(node.Attributes(intC).Name & ": " & node.Attributes(intC).Value)
            objTreeNode.Nodes.Add(objAttributeTreeNode)
          Next intC
        End If
      End If

      ' The node's own Nodes collection is returned, so the caller fills the children into this
      ' node.
      Return objTreeNode.Nodes

    Catch ex As Exception
      Return Nothing
    End Try
  End Function

  ''' <summary>
  ''' Erstellt einen Tree-Knoten aus dem übergebenen XML-Knoten
  ''' </summary>
  ''' <param name="node">Knoten, welcher in den Tree erstellt werden soll</param>
  ''' <returns>Der erstellte Tree-Knoten</returns>
  ''' <remarks></remarks>
  Private Function CreateTreeNodeFromXmlNode(ByVal node As System.Xml.XmlNode) As System.Windows.Forms.TreeNode
    ' Every node type that reaches this point gets a tree node labelled with node.Name.
    Dim objTreeNode As New TreeNode

    Try
      If node.HasChildNodes And Not node.FirstChild Is Nothing Then
        objTreeNode = New TreeNode(node.Name)
      ElseIf node.NodeType = XmlNodeType.CDATA Then
        'Nicht erstellen
      Else
        objTreeNode = New TreeNode(node.Name)
      End If

      Return objTreeNode
    Catch ex As Exception
      Return Nothing
    End Try
  End Function

  ''' <summary>
  '''   Zeigt ein MsgBox mit einer "Dont show me this again"-Checkbox
  '''   Das Benutzerfenster von API-Guide.com:
  '''   http://www.apiguide.com/library/APIByCategory.aspx?category=API228:Windows,%20shell%20and%20services
  ''' </summary>
  ''' <param name="Prompt">String. Der Textinhalt der Messagebox.</param>
  ''' <param name="AppTitle">String. Name der Anwendung.</param>
  ''' <param name="RegName">String. ID damit Windows sich merken kann
  '''   welche Entscheidung gewählt wurde. z.B. "Exit Dialog Offline"
  '''   Siehe Registry in Windows:
  '''   HKCU\Software\Microsoft\Windows\CurrentVersion\Explorer\DontShowMeThisDialogAgain</param>
  ''' <param name="Buttons">MsgBoxStyle. Gibt die auzugebenden Buttons an.</param>
  ''' <param name="Title">String. Titelzeile der Messagebox.</param>
  ''' <param name="hWnd">Long. Messagebox zeigt das Icon der übergebenen HWND. FALLS 0, wird das Programmicon angezeigt.</param>
  ''' <param name="rDefault">MessageBoxResult. Gibt den Standardwert zurück, welcher nur angezeigt wird, wenn
  '''   Keine Antwort mehr vorliegt, weil es in der Registry gespeichert wurde. Standard: vbOk.</param>
  ''' <returns>
  '''  Returns the value of the button pressed by the user, or IDOK when a nonfatal internal
  '''  error occurred. 
  '''  HRESULT value           Description
  '''  S_OK                    MessageBox returned successfully. Check the return code
  '''                          returned by the MessageBox to see which button was clicked.
  '''  E_INVALIDARG            One or more arguments are invalid.
  '''  ERROR_OUTOFMEMORY       There is insufficient memory to create the message box, or the
  '''                          hrReturnValue parameter is NULL.
  '''  ERROR_CANCELLED         User has chosen not to create the message box again.
  '''   
  '''   Return value                      Pressed button
  '''    1                                 IDOK
  '''    2                                 IDCANCEL
  '''    3                                 IDABORT
  '''    4                                 IDRETRY
  '''    5                                 IDIGNORE
  '''    6                                 IDYES
  '''    7                                 IDNO
  '''    8                                 IDCLOSE
  '''    10(0xA)                           IDTRYAGAIN
  '''    11(0xB)                           IDCONTINUE
  ''' </returns>
  ''' <remarks>
  '''  Verwendungsbeispiel:
  '''  MsgBoxCheckBox("Möchten Sie das Programm wirklich verlassen?", "API-Guide.Com Demo", "OfflineExit")
  ''' Ansprechen der Exit-Routine im Form:
  ''' If MsgBoxCheckBox("Das Form wird nun geschlossen. Fortfahren?",
  '''                   Me.Text,
  '''                   Me.Name & "_Closing",
  '''                   MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo,
  '''                   "Programm beenden") = MsgBoxResult.Yes Then
  '''   Do_Advanced_Stuff()
  ''' End If
  ''' </remarks>
  Public Shared Function MsgBoxCheckBox(ByVal Prompt As String,
                                        ByVal AppTitle As String,
                                        ByVal RegName As String,
                                 Optional ByVal Buttons As MsgBoxStyle = MsgBoxStyle.OkOnly,
                                 Optional ByVal Title As String = "",
                                 Optional ByVal hWnd As Integer = Nothing,
                                 Optional ByVal rDefault As MsgBoxResult = MsgBoxResult.Ok) As MsgBoxResult
    ' Shows the message box through SHMessageBoxCheck. A hWnd of 0 means the box has no owner
    ' window.
    Dim Response As Integer

    Try
      ' The registry value name is "zennoDex_" & AppTitle & "_" & RegName. With AppTitle "Demo"
      ' and RegName "Exit" it becomes "zennoDex_Demo_Exit". ResetMsgBoxCheckBox finds entries by
      ' the same "zennoDex_" & AppTitle prefix, so both places must build it the same way.
      Response = SHMessageBoxCheck(hWnd,
                                    Prompt,
                                    Title,
                                    Buttons,
                                    0,
                                    "zennoDex_" & AppTitle & "_" & RegName)

      'Gibt es schon eine Antwort in der Registry?
      If Response = 0 Then Return rDefault

      'Nein,
      Return CType(Response, MsgBoxResult)

    Catch ex As Exception
      ' If the native call fails, a plain MsgBox is shown instead. It has no checkbox and stores
      ' nothing, so the user is asked again next time.
      Return MsgBox(Prompt, Buttons, Title)
    End Try
  End Function

  ''' <summary>
  '''   Deaktiviert alle "Dont show me this again"-Checkboxes
  '''   auf dem lokalen System.
  '''   API-Guide: http://www.apiguide.com/forum/viewtopic.php?f=5&t=7064
  ''' </summary>
  ''' <returns>Returns true when all completed fine</returns>
  ''' <remarks>
  ''' Verwendung:
  ''' ResetMsgBoxCheckBox("API-Guide Demo")
  ''' </remarks>
  Public Shared Function ResetMsgBoxCheckBox(ByVal AppTitle As String) As Boolean

    Dim keyName = "Software\Microsoft\Windows\CurrentVersion\Explorer\DontShowMeThisDialogAgain"

    Try
      ' The key is opened writable because DeleteValue needs it. If the key does not exist yet,
      ' OpenSubKey returns Nothing, the next line throws, and the function returns False.
      Using dialogKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(keyName, True)

      ' GetValueNames returns a separate array, so deleting values inside the loop does not
      ' disturb the enumeration.
      Dim arrValueNames As String() = dialogKey.GetValueNames
      For Each val As String In arrValueNames
        ' Matching is by prefix only. Resetting "App" also removes entries written for an AppTitle
        ' such as "AppX", because "zennoDex_AppX_..." starts with "zennoDex_App".
        If val.StartsWith("zennoDex_" & AppTitle) Then dialogKey.DeleteValue(val)
      Next val
      End Using

      Return True
    Catch ex As Exception
      Return False
    End Try

  End Function

  Public Function SaveInitFormStatus(ByRef Form As System.Windows.Forms.Form,
                                     ByVal AppTitle As String,
                                     ByVal ScreenWidth As Integer,
                                     ByVal ScreenHeight As Integer) As Boolean
    ' Uses Form.Name as the registry key for the form. Two forms with the same Name share one set
    ' of settings.
    Return SaveInitFormStatus(Form, AppTitle, ScreenWidth, ScreenHeight, Form.Name)
  End Function

  Public Function SaveInitFormStatus(ByRef Form As System.Windows.Forms.Form,
                                     ByVal AppTitle As String,
                                     ByVal ScreenWidth As Integer,
                                     ByVal ScreenHeight As Integer,
                                     ByVal FormName As String) As Boolean

    'Speichern Forminitialisierungsparameter
    Dim oRegistry As clsRegistry

    Try
      oRegistry = New clsRegistry

      'Forminitialisierungsparameter speichern
      'Ist in der Basisregistry das Setting "FormWidth" vorhanden sind keine Initialisierungsparameter vorhanden
      'oder wurden alle auf "Default" zurückgesetzt
      'Dann sollten alle Initialisierungsparameter gesetzt werden
      If CType(oRegistry.Get34uFormSetting(AppTitle, FormName, "FormWidth", "-1"), Integer) = -1 Then
        Dim oWindowState As FormWindowState

        oWindowState = Form.WindowState
        ' Switched to Normal so that the Size and Location set below are the normal bounds and not
        ' those of a maximized or minimized window. The original state is put back after the
        ' values are saved.
        Form.WindowState = FormWindowState.Normal
        Dim Size As Size
        Size = New Size
        Dim Point As Point
        Point = New Point

        'Größe auf 90% des Screen setzen
        Size.Width = ScreenWidth * 0.9
        ' 90% of the given screen size. For 1920 x 1080 this gives 1728 x 972. Assigning a Double
        ' to an Integer rounds, so 1366 * 0.9 = 1229.4 becomes 1229.
        Size.Height = ScreenHeight * 0.9
        'Position in der Mitte setzen
        Point.X = (ScreenWidth - ScreenWidth * 0.9) / 2
        ' Centres the 90% window by splitting the leftover space. For 1920 x 1080: X = (1920 -
        ' 1728) / 2 = 96 and Y = (1080 - 972) / 2 = 54.
        Point.Y = (ScreenHeight - ScreenHeight * 0.9) / 2

        Form.Size = Size
        Form.Location = Point
        ' Manual is required, otherwise the Location set above is ignored when the form is first
        ' shown.
        Form.StartPosition = FormStartPosition.Manual

        'Initialisierungsparameter Formstatus
        oRegistry.Save34uFormSetting(AppTitle, FormName, "FormWidth", Form.Size.Width.ToString)
        ' Width, height and position are read back from the form after assignment, so the stored
        ' values are the ones the form accepted, including any MinimumSize or MaximumSize limits.
        oRegistry.Save34uFormSetting(AppTitle, FormName, "FormHeight", Form.Size.Height.ToString)
        oRegistry.Save34uFormSetting(AppTitle, FormName, "FormPosX", Form.Location.X.ToString)
        oRegistry.Save34uFormSetting(AppTitle, FormName, "FormPosY", Form.Location.Y.ToString)
        ' CStr of an enum gives its number, not its name. RestoreFormStatus converts the number
        ' back with CType, so the stored format must stay numeric.
        oRegistry.Save34uFormSetting(AppTitle, FormName, "FormStartPos", CStr(Form.StartPosition))
        ' The monitor count is stored so that RestoreFormStatus can detect when fewer screens are
        ' attached than when the values were saved.
        oRegistry.Save34uFormSetting(AppTitle, FormName, "MonitorCount", Screen.AllScreens().Count.ToString)

        Form.WindowState = oWindowState
        Return True
      End If
      ' False here also means settings already existed and nothing was written, not only that an
      ' error occurred.
      Return False

    Catch ex As Exception
      'Error
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Sichert die Positions- und Größeninformationen eines Formulars in die Registry
  ''' </summary>
  ''' <param name="Form">Formular, dessen Positions- und Größenparameter gespeichert werden sollen</param>
  ''' <param name="AppTitle">Name der Anwendung</param>
  ''' <returns>Ist das Speichern erfolgreich, wird TRUE zurückgegeben. Im Fehlerfall wird FALSE zurückgegeben.</returns>
  ''' <remarks></remarks>
  Public Function SaveFormStatus(ByRef Form As System.Windows.Forms.Form, ByVal AppTitle As String) As Boolean
    ' Uses Form.Name as the registry key for the form. Use the FormName overload when several
    ' instances of one form need separate settings.
    Return SaveFormStatus(Form, AppTitle, Form.Name)
  End Function

  ''' <summary>
  ''' Sichert die Positions- und Größeninformationen eines Formulars in die Registry
  ''' </summary>
  ''' <param name="Form">Formular, dessen Positions- und Größenparameter gespeichert werden sollen</param>
  ''' <param name="AppTitle">Name der Anwendung</param>
  ''' <param name="FormName">Name des Formulars</param>
  ''' <returns>Ist das Speichern erfolgreich, wird TRUE zurückgegeben. Im Fehlerfall wird FALSE zurückgegeben.</returns>
  ''' <remarks></remarks>
  Public Function SaveFormStatus(ByRef Form As System.Windows.Forms.Form, ByVal AppTitle As String, ByVal FormName As String) As Boolean
    'Speichern Forminitialisierungsparameter
    Dim oRegistry As clsRegistry
    Dim intVal As Integer

    Try
      oRegistry = New clsRegistry

      'Settings schreiben 
      If Not Form.WindowState = FormWindowState.Maximized And
         Not Form.WindowState = FormWindowState.Minimized Then
        'nur wenn nicht maximiert/minimiert
        oRegistry.Save34uFormSetting(AppTitle, FormName, "FormWidth", Form.Size.Width.ToString)
        ' Size and position are only written while the window is Normal. A maximized form reports
        ' its screen-filling size, which would otherwise replace the last normal size.
        oRegistry.Save34uFormSetting(AppTitle, FormName, "FormHeight", Form.Size.Height.ToString)
        intVal = Form.Location.X
        ' Negative coordinates are stored as 0, so a window dragged to X = -8 is saved at X = 0
        ' and restores fully on screen.
        If intVal < 0 Then intVal = 0
        oRegistry.Save34uFormSetting(AppTitle, FormName, "FormPosX", intVal.ToString)
        intVal = Form.Location.Y
        If intVal < 0 Then intVal = 0
        oRegistry.Save34uFormSetting(AppTitle, FormName, "FormPosY", intVal.ToString)
        oRegistry.Save34uFormSetting(AppTitle, FormName, "FormStartPos", CStr(Form.StartPosition))
      End If
      ' The window state is written even when size and position were skipped, except for a minimized
      ' form, which keeps the last saved state. A maximized
      ' form therefore restores maximized over the last saved normal bounds.
      If Not Form.WindowState = FormWindowState.Minimized Then oRegistry.Save34uFormSetting(AppTitle, FormName, "FormWindowState", CStr(Form.WindowState))
      ' The monitor count is written on every save. RestoreFormStatus compares it with the current
      ' screens.
      oRegistry.Save34uFormSetting(AppTitle, FormName, "MonitorCount", Screen.AllScreens().Count.ToString)

      Return True

    Catch ex As Exception
      'Error
      Return False
    End Try

  End Function

  ''' <summary>
  ''' Stellt die Positions- und Größeninformationen eines Formulars aus der Registry wieder her
  ''' </summary>
  ''' <param name="Form">Formular, dessen Positions- und Größenparameter/-werte wieder hergestellt werden sollen</param>
  ''' <param name="AppTitle">Name der Anwendung</param>
  ''' <param name="InitWidth">Forminitialisierungsparameter: Breite</param>
  ''' <param name="InitHeight">Forminitialisierungsparameter: Höhe</param>
  ''' <param name="InitPosX">Forminitialisierungsparameter: Position X</param>
  ''' <param name="InitPosY">Forminitialisierungsparameter: Position Y</param>
  ''' <param name="InitStartPos">Forminitialisierungsparameter: Startposition</param>
  ''' <param name="InitWindowState">Forminitialisierungsparameter: Fensterstatus</param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Function RestoreFormStatus(ByRef Form As System.Windows.Forms.Form,
                                    ByVal AppTitle As String,
                                    Optional ByVal InitWidth As Integer = 500,
                                    Optional ByVal InitHeight As Integer = 400,
                                    Optional ByVal InitPosX As Integer = -1,
                                    Optional ByVal InitPosY As Integer = -1,
                                    Optional ByVal InitStartPos As FormStartPosition = FormStartPosition.CenterScreen,
                                    Optional ByVal InitWindowState As FormWindowState = FormWindowState.Normal) As Boolean
    ' Uses Form.Name as the registry key for the form, matching the SaveFormStatus overload
    ' without FormName.
    Return RestoreFormStatus(Form, AppTitle, Form.Name, InitWidth, InitHeight, InitPosX, InitPosY, InitStartPos, InitWindowState)
  End Function

  ''' <summary>
  ''' Stellt die Positions- und Größeninformationen eines Formulars aus der Registry wieder her
  ''' </summary>
  ''' <param name="Form">Formular, dessen Positions- und Größenparameter/-werte wieder hergestellt werden sollen</param>
  ''' <param name="AppTitle">Name der Anwendung</param>
  ''' <param name="FormName">Name des Formulars</param>
  ''' <param name="InitWidth">Forminitialisierungsparameter: Breite</param>
  ''' <param name="InitHeight">Forminitialisierungsparameter: Höhe</param>
  ''' <param name="InitPosX">Forminitialisierungsparameter: Position X</param>
  ''' <param name="InitPosY">Forminitialisierungsparameter: Position Y</param>
  ''' <param name="InitStartPos">Forminitialisierungsparameter: Startposition</param>
  ''' <param name="InitWindowState">Forminitialisierungsparameter: Fensterstatus</param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Function RestoreFormStatus(ByRef Form As System.Windows.Forms.Form,
                                    ByVal AppTitle As String,
                                    ByVal FormName As String,
                                    Optional ByVal InitWidth As Integer = 500,
                                    Optional ByVal InitHeight As Integer = 400,
                                    Optional ByVal InitPosX As Integer = -1,
                                    Optional ByVal InitPosY As Integer = -1,
                                    Optional ByVal InitStartPos As FormStartPosition = FormStartPosition.CenterScreen,
                                    Optional ByVal InitWindowState As FormWindowState = FormWindowState.Normal) As Boolean

    'Speichern Forminitialisierungsparameter
    Dim oRegistry As clsRegistry
    Dim Size As System.Drawing.Size
    Size = New System.Drawing.Size
    Dim Point As System.Drawing.Point
    Point = New System.Drawing.Point
    Dim Screens() As Screen
    Dim oScreen As Screen
    Dim intMonitorCount As Integer = 0

    Try
      ' StartPosition only takes effect when a form is first shown, so this must run before Show
      ' or ShowDialog.
      oRegistry = New clsRegistry
      Screens = Screen.AllScreens()

      'Forminitialisierungsparameter anwenden
      Size.Width = CType(oRegistry.Get34uFormSetting(AppTitle, FormName, "FormWidth", InitWidth.ToString), Integer)
      ' Each setting falls back to the matching Init value when it is missing. A stored value that
      ' is not a number makes CType throw, and the function returns False with the form only
      ' partly changed.
      Size.Height = CType(oRegistry.Get34uFormSetting(AppTitle, FormName, "FormHeight", InitHeight.ToString), Integer)
      Point.X = CType(oRegistry.Get34uFormSetting(AppTitle, FormName, "FormPosX", InitPosX.ToString), Integer)
      Point.Y = CType(oRegistry.Get34uFormSetting(AppTitle, FormName, "FormPosY", InitPosY.ToString), Integer)
      ' A missing MonitorCount counts as one monitor.
      intMonitorCount = CType(oRegistry.Get34uFormSetting(AppTitle, FormName, "MonitorCount", "1"), Integer)

      '#####################################################################################################
      'Wurde im Registry die Anzahl der Monitore gesichert?
      'Wenn ja, dann muss geprüft werden, ob diese Anzahl mit dem Ist-Zustand des Systems noch übereinstimmt
      '#####################################################################################################

      Form.Size = Size
      ' The window state is applied before the checks below, so it still holds when one of them
      ' falls back to CenterScreen. The value is stored as a number, as written by SaveFormStatus.
      Form.WindowState = CType(oRegistry.Get34uFormSetting(AppTitle, FormName, "FormWindowState", CStr(InitWindowState)), FormWindowState)

      ' More monitors were attached when the values were saved than are attached now. The stored
      ' position may lie on a missing screen, so the form is centred instead.
      If intMonitorCount > Screens.Count Then
        Form.StartPosition = FormStartPosition.CenterScreen
        Return True
      End If
      ' The screen that holds the stored position, or the nearest one, is used for the size checks.
      oScreen = Screen.FromPoint(Point)
      ' A saved size wider or taller than that screen's working area would not fit, so the form is
      ' centred. The saved size has already been applied above.
      If oScreen.WorkingArea.Width < Size.Width Then
        Form.StartPosition = FormStartPosition.CenterScreen
        Return True
      End If
      If oScreen.WorkingArea.Height < Size.Height Then
        Form.StartPosition = FormStartPosition.CenterScreen
        Return True
      End If

      ' -1 is the "no coordinates" marker. Only when both X and Y are -1 is the stored or initial
      ' StartPosition used. Otherwise the position is applied manually.
      If Not Point.X = -1 Or Not Point.Y = -1 Then
        'Auf einem bestimmten Punkt?
        If Point.X < 0 Then Point.X = 0
        ' Other negative values are clamped. A stored (-1, 50) is not the marker and becomes (0,
        ' 50).
        If Point.Y < 0 Then Point.Y = 0
        ' Manual is required for Location to be honoured when the form is shown.
        Form.StartPosition = FormStartPosition.Manual
        Form.Location = Point
      Else
        'keine Koordinaten
        Form.StartPosition = CType(oRegistry.Get34uFormSetting(AppTitle, FormName, "FormStartPos", CStr(InitStartPos)), FormStartPosition)
      End If

      Return True

    Catch ex As Exception
      'Error
      Return False
    End Try

  End Function

  ''' <summary>
  ''' Prüft ob Rechtsklick auf DatagridView ausgeführt wurde um in der Zeile eine Selektion zu starten
  ''' Funtktion hat nur über den Objekt- und MouseEvenArgs-Parameter Erfolg, da auf den e.Button in der DataGridView
  ''' nicht direkt, sondern nur in der MouseUp Funktion zugegriffen werden kann.
  ''' </summary>
  ''' <param name="sender">Sender-Object aus MouseUp-Event der Aufrufenden DataGridView</param>
  ''' <param name="e">EventsArg - Object aus MouseUp-Event der Aufrufenden DataGridView</param>
  ''' <returns></returns>
  ''' <remarks>
  ''' In Aufrufender DataGridView folgenden Code in das Sub DataGridView_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseUp 
  '''       Me.SetMouseButtonSelection(sender,e)
  ''' End Sub
  ''' einfügen
  ''' </remarks>
  Public Function SetMouseButtonSelection(ByVal sender As Object, ByVal e As MouseEventArgs) As Boolean
    'Prüft ob Rechtsklick auf DatagridView ausgeführt wurde um in der Zeile eine Selektion zu starten

    Dim doDGV As DataGridView
    Dim hti As DataGridView.HitTestInfo

    ' A sender that is not a DataGridView is ignored.
    doDGV = TryCast(sender, DataGridView)
    If Not doDGV Is Nothing Then
      'Nur wenn Zeilen vorhanden
      If doDGV.Rows.Count = 0 Then Exit Function

      ' Only the right button changes the selection. Left clicks keep the grid's own selection
      ' behaviour.
      Select Case e.Button
        Case MouseButtons.Right
          hti = doDGV.HitTest(e.X, e.Y)
          ' A click that hits no cell clears the selection row by row.
          If hti Is DataGridView.HitTestInfo.Nowhere Then
            'Keine gültige Zeile: alle deselektieren
            For i = 0 To doDGV.Rows.Count - 1
              If doDGV.Rows(i).Selected = True And _
                Not hti.RowIndex = i Then doDGV.Rows(i).Selected = False
            Next i
          Else
            ' Row index -1 comes from header or empty areas. Such clicks clear the whole
            ' selection.
            If hti.RowIndex > -1 And _
               hti.RowIndex < doDGV.Rows.Count Then
              'wenn gültige Zeile: Selektion setzen
              If Not doDGV.Rows(hti.RowIndex).Selected Then
                'aber nur wenn noch nicht selektiert
                'erstmal alle deselektieren
                For i = 0 To doDGV.Rows.Count - 1
                  ' A right click on an already selected row leaves the selection untouched, so a
                  ' context menu can act on all selected rows. On an unselected row, every other
                  ' row is deselected first.
                  If doDGV.Rows(i).Selected = True And _
                     Not hti.RowIndex = i Then doDGV.Rows(i).Selected = False
                Next i
                ' Only the clicked row remains selected.
                doDGV.Rows(hti.RowIndex).Selected = True
              End If
            Else
              'Alle deselektieren
              doDGV.ClearSelection()
            End If
          End If
      End Select
    End If

  End Function

  ''' <summary>
  ''' Berechnet die Höhe einer Krypton Textbox anhand ihres Inhalts
  ''' </summary>
  ''' <param name="oTextBox">Kryptonboxbox</param>
  ''' <param name="SetNewHeight">Sollen die Neue Höhe der Kryptontextbox übertragen werden</param>
  ''' <returns>Berechnete Textbox-Höhe</returns>
  ''' <remarks></remarks>
  Public Function GetTextBoxHeightFromContent(ByRef oTextBox As ComponentFactory.Krypton.Toolkit.KryptonTextBox, Optional SetNewHeight As Boolean = False) As Integer
    Dim TextBoxHeight As Integer = 0
    Dim ZeilenHoeheKorrigiert As Integer = 0

    Dim bmpPic As Bitmap
    Dim grafik As Graphics
    Dim textSize As SizeF
    textSize = New SizeF
    ' The bitmap only supplies a Graphics object for MeasureString. Its 300 x 300 size does not
    ' limit the measured text.
    bmpPic = New Bitmap(300, 300)
    grafik = Graphics.FromImage(bmpPic)

    ' Build Text from Kryptontextbox
    Dim lineStr() As String = oTextBox.Lines
    For Each t As String In lineStr
      'Messure pixel of Text
      textSize = grafik.MeasureString(t, oTextBox.Font)
      'Calculate Rows 
      TextBoxHeight += CType((Math.Floor(textSize.Width / oTextBox.Width) + 1), Integer)
    Next
    grafik.Dispose()
    bmpPic.Dispose()

    ' Rows times font height plus 10 px. Three rows with Font.Height 15 give 3 * 15 + 10 = 55.
    ZeilenHoeheKorrigiert = CType(TextBoxHeight * oTextBox.Font.Height + 10, Integer)
    ' The box is only resized when SetNewHeight is True. Otherwise the height is just returned.
    If SetNewHeight Then oTextBox.Height = ZeilenHoeheKorrigiert
    Return ZeilenHoeheKorrigiert
  End Function

  ''' <summary>
  ''' Returns the root item of the property grid, found by climbing up from the selected item.
  ''' Returns Nothing when no item is selected.
  ''' </summary>
  Public Function GetRootGridItem(ByVal PropertyGrid As PropertyGrid) As GridItem
    Dim ReturnItem As GridItem
    ReturnItem = PropertyGrid.SelectedGridItem
    If ReturnItem Is Nothing Then
      Return Nothing
    Else
      ' Each GridItem only exposes its Parent, so the root is reached by walking up until
      ' GridItemType is Root.
      While Not ReturnItem.GridItemType = Windows.Forms.GridItemType.Root
        ReturnItem = ReturnItem.Parent
      End While
      Return ReturnItem
    End If
  End Function

  ''' <summary>
  ''' Expands or collapses the first top-level category whose label matches Kategorie. Does nothing
  ''' when no item is selected or no label matches.
  ''' </summary>
  Public Sub ExpandCategory(ByVal PropertyGrid As PropertyGrid, ByVal Kategorie As String, ByVal IsExpand As Boolean)
    Dim RootGridItem As GridItem
    RootGridItem = GetRootGridItem(PropertyGrid)
    If RootGridItem Is Nothing Then Exit Sub
    For Each Item As GridItem In RootGridItem.GridItems
      ' Labels are compared trimmed and in lower case, so " Allgemein" matches "allgemein".
      If Item.Label.Trim.ToLower = Kategorie.Trim.ToLower Then
        Item.Expanded = IsExpand
        Exit For
      End If
    Next
  End Sub

  ''' <summary>
  ''' Returns the expanded state of the first top-level category whose label matches Kategorie.
  ''' Returns False when no item is selected or no label matches.
  ''' </summary>
  Public Function IsCategoryExpanded(ByVal PropertyGrid As PropertyGrid, ByVal Kategorie As String) As Boolean
    Dim RootGridItem As GridItem
    RootGridItem = GetRootGridItem(PropertyGrid)
    If RootGridItem Is Nothing Then
      Return False
    Else
      For Each Item As GridItem In RootGridItem.GridItems
        If Item.Label.Trim.ToLower = Kategorie.Trim.ToLower Then
          ' Same trimmed, lower-case comparison as in ExpandCategory, so both find the same
          ' category.
          Return Item.Expanded
        End If
      Next
    End If
  End Function

#Region "NativeMethods"

  ''' <summary>
  '''   Displays a simple message box with custom text, caption
  '''   and buttons. This can bet configured in a manner that
  '''   prevents it from being displayed again.
  ''' </summary>
  ''' <param name="hWnd">
  '''   A handle to the owner window of the
  '''   message box to be created.
  '''   If this parameter is zero, the
  '''   message box has no owner window.  Integer.
  ''' </param>
  ''' <param name="pszText">
  '''   A string that contains the message to be
  '''   displayed. String.
  ''' </param>
  ''' <param name="pszTitle">
  '''   A string that contains the dialog box title.
  '''   If this parameter is zero, the default title is Error. String.
  ''' </param>
  ''' <param name="uType">
  '''   Specifies the content and behavior of the
  '''   message box. For a list of possible values, see Message
  '''   Box Constants (Uint32).
  ''' </param>
  ''' <param name="iDefault">
  '''   Specifies the message to be returned if
  '''   the dialog is suppressed. For a list of possible
  '''   values, see Message Box Constants (Integer).
  ''' </param>
  ''' <param name="pszRegVal">
  '''   A string that specifies the value name in
  '''   the registry key where the suppression check box has
  '''   been checked. This value name will be created in the
  '''   following key in the current user's hive:
  '''   HKCU\Software\Microsoft\Windows\CurrentVersion\Explorer\DontShowMeThisDialogAgain
  '''   An application registers its message box with this
  '''   function and can be then viewed in the registry
  '''   key. String.
  ''' </param>
  ''' <returns>
  '''   Returns the value of the button pressed by the user, or
  '''   IDOK when a nonfatal internal error occurred.
  '''   HRESULT value           Description
  '''   S_OK                    MessageBox returned successfully.
  '''                           Check the return code returned by the
  '''                           MessageBox to see which button was clicked.
  '''   E_INVALIDARG            One or more arguments are invalid.
  '''   ERROR_OUTOFMEMORY       There is insufficient memory to create the
  '''                           message box, or the hrReturnValue parameter
  '''                           is NULL.
  '''   ERROR_CANCELLED         User has chosen not to create the message
  '''                           box again.
  ''' 
  '''   Return value                      Pressed button
  '''   1 (IDOK)                          OK
  '''   2 (IDCANCEL)                      Cancel
  '''   3 (IDABORT)                       Abort
  '''   4 (IDRETRY)                       Retry
  '''   5 (IDIGNORE)                      Ignore
  '''   6 (IDYES)                         Yes
  '''   7 (IDNO)                          No
  '''   8 (IDCLOSE)                       Close
  '''   10 (IDTRYAGAIN)                   Try Again
  '''   11 (IDCONTINUE)                   Continue
  ''' </returns>
  ''' <remarks></remarks>
  Private Declare Ansi Function SHMessageBoxCheck Lib "shlwapi.dll" Alias "#185" (ByVal hwnd As Integer,
                                                                                ByVal pszText As String,
                                                                                ByVal pszTitle As String,
                                                                                ByVal uType As Integer,
                                                                                ByVal iDefault As Integer,
                                                                                ByVal pszRegVal As String) As Integer

#End Region

End Class

End Namespace
