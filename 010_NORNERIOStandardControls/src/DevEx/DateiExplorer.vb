Option Explicit On
Option Strict On
Option Infer Off

Imports System.ComponentModel

Namespace DevEx

    ''' <summary>
    ''' DateiExplorer, der an Stelle des Windows-Dialogs eingesetzt werden kann
    ''' Er besteht aus 
    ''' - einer Adressleiste, die die Eingabe eines gültigen Pfades erlaubt und die Möglichkeit zur Rückkehr in die zuletzt besuchte Verzeichnisse anbietet
    ''' - ein Ordnerbaum
    ''' - einer Dateiliste
    ''' 
    ''' Die Adressleiste und der Ordnerbaum bieten nur eine Kurzübersicht auf die tatsächliche Dateistruktur.
    ''' Der Inhalt des Ordnerbaums wird nur für im Adresszeile sichtbare Pfade aktualisiert und daher immer von der tatsächlichen Dateistruktur abweichen
    ''' </summary>
    Partial Public Class DateiExplorer
        Inherits ctlBase

        'Ordner, der als Download-Ordner angesehen wird
        Private Const cDownloadsKennung As String = "{374DE290-123F-4565-9164-39C4925E467B}"
        Private Const cShellFolders As String = "Software\Microsoft\Windows\CurrentVersion\Explorer\User Shell Folders"
        'Standardbreite des Ordnerbaums im Ordnerbaum-Liste-Trenner
        Private Const cBaumbreite As Integer = 260

        'Enthält alle dynamischen Komponenten
        Private ReadOnly _Komponenten As New ComponentModel.Container
        'Assistent, der die Verbindungen zwischen den Controls übernimmt.
        Private _Assistent As DevExpress.XtraDialogs.FileExplorerAssistant = Nothing
        'Controls im Formular
        Private _Adresse As DevExpress.XtraEditors.BreadCrumbEdit = Nothing
        Private _Teiler As DevExpress.XtraEditors.SplitContainerControl = Nothing
        Private _BaumControl As DevExpress.XtraTreeList.TreeList = Nothing
        Private _ListeControl As DevExpress.XtraGrid.GridControl = Nothing
        'Erweiterungen
        Private _Baum As DevExpress.XtraDialogs.FileExplorerExtensions.TreeListExtension = Nothing
        Private _Liste As DevExpress.XtraDialogs.FileExplorerExtensions.GridControlExtension = Nothing
        'Zustand der Weitergabe
        Private _Weitergabe As Integer = 0
        'Verlauf der besuchten Verzeichnisse
        Private Const cVerlaufMax As Integer = 20
        ''' <summary>
        ''' The history is ordered newest first, holds at most cVerlaufMax entries and has no
        ''' duplicates in the sense of IstGleicherPfad.
        ''' </summary>
        Private ReadOnly _Verlauf As New List(Of String)
        Private _ModellEigenschaft As System.Reflection.PropertyInfo = Nothing
        'Konfiguration
        Private _Ansicht As eDateiAnsicht = eDateiAnsicht.Details
        Private _IsShowOrdnerbaum As Boolean = True
        Private _IsShowAdressleiste As Boolean = True
        Private _IsMehrfachauswahl As Boolean = True

        Private _IsBaumbreiteGesetzt As Boolean = False

        ''' <summary>
        ''' Wird ausgelöst, wenn sich der aktuelle Ordner oder die Navigationsmöglichkeiten der Liste geändert haben.
        ''' </summary>
        Public Event NavigationGeaendert As EventHandler


#Region "Konstruktion"


        ''' <summary>
        ''' Konstruktor, der Komponenten erzeugt.
        ''' </summary>
        Public Sub New()
            InitializeComponents()
        End Sub

        ''' <summary>
        ''' Bereitet alle Komponenten innerhalb des Explorers vor
        ''' </summary>
        Private Sub InitializeComponents()
            'Die Steuerelemente erzeugen
            _Adresse = New DevExpress.XtraEditors.BreadCrumbEdit
            _Adresse.Dock = DockStyle.Top
            _Adresse.AccessibleName = "Adresszeile"

            _BaumControl = New DevExpress.XtraTreeList.TreeList
            _BaumControl.Dock = DockStyle.Fill
            _BaumControl.AccessibleName = "Ordnerbaum"

            _ListeControl = New DevExpress.XtraGrid.GridControl
            _ListeControl.MainView = New DevExpress.XtraGrid.Views.Grid.GridView(_ListeControl)
            _ListeControl.Dock = DockStyle.Fill
            _ListeControl.AccessibleName = "Dateiliste"

            _Teiler = New DevExpress.XtraEditors.SplitContainerControl
            _Teiler.Dock = DockStyle.Fill
            _Teiler.FixedPanel = DevExpress.XtraEditors.SplitFixedPanel.Panel1

            'Die Steuerelemente vereinen
            _Teiler.Panel1.Controls.Add(_BaumControl)
            _Teiler.Panel2.Controls.Add(_ListeControl)
            Me.Controls.Add(_Teiler)
            Me.Controls.Add(_Adresse)

            'Den Assistenten erzeugen, durch den die Ordnerbaum- und Dateilistenkomponente konfiguriert werden
            _Assistent = New DevExpress.XtraDialogs.FileExplorerAssistant(_Komponenten)
            _Assistent.BeginInit()
            _Assistent.Form = Me
            _Assistent.EndInit()


            'Inhalt einstellen
            If _Assistent.IsDesignMode Then Return

            _Liste = _Assistent.Attach(_ListeControl,
                Sub(x)
                    x.ViewMode = CType(104, DevExpress.Dialogs.Core.View.ViewMode)
                    x.MultiSelect = _IsMehrfachauswahl
                End Sub
            )

            'Die Knoten der Adressleiste nach ihrer Beschriftung sortieren
            _Adresse.Properties.SortNodesByCaption = True

            FuelleLaufwerke()

            'Ereignisse der Adressleiste
            AddHandler _Adresse.Properties.QueryChildNodes, AddressOf Adresse_QueryChildNodes
            AddHandler _Adresse.Properties.NodeDropDownButtonClick, AddressOf Adresse_NodeDropDownButtonClick
            AddHandler _Adresse.Properties.ValidatePath, AddressOf Adresse_ValidatePath
            AddHandler _Adresse.Properties.PathRejected, AddressOf Adresse_PathRejected
            AddHandler _Adresse.Properties.QueryPopUp, AddressOf Adresse_QueryPopUp
            AddHandler _Adresse.PathChanged, AddressOf Adresse_PathChanged
            AddHandler _Adresse.KeyPress, AddressOf Adresse_KeyPress

            'Den Ordnerbaum anbinden
            _Baum = _Assistent.Attach(_BaumControl,
                Sub(t)
                    t.ItemsType = CType(1, DevExpress.Dialogs.Core.ViewModel.DataSourceItemsType)
                    t.RootNodes.Add(New DevExpress.XtraDialogs.FileExplorerExtensions.EnvironmentSpecialFolderNode(Environment.SpecialFolder.Desktop))
                End Sub
            )

            'Ereignisse der Liste und des Ordnerbaums
            AddHandler _Liste.CurrentItemChanged, AddressOf Liste_CurrentItemChanged
            AddHandler _Liste.AllowGoBackChanged, AddressOf Liste_AllowChanged
            AddHandler _Liste.AllowGoForwardChanged, AddressOf Liste_AllowChanged
            AddHandler _Liste.AllowGoUpChanged, AddressOf Liste_AllowChanged
            AddHandler _Baum.CurrentItemChanged, AddressOf Baum_CurrentItemChanged
        End Sub

#End Region

#Region "Freigabe"

        Protected Overloads Overrides Sub Dispose(disposing As Boolean)
            If disposing Then
                ' _Komponenten is the container handed to the assistant's constructor. The child
                ' controls are released by MyBase.Dispose through Controls.
                _Komponenten.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

#End Region

#Region "Festlegung der Komponenten"


        ''' <summary>
        ''' Legt fest, wie die Vorschau der Listenkomponente präsentiert wird
        ''' </summary>
        <DefaultValue(eDateiAnsicht.Details)>
        Public Property Ansicht As eDateiAnsicht
            Get
                Return _Ansicht
            End Get
            Set(value As eDateiAnsicht)
                _Ansicht = value
                WendeAnsichtAn()
            End Set
        End Property

        ''' <summary>
        ''' Stellt den konfigurierten Ansichtmodus her
        ''' </summary>
        Private Sub WendeAnsichtAn()
            ' In design mode no list is attached, so only the stored value changes.
            If _Liste Is Nothing Then Return

            'Die Anzeige eingrenzen
            Dim Ansicht As DevExpress.Dialogs.Core.View.ViewMode
            ' Case Else covers Details and any value outside the enumeration.
            Select Case _Ansicht
                Case eDateiAnsicht.Liste
                    Ansicht = CType(403, DevExpress.Dialogs.Core.View.ViewMode)
                Case eDateiAnsicht.Kacheln
                    Ansicht = CType(206, DevExpress.Dialogs.Core.View.ViewMode)
                Case eDateiAnsicht.GrosseSymbole
                    Ansicht = CType(331, DevExpress.Dialogs.Core.View.ViewMode)
                Case Else
                    Ansicht = CType(104, DevExpress.Dialogs.Core.View.ViewMode)
            End Select

            Dim ListenModell As DevExpress.Dialogs.Core.ViewModel.ListViewViewModel = GetListenModell()
            If ListenModell IsNot Nothing Then
                ' Each view mode is assigned only when it differs, so an unchanged view triggers
                ' no update.
                If ListenModell.PredefinedViewMode <> Ansicht Then ListenModell.PredefinedViewMode = Ansicht
            End If
            If _Liste.ViewMode <> Ansicht Then _Liste.ViewMode = Ansicht


            'Das Aktualisieren der Ansicht abbrechen, da es aus irgendwelchen Gründen zur Anzeige führt
            VerwirfAnsichtsaenderung(ListenModell)
        End Sub

        Private Function GetListenModell() As DevExpress.Dialogs.Core.ViewModel.ListViewViewModel
            If _Liste Is Nothing Then Return Nothing

            'Das Modell bestimmen
            If _ModellEigenschaft Is Nothing Then
                'Die Eigenschaft muss in einer der Klassen der Erweiterungshierarchie zuhause sein. 
                Dim Ursprung As Type = _Liste.GetType()
                While Ursprung IsNot Nothing AndAlso _ModellEigenschaft Is Nothing
                    ' DeclaredOnly looks at one class level at a time, which is why the loop
                    ' climbs the base types. The most derived declaration of ViewModel wins.
                    _ModellEigenschaft = Ursprung.GetProperty("ViewModel", Reflection.BindingFlags.DeclaredOnly Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic)
                    Ursprung = Ursprung.BaseType
                End While
                ' If the property is not found, the cache stays empty and the search repeats on
                ' the next call. Callers accept Nothing.
                If _ModellEigenschaft Is Nothing Then Return Nothing
            End If

            ' TryCast yields Nothing when the model is not a ListViewViewModel.
            Return TryCast(_ModellEigenschaft.GetValue(_Liste, Nothing), DevExpress.Dialogs.Core.ViewModel.ListViewViewModel)
        End Function

        'Feldinformationen zum Feld viewStateIsDirty des Listenmodells
        Private Shared _AenderungsFeld As Reflection.FieldInfo = Nothing
        ''' <summary>
        ''' Setzt die Markierung einer geänderten Ansicht im Listenmodell zurück, stoppt also die Übertragung der Aktualisierung der Ansicht
        ''' </summary>
        ''' <param name="Modell"></param>
        Private Shared Sub VerwirfAnsichtsaenderung(Modell As DevExpress.Dialogs.Core.ViewModel.ListViewViewModel)
            If Modell Is Nothing Then Return

            If _AenderungsFeld Is Nothing Then
                ' The lookup is by field name and cached for all instances. If the field is not
                ' found, the method does nothing and the lookup is retried on the next call.
                _AenderungsFeld = GetType(DevExpress.Dialogs.Core.ViewModel.ListViewViewModel).GetField("viewStateIsDirty", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                If _AenderungsFeld Is Nothing Then Return
            End If

            ' This must run after the view mode assignments in WendeAnsichtAn, because clearing
            ' the flag before them would be undone by the assignments.
            _AenderungsFeld.SetValue(Modell, False)
        End Sub

        ''' <summary>
        ''' Legt fest, ob der Ordnerbaum gezeigt wird
        ''' </summary>
        <DefaultValue(True)>
        Public Property IsShowOrdnerbaum As Boolean
            Get
                Return _IsShowOrdnerbaum
            End Get
            Set(value As Boolean)
                _IsShowOrdnerbaum = value
                ' Panel2 alone hides only the tree; the file list always stays visible.
                _Teiler.PanelVisibility = If(value, DevExpress.XtraEditors.SplitPanelVisibility.Both, DevExpress.XtraEditors.SplitPanelVisibility.Panel2)
            End Set
        End Property

        ''' <summary>
        ''' Legt fest, ob die Adressleiste gezeigt wird
        ''' </summary>
        <DefaultValue(True)>
        Public Property IsShowAdressleiste As Boolean
            Get
                Return _IsShowAdressleiste
            End Get
            Set(value As Boolean)
                _IsShowAdressleiste = value
                _Adresse.Visible = value
            End Set
        End Property

        ''' <summary>
        ''' Legt fest, ob mehrere Dateien ausgewählt werden können.
        ''' </summary>
        <DefaultValue(True)>
        Public Property IsMehrfachauswahl As Boolean
            Get
                Return _IsMehrfachauswahl
            End Get
            Set(value As Boolean)
                _IsMehrfachauswahl = value
                ' The initial value is passed to the list when it is attached in the constructor,
                ' and this keeps later changes in step.
                If _Liste IsNot Nothing Then _Liste.MultiSelect = value
            End Set
        End Property

        ''' <summary>
        ''' Legt die Standardsortierung der Dateiliste fest
        ''' </summary>
        <DefaultValue("")>
        Public Property Sortierung As String
            Get
                If _Liste Is Nothing Then Return ""
                Return If(_Liste.DefaultSorting, "")
            End Get
            Set(value As String)
                ' Before the list is attached, a sorting value is discarded, and the getter
                ' returns an empty string.
                If _Liste Is Nothing Then Return
                _Liste.DefaultSorting = value
            End Set
        End Property

        ''' <summary>
        ''' Liefert den Pfad des aktuell in der Liste angezeigten Ordners
        ''' </summary>
        <Browsable(False)>
        Public ReadOnly Property AktuellerPfad As String
            Get
                ' A virtual folder without a file system path also yields an empty string.
                If _Liste Is Nothing OrElse _Liste.CurrentItem Is Nothing Then Return ""
                Return If(_Liste.CurrentItem.FullPath, "")
            End Get
        End Property

        ''' <summary>
        ''' Gibt an, ob zum zuletzt besuchten Ordner zurückgegangen werden kann
        ''' </summary>
        <Browsable(False)>
        Public ReadOnly Property KannZurueck As Boolean
            Get
                Return _Liste IsNot Nothing AndAlso _Liste.CanGoBack
            End Get
        End Property

        ''' <summary>
        ''' Gibt an, ob wieder vorwärts navigiert werden kann
        ''' </summary>
        <Browsable(False)>
        Public ReadOnly Property KannVor As Boolean
            Get
                Return _Liste IsNot Nothing AndAlso _Liste.CanGoForward
            End Get
        End Property

        ''' <summary>
        ''' Gibt an, ob in den übergeordneten Ordner gewechselt werden kann
        ''' </summary>
        <Browsable(False)>
        Public ReadOnly Property KannHoch As Boolean
            Get
                Return _Liste IsNot Nothing AndAlso _Liste.CanGoUp
            End Get
        End Property

#End Region

#Region "Steuerung"

        ''' <summary>
        ''' Übernimmt den Pfad in den Explorer
        ''' </summary>
        ''' <returns></returns>
        Public Function Navigiere(Pfad As String) As Boolean
            If _Liste Is Nothing Then Return False
            If String.IsNullOrWhiteSpace(Pfad) Then Return False
            ' Only an existing directory is accepted; a file path returns False.
            If Not IO.Directory.Exists(Pfad) Then Return False

            _Liste.SetCurrentPath(Pfad)
            Return True
        End Function


        ''' <summary>
        ''' Springt in den angegebenen Systemordner
        ''' </summary>
        Public Sub NavigiereZu(Ordner As Environment.SpecialFolder)
            If _Liste Is Nothing Then Return

            _Liste.SetCurrentSpecialFolder(Ordner)
        End Sub

        ''' <summary>
        ''' Navigiert zum Download-Ordner
        ''' </summary>
        ''' <returns></returns>
        Public Function NavigiereZuDownloads() As Boolean
            ' An empty or non-existing result from GetDownloadsOrdner makes this return False.
            Return Navigiere(GetDownloadsOrdner())
        End Function

        ''' <summary>
        ''' Geht zum zuletzt augerufenen Ordner
        ''' </summary>
        Public Sub Zurueck()
            If KannZurueck Then _Liste.GoBack()
        End Sub

        ''' <summary>
        ''' Geht zu dem nächsten Order, der noch einmal aufgerufen wurde
        ''' </summary>
        Public Sub Vor()
            If KannVor Then _Liste.GoForward()
        End Sub

        ''' <summary>
        ''' Geht von unter- nach übergeordneten Verzeichnissen durch
        ''' </summary>
        Public Sub Hoch()
            If KannHoch Then _Liste.GoUp()
        End Sub

        ''' <summary>
        ''' Aktualisiert den Baum und die Liste
        ''' </summary>
        Public Sub Aktualisieren()
            If _Liste Is Nothing Then Return

            _Liste.RefreshData()
            ' _Baum is attached together with _Liste, so it is set whenever _Liste is.
            _Baum.RefreshData()
        End Sub

        ''' <summary>
        ''' Legt die Laufwerke in der Adressleiste an.
        ''' </summary>
        Private Sub FuelleLaufwerke()
            'Suchergebnisse feststellen
            Dim Ergebnis As IO.DriveInfo()
            ' If the drives cannot be read, the bar starts without drive nodes, and GetKnoten adds
            ' root nodes on demand later.
            Try
                Ergebnis = IO.DriveInfo.GetDrives()
            Catch fehler As IO.IOException
                'Fehler beim Zugriff auf die Laufwerke werden übergangen
                Return
            Catch ex As UnauthorizedAccessException
                'Auch gesperrte Laufwerke werden übergangen
                Return
            End Try

            'Die Laufwerke einfügen
            For Each Laufwerk As IO.DriveInfo In Ergebnis
                ' "C:\" is stored as "C:", the same form GetKnoten searches for at the root level.
                Dim Wurzel As String = Laufwerk.Name.TrimEnd("\"c)
                _Adresse.Properties.Nodes.Add(New DevExpress.XtraEditors.BreadCrumbNode(GetLaufwerksname(Laufwerk), Wurzel, True))
            Next
        End Sub

        ''' <summary>
        ''' Navigiert in der Adresszeile zu dem Ort, auf den der angegebene Pfad verweist.
        ''' </summary>
        ''' <param name="Pfad"></param>
        Private Sub ZeigeInAdresse(Pfad As String)
            ' The counter is raised before the address bar is changed from code. PathChanged,
            ' PathRejected and UebernehmeInListe return while it is non-zero, so showing the
            ' list's folder in the bar never starts another navigation.
            _Weitergabe += 1
            Try
                'Den Modus der Adresszeile festlegen
                If _Adresse.Properties.BreadCrumbMode <> CType(1, DevExpress.XtraEditors.BreadCrumbMode) Then _Adresse.Properties.BreadCrumbMode = CType(1, DevExpress.XtraEditors.BreadCrumbMode)

                Dim Knoten As DevExpress.XtraEditors.BreadCrumbNode = GetKnoten(Pfad)
                ' The node is assigned only when it differs.
                If Knoten IsNot _Adresse.SelectedNode Then _Adresse.SelectedNode = Knoten

                'Den bisherigen Verlauf überarbeiten
                If Knoten IsNot Nothing Then
                    ' The history stores the path rebuilt from the nodes, so the drive letter is
                    ' uppercase and existing nodes keep the casing they already had.
                    MerkeImVerlauf(GetDateiPfad(Knoten))
                ElseIf _Adresse.Path <> "" Then
                    ' When the folder has no file system root, for example a virtual folder, the
                    ' bar is cleared.
                    _Adresse.Path = ""
                End If
            Finally
                ' The decrement is in Finally because an exception here would otherwise leave the
                ' counter above zero, and every later user action in the bar and tree would be
                ' ignored.
                _Weitergabe -= 1
            End Try
        End Sub

        ''' <summary>
        ''' Sucht den Knoten mit dem angehängten Wert, bei Bedarf wird er angelegt
        ''' </summary>
        ''' <param name="Pfad">Pfad, mit dem die Knoten verglichen werden</param>
        ''' <returns>Gesuchter Knoten</returns>
        Private Function GetKnoten(Pfad As String) As DevExpress.XtraEditors.BreadCrumbNode
            ' Example: "c:\Daten\Rechnungen" gives WurzelPfad "C:\", Wurzel "C:", and the segments
            ' "Daten" and "Rechnungen". A UNC path "\\srv\share\a" gives Wurzel "\\srv\share" and
            ' the single segment "a".
            Dim WurzelPfad As String = GetLaufwerkswurzel(Pfad)
            If WurzelPfad = "" Then WurzelPfad = GetFreigabewurzel(Pfad)
            If WurzelPfad = "" Then Return Nothing

            'Sucht auf der obersten Ebene nach einem passenden Eintrag
            Dim Wurzel As String = WurzelPfad.TrimEnd("\"c)
            Dim Ziel As DevExpress.XtraEditors.BreadCrumbNode = FindeKnoten(_Adresse.Properties.Nodes, Wurzel)
            If Ziel Is Nothing Then
                ' und fügt ihn wegen der Laufwerke und Freigaben auf der Wurzelebene gleich an
                Dim Beschriftung As String = Wurzel
                ' Drive roots get the drive label, while a share root shows its UNC text as the
                ' label.
                If Not Wurzel.StartsWith("\\") Then Beschriftung = GetLaufwerksname(New IO.DriveInfo(Wurzel))

                Ziel = New DevExpress.XtraEditors.BreadCrumbNode(Beschriftung, Wurzel, True)
                _Adresse.Properties.Nodes.Add(Ziel)
            End If

            'Die folgenden Knoten überprüfen und bei Bedarf erzeugen
            Dim Reste As String() = Pfad.Substring(WurzelPfad.Length).Split("\"c, StringSplitOptions.RemoveEmptyEntries)
            ' Each missing segment is created on the spot, so the bar can show a folder whose
            ' parent was never listed by FuelleUnterordner.
            For Each Rest As String In Reste
                'Gibt es den gesuchten Knoten bereits?
                Dim Knoten As DevExpress.XtraEditors.BreadCrumbNode = FindeKnoten(Ziel.ChildNodes, Rest)
                If Knoten Is Nothing Then
                    'Nein, muss erst erzeugt werden
                    Knoten = New DevExpress.XtraEditors.BreadCrumbNode(Rest, Rest, True)
                    Ziel.ChildNodes.Add(Knoten)
                End If
                'Etwas tiefer in den Zweig absteigen
                Ziel = Knoten
            Next

            ' This returns the deepest node, or Nothing only when the root is neither a drive
            ' letter nor a server and share.
            Return Ziel
        End Function

        ''' <summary>
        ''' Sucht den Knoten in der angegebene Liste, der auf die angegebene Zeichenfolge verweist.
        ''' </summary>
        ''' <param name="Knoten">Zur Suche benutzte Knoten</param>
        ''' <param name="Wert">Zu suchender Wert</param>
        ''' <returns>Ergebnis der Suche</returns>
        Private Shared Function FindeKnoten(Knoten As DevExpress.XtraEditors.BreadCrumbNodeCollection, Wert As String) As DevExpress.XtraEditors.BreadCrumbNode
            For Index As Integer = 0 To Knoten.Count - 1
                ' The comparison ignores case and takes the first match. A node with no value
                ' compares as an empty string.
                If String.Equals(Convert.ToString(Knoten(Index).Value), Wert, StringComparison.OrdinalIgnoreCase) Then Return Knoten(Index)
            Next
            Return Nothing
        End Function



        ''' <summary>
        ''' Gibt den Pfad zu dem übergebenen Knoten zurück
        ''' </summary>
        ''' <param name="Knoten">Auszuwertender Knoten</param>
        ''' <returns>Zugehöriger Dateipfad</returns>
        Private Shared Function GetDateiPfad(Knoten As DevExpress.XtraEditors.BreadCrumbNode) As String
            If Knoten Is Nothing Then Return ""

            Dim Reste As New List(Of String)

            Dim öKnoten As DevExpress.XtraEditors.BreadCrumbNode = Knoten
            While öKnoten IsNot Nothing
                Reste.Insert(0, Convert.ToString(öKnoten.Value))

                öKnoten = öKnoten.Parent
            End While

            'Umwandeln
            If Reste.Count = 1 AndAlso Reste(0).EndsWith(":") Then
                ' A bare "C:" would mean the current directory on that drive, so a lone drive root
                ' gets its backslash back.
                Return Reste(0) & "\"
            Else
                ' Example: the values "C:", "Daten" and "Rechnungen" join to
                ' "C:\Daten\Rechnungen". A share root value already holds "\\srv\share".
                Return String.Join("\", Reste)
            End If
        End Function

        ''' <summary>
        ''' Isoliert die Laufwerkswurzel
        ''' </summary>
        ''' <param name="Pfad"></param>
        ''' <returns></returns>
        Private Shared Function GetLaufwerkswurzel(Pfad As String) As String
            ' Example: " d:\Daten " gives "D:\", and "D:" alone also gives "D:\". "D:Daten" is
            ' rejected, as is any text with characters that are invalid in a path.
            Dim Text As String = (If(Pfad, "")).Trim()

            'Laufwerk beginnt mit einem Buchstaben und einer Doppelpunkt
            If Not (Text.Length >= 2 AndAlso Text(1) = ":"c) Then Return ""
            If Not Char.IsLetter(Text(0)) Then Return ""
            'Nach dem Doppelpunkt muss ein Backslash folgen, ehe weitere Zeichen folgen
            If Text.Length > 2 AndAlso Text(2) <> "\"c Then Return ""
            'Ein Pfad darf keine ungültigen Zeichen enthalten
            If Text.IndexOfAny(IO.Path.GetInvalidPathChars()) >= 0 Then Return ""
            'Das Ergebnis steht fest
            Return Text.Substring(0, 2).ToUpperInvariant() & "\"
        End Function

        ''' <summary>
        ''' Ermittelt die Wurzel einer Netzwerkfreigabe aus einem Dateipfad
        ''' </summary>
        ''' <param name="Pfad">Zu zerlegender Ausgangspfad</param>
        ''' <returns>Enthält bei Erfolg die Wurzel der Freigabe. 
        ''' War die Zerlegung nicht erfolgreich, ist sie leer</returns>
        Private Shared Function GetFreigabewurzel(Pfad As String) As String
            Dim Text As String = (If(Pfad, "")).Trim()

            'Prüfung auf Netzwerkfreigabe
            If Not Text.StartsWith("\\") Then Return ""

            'Prüfung, ob Server und Freigabe angegeben sind
            Dim Reste As String() = Text.Substring(2).Split("\"c)
            ' Examples: "\\srv\share\x" gives "\\srv\share". "\\srv", "\\srv\" and "\\\share" all
            ' give an empty string.
            If Not (Reste.Length >= 2 AndAlso Reste(0) <> "") Then Return ""
            If Reste(1) = "" Then Return ""
            Return "\\" & Reste(0) & "\" & Reste(1)
        End Function

        ''' <summary>
        ''' Überprüft die Übereinstimmung der Pfade, ohne auf die End-Backslashes zu achten
        ''' </summary>
        ''' <param name="Pfad1">Erster Vergleichspfad</param>
        ''' <param name="Pfad2">Zweiter Vergleichspfad</param>
        ''' <returns>Wahr bei Übereinstimmung der Pfade</returns>
        Private Shared Function IstGleicherPfad(Pfad1 As String, Pfad2 As String) As Boolean
            ' Example: "C:\Daten\" equals "c:\daten".
            Return String.Equals((If(Pfad1, "")).TrimEnd("\"c), (If(Pfad2, "")).TrimEnd("\"c), StringComparison.OrdinalIgnoreCase)
        End Function


        ''' <summary>
        ''' Ermittelt die Unterverzeichnisse des angegebenen Knotens und ergänzt sie
        ''' </summary>
        ''' <param name="Knoten">Zu bearbeitender Knoten</param>
        Private Sub FuelleUnterordner(Knoten As DevExpress.XtraEditors.BreadCrumbNode)
            If Knoten Is Nothing Then Return

            'Die Unterknoten aktualisieren
            Dim Pfad As String = GetDateiPfad(Knoten)

            'Die Ordnernamen vor dem Abgleich mit der Adressleiste festlegen
            Dim Ordner As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            Try
                ' Enumeration is lazy, so access errors can come up inside the loop as well. On
                ' any error, the method returns before the child nodes are touched, and the
                ' existing children stay as they were.
                For Each Unterverzeichnis As IO.DirectoryInfo In New IO.DirectoryInfo(Pfad).EnumerateDirectories()
                    If (Unterverzeichnis.Attributes And (IO.FileAttributes.Hidden Or IO.FileAttributes.System)) <> 0 Then
                        'Versteckte und Systemordner werden nicht angezeigt
                    Else
                        Ordner.Add(Unterverzeichnis.Name)
                    End If
                Next
            Catch fehler As IO.IOException
                Return
            Catch ex As UnauthorizedAccessException
                Return
            Catch ex As Security.SecurityException
                Return
            Catch ex As ArgumentException
                Return
            End Try

            'Den Abgleich der Liste zwischen der Ordnerliste und angegebenen Knoten vollziehen
            Dim Knotensammlung As DevExpress.XtraEditors.BreadCrumbNodeCollection = Knoten.ChildNodes
            ' BeginUpdate and EndUpdate wrap the removals and additions, and EndUpdate sits in
            ' Finally so the collection is never left in update mode.
            Knotensammlung.BeginUpdate()
            Try
                'Den Baum vergleichen
                For Index As Integer = Knotensammlung.Count - 1 To 0 Step -1
                    ' Iterating from the end lets nodes be removed without skipping the next one.
                    Dim Knot As DevExpress.XtraEditors.BreadCrumbNode = Knotensammlung(Index)
                    ' A successful Remove marks the folder as already present. Whatever is left in
                    ' Ordner afterwards has no node yet and is added below.
                    If Ordner.Remove(Convert.ToString(Knot.Value)) Then
                        'Der Ordner ist bereits als Knoten vorhanden
                    Else
                        'Der Ordner existiert nicht mehr; der Knoten wird entfernt, sofern er nicht angezeigt wird
                        If Not IstAufAngezeigtemPfad(Knot) Then Knotensammlung.Remove(Knot)
                    End If
                Next

                'Jeden Eintrag berücksichtigen, der nicht bereits in der Liste vorkommt 
                For Each Unterverzeichnis As String In Ordner
                    Knotensammlung.Add(New DevExpress.XtraEditors.BreadCrumbNode(Unterverzeichnis, Unterverzeichnis, True))
                Next
            Finally
                Knotensammlung.EndUpdate()
            End Try
        End Sub

        ''' <summary>
        ''' Überprüft, ob der Knoten auf dem in der Adresszeile angezeigten Pfad liegt
        ''' </summary>
        ''' <param name="Knoten">Zu überprüfender Knoten</param>
        ''' <returns>Wahr bei Übereinstimmung</returns>
        Private Function IstAufAngezeigtemPfad(Knoten As DevExpress.XtraEditors.BreadCrumbNode) As Boolean
            Dim Knorten As DevExpress.XtraEditors.BreadCrumbNode = _Adresse.SelectedNode

            While Knorten IsNot Nothing
                'Liegt der Knoten auf dem ausgewählten Pfad?
                If Knorten Is Knoten Then Return True

                Knorten = Knorten.Parent
            End While

            'Keine Übereinstimmung
            Return False
        End Function

        ''' <summary>
        ''' Entfernt alle Knoten, die keinen Pfad anzeigen, bis auf den Knoten, der auf die Stelle verweist, die in der Adresszeile angezeigt wird
        ''' </summary>
        ''' <param name="Knoten">Der erste zu prüfende Knoten</param>
        Private Sub EntferneFehlendeKnoten(Knoten As DevExpress.XtraEditors.BreadCrumbNode)
            Dim Knorten As DevExpress.XtraEditors.BreadCrumbNode = Knoten
            While Knorten IsNot Nothing
                ' A node on the displayed path is never removed, and the upward walk ends there.
                If IstAufAngezeigtemPfad(Knorten) Then Return

                Dim Pfad As String = GetDateiPfad(Knorten)
                ' IstFehlenderPfad reports an error as "not missing", so a node whose folder
                ' cannot be checked stays in the bar.
                If Not IstFehlenderPfad(Pfad, False) Then
                    'Der Knoten ist auch hier noch vorhanden
                    Return
                End If


                Dim Elternknoten As DevExpress.XtraEditors.BreadCrumbNode = Knorten.Parent
                If Elternknoten Is Nothing Then
                    'Hat keinen übergeordneten Knoten
                    _Adresse.Properties.Nodes.Remove(Knorten)
                Else
                    Elternknoten.ChildNodes.Remove(Knorten)
                End If

                ' Moving to the parent removes a whole chain of vanished folders from the bottom
                ' up. For example, C:\A\B and C:\A both missing means both nodes go, and C:\
                ' stays.
                Knorten = Elternknoten
            End While

        End Sub

        ''' <summary>
        ''' Speichert einen Pfad im Verlauf
        ''' </summary>
        ''' <param name="Pfad">Zu speichernder Pfad</param>
        Private Sub MerkeImVerlauf(Pfad As String)
            'Pfad löschen, falls er bereits vorkommt
            VergissPfad(Pfad)

            'Pfad zur Liste hinzufügen
            _Verlauf.Insert(0, Pfad)

            'Die Größe des Verlaufs einschränken
            If _Verlauf.Count > cVerlaufMax Then _Verlauf.RemoveRange(cVerlaufMax, _Verlauf.Count - cVerlaufMax)
        End Sub

        ''' <summary>
        ''' Entfernt den angegebenen Pfad aus dem Verlauf
        ''' </summary>
        ''' <param name="Pfad">Dem Verlauf zu entfernender Pfad</param>
        Private Sub VergissPfad(Pfad As String)
            ' Removal ignores case and trailing backslashes, so "C:\Daten" and "c:\daten\" count
            ' as one entry.
            _Verlauf.RemoveAll(Function(s As String) IstGleicherPfad(s, Pfad))
        End Sub

#End Region



#Region "Weitergabe der Ereignisse"

        ''' <summary>
        ''' Reagiert auf einen neuen Pfad
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        Private Sub Liste_CurrentItemChanged(sender As Object, e As DevExpress.XtraDialogs.FileExplorerExtensions.CurrentItemChangedEventArgs)
            'Nach jeder Navigation die Adresszeile nachführen und die konfigurierte Ansicht wiederherstellen
            If e.CurrentItem IsNot Nothing Then
                ZeigeInAdresse(If(e.CurrentItem.FullPath, ""))
                WendeAnsichtAn()
            End If

            ' The event is raised even when the new item is Nothing.
            RaiseEvent NavigationGeaendert(Me, EventArgs.Empty)
        End Sub


        ''' <summary>
        ''' Reagiert auf Änderungen in den Vor- und Zurückschaltungen
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        Private Sub Liste_AllowChanged(sender As Object, e As EventArgs)
            RaiseEvent NavigationGeaendert(Me, EventArgs.Empty)
        End Sub


        ''' <summary>
        ''' Reagiert im Ordnerbaum auf die Auswahl eines anderen Knotens
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        Private Sub Baum_CurrentItemChanged(sender As Object, e As DevExpress.XtraDialogs.FileExplorerExtensions.CurrentItemChangedEventArgs)
            'In die Liste wechseln
            UebernehmeInListe(e.CurrentItem)
        End Sub


        ''' <summary>
        ''' Übernimmt den angegebenen Ordner in die Dateiliste
        ''' </summary>
        ''' <param name="Ordner"></param>
        Private Sub UebernehmeInListe(Ordner As DevExpress.Dialogs.Core.Items.ShellItem)
            ' The tree's selection is ignored while the address bar is being updated from code.
            If _Weitergabe <> 0 Then Return

            If Ordner Is Nothing Then Return
            If IstGleicherOrdner(Ordner, _Liste.CurrentItem) Then Return

            _Liste.SetCurrentItem(Ordner)
        End Sub

        ''' <summary>
        ''' Überprüft, ob es sich um den selben Ordner handelt
        ''' </summary>
        ''' <param name="Ordner1">Erster zum Vergleich benutzter Ordner</param>
        ''' <param name="Ordner2">Zweiter zum Vergleich benutzter Ordner</param>
        ''' <returns>Ergebnis des Vergleichs</returns>
        Private Shared Function IstGleicherOrdner(Ordner1 As DevExpress.Dialogs.Core.Items.ShellItem, Ordner2 As DevExpress.Dialogs.Core.Items.ShellItem) As Boolean
            ' Nothing never counts as equal, not even Nothing against Nothing.
            If Ordner1 Is Nothing OrElse Ordner2 Is Nothing Then Return False
            If Ordner1 Is Ordner2 Then Return True

            'Die Ordnerbezeichnungen vergleichen
            If String.IsNullOrEmpty(Ordner1.FullPath) AndAlso String.IsNullOrEmpty(Ordner2.FullPath) Then
                'Eigene Ordner wie Desktop oder Arbeitsplatz
                Return String.Equals(Ordner1.Identifier, Ordner2.Identifier, StringComparison.OrdinalIgnoreCase)
            Else
                'Vergleicht die Dateisysteme
                Return String.Equals(Ordner1.FullPath, Ordner2.FullPath, StringComparison.OrdinalIgnoreCase)
            End If
        End Function

        ''' <summary>
        ''' Übernimmt bei einer Veränderung der Pfade der Adresszeile
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        Private Sub Adresse_PathChanged(sender As Object, e As DevExpress.XtraEditors.BreadCrumbPathChangedEventArgs)
            ' This ignores changes made by ZeigeInAdresse itself.
            If _Weitergabe <> 0 Then Return

            Dim Knoten As DevExpress.XtraEditors.BreadCrumbNode = _Adresse.SelectedNode
            Dim Pfad As String = GetDateiPfad(Knoten)
            ' A node that cannot be turned into a path, such as no selection, starts no
            ' navigation.
            If Pfad = "" Then Return
            ' This skips a selection that already matches the list's folder, for example after the
            ' bar was set from code, so the same folder is not loaded twice.
            If IstGleicherPfad(Pfad, AktuellerPfad) Then Return

            ' Navigation fails for empty text, for a folder that does not exist, and before the
            ' list is attached.
            If Not Navigiere(Pfad) Then
                'Ungültiger Datenpfad. Der Pfad wird aus dem Verlauf gelöscht
                VergissPfad(Pfad)

                'Der Pfad wird nach Bearbeitung der anderen Ereignisse entfernt
                BeginInvoke(New MethodInvoker(Sub()
                                                  ' ZeigeInAdresse must run first. Until another node
                                                  ' is selected, the rejected node is still on the
                                                  ' displayed path, and EntferneFehlendeKnoten would
                                                  ' stop at it without removing anything.
                                                  ZeigeInAdresse(AktuellerPfad)
                                                  'Knoten wieder entfernen
                                                  EntferneFehlendeKnoten(Knoten)
                                              End Sub))
            End If
        End Sub

        ''' <summary>
        ''' Bestimmt den Wert anhand der Gültigkeit unter Windows als gültig
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        Private Sub Adresse_ValidatePath(sender As Object, e As DevExpress.XtraEditors.BreadCrumbValidatePathEventArgs)
            'Die Eigenschaft wird nur dann aufgerufen, wenn Path als Name für die Navigation aktualisiert werden soll

            'Vor der Laufwerkswurzel muss ein Laufwerksbuchstabe stehen
            If GetLaufwerkswurzel(e.Path) <> "" Then
                ' The result depends only on the shape of the root, not on whether the folder
                ' exists. A UNC path never passes this test, because only a drive-letter root is
                ' recognised here.
                e.ValidationResult = CType(0, DevExpress.XtraEditors.BreadCrumbValidatePathResult)
            Else
                e.ValidationResult = CType(1, DevExpress.XtraEditors.BreadCrumbValidatePathResult)
            End If
        End Sub

        ''' <summary>
        ''' Reagiert auf die Ablehnung eines Pfades.
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        Private Sub Adresse_PathRejected(sender As Object, e As DevExpress.XtraEditors.BreadCrumbPathRejectedEventArgs)
            Dim Pfad As String = (If(e.Path, "")).Trim()
            ' Text rejected while the bar is being set from code is not handled again.
            If _Weitergabe <> 0 Then Return
            If Pfad = "" Then Return

            ' The work is deferred until the bar has finished handling the rejection, so the path
            ' is replaced after its own processing rather than during it.
            BeginInvoke(New MethodInvoker(
                Sub()
                    ' Only UNC paths are retried as a real navigation. Any other rejected text
                    ' just brings back the current folder.
                    If Pfad.StartsWith("\\") Then
                        If Not Navigiere(Pfad) Then
                            'Nicht erreichbare Netzpfade werden in der Adresszeile gelöscht
                            VergissPfad(Pfad)
                        End If
                    End If
                    'Die Angabe des letzten Ordners wiederherstellen
                    ZeigeInAdresse(AktuellerPfad)
                End Sub))
        End Sub

        ''' <summary>
        ''' Überprüft die Eingabe und verhindert die Eingabe am Ende der Zeichenkette
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        Private Sub Adresse_KeyPress(sender As Object, e As KeyPressEventArgs)
            Dim Länge As Integer = (If(_Adresse.Text, "")).Length
            ' A caret exactly at the end of the text is allowed.
            If _Adresse.SelectionStart + _Adresse.SelectionLength <= Länge Then
                'Erlaubter Bereich
            Else
                'Verhindern des Eingabe außerhalb der Adressspalte
                _Adresse.SelectionLength = 0
                ' If the control does not accept the end position, the key press is discarded
                ' below.
                _Adresse.SelectionStart = Länge

                'Liegt die Einfügemarke weiterhin außerhalb, wird die Eingabe verworfen
                If _Adresse.SelectionStart > Länge Then e.Handled = True
            End If
        End Sub

        ''' <summary>
        ''' Füllt die Auswahlliste der Adresszeile mit dem Verlauf, bevor sie geöffnet wird.
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        Private Sub Adresse_QueryPopUp(sender As Object, e As ComponentModel.CancelEventArgs)
            'Entfernt aus dem Verlauf alle Pfade, zu denen nicht mehr navigiert werden kann
            _Verlauf.RemoveAll(Function(s As String) IstFehlenderPfad(s, True))

            ' The popup items are rebuilt from the pruned history each time the popup opens,
            ' newest first.
            With _Adresse.Properties.Items
                .BeginUpdate()
                Try
                    .Clear()
                    For Each Pfad As String In _Verlauf
                        .Add(Pfad)
                    Next
                Finally
                    .EndUpdate()
                End Try
            End With
        End Sub


        ''' <summary>
        ''' Füllt die Knoten in der Adresszeile auf
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        Private Sub Adresse_QueryChildNodes(sender As Object, e As DevExpress.XtraEditors.BreadCrumbQueryChildNodesEventArgs)
            ' Child nodes are reconciled with the disk each time they are requested, so vanished
            ' folders drop out and new ones appear.
            FuelleUnterordner(e.Node)
        End Sub

        ''' <summary>
        ''' Füllt die Unterknoten vor dem Öffnen der Auswahl eines Knotens
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        Private Sub Adresse_NodeDropDownButtonClick(sender As Object, e As DevExpress.XtraEditors.BreadCrumbNodeClickEventArgs)
            FuelleUnterordner(e.Node)
        End Sub

        ''' <summary>
        ''' Überprüft, ob der Pfad nicht mehr gültig ist.
        ''' Bei Verwendung von Windows-Funktionen kann es zu Abstürzen bei unzulässigen Pfaden kommen.
        ''' Deshalb sollen sie von vorne herein ausgeschlossen werden.
        ''' </summary>
        ''' <param name="Pfad"></param>
        Private Shared Function IstFehlenderPfad(Pfad As String, NurOertlich As Boolean) As Boolean
            ' An empty or blank path is never reported missing.
            If String.IsNullOrWhiteSpace(Pfad) Then Return False

            'Test auf Existenz des Pfads, wobei vorher auf Fehler geprüft wird
            Try
                'Prüfung auf Wurzel-Bezogenheit
                If Not IO.Path.IsPathRooted(Pfad) Then Return False

                'Netzwerkpfade
                If Pfad.StartsWith("\\") Then
                    ' In local-only mode, UNC paths are never reported missing, so history entries
                    ' for shares survive the popup cleanup.
                    If NurOertlich Then Return False

                    'Server und Freigabe müssen angegeben sein
                    Dim Reste As String() = Pfad.TrimStart("\"c).Split("\"c, StringSplitOptions.RemoveEmptyEntries)
                    ' A UNC path without both server and share, such as \\srv, counts as "not
                    ' missing" rather than as invalid.
                    If Reste.Length < 2 Then Return False
                Else
                    'Das Laufwerk des Pfades bestimmen
                    Dim Laufwerk As New IO.DriveInfo(IO.Path.GetPathRoot(Pfad))

                    'Bei rein örtlicher Prüfung werden Netzlaufwerke übergangen
                    If NurOertlich AndAlso Laufwerk.DriveType = IO.DriveType.Network Then Return False

                    'Nicht vorhandene Laufwerke gelten als fehlend
                    If Laufwerk.DriveType = IO.DriveType.NoRootDirectory Then Return True

                End If

                'Existenzprüfung durchführen 
                Return Not (IO.Directory.Exists(Pfad) OrElse IO.File.Exists(Pfad))

                'Fehlerbehandlung
            Catch ex As ArgumentException
                ' Every error means "not known to be missing". Only a path that was checked and
                ' found absent returns True.
                Return False
            Catch ex As NotSupportedException
                Return False
            Catch ex As IO.IOException
                Return False
            Catch ex As UnauthorizedAccessException
                Return False
            Catch ex As Security.SecurityException
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Setzt beim ersten Laden die Breite des Ordnerbaums
        ''' </summary>
        ''' <param name="e">Ereignisdetails</param>
        Protected Overrides Sub OnLoad(e As EventArgs)
            MyBase.OnLoad(e)
            ' Only the first load sets the width, so a later load keeps a width the user has
            ' dragged.
            If _IsBaumbreiteGesetzt Then Return

            _IsBaumbreiteGesetzt = True
            ' The logical width is scaled by the DPI. Example: 260 becomes 390 device pixels at
            ' 150 %.
            _Teiler.SplitterPosition = LogicalToDeviceUnits(cBaumbreite)
        End Sub

#End Region

        ''' <summary>
        ''' Legt die Ansicht der Spalten fest
        ''' </summary>
        Public Enum eDateiAnsicht
            ''' <summary>
            ''' Details is the first value, which makes it the field's default and the Case Else
            ''' branch of WendeAnsichtAn.
            ''' </summary>
            Details
            Liste
            Kacheln
            GrosseSymbole
        End Enum

    End Class

End Namespace
