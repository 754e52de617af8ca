Imports DevExpress.Utils
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.ButtonPanel
Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports DevExpress.XtraLayout

Namespace DevEx

    ''' <summary>
    ''' Schaltflächen im Titel einer Baugruppe für Aktionen der vereinheitlichten Oberfläche
    ''' </summary>
    Public NotInheritable Class Kopfschaltflaechen

        Private Sub New()
        End Sub

#Region "Anlagen und Wiedergewinnung"

        ''' <summary>
        ''' Legt eine neue Schaltfläche in der Titelzeile einer Baugruppe an
        ''' oder sucht sie
        ''' </summary>
        ''' <param name="Gruppe">Baugruppe, in deren Titelzeile sich die Schaltfläche
        ''' befinden wird</param>
        ''' <param name="Symbol">Symbol der Schaltfläche</param>
        ''' <param name="Hinweis">Hinweis zur Funktion der Schaltfläche</param>
        ''' <param name="Kennung">Kennung, unter der die Schaltfläche dieser Baugruppe
        ''' zugeordnet wird und mit der sie später wiedergefunden werden kann</param>
        ''' <returns>Neue Schaltfläche in der Titelzeile der Baugruppe, die bereits
        ''' vorhandene Schaltfläche mit dieser Kennung oder <c>Nothing</c> bei
        ''' ungültiger Baugruppe</returns>
        Public Shared Function Anlegen(ByVal Gruppe As LayoutControlGroup, _
                                        ByVal Symbol As Image, _
                                        ByVal Hinweis As String, _
                                        ByVal Kennung As String) As GroupBoxButton

            If Gruppe Is Nothing Then Return Nothing

            ' This is set on every call, even when the button already exists, and applies to all
            ' header buttons of the group.
            Gruppe.HeaderButtonsLocation = GroupElementLocation.AfterText
            ' Looking up first prevents duplicates. An existing button is returned unchanged:
            ' Symbol and Hinweis of this call are ignored, and its style is not checked.
            Dim oVorhanden As GroupBoxButton = Knopf(Gruppe, Kennung)
            If oVorhanden IsNot Nothing Then Return oVorhanden

            Dim oBild As New ButtonImageOptions()
            oBild.Image = Symbol
            ' Knopf matches buttons by Tag, so Kennung has to end up as the button's Tag.
            ' Otherwise every call would add another button. The empty caption shows the symbol
            ' only.
            Dim oSchaltflaeche As New GroupBoxButton( _
                                        "", True, oBild, ButtonStyle.PushButton, Hinweis, -1, _
                                        True, Nothing, True, False, True, Kennung, -1)
            Gruppe.CustomHeaderButtons.Add(oSchaltflaeche)

            Return oSchaltflaeche

        End Function

        ''' <summary>
        ''' Sucht eine Schaltfläche in der Titelzeile einer Baugruppe
        ''' </summary>
        ''' <param name="Gruppe">Baugruppe, in deren Titelzeile sich die Schaltfläche
        ''' befinden könnte</param>
        ''' <param name="Kennung">Kennung, unter der die Schaltfläche dieser Baugruppe
        ''' zugeordnet wird</param>
        ''' <returns>Gesuchte Schaltfläche oder <c>Nothing</c>, falls sie
        ''' nicht (oder nicht mehr) im Titel der Baugruppe angebracht ist</returns>
        Public Shared Function Knopf(ByVal Gruppe As LayoutControlGroup, _
                                     ByVal Kennung As String) As GroupBoxButton

            If Gruppe Is Nothing Then Return Nothing
            If Gruppe.CustomHeaderButtons Is Nothing Then Return Nothing

            ' Every other method finds its button through this loop. An unknown Kennung or a
            ' Nothing group makes them do nothing, without an error.
            For Each oKnopf As IBaseButton In Gruppe.CustomHeaderButtons
                Dim oSchaltflaeche As GroupBoxButton = TryCast(oKnopf, GroupBoxButton)
                ' Other button types in the collection are skipped.
                If oSchaltflaeche Is Nothing Then Continue For
                ' VB string comparison treats a Nothing Tag as equal to "" and to Nothing, so such
                ' a button matches an empty Kennung. The first match wins.
                If TryCast(oSchaltflaeche.Tag, String) = Kennung Then Return oSchaltflaeche
            Next oKnopf

            Return Nothing

        End Function

        ''' <summary>
        ''' Legt eine neue Umschalterschaltfläche in der Titelzeile einer Baugruppe an
        ''' oder sucht sie
        ''' </summary>
        ''' <param name="Gruppe">Baugruppe, in deren Titelzeile sich die Schaltfläche
        ''' befinden wird</param>
        ''' <param name="Symbol">Symbol der Schaltfläche</param>
        ''' <param name="Hinweis">Hinweis zur Funktion der Schaltfläche</param>
        ''' <param name="Kennung">Kennung, unter der die Schaltfläche dieser Baugruppe
        ''' zugeordnet wird und mit der sie später wiedergefunden werden kann</param>
        ''' <returns>Neue Umschalterschaltfläche in der Titelzeile der Baugruppe, die bereits
        ''' vorhandene Schaltfläche mit dieser Kennung oder <c>Nothing</c> bei
        ''' ungültiger Baugruppe</returns>
        Public Shared Function AnlegenUmschalter(ByVal Gruppe As LayoutControlGroup, _
                                                 ByVal Symbol As Image, _
                                                 ByVal Hinweis As String, _
                                                 ByVal Kennung As String) As GroupBoxButton

            If Gruppe Is Nothing Then Return Nothing

            Gruppe.HeaderButtonsLocation = GroupElementLocation.AfterText
            Dim oVorhanden As GroupBoxButton = Knopf(Gruppe, Kennung)
            If oVorhanden IsNot Nothing Then Return oVorhanden

            Dim oBild As New ButtonImageOptions()
            oBild.Image = Symbol
            ' The check style makes the button keep its pressed state, which ZustandSetzen sets
            ' through Checked.
            Dim oSchaltflaeche As New GroupBoxButton( _
                                        "", True, oBild, ButtonStyle.CheckButton, Hinweis, -1, _
                                        True, Nothing, True, False, True, Kennung, -1)
            Gruppe.CustomHeaderButtons.Add(oSchaltflaeche)

            Return oSchaltflaeche

        End Function

