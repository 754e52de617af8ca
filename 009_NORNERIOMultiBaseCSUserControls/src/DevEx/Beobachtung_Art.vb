' Declares the designer half of a DevExpress layout user control derived from ctlBase, with its
' layout items, state fields, buttons and public events. The constructor builds the designer
' controls, and Dispose releases the component container before the base control.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.ButtonsPanelControl

Namespace DevEx

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Public Class Beobachtung_Art
        Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

        'Wird vom Windows Form-Designer benötigt.
        Private components As System.ComponentModel.IContainer

        Friend WithEvents itemEinheit As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemNachweissicherheit As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemAnzahlMaennlich As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemAnzahlWeiblich As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemDetails As DevExpress.XtraLayout.LayoutControlItem

        ''' <summary>
        ''' Both start as Nothing, so any code reading them before assignment must check for
        ''' Nothing.
        ''' </summary>
        Private _App As clsApplication = Nothing
        Private _Beobachtung As clsBeobachtung = Nothing

        ''' <summary>
        ''' Both flags default to False, so a fresh control is neither editable nor treated as new
        ''' until they are set.
        ''' </summary>
        Private _CanEditBeobachtung As Boolean = False
        Private _IsNeueBeobachtung As Boolean = False

        Private _AllochthonieGefuellt As Boolean = False
        Private _New_ID_Gruppe As Integer = 0
        Private _New_ID_SpezielleGruppe As Integer = 0

        Private _Zeilenlayout As clsZeilenlayout = Nothing

        ''' <summary>
        ''' These buttons start as Nothing and are not created by the constructor shown here.
        ''' </summary>
        Private _cmdFilter As GroupBoxButton = Nothing
        Private _cmdLiteratur As GroupBoxButton = Nothing
        Private _cmdSearch As GroupBoxButton = Nothing
        Private _cmdMenu As GroupBoxButton = Nothing

        ''' <summary>
        ''' Each event has its own delegate type, so a handler must match that delegate's signature.
        ''' </summary>
        Public Event ValueChanged As ValueChangedEventHandler
        Public Event ArtChanged As ArtChangedEventHandler
        Public Event ArtExtendedChanged As ArtExtendedChangedEventHandler
        Public Event GenauigkeitAnzahlChanged As GenauigkeitAnzahlChangedEventHandler
        Public Event SearchArtClick As SearchArtClickEventHandler
        Public Event FilterArtClick As FilterArtClickEventHandler
        Public Event LiteraturClick As LiteraturClickEventHandler
        Public Event ShowInputAnzahlClick As ShowInputAnzahlClickEventHandler
        Public Event MenuClick As MenuClickEventHandler
        Public Event DescriptionChanged As DescriptionChangedEventHandler

        ''' <summary>
        ''' InitializeComponent must run first so the designer-built controls exist before anything
        ''' touches them.
        ''' </summary>
        Public Sub New()
            InitializeComponent()
        End Sub

        'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            ' Finally guarantees that MyBase.Dispose runs even if disposing the container throws.
            Try
                ' components stays Nothing when the designer added none. Owned components are
                ' released only on an explicit Dispose, when disposing is True.
                If disposing AndAlso components IsNot Nothing Then
                    components.Dispose()
                End If
            Finally
                MyBase.Dispose(disposing)
            End Try
        End Sub

    End Class
End Namespace
