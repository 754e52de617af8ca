Imports System.ComponentModel
Imports System.Data.OleDb

Imports ComponentFactory.Krypton.Toolkit
Imports ComponentFactory.Krypton.Navigator
Imports ComponentFactory.Krypton.Ribbon
Imports ComponentFactory.Krypton.Docking
Imports ComponentFactory.Krypton.Workspace
Imports DotSpatial.Data
Imports DotSpatial.Symbology
Imports DotSpatial.NTSExtension
Imports System.Drawing.Drawing2D

Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.GeneralFunctions
Imports NORNERIO.Standard.RessourcenFiles

Imports NORNERIO.MultiBaseCS.Tables

Imports NORNERIO.Standard.Controls

Partial Public Class Beobachtung
    Inherits System.Windows.Forms.UserControl

#Region "Windows Form Designer generated code "
    Private WithEvents lblReproduktionQuartier As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Private WithEvents lblVerhaltenQualitaet As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Private WithEvents lblNachweistyp As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Private WithEvents lblX As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Private WithEvents lblY As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Private WithEvents lblOrtsbezeichnung As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Private WithEvents lblToleranz As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Private WithEvents lblLAEA As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Private WithEvents lblMTB As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Private WithEvents lblRegion As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Private WithEvents lblHoehe As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Private WithEvents lblBiotop As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Private WithEvents lblDetails As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Private WithEvents lblAnzahlMaennlichWeiblich As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Private WithEvents lblAnzahlEinheit As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Private WithEvents lblVerwendung As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Private WithEvents lblHerausgabe As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Private WithEvents chkAllochthonie As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents panOverviewMap As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Private WithEvents panWebTileServer As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Private WithEvents lblWeitereBeobachter As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Private WithEvents lblEinheit As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Private WithEvents lblDatumgenauigkeit As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Private WithEvents lblShapeInfo As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Private WithEvents lblLiteratur As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents cmdInfoGeographicItems As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdInfoBeobachtung As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Private WithEvents txtBemerkung As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents txtAlter As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents ButtonSpecHeaderGroup1 As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdOrtCoordsCode As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents txtDeckungsgrad As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtTraegerbaum As NORNERIO.Standard.Controls.FilterTextBox
    Private WithEvents lblTraegerbaum As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtSubstratzustand As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtSubstrat As NORNERIO.Standard.Controls.FilterTextBox
    Private WithEvents lblSubstrat As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Private WithEvents lblSynonymeNummer As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtSynonymeNummer As Eingabe
#End Region

    Public Event Navigating As NavigatingEventHandler
    Public Event BeobachtungChanged As BeobachtungChangedEventHandler
    Public Event ShowInMap As ShowInMapEventHandler
    Public Event FilterArt As FilterArtEventHandler
    Public Event MapTypeChanged As MapTypeChangedEventHandler
    Public Event ResetMapControl As ResetMapControlEventHandler

End Class