#End Region

#Region "Status"

        ''' <summary>
        ''' Setzt den Eingedrücktzustand einer Umschalterschaltfläche
        ''' </summary>
        ''' <param name="Gruppe">Baugruppe, in deren Titelzeile sich die Schaltfläche
        ''' befindet</param>
        ''' <param name="Kennung">Kennung, unter der die Schaltfläche dieser Baugruppe
        ''' zugeordnet wird</param>
        ''' <param name="Gesetzt">Flag für gewünschten Zustand der Schaltfläche</param>
        Public Shared Sub ZustandSetzen(ByVal Gruppe As LayoutControlGroup, _
                                        ByVal Kennung As String, _
                                        ByVal Gesetzt As Boolean)

            Dim oSchaltflaeche As GroupBoxButton = Knopf(Gruppe, Kennung)
            If oSchaltflaeche Is Nothing Then Exit Sub

            oSchaltflaeche.Checked = Gesetzt

        End Sub

        ''' <summary>
        ''' Liefert die Kennung der gedrückten Schaltfläche
        ''' </summary>
        ''' <param name="e">Ereignisdaten des Schaltflächenereignisses</param>
        ''' <returns>Kennung der Schaltfläche oder die leere Zeichenkette
        ''' wenn es sie nicht gibt</returns>
        Public Shared Function KennungVon(ByVal e As BaseButtonEventArgs) As String

            If e Is Nothing Then Return ""

            ' Buttons of other types, and Tags that are not strings, give "" just like a missing
            ' button.
            Dim oSchaltflaeche As GroupBoxButton = TryCast(e.Button, GroupBoxButton)
            If oSchaltflaeche Is Nothing Then Return ""

            Dim sKennung As String = TryCast(oSchaltflaeche.Tag, String)
            If sKennung Is Nothing Then Return ""

            Return sKennung

        End Function

#End Region

#Region "Zugriff"

        ''' <summary>
        ''' Legt fest, ob die Schaltfläche angeklickt und somit ausgelöst werden kann
        ''' </summary>
        ''' <param name="Gruppe">Baugruppe, in deren Titelzeile sich die Schaltfläche
        ''' befindet</param>
        ''' <param name="Kennung">Kennung, unter der die Schaltfläche dieser Baugruppe
        ''' zugeordnet wird</param>
        ''' <param name="Freigegeben">Flag Zugriffsfreigabe</param>
        Public Shared Sub Freigeben(ByVal Gruppe As LayoutControlGroup, _
                                    ByVal Kennung As String, _
                                    ByVal Freigegeben As Boolean)

            Dim oSchaltflaeche As GroupBoxButton = Knopf(Gruppe, Kennung)
            If oSchaltflaeche Is Nothing Then Exit Sub

            ' A disabled button stays visible but cannot be clicked.
            oSchaltflaeche.Enabled = Freigegeben

        End Sub

        ''' <summary>
        ''' Legt die Sichtbarkeit der Schaltfläche in der Titelzeile einer Baugruppe fest
        ''' </summary>
        ''' <param name="Gruppe">Baugruppe, in deren Titelzeile sich die Schaltfläche
        ''' befindet</param>
        ''' <param name="Kennung">Kennung, unter der die Schaltfläche dieser Baugruppe
        ''' zugeordnet wird</param>
        ''' <param name="Sichtbar">Flag Sichtbarkeit</param>
        Public Shared Sub Zeigen(ByVal Gruppe As LayoutControlGroup, _
                                 ByVal Kennung As String, _
                                 ByVal Sichtbar As Boolean)

            Dim oSchaltflaeche As GroupBoxButton = Knopf(Gruppe, Kennung)
            If oSchaltflaeche Is Nothing Then Exit Sub

            ' A hidden button stays in the collection, so Knopf still finds it and Zeigen can show
            ' it again.
            oSchaltflaeche.Visible = Sichtbar

        End Sub

#End Region

#Region "Hinweis"

        ''' <summary>
        ''' Setzt den Hinweis, der bei Überfahrt über die Schaltfläche angezeigt wird
        ''' </summary>
        ''' <param name="Gruppe">Baugruppe, in deren Titelzeile sich die Schaltfläche
        ''' befindet</param>
        ''' <param name="Kennung">Kennung, unter der die Schaltfläche dieser Baugruppe
        ''' zugeordnet wird</param>
        ''' <param name="Hinweis">Hinweis zur Funktion der Schaltfläche</param>
        Public Shared Sub HinweisSetzen(ByVal Gruppe As LayoutControlGroup, _
                                        ByVal Kennung As String, _
                                        ByVal Hinweis As String)

            Dim oSchaltflaeche As GroupBoxButton = Knopf(Gruppe, Kennung)
            If oSchaltflaeche Is Nothing Then Exit Sub

            oSchaltflaeche.ToolTip = Hinweis

        End Sub

#End Region

    End Class

End Namespace
