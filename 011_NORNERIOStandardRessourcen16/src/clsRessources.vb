' Holds eight image lists loaded from the component's resource file and hands out their pictures
' by enum value, as Image, Icon or encoded bytes. The constructor builds the lists through
' InitializeComponent, which puts them all in one container so that Dispose releases them
' together. The simple lists are read at the enum value's own position. A value outside the list
' gives a blank picture for images and icons, or Nothing for byte arrays. The find-point lists are
' reached by a computed position: a colour block start plus a size offset. The pie-chart list uses
' six pictures per size, plus a colour offset, plus the fill value. File extensions are first
' mapped to a mime enum value and then looked up the same way.
Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' ComClass exposes the public members to COM clients. Inheriting Component lets the class be
''' placed in a designer container, which then owns its disposal.
''' </summary>
<ComClass()> Public Class clsRessources
    Inherits System.ComponentModel.Component

#Region " Component Designer generierter Code "

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        ' Runs the parameterless constructor first so the image lists exist before the component
        ' joins the container.
        MyClass.New()

        'Erforderlich für die Unterstützung des Windows.Forms-Komponenten-Designers
        If (container IsNot Nothing) Then
            ' Adding to the container makes the container dispose this component together with its
            ' image lists.
            container.Add(Me)
        End If

    End Sub

    ''' <summary>
    ''' A COM client needs this parameterless constructor to create the object. All lists are filled
    ''' before it returns, so any GetImage call is valid straight after construction.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Komponenten-Designer erforderlich.
        InitializeComponent()

    End Sub

    'Die Komponente überschreibt den Löschvorgang zum Bereinigen von Komponentenressourcen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block lets the base class release its state even if disposing the image
        ' lists throws.
        Try
            ' The image lists are released only on explicit disposal. When called with disposing
            ' False, from a finalizer, the lists are left to their own finalization.
            If disposing Then
                If Not (components Is Nothing) Then
                    ' Disposes every image list, since each one was created with this container.
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Komponenten-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Komponenten-Designer erforderlich.
    'Das Bearbeiten ist mit Hilfe des Komponenten-Designers möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(clsRessources))
        Me.imlIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.imlNavigation = New System.Windows.Forms.ImageList(Me.components)
        Me.imlMultiBaseCSIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.imlMimeTypes16 = New System.Windows.Forms.ImageList(Me.components)
        Me.imlGMP16 = New System.Windows.Forms.ImageList(Me.components)
        Me.imlFundpunkte_Verlauf = New System.Windows.Forms.ImageList(Me.components)
        Me.imlFundpunkte_OhneVerlauf = New System.Windows.Forms.ImageList(Me.components)
        Me.imlFundpunkte_Tortendiagramme = New System.Windows.Forms.ImageList(Me.components)
        '
        'imlIcons
        '
        Me.imlIcons.ImageStream = CType(resources.GetObject("imlIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.imlIcons.Images.SetKeyName(0, "Empty")
        Me.imlIcons.Images.SetKeyName(1, "Shape_Punkte")
        Me.imlIcons.Images.SetKeyName(2, "Shape_Linien")
        Me.imlIcons.Images.SetKeyName(3, "Shape_Flaechen")
        Me.imlIcons.Images.SetKeyName(4, "Shape_Unklar")
        Me.imlIcons.Images.SetKeyName(5, "Trash1")
        Me.imlIcons.Images.SetKeyName(6, "Trash2")
        Me.imlIcons.Images.SetKeyName(7, "Trash3")
        Me.imlIcons.Images.SetKeyName(8, "Achtung.ico")
        Me.imlIcons.Images.SetKeyName(9, "Achtung2.ico")
        Me.imlIcons.Images.SetKeyName(10, "Anzeige16.ico")
        Me.imlIcons.Images.SetKeyName(11, "ArcView16.ico")
        Me.imlIcons.Images.SetKeyName(12, "AuswahlFilter.ico")
        Me.imlIcons.Images.SetKeyName(13, "status_unknown.png")
        Me.imlIcons.Images.SetKeyName(14, "ok.png")
        Me.imlIcons.Images.SetKeyName(15, "Contact_16.png")
        Me.imlIcons.Images.SetKeyName(16, "easymoblog.png")
        Me.imlIcons.Images.SetKeyName(17, "bat.ico")
        Me.imlIcons.Images.SetKeyName(18, "Beziehungen.ico")
        Me.imlIcons.Images.SetKeyName(19, "Brief16_256.ico")
        Me.imlIcons.Images.SetKeyName(20, "Buch_1.ico")
        Me.imlIcons.Images.SetKeyName(21, "Buch_2.ico")
        Me.imlIcons.Images.SetKeyName(22, "Bug-Käfer.ico")
        Me.imlIcons.Images.SetKeyName(23, "cab1.ico")
        Me.imlIcons.Images.SetKeyName(24, "CalculateDGS.ico")
        Me.imlIcons.Images.SetKeyName(25, "CD7.ico")
        Me.imlIcons.Images.SetKeyName(26, "chm.ico")
        Me.imlIcons.Images.SetKeyName(27, "cls.ico")
        Me.imlIcons.Images.SetKeyName(28, "database1.ico")
        Me.imlIcons.Images.SetKeyName(29, "Datenaustausch16_256.ico")
        Me.imlIcons.Images.SetKeyName(30, "Delete11.ico")
        Me.imlIcons.Images.SetKeyName(31, "DeleteFilter.ico")
        Me.imlIcons.Images.SetKeyName(32, "Diskette16_256.ico")
        Me.imlIcons.Images.SetKeyName(33, "Drucker2.ico")
        Me.imlIcons.Images.SetKeyName(34, "Drucker7.ico")
        Me.imlIcons.Images.SetKeyName(35, "Drucker16_256.ico")
        Me.imlIcons.Images.SetKeyName(36, "Duplicate.ico")
        Me.imlIcons.Images.SetKeyName(37, "Eigenschaften.ico")
        Me.imlIcons.Images.SetKeyName(38, "Einstellungen16_256.ICO")
        Me.imlIcons.Images.SetKeyName(39, "Erde16.ico")
        Me.imlIcons.Images.SetKeyName(40, "Farben16.ico")
        Me.imlIcons.Images.SetKeyName(41, "Festplatte256_16.ICO")
        Me.imlIcons.Images.SetKeyName(42, "FlagNo.ico")
        Me.imlIcons.Images.SetKeyName(43, "FlagOK.ico")
        Me.imlIcons.Images.SetKeyName(44, "fon.ico")
        Me.imlIcons.Images.SetKeyName(45, "Globus16_256.ico")
        Me.imlIcons.Images.SetKeyName(46, "Goto.ico")
        Me.imlIcons.Images.SetKeyName(47, "Help2.ico")
        Me.imlIcons.Images.SetKeyName(48, "Info.ico")
        Me.imlIcons.Images.SetKeyName(49, "Key.ico")
        Me.imlIcons.Images.SetKeyName(50, "Kommentar1.ico")
        Me.imlIcons.Images.SetKeyName(51, "Kommentar2_grau.ico")
        Me.imlIcons.Images.SetKeyName(52, "KommentarDelete.ico")
        Me.imlIcons.Images.SetKeyName(53, "Visitenkarte.ico")
        Me.imlIcons.Images.SetKeyName(54, "Map_new.ico")
        Me.imlIcons.Images.SetKeyName(55, "mdl.ico")
        Me.imlIcons.Images.SetKeyName(56, "Medienfenster.ico")
        Me.imlIcons.Images.SetKeyName(57, "Meta1.ico")
        Me.imlIcons.Images.SetKeyName(58, "User16New.ico")
        Me.imlIcons.Images.SetKeyName(59, "Refresh16_256.ico")
        Me.imlIcons.Images.SetKeyName(60, "sav1.ico")
        Me.imlIcons.Images.SetKeyName(61, "Save.ico")
        Me.imlIcons.Images.SetKeyName(62, "search.ico")
        Me.imlIcons.Images.SetKeyName(63, "search11.ico")
        Me.imlIcons.Images.SetKeyName(64, "Statistik16_2_256.ico")
        Me.imlIcons.Images.SetKeyName(65, "Statistik16_3_256.ico")
        Me.imlIcons.Images.SetKeyName(66, "Stern16_256.ico")
        Me.imlIcons.Images.SetKeyName(67, "Suche Person.ico")
        Me.imlIcons.Images.SetKeyName(68, "Suchen_blau.ico")
        Me.imlIcons.Images.SetKeyName(69, "Suchen_braun.ico")
        Me.imlIcons.Images.SetKeyName(70, "Suchen_dunkel.ico")
        Me.imlIcons.Images.SetKeyName(71, "Suchen_zentriert.ico")
        Me.imlIcons.Images.SetKeyName(72, "Systemsteuerung16.ico")
        Me.imlIcons.Images.SetKeyName(73, "Tabelle.ico")
        Me.imlIcons.Images.SetKeyName(74, "Teufel16.ico")
        Me.imlIcons.Images.SetKeyName(75, "Undo.ico")
        Me.imlIcons.Images.SetKeyName(76, "User16New.ico")
        Me.imlIcons.Images.SetKeyName(77, "zahn2.ico")
        Me.imlIcons.Images.SetKeyName(78, "Open_new.ico")
        Me.imlIcons.Images.SetKeyName(79, "Open_new_disabled.ico")
        Me.imlIcons.Images.SetKeyName(80, "database1.ico")
        Me.imlIcons.Images.SetKeyName(81, "database2.ico")
        Me.imlIcons.Images.SetKeyName(82, "gdb.ico")
        Me.imlIcons.Images.SetKeyName(83, "lyr.ico")
        Me.imlIcons.Images.SetKeyName(84, "NichtVerf" & ChrW(&H81) & "gbar256_16.ICO")
        Me.imlIcons.Images.SetKeyName(85, "prj.ico")
        Me.imlIcons.Images.SetKeyName(86, "1day.png")
        Me.imlIcons.Images.SetKeyName(87, "No Entry.ico")
        Me.imlIcons.Images.SetKeyName(88, "agt_action_success.png")
        Me.imlIcons.Images.SetKeyName(89, "agt_stop.png")
        Me.imlIcons.Images.SetKeyName(90, "agt_support.png")
        Me.imlIcons.Images.SetKeyName(91, "alarmd.png")
        Me.imlIcons.Images.SetKeyName(92, "button_cancel.png")
        Me.imlIcons.Images.SetKeyName(93, "documentinfo.png")
        Me.imlIcons.Images.SetKeyName(94, "easymoblog.png")
        Me.imlIcons.Images.SetKeyName(95, "edit_add.png")
        Me.imlIcons.Images.SetKeyName(96, "edit_remove.png")
        Me.imlIcons.Images.SetKeyName(97, "endturn.png")
        Me.imlIcons.Images.SetKeyName(98, "fileclose.png")
        Me.imlIcons.Images.SetKeyName(99, "filenew.png")
        Me.imlIcons.Images.SetKeyName(100, "fileopen.png")
        Me.imlIcons.Images.SetKeyName(101, "filesave.png")
        Me.imlIcons.Images.SetKeyName(102, "filter.png")
        Me.imlIcons.Images.SetKeyName(103, "folder_new.png")
        Me.imlIcons.Images.SetKeyName(104, "gg_connecting.png")
        Me.imlIcons.Images.SetKeyName(105, "internet&networking.png")
        Me.imlIcons.Images.SetKeyName(106, "irc_server.png")
        Me.imlIcons.Images.SetKeyName(107, "user1.png")
        Me.imlIcons.Images.SetKeyName(108, "key1.png")
        Me.imlIcons.Images.SetKeyName(109, "key1_add.png")
        Me.imlIcons.Images.SetKeyName(110, "key1_delete.png")
        Me.imlIcons.Images.SetKeyName(111, "key1_preferences.png")
        Me.imlIcons.Images.SetKeyName(112, "WinUsers.png")
        Me.imlIcons.Images.SetKeyName(113, "lock.png")
        Me.imlIcons.Images.SetKeyName(114, "lock_open.png")
        Me.imlIcons.Images.SetKeyName(115, "edit.png")
        Me.imlIcons.Images.SetKeyName(116, "paragraph.png")
        Me.imlIcons.Images.SetKeyName(117, "document.png")
        Me.imlIcons.Images.SetKeyName(118, "WinUser.png")
        Me.imlIcons.Images.SetKeyName(119, "db.png")
        Me.imlIcons.Images.SetKeyName(120, "preferences.png")
        Me.imlIcons.Images.SetKeyName(121, "folder.png")
        Me.imlIcons.Images.SetKeyName(122, "folder_closed.png")
        Me.imlIcons.Images.SetKeyName(123, "bullet_ball_glass_green.png")
        Me.imlIcons.Images.SetKeyName(124, "bullet_ball_glass_red.png")
        Me.imlIcons.Images.SetKeyName(125, "bullet_ball_glass_yellow.png")
        Me.imlIcons.Images.SetKeyName(126, "document_view.png")
        Me.imlIcons.Images.SetKeyName(127, "error.png")
        Me.imlIcons.Images.SetKeyName(128, "help2.png")
        Me.imlIcons.Images.SetKeyName(129, "information.png")
        Me.imlIcons.Images.SetKeyName(130, "nav_plain_green.png")
        Me.imlIcons.Images.SetKeyName(131, "nav_plain_red.png")
        Me.imlIcons.Images.SetKeyName(132, "nav_plain_yellow.png")
        Me.imlIcons.Images.SetKeyName(133, "ok.png")
        Me.imlIcons.Images.SetKeyName(134, "sign_warning.png")
        Me.imlIcons.Images.SetKeyName(135, "arror_right_blue_warning.png")
        Me.imlIcons.Images.SetKeyName(136, "ok_warning.png")
        Me.imlIcons.Images.SetKeyName(137, "arrow_right_blue.png")
        Me.imlIcons.Images.SetKeyName(138, "clipboard.png")
        Me.imlIcons.Images.SetKeyName(139, "folder_add.png")
        Me.imlIcons.Images.SetKeyName(140, "folder_delete.png")
        Me.imlIcons.Images.SetKeyName(141, "folder_edit.png")
        Me.imlIcons.Images.SetKeyName(142, "lightbulb.png")
        Me.imlIcons.Images.SetKeyName(143, "lightbulb_on.png")
        Me.imlIcons.Images.SetKeyName(144, "businessman.png")
        Me.imlIcons.Images.SetKeyName(145, "businessman3.png")
        Me.imlIcons.Images.SetKeyName(146, "gears.png")
        Me.imlIcons.Images.SetKeyName(147, "airmail_closed.png")
        Me.imlIcons.Images.SetKeyName(148, "client_network.png")
        Me.imlIcons.Images.SetKeyName(149, "mail.png")
        Me.imlIcons.Images.SetKeyName(150, "mail2.png")
        Me.imlIcons.Images.SetKeyName(151, "mailbox_empty.png")
        Me.imlIcons.Images.SetKeyName(152, "mobilephone.png")
        Me.imlIcons.Images.SetKeyName(153, "phone_receiver2.png")
        Me.imlIcons.Images.SetKeyName(154, "telephone2.png")
        Me.imlIcons.Images.SetKeyName(155, "fax_machine.png")
        Me.imlIcons.Images.SetKeyName(156, "businesspeople.png")
        Me.imlIcons.Images.SetKeyName(157, "presentation.png")
        Me.imlIcons.Images.SetKeyName(158, "money_bills.png")
        Me.imlIcons.Images.SetKeyName(159, "contract.png")
        Me.imlIcons.Images.SetKeyName(160, "bookmark_blue_up.png")
        Me.imlIcons.Images.SetKeyName(161, "bookmark_blue_down.png")
        Me.imlIcons.Images.SetKeyName(162, "bookmark_blue.png")
        Me.imlIcons.Images.SetKeyName(163, "bookmark_blue_delete.png")
        Me.imlIcons.Images.SetKeyName(164, "copy.png")
        Me.imlIcons.Images.SetKeyName(165, "funnel.png")
        Me.imlIcons.Images.SetKeyName(166, "funnel_add.png")
        Me.imlIcons.Images.SetKeyName(167, "funnel_delete.png")
        Me.imlIcons.Images.SetKeyName(168, "funnel_edit.png")
        Me.imlIcons.Images.SetKeyName(169, "Export_CSV_16.png")
        Me.imlIcons.Images.SetKeyName(170, "Export_Visitenkarte_16.png")
        Me.imlIcons.Images.SetKeyName(171, "Import_CSV_16.png")
        Me.imlIcons.Images.SetKeyName(172, "Import_Visitenkarte_16.png")
        Me.imlIcons.Images.SetKeyName(173, "Visitenkarte_16.png")
        Me.imlIcons.Images.SetKeyName(174, "TeamViewer.png")
        Me.imlIcons.Images.SetKeyName(175, "server_client_exchange.png")
        Me.imlIcons.Images.SetKeyName(176, "server_client2.png")
        Me.imlIcons.Images.SetKeyName(177, "id_card.png")
        Me.imlIcons.Images.SetKeyName(178, "id_card_add.png")
        Me.imlIcons.Images.SetKeyName(179, "shopping_bag.png")
        Me.imlIcons.Images.SetKeyName(180, "Checked.png")
        Me.imlIcons.Images.SetKeyName(181, "Unchecked.png")
        Me.imlIcons.Images.SetKeyName(182, "calendar.png")
        Me.imlIcons.Images.SetKeyName(183, "code.png")
        Me.imlIcons.Images.SetKeyName(184, "cabinet_open.png")
        Me.imlIcons.Images.SetKeyName(185, "desk.png")
        Me.imlIcons.Images.SetKeyName(186, "folder2.png")
        Me.imlIcons.Images.SetKeyName(187, "book_blue_open.png")
        Me.imlIcons.Images.SetKeyName(188, "checks.png")
        Me.imlIcons.Images.SetKeyName(189, "message.png")
        Me.imlIcons.Images.SetKeyName(190, "user_add.png")
        Me.imlIcons.Images.SetKeyName(191, "user_delete.png")
        Me.imlIcons.Images.SetKeyName(192, "files_docx.gif")
        Me.imlIcons.Images.SetKeyName(193, "book_blue.png")
        Me.imlIcons.Images.SetKeyName(194, "book_blue_next.png")
        Me.imlIcons.Images.SetKeyName(195, "book_blue_open.png")
        Me.imlIcons.Images.SetKeyName(196, "book_blue_open2.png")
        Me.imlIcons.Images.SetKeyName(197, "book_green.png")
        Me.imlIcons.Images.SetKeyName(198, "book_blue_previous.png")
        Me.imlIcons.Images.SetKeyName(199, "Hermes.png")
        Me.imlIcons.Images.SetKeyName(200, "Hermes_Export.png")
        Me.imlIcons.Images.SetKeyName(201, "Optionen.png")
        Me.imlIcons.Images.SetKeyName(202, "Close.png")
        Me.imlIcons.Images.SetKeyName(203, "earth.png")
        Me.imlIcons.Images.SetKeyName(204, "earth_edit.png")
        Me.imlIcons.Images.SetKeyName(205, "pencil.png")
        Me.imlIcons.Images.SetKeyName(206, "photo_landscape2.png")
        Me.imlIcons.Images.SetKeyName(207, "import.png")
        Me.imlIcons.Images.SetKeyName(208, "cloud.png")
        Me.imlIcons.Images.SetKeyName(209, "cloud_dark.png")
        Me.imlIcons.Images.SetKeyName(210, "cloud_rain.png")
        Me.imlIcons.Images.SetKeyName(211, "cloud_snow.png")
        Me.imlIcons.Images.SetKeyName(212, "cloud_sun.png")
        Me.imlIcons.Images.SetKeyName(213, "selection_view.png")
        Me.imlIcons.Images.SetKeyName(214, "selection.png")
        Me.imlIcons.Images.SetKeyName(215, "hand_paper.png")
        Me.imlIcons.Images.SetKeyName(216, "zoom_in.png")
        Me.imlIcons.Images.SetKeyName(217, "zoom_out.png")
        Me.imlIcons.Images.SetKeyName(218, "about.png")
        Me.imlIcons.Images.SetKeyName(219, "window_information.png")
        Me.imlIcons.Images.SetKeyName(220, "document_information.png")
        Me.imlIcons.Images.SetKeyName(221, "edit.png")
        Me.imlIcons.Images.SetKeyName(222, "signal_flag_checkered.png")
        Me.imlIcons.Images.SetKeyName(223, "hand_point_find.png")
        Me.imlIcons.Images.SetKeyName(224, "Icon_6.png")
        Me.imlIcons.Images.SetKeyName(225, "Icon_7.png")
        Me.imlIcons.Images.SetKeyName(226, "desktop.png")
        Me.imlIcons.Images.SetKeyName(227, "hand_offer.png")
        Me.imlIcons.Images.SetKeyName(228, "handshake.png")
        Me.imlIcons.Images.SetKeyName(229, "office_building.png")
        Me.imlIcons.Images.SetKeyName(230, "cabinet.png")
        Me.imlIcons.Images.SetKeyName(231, "cabinet_open.png")
        Me.imlIcons.Images.SetKeyName(232, "worker.png")
        Me.imlIcons.Images.SetKeyName(233, "worker2.png")
        Me.imlIcons.Images.SetKeyName(234, "map.png")
        Me.imlIcons.Images.SetKeyName(235, "PictureSave.ico")
        Me.imlIcons.Images.SetKeyName(236, "vector.png")
        Me.imlIcons.Images.SetKeyName(237, "data_into.png")
        Me.imlIcons.Images.SetKeyName(238, "data_out.png")
        Me.imlIcons.Images.SetKeyName(239, "briefcase2_document.png")
        Me.imlIcons.Images.SetKeyName(240, "Folder_Breit.png")
        Me.imlIcons.Images.SetKeyName(241, "Linie_Breit.png")
        Me.imlIcons.Images.SetKeyName(242, "Polygon_Breit.png")
        Me.imlIcons.Images.SetKeyName(243, "Punkte_Breit.png")
        Me.imlIcons.Images.SetKeyName(244, "shp_unklar_breit.png")
        Me.imlIcons.Images.SetKeyName(245, "Folder3.png")
        Me.imlIcons.Images.SetKeyName(246, "folder_green.png")
        Me.imlIcons.Images.SetKeyName(247, "lock.png")
        Me.imlIcons.Images.SetKeyName(248, "lock_delete.png")
        Me.imlIcons.Images.SetKeyName(249, "lock_open.png")
        Me.imlIcons.Images.SetKeyName(250, "Orte und Gebiete.ico")
        Me.imlIcons.Images.SetKeyName(251, "Help2.ico")
        Me.imlIcons.Images.SetKeyName(252, "undo.png")
        Me.imlIcons.Images.SetKeyName(253, "Undo.ico")
        Me.imlIcons.Images.SetKeyName(254, "Delete13.ico")
        Me.imlIcons.Images.SetKeyName(255, "Delete12.ico")
        Me.imlIcons.Images.SetKeyName(256, "DeleteFilter.ico")
        Me.imlIcons.Images.SetKeyName(257, "DeleteFilterRow.ico")
        Me.imlIcons.Images.SetKeyName(258, "Drucker2.ico")
        Me.imlIcons.Images.SetKeyName(259, "Drucker8.ico")
        Me.imlIcons.Images.SetKeyName(260, "Visitenkarte.ico")
        Me.imlIcons.Images.SetKeyName(261, "Wolf.ico")
        Me.imlIcons.Images.SetKeyName(262, "Refresh16_256.ico")
        Me.imlIcons.Images.SetKeyName(263, "Excel-Export_16.ico")
        Me.imlIcons.Images.SetKeyName(264, "Folder_Breit_Gray.png")
        Me.imlIcons.Images.SetKeyName(265, "Linie_Breit_Gray.png")
        Me.imlIcons.Images.SetKeyName(266, "Polygon_Breit_Gray.png")
        Me.imlIcons.Images.SetKeyName(267, "Punkte_Breit_Gray.png")
        Me.imlIcons.Images.SetKeyName(268, "shp_unklar_breit_Gray.png")
        Me.imlIcons.Images.SetKeyName(269, "folder_Gray.png")
        Me.imlIcons.Images.SetKeyName(270, "Aa-Text-Kommentar.ico")
        Me.imlIcons.Images.SetKeyName(271, "text_sum.png")
        Me.imlIcons.Images.SetKeyName(272, "Filter2.ico")
        Me.imlIcons.Images.SetKeyName(273, "Filter.ico")
        Me.imlIcons.Images.SetKeyName(274, "logic_and.png")
        Me.imlIcons.Images.SetKeyName(275, "logic_or.png")
        Me.imlIcons.Images.SetKeyName(276, "16_black_075_prozent.png")
        Me.imlIcons.Images.SetKeyName(277, "earth_view.png")
        Me.imlIcons.Images.SetKeyName(278, "Export2ArcView16.ico")
        Me.imlIcons.Images.SetKeyName(279, "window_earth.png")
        Me.imlIcons.Images.SetKeyName(280, "Legende.ico")
        Me.imlIcons.Images.SetKeyName(281, "Explorer.ico")
        Me.imlIcons.Images.SetKeyName(282, "Chart_Balken.ico")
        Me.imlIcons.Images.SetKeyName(283, "BatBase_Braun_16.ico")
        Me.imlIcons.Images.SetKeyName(284, "export_16.png")
        Me.imlIcons.Images.SetKeyName(285, "TK25-Gitter.ico")
        Me.imlIcons.Images.SetKeyName(286, "TK25-Gitter_2.ico")
        Me.imlIcons.Images.SetKeyName(287, "AddData.ico")
        Me.imlIcons.Images.SetKeyName(288, "NeuerHyperlink.ico")
        Me.imlIcons.Images.SetKeyName(289, "Select_disabled_2.ico")
        Me.imlIcons.Images.SetKeyName(290, "Select_gelb.ico")
        Me.imlIcons.Images.SetKeyName(291, "Verschiebe-Hand_grau.ico")
        Me.imlIcons.Images.SetKeyName(292, "Lupe_2.ico")
        Me.imlIcons.Images.SetKeyName(293, "Lupe_Zoom100.ico")
        Me.imlIcons.Images.SetKeyName(294, "Lupe_ZoomIn.ico")
        Me.imlIcons.Images.SetKeyName(295, "Lupe_ZoomOut.ico")
        Me.imlIcons.Images.SetKeyName(296, "Lupe_ZoomWindow.ico")
        Me.imlIcons.Images.SetKeyName(297, "CutObject.ico")
        Me.imlIcons.Images.SetKeyName(298, "SelectIn.ico")
        Me.imlIcons.Images.SetKeyName(299, "SelectIntersection.ico")
        Me.imlIcons.Images.SetKeyName(300, "Feldblock.ico")
        Me.imlIcons.Images.SetKeyName(301, "Schlag.ico")
        Me.imlIcons.Images.SetKeyName(302, "KaFl_1.ico")
        Me.imlIcons.Images.SetKeyName(303, "KaFl_2.ico")
        Me.imlIcons.Images.SetKeyName(304, "Messen_1.ico")
        Me.imlIcons.Images.SetKeyName(305, "Messen_2.ico")
        Me.imlIcons.Images.SetKeyName(306, "Optionen.ico")
        Me.imlIcons.Images.SetKeyName(307, "Excel.ico")
        Me.imlIcons.Images.SetKeyName(308, "bug_yellow_information.png")
        Me.imlIcons.Images.SetKeyName(309, "data_information.png")
        Me.imlIcons.Images.SetKeyName(310, "data_replace.png")
        Me.imlIcons.Images.SetKeyName(311, "data_ok.png")
        Me.imlIcons.Images.SetKeyName(312, "gear_information.png")
        Me.imlIcons.Images.SetKeyName(313, "Euring16.ico")
        '
        'imlNavigation
        '
        Me.imlNavigation.ImageStream = CType(resources.GetObject("imlNavigation.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlNavigation.TransparentColor = System.Drawing.Color.Transparent
        Me.imlNavigation.Images.SetKeyName(0, "First2.ico")
        Me.imlNavigation.Images.SetKeyName(1, "Previus2.ico")
        Me.imlNavigation.Images.SetKeyName(2, "Next2.ico")
        Me.imlNavigation.Images.SetKeyName(3, "Last2.ico")
        Me.imlNavigation.Images.SetKeyName(4, "New.ico")
        Me.imlNavigation.Images.SetKeyName(5, "Oben.ico")
        Me.imlNavigation.Images.SetKeyName(6, "Unten.ico")
        Me.imlNavigation.Images.SetKeyName(7, "Hoch.ico")
        Me.imlNavigation.Images.SetKeyName(8, "Runter.ico")
        Me.imlNavigation.Images.SetKeyName(9, "Lesezeichen.ico")
        Me.imlNavigation.Images.SetKeyName(10, "Lesezeichen_Next.ico")
        Me.imlNavigation.Images.SetKeyName(11, "Lesezeichen_Previous.ico")
        Me.imlNavigation.Images.SetKeyName(12, "Lesezeichen_DeleteAll.ico")
        Me.imlNavigation.Images.SetKeyName(13, "First2_2.ico")
        Me.imlNavigation.Images.SetKeyName(14, "Previus2_2.ico")
        Me.imlNavigation.Images.SetKeyName(15, "Next2_2.ico")
        Me.imlNavigation.Images.SetKeyName(16, "Last2_2.ico")
        Me.imlNavigation.Images.SetKeyName(17, "arrow_down_blue.png")
        Me.imlNavigation.Images.SetKeyName(18, "arrow_down_green.png")
        Me.imlNavigation.Images.SetKeyName(19, "arrow_left_blue.png")
        Me.imlNavigation.Images.SetKeyName(20, "arrow_left_green.png")
        Me.imlNavigation.Images.SetKeyName(21, "arrow_right_blue.png")
        Me.imlNavigation.Images.SetKeyName(22, "arrow_right_green.png")
        Me.imlNavigation.Images.SetKeyName(23, "arrow_up_blue.png")
        Me.imlNavigation.Images.SetKeyName(24, "arrow_up_green.png")
        '
        'imlMultiBaseCSIcons
        '
        Me.imlMultiBaseCSIcons.ImageStream = CType(resources.GetObject("imlMultiBaseCSIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlMultiBaseCSIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.imlMultiBaseCSIcons.Images.SetKeyName(0, "MultiBaseCS 16 Pixel.ico")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(1, "Amphibien")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(2, "Fische")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(3, "Saeugetiere")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(4, "Voegel")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(5, "Wirbellose")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(6, "Pflanzen")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(7, "BatBase_grau.ico")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(8, "MultiBaseCS2")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(9, "MultiBaseCS3")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(10, "Tatze1")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(11, "Tatze2")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(12, "Tatze3")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(13, "Tatze4")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(14, "Map")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(15, "Fadenkreuz")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(16, "KreuzRot1")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(17, "KreuzRot2")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(18, "Teufel")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(19, "BatBase_Braun")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(20, "BatBase")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(21, "First2.png")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(22, "First2_2.png")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(23, "Last2.png")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(24, "Last2_2.png")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(25, "Lesezeichen.png")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(26, "Lesezeichen_DeleteAll.png")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(27, "Lesezeichen_Next.png")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(28, "Lesezeichen_Previous.png")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(29, "MagicMaps.png")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(30, "Matrix_Check32.png")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(31, "Matrix_net32.png")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(32, "New.png")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(33, "New_Grau.png")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(34, "New2.png")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(35, "New2_Grau.png")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(36, "Next2.png")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(37, "Next2_2.png")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(38, "Previus2.png")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(39, "Previus2_2.png")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(40, "prj.png")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(41, "SortASC.png")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(42, "SortDESC.png")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(43, "SQL-Filter.png")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(44, "Pilze2.ico")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(45, "Achtung.ico")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(46, "Achtung_Grau1.ico")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(47, "Buch_1.ico")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(48, "Kopieren.ico")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(49, "Menü.ico")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(50, "MTBQ.ico")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(51, "Suchen_blau.ico")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(52, "Suchen_braun.ico")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(53, "Calculator.ico")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(54, "Eigenschaften.ico")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(55, "Save.ico")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(56, "AddMore.ico")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(57, "FFH_A.png")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(58, "FFH_B.png")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(59, "FFH_C.png")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(60, "Buch16_256.ico")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(61, "Personen16_256.ico")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(62, "Einstellungen16_256.ICO")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(63, "BfN_16.png")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(64, "BfN_16_2.png")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(65, "Karte.ico")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(66, "User16New.ico")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(67, "BirdBase_dark.ico")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(68, "Filter_Duplicate.ico")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(69, "Search_Duplicate.ico")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(70, "Chart_Torte.ico")
        Me.imlMultiBaseCSIcons.Images.SetKeyName(71, "MultiBaseCS_Verlauf_16.ico")
        '
        'imlMimeTypes16
        '
        Me.imlMimeTypes16.ImageStream = CType(resources.GetObject("imlMimeTypes16.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlMimeTypes16.TransparentColor = System.Drawing.Color.Transparent
        Me.imlMimeTypes16.Images.SetKeyName(0, "files_default.gif")
        Me.imlMimeTypes16.Images.SetKeyName(1, "files_doc.gif")
        Me.imlMimeTypes16.Images.SetKeyName(2, "files_docx.gif")
        Me.imlMimeTypes16.Images.SetKeyName(3, "files_xls.gif")
        Me.imlMimeTypes16.Images.SetKeyName(4, "files_xlsx.gif")
        Me.imlMimeTypes16.Images.SetKeyName(5, "pdf.ico")
        Me.imlMimeTypes16.Images.SetKeyName(6, "files_rm.gif")
        Me.imlMimeTypes16.Images.SetKeyName(7, "files_html.gif")
        Me.imlMimeTypes16.Images.SetKeyName(8, "files_abr.gif")
        Me.imlMimeTypes16.Images.SetKeyName(9, "files_3gp.gif")
        Me.imlMimeTypes16.Images.SetKeyName(10, "files_ac3.gif")
        Me.imlMimeTypes16.Images.SetKeyName(11, "files_aif.gif")
        Me.imlMimeTypes16.Images.SetKeyName(12, "files_gif.gif")
        Me.imlMimeTypes16.Images.SetKeyName(13, "files_htm.gif")
        Me.imlMimeTypes16.Images.SetKeyName(14, "files_ini.gif")
        Me.imlMimeTypes16.Images.SetKeyName(15, "files_jpg.gif")
        Me.imlMimeTypes16.Images.SetKeyName(16, "KML.ico")
        Me.imlMimeTypes16.Images.SetKeyName(17, "mdb.ico")
        Me.imlMimeTypes16.Images.SetKeyName(18, "files_mov.gif")
        Me.imlMimeTypes16.Images.SetKeyName(19, "files_mp3.gif")
        Me.imlMimeTypes16.Images.SetKeyName(20, "files_mpg.gif")
        Me.imlMimeTypes16.Images.SetKeyName(21, "files_msi.gif")
        Me.imlMimeTypes16.Images.SetKeyName(22, "files_mwd.gif")
        Me.imlMimeTypes16.Images.SetKeyName(23, "files_mxd.gif")
        Me.imlMimeTypes16.Images.SetKeyName(24, "files_mxt.gif")
        Me.imlMimeTypes16.Images.SetKeyName(25, "files_nef.gif")
        Me.imlMimeTypes16.Images.SetKeyName(26, "files_pps.gif")
        Me.imlMimeTypes16.Images.SetKeyName(27, "files_ppt.gif")
        Me.imlMimeTypes16.Images.SetKeyName(28, "files_psd.gif")
        Me.imlMimeTypes16.Images.SetKeyName(29, "files_pst.gif")
        Me.imlMimeTypes16.Images.SetKeyName(30, "files_rar.gif")
        Me.imlMimeTypes16.Images.SetKeyName(31, "files_reg.gif")
        Me.imlMimeTypes16.Images.SetKeyName(32, "files_setup.gif")
        Me.imlMimeTypes16.Images.SetKeyName(33, "files_sql.gif")
        Me.imlMimeTypes16.Images.SetKeyName(34, "files_tiff.gif")
        Me.imlMimeTypes16.Images.SetKeyName(35, "files_txt.gif")
        Me.imlMimeTypes16.Images.SetKeyName(36, "files_wmf.gif")
        Me.imlMimeTypes16.Images.SetKeyName(37, "XML.ico")
        Me.imlMimeTypes16.Images.SetKeyName(38, "files_xsl.gif")
        Me.imlMimeTypes16.Images.SetKeyName(39, "files_zip.gif")
        Me.imlMimeTypes16.Images.SetKeyName(40, "ade.ico")
        Me.imlMimeTypes16.Images.SetKeyName(41, "adp.ico")
        Me.imlMimeTypes16.Images.SetKeyName(42, "ArcView16.ico")
        Me.imlMimeTypes16.Images.SetKeyName(43, "avi.ico")
        Me.imlMimeTypes16.Images.SetKeyName(44, "bat.ico")
        Me.imlMimeTypes16.Images.SetKeyName(45, "bmp.ico")
        Me.imlMimeTypes16.Images.SetKeyName(46, "Brief16_256.ico")
        Me.imlMimeTypes16.Images.SetKeyName(47, "chm.ico")
        Me.imlMimeTypes16.Images.SetKeyName(48, "cls.ico")
        Me.imlMimeTypes16.Images.SetKeyName(49, "dbf.ico")
        Me.imlMimeTypes16.Images.SetKeyName(50, "dll.ico")
        Me.imlMimeTypes16.Images.SetKeyName(51, "dsn.ico")
        Me.imlMimeTypes16.Images.SetKeyName(52, "dwg.ico")
        Me.imlMimeTypes16.Images.SetKeyName(53, "dxf.ico")
        Me.imlMimeTypes16.Images.SetKeyName(54, "fon.ico")
        Me.imlMimeTypes16.Images.SetKeyName(55, "gif.ico")
        Me.imlMimeTypes16.Images.SetKeyName(56, "Help.ico")
        Me.imlMimeTypes16.Images.SetKeyName(57, "ini.ico")
        Me.imlMimeTypes16.Images.SetKeyName(58, "jpg.ico")
        Me.imlMimeTypes16.Images.SetKeyName(59, "mde.ico")
        Me.imlMimeTypes16.Images.SetKeyName(60, "mdl.ico")
        Me.imlMimeTypes16.Images.SetKeyName(61, "mht.ico")
        Me.imlMimeTypes16.Images.SetKeyName(62, "msi.ico")
        Me.imlMimeTypes16.Images.SetKeyName(63, "Reg.ico")
        Me.imlMimeTypes16.Images.SetKeyName(64, "sid.ico")
        Me.imlMimeTypes16.Images.SetKeyName(65, "ttf.ico")
        Me.imlMimeTypes16.Images.SetKeyName(66, "folder_closed.png")
        Me.imlMimeTypes16.Images.SetKeyName(67, "sign_warning_16.png")
        Me.imlMimeTypes16.Images.SetKeyName(68, "txt.ico")
        Me.imlMimeTypes16.Images.SetKeyName(69, "xlt.ico")
        Me.imlMimeTypes16.Images.SetKeyName(70, "Access.ico")
        Me.imlMimeTypes16.Images.SetKeyName(71, "Access-Vorlage.ico")
        '
        'imlGMP16
        '
        Me.imlGMP16.ImageStream = CType(resources.GetObject("imlGMP16.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlGMP16.TransparentColor = System.Drawing.Color.Transparent
        Me.imlGMP16.Images.SetKeyName(0, "atom.png")
        Me.imlGMP16.Images.SetKeyName(1, "atom_add.png")
        Me.imlGMP16.Images.SetKeyName(2, "atom_delete.png")
        Me.imlGMP16.Images.SetKeyName(3, "atom_find.png")
        Me.imlGMP16.Images.SetKeyName(4, "atom_preferences.png")
        Me.imlGMP16.Images.SetKeyName(5, "atom_view.png")
        Me.imlGMP16.Images.SetKeyName(6, "battery.png")
        Me.imlGMP16.Images.SetKeyName(7, "bell.png")
        Me.imlGMP16.Images.SetKeyName(8, "book_blue.png")
        Me.imlGMP16.Images.SetKeyName(9, "book_blue_add.png")
        Me.imlGMP16.Images.SetKeyName(10, "book_blue_delete.png")
        Me.imlGMP16.Images.SetKeyName(11, "book_blue_find.png")
        Me.imlGMP16.Images.SetKeyName(12, "book_blue_new.png")
        Me.imlGMP16.Images.SetKeyName(13, "book_blue_preferences.png")
        Me.imlGMP16.Images.SetKeyName(14, "book_blue_view.png")
        Me.imlGMP16.Images.SetKeyName(15, "books.png")
        Me.imlGMP16.Images.SetKeyName(16, "books_add.png")
        Me.imlGMP16.Images.SetKeyName(17, "books_delete.png")
        Me.imlGMP16.Images.SetKeyName(18, "books_find.png")
        Me.imlGMP16.Images.SetKeyName(19, "books_preferences.png")
        Me.imlGMP16.Images.SetKeyName(20, "books_view.png")
        Me.imlGMP16.Images.SetKeyName(21, "bottle.png")
        Me.imlGMP16.Images.SetKeyName(22, "box.png")
        Me.imlGMP16.Images.SetKeyName(23, "box_add.png")
        Me.imlGMP16.Images.SetKeyName(24, "box_closed.png")
        Me.imlGMP16.Images.SetKeyName(25, "box_delete.png")
        Me.imlGMP16.Images.SetKeyName(26, "box_into.png")
        Me.imlGMP16.Images.SetKeyName(27, "box_new.png")
        Me.imlGMP16.Images.SetKeyName(28, "box_tall.png")
        Me.imlGMP16.Images.SetKeyName(29, "box_view.png")
        Me.imlGMP16.Images.SetKeyName(30, "calculator.png")
        Me.imlGMP16.Images.SetKeyName(31, "colors.png")
        Me.imlGMP16.Images.SetKeyName(32, "cube_molecule.png")
        Me.imlGMP16.Images.SetKeyName(33, "cube_molecule_add.png")
        Me.imlGMP16.Images.SetKeyName(34, "cubes.png")
        Me.imlGMP16.Images.SetKeyName(35, "factory.png")
        Me.imlGMP16.Images.SetKeyName(36, "flashlight.png")
        Me.imlGMP16.Images.SetKeyName(37, "modem_earth.png")
        Me.imlGMP16.Images.SetKeyName(38, "nut_and_bolt.png")
        Me.imlGMP16.Images.SetKeyName(39, "nut_and_bolt_add.png")
        Me.imlGMP16.Images.SetKeyName(40, "nut_and_bolt_delete.png")
        Me.imlGMP16.Images.SetKeyName(41, "nut_and_bolt_find.png")
        Me.imlGMP16.Images.SetKeyName(42, "nut_and_bolt_preferences.png")
        Me.imlGMP16.Images.SetKeyName(43, "nut_and_bolt_view.png")
        Me.imlGMP16.Images.SetKeyName(44, "office-building.png")
        Me.imlGMP16.Images.SetKeyName(45, "package.png")
        Me.imlGMP16.Images.SetKeyName(46, "package_add.png")
        Me.imlGMP16.Images.SetKeyName(47, "package_delete.png")
        Me.imlGMP16.Images.SetKeyName(48, "package_error.png")
        Me.imlGMP16.Images.SetKeyName(49, "package_find.png")
        Me.imlGMP16.Images.SetKeyName(50, "package_new.png")
        Me.imlGMP16.Images.SetKeyName(51, "package_ok.png")
        Me.imlGMP16.Images.SetKeyName(52, "package_view.png")
        Me.imlGMP16.Images.SetKeyName(53, "pill_blue.png")
        Me.imlGMP16.Images.SetKeyName(54, "potion_blue.png")
        Me.imlGMP16.Images.SetKeyName(55, "potion_green.png")
        Me.imlGMP16.Images.SetKeyName(56, "potion_red.png")
        Me.imlGMP16.Images.SetKeyName(57, "potion_yellow.png")
        Me.imlGMP16.Images.SetKeyName(58, "printer2.png")
        Me.imlGMP16.Images.SetKeyName(59, "product.png")
        Me.imlGMP16.Images.SetKeyName(60, "product_add.png")
        Me.imlGMP16.Images.SetKeyName(61, "product_delete.png")
        Me.imlGMP16.Images.SetKeyName(62, "product_find.png")
        Me.imlGMP16.Images.SetKeyName(63, "product_preferences.png")
        Me.imlGMP16.Images.SetKeyName(64, "product_view.png")
        Me.imlGMP16.Images.SetKeyName(65, "product2.png")
        Me.imlGMP16.Images.SetKeyName(66, "target.png")
        Me.imlGMP16.Images.SetKeyName(67, "telescope.png")
        Me.imlGMP16.Images.SetKeyName(68, "tube.png")
        Me.imlGMP16.Images.SetKeyName(69, "user1_add.png")
        Me.imlGMP16.Images.SetKeyName(70, "user1_delete.png")
        Me.imlGMP16.Images.SetKeyName(71, "user1_find.png")
        Me.imlGMP16.Images.SetKeyName(72, "user1_new.png")
        Me.imlGMP16.Images.SetKeyName(73, "user1_preferences.png")
        Me.imlGMP16.Images.SetKeyName(74, "users4.png")
        Me.imlGMP16.Images.SetKeyName(75, "wrench.png")
        Me.imlGMP16.Images.SetKeyName(76, "GMP_Final_Logo_No_Shadow.ico")
        Me.imlGMP16.Images.SetKeyName(77, "GMP_Final_Logo_Shadow.ico")
        Me.imlGMP16.Images.SetKeyName(78, "GMP_Final_Logo_Rahmen.ico")
        Me.imlGMP16.Images.SetKeyName(79, "user1_view.png")
        Me.imlGMP16.Images.SetKeyName(80, "InterneGMP.png")
        Me.imlGMP16.Images.SetKeyName(81, "Konformitaetserklaerung.png")
        Me.imlGMP16.Images.SetKeyName(82, "document_delete.png")
        Me.imlGMP16.Images.SetKeyName(83, "document.png")
        Me.imlGMP16.Images.SetKeyName(84, "document_add.png")
        Me.imlGMP16.Images.SetKeyName(85, "document_save.png")
        Me.imlGMP16.Images.SetKeyName(86, "garbage.png")
        Me.imlGMP16.Images.SetKeyName(87, "garbage_delete.png")
        Me.imlGMP16.Images.SetKeyName(88, "garbage_full.png")
        Me.imlGMP16.Images.SetKeyName(89, "garbage_make_empty.png")
        Me.imlGMP16.Images.SetKeyName(90, "garbage_ok.png")
        Me.imlGMP16.Images.SetKeyName(91, "certificate.ico")
        Me.imlGMP16.Images.SetKeyName(92, "contract.ico")
        Me.imlGMP16.Images.SetKeyName(93, "form_yellow.ico")
        Me.imlGMP16.Images.SetKeyName(94, "form_yellow_add.ico")
        Me.imlGMP16.Images.SetKeyName(95, "form_yellow_delete.ico")
        Me.imlGMP16.Images.SetKeyName(96, "form_yellow_edit.ico")
        Me.imlGMP16.Images.SetKeyName(97, "id_card_ok.ico")
        Me.imlGMP16.Images.SetKeyName(98, "id_cards.ico")
        Me.imlGMP16.Images.SetKeyName(99, "lock.ico")
        Me.imlGMP16.Images.SetKeyName(100, "scroll2.png")
        Me.imlGMP16.Images.SetKeyName(101, "scroll2_add.png")
        Me.imlGMP16.Images.SetKeyName(102, "scroll2_delete.png")
        Me.imlGMP16.Images.SetKeyName(103, "scroll2_edit.png")
        Me.imlGMP16.Images.SetKeyName(104, "id_card_add.png")
        Me.imlGMP16.Images.SetKeyName(105, "id_card_delete.png")
        Me.imlGMP16.Images.SetKeyName(106, "id_card_edit.png")
        Me.imlGMP16.Images.SetKeyName(107, "id_card_preferences.png")
        Me.imlGMP16.Images.SetKeyName(108, "id_card.png")
        Me.imlGMP16.Images.SetKeyName(109, "scroll_ok.png")
        Me.imlGMP16.Images.SetKeyName(110, "notebook.png")
        Me.imlGMP16.Images.SetKeyName(111, "notebook_add.png")
        Me.imlGMP16.Images.SetKeyName(112, "notebook_delete.png")
        Me.imlGMP16.Images.SetKeyName(113, "notebook_edit.png")
        Me.imlGMP16.Images.SetKeyName(114, "notebook_preferences.png")
        Me.imlGMP16.Images.SetKeyName(115, "date_time_16.png")
        Me.imlGMP16.Images.SetKeyName(116, "date_time_16_add_2.png")
        Me.imlGMP16.Images.SetKeyName(117, "date_time_16_ok.png")
        Me.imlGMP16.Images.SetKeyName(118, "date_time_16_edit.png")
        Me.imlGMP16.Images.SetKeyName(119, "scroll_warning.png")
        Me.imlGMP16.Images.SetKeyName(120, "scroll_edit.png")
        Me.imlGMP16.Images.SetKeyName(121, "scroll2.png")
        Me.imlGMP16.Images.SetKeyName(122, "scroll2_information.png")
        Me.imlGMP16.Images.SetKeyName(123, "scroll2_preferences.png")
        Me.imlGMP16.Images.SetKeyName(124, "scroll2_ok.png")
        Me.imlGMP16.Images.SetKeyName(125, "Delegated.png")
        Me.imlGMP16.Images.SetKeyName(126, "Delegated_Warning.png")
        Me.imlGMP16.Images.SetKeyName(127, "OK.png")
        Me.imlGMP16.Images.SetKeyName(128, "OK_Warning.png")
        Me.imlGMP16.Images.SetKeyName(129, "Work.png")
        Me.imlGMP16.Images.SetKeyName(130, "Work_Warning.png")
        Me.imlGMP16.Images.SetKeyName(131, "factory.png")
        Me.imlGMP16.Images.SetKeyName(132, "books_blue.png")
        Me.imlGMP16.Images.SetKeyName(133, "books_blue_add.png")
        Me.imlGMP16.Images.SetKeyName(134, "books_blue_delete.png")
        Me.imlGMP16.Images.SetKeyName(135, "books_blue_edit.png")
        Me.imlGMP16.Images.SetKeyName(136, "books_blue_preferences.png")
        '
        'imlFundpunkte_Verlauf
        '
        Me.imlFundpunkte_Verlauf.ImageStream = CType(resources.GetObject("imlFundpunkte_Verlauf.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlFundpunkte_Verlauf.TransparentColor = System.Drawing.Color.Transparent
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(0, "08_Black.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(1, "10_Black.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(2, "12_Black.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(3, "14_Black.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(4, "16_Black.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(5, "18_Black.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(6, "20_Black.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(7, "24_Black.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(8, "28_Black.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(9, "32_Black.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(10, "36_Black.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(11, "08_Dark_Blue.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(12, "10_Dark_Blue.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(13, "12_Dark_Blue.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(14, "14_Dark_Blue.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(15, "16_Dark_Blue.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(16, "18_Dark_Blue.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(17, "20_Dark_Blue.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(18, "24_Dark_Blue.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(19, "28_Dark_Blue.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(20, "32_Dark_Blue.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(21, "36_Dark_Blue.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(22, "08_Dark_Grey.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(23, "10_Dark_Grey.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(24, "12_Dark_Grey.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(25, "14_Dark_Grey.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(26, "16_Dark_Grey.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(27, "18_Dark_Grey.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(28, "20_Dark_Grey.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(29, "24_Dark_Grey.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(30, "28_Dark_Grey.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(31, "32_Dark_Grey.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(32, "36_Dark_Grey.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(33, "08_Dark_green.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(34, "10_Dark_green.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(35, "12_Dark_green.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(36, "14_Dark_green.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(37, "16_Dark_green.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(38, "18_Dark_green.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(39, "20_Dark_green.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(40, "24_Dark_green.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(41, "28_Dark_green.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(42, "32_Dark_green.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(43, "36_Dark_green.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(44, "08_Dark_Orange.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(45, "10_Dark_Orange.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(46, "12_Dark_Orange.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(47, "14_Dark_Orange.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(48, "16_Dark_Orange.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(49, "18_Dark_Orange.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(50, "20_Dark_Orange.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(51, "24_Dark_Orange.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(52, "28_Dark_Orange.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(53, "32_Dark_Orange.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(54, "36_Dark_Orange.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(55, "08_Dark_Red.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(56, "10_Dark_Red.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(57, "12_Dark_Red.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(58, "14_Dark_Red.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(59, "16_Dark_Red.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(60, "18_Dark_Red.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(61, "20_Dark_Red.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(62, "24_Dark_Red.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(63, "28_Dark_Red.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(64, "32_Dark_Red.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(65, "36_Dark_Red.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(66, "08_Dark_Violett.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(67, "10_Dark_Violett.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(68, "12_Dark_Violett.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(69, "14_Dark_Violett.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(70, "16_Dark_Violett.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(71, "18_Dark_Violett.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(72, "20_Dark_Violett.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(73, "24_Dark_Violett.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(74, "28_Dark_Violett.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(75, "32_Dark_Violett.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(76, "36_Dark_Violett.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(77, "08_Light_Blue.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(78, "10_Light_Blue.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(79, "12_Light_Blue.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(80, "14_Light_Blue.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(81, "16_Light_Blue.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(82, "18_Light_Blue.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(83, "20_Light_Blue.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(84, "24_Light_blue.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(85, "28_Light_Blue.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(86, "32_Light_Blue.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(87, "36_Light_Blue.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(88, "08_Light_Grey.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(89, "10_Light_Grey.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(90, "12_Light_Grey.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(91, "14_Light_Grey.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(92, "16_Light_Grey.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(93, "18_Light_Grey.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(94, "20_Light_Grey.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(95, "24_Light_Grey.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(96, "28_Light_Grey.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(97, "32_Light_Grey.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(98, "36_Light_Grey.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(99, "08_Light_Red.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(100, "10_Light_Red.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(101, "12_Light_Red.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(102, "14_Light_Red.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(103, "16_Light_Red.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(104, "18_Light_Red.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(105, "20_Light_Red.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(106, "24_Light_Red.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(107, "28_Light_Red.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(108, "32_Light_Red.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(109, "36_Light_Red.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(110, "08_Sachsen_Green.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(111, "10_Sachsen_Green.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(112, "12_Sachsen_Green.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(113, "14_Sachsen_Green.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(114, "16_Sachsen_Green.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(115, "18_Sachsen_Green.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(116, "20_Sachsen_Green.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(117, "24_Sachsen_Green.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(118, "28_Sachsen_Green.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(119, "32_Sachsen_Green.ico")
        Me.imlFundpunkte_Verlauf.Images.SetKeyName(120, "36_Sachsen_Green.ico")
        '
        'imlFundpunkte_OhneVerlauf
        '
        Me.imlFundpunkte_OhneVerlauf.ImageStream = CType(resources.GetObject("imlFundpunkte_OhneVerlauf.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlFundpunkte_OhneVerlauf.TransparentColor = System.Drawing.Color.Transparent
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(0, "08_Black_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(1, "10_Black_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(2, "12_Black_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(3, "14_Black_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(4, "16_Black_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(5, "18_Black_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(6, "20_Black_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(7, "24_Black_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(8, "28_Black_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(9, "32_Black_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(10, "36_Black_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(11, "08_Dark_Blue_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(12, "10_Dark_Blue_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(13, "12_Dark_Blue_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(14, "14_Dark_Blue_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(15, "16_Dark_Blue_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(16, "18_Dark_Blue_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(17, "20_Dark_Blue_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(18, "24_Dark_Blue_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(19, "28_Dark_Blue_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(20, "32_Dark_Blue_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(21, "36_Dark_Blue_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(22, "08_Dark_Grey_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(23, "10_Dark_Grey_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(24, "12_Dark_Grey_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(25, "14_Dark_Grey_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(26, "16_Dark_Grey_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(27, "18_Dark_Grey_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(28, "20_Dark_Grey_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(29, "24_Dark_Grey_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(30, "28_Dark_Grey_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(31, "32_Dark_Grey_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(32, "36_Dark_Grey_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(33, "08_Light_Green_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(34, "10_Light_Green_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(35, "12_Light_Green_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(36, "14_Light_Green_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(37, "16_Light_Green_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(38, "18_Light_Green_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(39, "20_Light_Green_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(40, "24_Light_Green_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(41, "28_Light_Green_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(42, "32_Light_Green_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(43, "36_Light_Green_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(44, "08_Dark_Orange_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(45, "10_Dark_Orange_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(46, "12_Dark_Orange_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(47, "14_Dark_Orange_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(48, "16_Dark_Orange_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(49, "18_Dark_Orange_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(50, "20_Dark_Orange_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(51, "24_Dark_Orange_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(52, "28_Dark_Orange_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(53, "32_Dark_Orange_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(54, "36_Dark_Orange_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(55, "08_Dark_Red_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(56, "10_Dark_Red_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(57, "12_Dark_Red_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(58, "14_Dark_Red_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(59, "16_Dark_Red_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(60, "18_Dark_Red_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(61, "20_Dark_Red_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(62, "24_Dark_Red_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(63, "28_Dark_Red_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(64, "32_Dark_Red_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(65, "36_Dark_Red_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(66, "08_Dark_Violett_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(67, "10_Dark_Violett_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(68, "12_Dark_Violett_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(69, "14_Dark_Violett_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(70, "16_Dark_Violett_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(71, "18_Dark_Violett_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(72, "20_Dark_Violett_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(73, "24_Dark_Violett_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(74, "28_Dark_Violett_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(75, "32_Dark_Violett_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(76, "36_Dark_Violett_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(77, "08_Light_Blue_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(78, "10_Light_Blue_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(79, "12_Light_Blue_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(80, "14_Light_Blue_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(81, "16_Light_Blue_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(82, "18_Light_Blue_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(83, "20_Light_Blue_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(84, "24_Light_Blue_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(85, "28_Light_Blue_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(86, "32_Light_Blue_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(87, "36_Light_Blue_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(88, "08_Ligth_Grey_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(89, "10_Ligth_Grey_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(90, "12_Ligth_Grey_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(91, "14_Ligth_Grey_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(92, "16_Ligth_Grey_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(93, "18_Ligth_Grey_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(94, "20_Ligth_Grey_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(95, "24_Ligth_Grey_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(96, "28_Ligth_Grey_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(97, "32_Ligth_Grey_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(98, "36_Ligth_Grey_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(99, "08_Light_red_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(100, "10_Light_red_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(101, "12_Light_red_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(102, "14_Light_red_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(103, "16_Light_red_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(104, "18_Light_red_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(105, "20_Light_red_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(106, "24_Light_red_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(107, "28_Light_red_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(108, "32_Light_red_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(109, "36_Light_red_ohne_Verlauf.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(110, "08_Sachsen_Green.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(111, "10_Sachsen_Green.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(112, "12_Sachsen_Green.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(113, "14_Sachsen_Green.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(114, "16_Sachsen_Green.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(115, "18_Sachsen_Green.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(116, "20_Sachsen_Green.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(117, "24_Sachsen_Green.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(118, "28_Sachsen_Green.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(119, "32_Sachsen_Green.ico")
        Me.imlFundpunkte_OhneVerlauf.Images.SetKeyName(120, "36_Sachsen_Green.ico")
        '
        'imlFundpunkte_Tortendiagramme
        '
        Me.imlFundpunkte_Tortendiagramme.ImageStream = CType(resources.GetObject("imlFundpunkte_Tortendiagramme.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlFundpunkte_Tortendiagramme.TransparentColor = System.Drawing.Color.Transparent
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(0, "08_black_000_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(1, "08_black_025_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(2, "08_black_050_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(3, "08_black_075_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(4, "08_black_100_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(5, "08_black_cross.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(6, "10_black_000_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(7, "10_black_025_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(8, "10_black_050_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(9, "10_black_075_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(10, "10_black_100_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(11, "10_black_cross.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(12, "12_black_000_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(13, "12_black_025_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(14, "12_black_050_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(15, "12_black_075_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(16, "12_black_100_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(17, "12_black_cross.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(18, "14_black_000_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(19, "14_black_025_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(20, "14_black_050_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(21, "14_black_075_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(22, "14_black_100_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(23, "14_black_cross.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(24, "16_black_000_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(25, "16_black_025_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(26, "16_black_050_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(27, "16_black_075_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(28, "16_black_100_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(29, "16_black_cross.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(30, "18_black_000_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(31, "18_black_025_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(32, "18_black_050_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(33, "18_black_075_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(34, "18_black_100_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(35, "18_black_cross.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(36, "20_black_000_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(37, "20_black_025_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(38, "20_black_050_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(39, "20_black_075_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(40, "20_black_100_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(41, "20_black_cross.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(42, "24_black_000_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(43, "24_black_025_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(44, "24_black_050_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(45, "24_black_075_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(46, "24_black_100_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(47, "24_black_cross.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(48, "28_black_000_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(49, "28_black_025_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(50, "28_black_050_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(51, "28_black_075_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(52, "28_black_100_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(53, "28_black_cross.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(54, "32_black_000_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(55, "32_black_025_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(56, "32_black_050_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(57, "32_black_075_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(58, "32_black_100_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(59, "32_black_cross.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(60, "36_black_000_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(61, "36_black_025_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(62, "36_black_050_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(63, "36_black_075_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(64, "36_black_100_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(65, "36_black_cross.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(66, "08_blue_000_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(67, "08_blue_025_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(68, "08_blue_050_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(69, "08_blue_075_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(70, "08_blue_100_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(71, "08_blue_cross.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(72, "10_blue_000_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(73, "10_blue_025_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(74, "10_blue_050_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(75, "10_blue_075_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(76, "10_blue_100_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(77, "10_blue_cross.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(78, "12_blue_000_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(79, "12_blue_025_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(80, "12_blue_050_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(81, "12_blue_075_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(82, "12_blue_100_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(83, "12_blue_cross.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(84, "14_blue_000_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(85, "14_blue_025_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(86, "14_blue_050_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(87, "14_blue_075_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(88, "14_blue_100_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(89, "14_blue_cross.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(90, "16_blue_000_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(91, "16_blue_025_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(92, "16_blue_050_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(93, "16_blue_075_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(94, "16_blue_100_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(95, "16_blue_cross.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(96, "18_blue_000_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(97, "18_blue_025_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(98, "18_blue_050_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(99, "18_blue_075_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(100, "18_blue_100_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(101, "18_blue_cross.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(102, "20_blue_000_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(103, "20_blue_025_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(104, "20_blue_050_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(105, "20_blue_075_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(106, "20_blue_100_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(107, "20_blue_cross.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(108, "24_blue_000_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(109, "24_blue_025_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(110, "24_blue_050_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(111, "24_blue_075_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(112, "24_blue_100_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(113, "24_blue_cross.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(114, "28_blue_000_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(115, "28_blue_025_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(116, "28_blue_050_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(117, "28_blue_075_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(118, "28_blue_100_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(119, "28_blue_cross.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(120, "32_blue_000_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(121, "32_blue_025_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(122, "32_blue_050_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(123, "32_blue_075_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(124, "32_blue_100_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(125, "32_blue_cross.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(126, "36_blue_000_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(127, "36_blue_025_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(128, "36_blue_050_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(129, "36_blue_075_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(130, "36_blue_100_prozent.ico")
        Me.imlFundpunkte_Tortendiagramme.Images.SetKeyName(131, "36_blue_cross.ico")

    End Sub

#End Region

    ''' <summary>
    ''' The main icon list is read by the position of an eIcons value, not by key name. The enum
    ''' values must therefore follow the order in which InitializeComponent names positions 0 to
    ''' 313. Some key names repeat, for example "User16New.ico" at 58 and 76, but no lookup in this
    ''' class goes by key.
    ''' </summary>
    Friend WithEvents imlIcons As System.Windows.Forms.ImageList
    ''' <summary>
    ''' Navigation arrows and bookmark pictures, read at the position of an eNavigationIcons value.
    ''' </summary>
    Friend WithEvents imlNavigation As System.Windows.Forms.ImageList
    ''' <summary>
    ''' Read at the position of an eMultiBaseCSIcons value, so the enum and the order of this list
    ''' must change together.
    ''' </summary>
    Friend WithEvents imlMultiBaseCSIcons As System.Windows.Forms.ImageList
    ''' <summary>
    ''' Mime pictures, reached either directly by eMimeTypesIcons or through GetMimeIndex from a
    ''' file extension.
    ''' </summary>
    Friend WithEvents imlMimeTypes16 As System.Windows.Forms.ImageList
    ''' <summary>
    ''' Read at the position of an eGMP16Icons value, with the same bounds rule as the other simple
    ''' lists.
    ''' </summary>
    Friend WithEvents imlGMP16 As System.Windows.Forms.ImageList
    ''' <summary>
    ''' Holds 121 pictures, 11 colours times 11 sizes, ordered colour first and then size from 8 to
    ''' 36. GetColorIndex and GetImageIndex both depend on this layout.
    ''' </summary>
    Friend WithEvents imlFundpunkte_Verlauf As System.Windows.Forms.ImageList
    ''' <summary>
    ''' Uses the same 121-slot layout as the gradient list and the same computed index, so a reorder
    ''' in one list must be made in the other.
    ''' </summary>
    Friend WithEvents imlFundpunkte_OhneVerlauf As System.Windows.Forms.ImageList
    ''' <summary>
    ''' Holds 132 pictures: black at 0 to 65, then blue at 66 to 131. Each colour has 11 sizes of
    ''' six pictures. The pie-chart index arithmetic in GetImage, GetIcon and GetArray depends on
    ''' this layout.
    ''' </summary>
    Friend WithEvents imlFundpunkte_Tortendiagramme As System.Windows.Forms.ImageList

#Region "Get icons..."

    ''' <summary>
    ''' Each colour starts a block of 11 sizes in both find-point lists, so block starts are
    ''' multiples of 11. The image lists must keep this colour-then-size order. An unknown value
    ''' falls back to Black.
    ''' </summary>
    Private Function GetColorIndex(ByVal nIcon As eFundpunkte) As Integer
        Select Case nIcon

            Case eFundpunkte.Black
                Return 0

            Case eFundpunkte.Dark_Blue
                Return 11

            Case eFundpunkte.Dark_Grey
                Return 22

            Case eFundpunkte.Dark_Green
                Return 33

            Case eFundpunkte.Dark_Orange
                Return 44

            Case eFundpunkte.Dark_Red
                Return 55

            Case eFundpunkte.Dark_Violett
                Return 66

            Case eFundpunkte.Light_Blue
                Return 77

            Case eFundpunkte.Light_Grey
                Return 88

            Case eFundpunkte.Light_Red
                Return 99

            Case eFundpunkte.Sachsen_Green
                ' The last block starts at 110, so the highest index reached is 110 + 10 = 120,
                ' which is the final slot of both 121-picture lists.
                Return 110

            Case Else
                Return 0

        End Select
    End Function
    ''' <summary>
    ''' Offset of a size within one colour block, from 0 for size 8 to 10 for size 36. An unknown
    ''' size falls back to size 8.
    ''' </summary>
    Private Function GetImageIndex(ByVal nIconSize As eFundpunkteSize) As Integer
        Select Case nIconSize

            Case eFundpunkteSize.Size_8
                Return 0

            Case eFundpunkteSize.Size_10
                Return 1

            Case eFundpunkteSize.Size_12
                Return 2

            Case eFundpunkteSize.Size_14
                Return 3

            Case eFundpunkteSize.Size_16
                Return 4

            Case eFundpunkteSize.Size_18
                Return 5

            Case eFundpunkteSize.Size_20
                Return 6

            Case eFundpunkteSize.Size_24
                Return 7

            Case eFundpunkteSize.Size_28
                Return 8

            Case eFundpunkteSize.Size_32
                Return 9

            Case eFundpunkteSize.Size_36
                ' The largest offset is 10, so a colour start plus an offset never runs into the
                ' next colour's block.
                Return 10
            Case Else
                Return 0

        End Select
    End Function
    ''' <summary>
    ''' Returns the pie-chart picture for a fill value, a size and a colour. An index past 131, for
    ''' example from a fill value outside 0 to 5, makes the ImageList collection throw instead of
    ''' returning a blank.
    ''' </summary>
    Public Function GetImage(ByVal nIcon As eTortendiagramm, ByVal nIconSize As eFundpunkteSize, ByVal nIconFarbe As eTortendiagrammColor) As Image
        Dim lngPicture As Integer = 6 * GetImageIndex(nIconSize)

        ' Only Dark_Blue moves into the second block; any other colour falls through to the black
        ' pictures at 0 to 65.
        Select Case nIconFarbe
            Case eTortendiagrammColor.Dark_Blue
                lngPicture += 66

        End Select

        lngPicture += nIcon

        ' The index is 6 per size step, plus 66 for the blue block, plus the fill value. Each size
        ' has six pictures (000, 025, 050, 075, 100 percent and cross), and each colour covers 11
        ' sizes, which makes 66 pictures per colour. Example: Size_16 (step 4), Dark_Blue, fill
        ' value 2 gives 24 + 66 + 2 = 92, which is "16_blue_050_prozent.ico". The fill value is
        ' added as it stands, so eTortendiagramm must keep values 0 to 5 in that order. No range
        ' check is made here.
        Return imlFundpunkte_Tortendiagramme.Images(lngPicture)

    End Function
    ''' <summary>
    ''' Returns a find-point picture for a colour and size, taken from the gradient list or the flat
    ''' list. No bounds check is needed for enum values, because unknown ones fall back to 0 and the
    ''' sum stays within 0 to 120.
    ''' </summary>
    Public Function GetImage(ByVal nIcon As eFundpunkte, ByVal nIconSize As eFundpunkteSize, ByVal MitVerlauf As Boolean) As Image
        ' Colour start plus size offset. Example: Dark_Red (55) with Size_20 (6) gives 61, which
        ' is "20_Dark_Red.ico". The same index is used for both lists, so the lists must keep
        ' their colour slots aligned. Slot 33 holds Dark_green in one list and Light_Green in the
        ' other.
        Dim lngPicture As Integer = GetColorIndex(nIcon)
        lngPicture += GetImageIndex(nIconSize)

        If MitVerlauf Then
            Return imlFundpunkte_Verlauf.Images(lngPicture)
        Else
            Return imlFundpunkte_OhneVerlauf.Images(lngPicture)
        End If

    End Function
    Public Function GetImage(ByVal nIcon As eMultiBaseCSIcons) As Image
        ' The enum value is used directly as the list position. Values at or past the list's count
        ' (no picture) give a blank picture of the list's size instead of throwing.
        If nIcon > -1 And nIcon < imlMultiBaseCSIcons.Images.Count Then
            Return imlMultiBaseCSIcons.Images(nIcon)
        Else
            Return Blank(imlMultiBaseCSIcons)
        End If
    End Function
    ''' <summary>
    ''' Uses the same bounds rule as the eMultiBaseCSIcons overload. A value below zero or at or
    ''' past Count gives a blank the size of imlGMP16.
    ''' </summary>
    Public Function GetImage(ByVal nIcon As eGMP16Icons) As Image
        If nIcon > -1 And nIcon < imlGMP16.Images.Count Then
            Return imlGMP16.Images(nIcon)
        Else
            Return Blank(imlGMP16)
        End If
    End Function
    ''' <summary>
    ''' Positions 0 to 313 carry key names in InitializeComponent. A value outside the list's count
    ''' returns a blank instead of throwing.
    ''' </summary>
    Public Function GetImage(ByVal nIcon As eIcons) As Image
        If nIcon > -1 And nIcon < imlIcons.Images.Count Then
            Return imlIcons.Images(nIcon)
        Else
            Return Blank(imlIcons)
        End If
    End Function
    Public Function GetImage(ByVal nIcon As eMimeTypesIcons) As Image
        If nIcon > -1 And nIcon < imlMimeTypes16.Images.Count Then
            Return imlMimeTypes16.Images(nIcon)
        Else
            Return Blank(imlMimeTypes16)
        End If
    End Function
    ''' <summary>
    ''' A value outside imlNavigation gives a blank of that list's size, not of the main icon list's
    ''' size.
    ''' </summary>
    Public Function GetImage(ByVal nIcon As eNavigationIcons) As Image
        If nIcon > -1 And nIcon < imlNavigation.Images.Count Then
            Return imlNavigation.Images(nIcon)
        Else
            Return Blank(imlNavigation)
        End If
    End Function
    ''' <summary>
    ''' Returns the live list held by this component, not a copy. Changes made by a caller are seen
    ''' by every other user of this instance. An unknown type returns Nothing.
    ''' </summary>
    Public Function GetImageList(ByVal imlListType As eImageListType) As ImageList
        Select Case imlListType

            Case eImageListType.imlMultiBaseCSIcons
                Return imlMultiBaseCSIcons

            Case eImageListType.imlIcons
                Return imlIcons

            Case eImageListType.imlMimeTypesIcons
                Return imlMimeTypes16

            Case eImageListType.imlNavigationIcons
                Return imlNavigation

            Case eImageListType.imlGMPIcons
                Return imlGMP16

            ' The plain find-point type maps to the gradient list.
            Case eImageListType.imlFundpunkte
                Return imlFundpunkte_Verlauf

            Case eImageListType.imlFundpunkte_OhneVerlauf
                Return imlFundpunkte_OhneVerlauf

            Case eImageListType.imlFundpunkte_Tortendiagramme
                Return imlFundpunkte_Tortendiagramme

            Case Else
                Return Nothing

        End Select
    End Function

    ''' <summary>The blank picture of a list's size, for a lookup that has no picture (never Nothing). A new bitmap has no
    ''' resolution under Mono, so it takes the screen's, as a loaded picture has (callers copy it with SetResolution).</summary>
    Private Shared Function Blank(ByVal List As ImageList) As Image
        ' The width and height come from the list's ImageSize, so a blank matches the list's real
        ' pictures. A new bitmap of this kind starts fully transparent.
        Dim Picture As New Bitmap(List.ImageSize.Width, List.ImageSize.Height)
        Picture.SetResolution(96, 96)
        Return Picture
    End Function
    ''' <summary>
    ''' A Win32 call that frees the icon handle created by GetHicon. An Icon made with FromHandle
    ''' does not free that handle when it is disposed.
    ''' </summary>
    Private Declare Function DestroyIcon Lib "user32.dll" (ByVal hIcon As IntPtr) As Boolean
    ''' <summary>
    ''' Shared, so it can be called without an instance. The icon is a copy of an HICON taken from
    ''' a temporary bitmap; the bitmap and the handle are released before returning.
    ''' </summary>
    Public Shared Function ImageToIcon(ByVal SourceImage As Image) As Icon
        ' The source is copied into a new Bitmap because GetHicon exists only on Bitmap. This lets
        ' any Image subtype be converted without touching the caller's object.
        Dim objBitmap As New Bitmap(SourceImage)
        Dim hIcon As IntPtr = objBitmap.GetHicon
        ' FromHandle wraps the handle without owning it. The clone is the object that is returned,
        ' so it must remain usable after the original handle is destroyed below.
        Using tmpIcon As Icon = Icon.FromHandle(hIcon)
            ImageToIcon = CType(tmpIcon.Clone, Icon)
        End Using
        ' The original handle is freed only after the clone has been made. Freeing it earlier
        ' would leave Clone working on a destroyed icon.
        DestroyIcon(hIcon)
        objBitmap.Dispose()
    End Function
    ''' <summary>
    ''' Repeats the pie-chart index computation from GetImage instead of calling it. A change to the
    ''' list layout must be made here, in GetImage and in GetArray alike.
    ''' </summary>
    Public Function GetIcon(ByVal nIcon As eTortendiagramm, ByVal nIconSize As eFundpunkteSize, ByVal nIconFarbe As eTortendiagrammColor) As Icon
        Dim lngPicture As Integer = 6 * GetImageIndex(nIconSize)
        Dim imgPicture As Image


        Select Case nIconFarbe
            Case eTortendiagrammColor.Dark_Blue
                lngPicture += 66

        End Select

        lngPicture += nIcon
        imgPicture = imlFundpunkte_Tortendiagramme.Images(lngPicture)

        Return ImageToIcon(imgPicture)
    End Function
    ''' <summary>
    ''' Uses the same colour-plus-size index as the find-point GetImage. For example, Light_Blue
    ''' (77) with Size_12 (2) gives 79, which is "12_Light_Blue.ico" in one list and
    ''' "12_Light_Blue_ohne_Verlauf.ico" in the other.
    ''' </summary>
    Public Function GetIcon(ByVal nIcon As eFundpunkte, ByVal nIconSize As eFundpunkteSize, ByVal MitVerlauf As Boolean) As Icon
        Dim lngPicture As Integer = GetColorIndex(nIcon)
        Dim imgPicture As Image
        lngPicture += GetImageIndex(nIconSize)

        If MitVerlauf Then
            imgPicture = imlFundpunkte_Verlauf.Images(lngPicture)
        Else
            imgPicture = imlFundpunkte_OhneVerlauf.Images(lngPicture)
        End If


        Return ImageToIcon(imgPicture)
    End Function
    ''' <summary>
    ''' An out-of-range value still returns an icon, made from a blank of the list's size. Callers
    ''' therefore never receive Nothing here, unlike the GetArray overloads.
    ''' </summary>
    Public Function GetIcon(ByVal nIcon As eIcons) As Icon
        If nIcon > -1 And nIcon < imlIcons.Images.Count Then
            Dim imgPicture As Image = imlIcons.Images(nIcon)

            Return ImageToIcon(imgPicture)
        Else
            Return ImageToIcon(Blank(imlIcons))
        End If
    End Function
    Public Function GetIcon(ByVal nIcon As eGMP16Icons) As Icon
        If nIcon > -1 And nIcon < imlGMP16.Images.Count Then
            Dim imgPicture As Image = imlGMP16.Images(nIcon)

            Return ImageToIcon(imgPicture)
        Else
            Return ImageToIcon(Blank(imlGMP16))
        End If
    End Function
    Public Function GetIcon(ByVal nIcon As eMimeTypesIcons) As Icon
        If nIcon > -1 And nIcon < imlMimeTypes16.Images.Count Then
            Dim imgPicture As Image = imlMimeTypes16.Images(nIcon)

            Return ImageToIcon(imgPicture)
        Else
            Return ImageToIcon(Blank(imlMimeTypes16))
        End If
    End Function
    ''' <summary>
    ''' Uses the same pattern as the other simple GetIcon overloads: the list position is the enum
    ''' value, with a blank as the fallback.
    ''' </summary>
    Public Function GetIcon(ByVal nIcon As eMultiBaseCSIcons) As Icon
        If nIcon > -1 And nIcon < imlMultiBaseCSIcons.Images.Count Then
            Dim imgPicture As Image = imlMultiBaseCSIcons.Images(nIcon)

            Return ImageToIcon(imgPicture)
        Else
            Return ImageToIcon(Blank(imlMultiBaseCSIcons))
        End If
    End Function
    Public Function GetIcon(ByVal nIcon As eNavigationIcons) As Icon
        If nIcon > -1 And nIcon < imlNavigation.Images.Count Then
            Dim imgPicture As Image = imlNavigation.Images(nIcon)

            Return ImageToIcon(imgPicture)
        Else
            Return ImageToIcon(Blank(imlNavigation))
        End If
    End Function

#End Region

#Region "GetArray..."
    ''' <summary>
    ''' Same index rule as GetImage for pie charts. The bytes are encoded in the format the caller
    ''' passes in.
    ''' </summary>
    Public Function GetArray(ByVal nIcon As eTortendiagramm, ByVal nIconSize As eFundpunkteSize, ByVal nIconFarbe As eTortendiagrammColor, ByVal Type As System.Drawing.Imaging.ImageFormat) As Byte()
        Dim lngPicture As Integer = 6 * GetImageIndex(nIconSize)
        Dim imgPicture As Image
        Dim MemStream As System.IO.MemoryStream

        ' Only Dark_Blue adds the 66-picture offset. Every other colour stays in the black block.
        Select Case nIconFarbe
            Case eTortendiagrammColor.Dark_Blue
                lngPicture += 66

        End Select

        lngPicture += nIcon

        imgPicture = imlFundpunkte_Tortendiagramme.Images(lngPicture)
        ' A fresh stream is made for each call. The encoded bytes depend on Type: PNG keeps the
        ' transparency, while a format such as JPEG has no alpha channel.
        MemStream = New System.IO.MemoryStream
        imgPicture.Save(MemStream, Type)
        MemStream.Flush()
        ' ToArray returns the whole buffer regardless of the stream position.
        Return MemStream.ToArray
    End Function
    ''' <summary>
    ''' Colour and size choose one of the 121 pictures, exactly as in the find-point GetImage. The
    ''' chosen picture is then encoded like the pie-chart overload.
    ''' </summary>
    Public Function GetArray(ByVal nIcon As eFundpunkte, ByVal nIconSize As eFundpunkteSize, ByVal MitVerlauf As Boolean, ByVal Type As System.Drawing.Imaging.ImageFormat) As Byte()
        Dim lngPicture As Integer = GetColorIndex(nIcon)
        Dim imgPicture As Image
        Dim MemStream As System.IO.MemoryStream
        lngPicture += GetImageIndex(nIconSize)

        If MitVerlauf Then
            imgPicture = imlFundpunkte_Verlauf.Images(lngPicture)
        Else
            imgPicture = imlFundpunkte_OhneVerlauf.Images(lngPicture)
        End If

        MemStream = New System.IO.MemoryStream
        imgPicture.Save(MemStream, Type)
        MemStream.Flush()
        Return MemStream.ToArray
    End Function
    ''' <summary>
    ''' Returns Nothing when the value lies outside the list, so callers must check before writing
    ''' the bytes.
    ''' </summary>
    Public Function GetArray(ByVal nIcon As eIcons, ByVal Type As System.Drawing.Imaging.ImageFormat) As Byte()
        ' A value outside the list returns Nothing, not a blank, so a caller cannot tell an empty
        ' picture from a missing one by length.
        If nIcon > -1 And nIcon < imlIcons.Images.Count Then
            Dim imgPicture As Image = imlIcons.Images(nIcon)
            Dim MemStream As System.IO.MemoryStream

            MemStream = New System.IO.MemoryStream
            imgPicture.Save(MemStream, Type)
            MemStream.Flush()
            Return MemStream.ToArray

        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Uses the same pattern as the eIcons overload, returning Nothing for a value outside
    ''' imlGMP16.
    ''' </summary>
    Public Function GetArray(ByVal nIcon As eGMP16Icons, ByVal Type As System.Drawing.Imaging.ImageFormat) As Byte()
        If nIcon > -1 And nIcon < imlGMP16.Images.Count Then
            Dim imgPicture As Image = imlGMP16.Images(nIcon)
            Dim MemStream As System.IO.MemoryStream

            MemStream = New System.IO.MemoryStream
            imgPicture.Save(MemStream, Type)
            MemStream.Flush()
            Return MemStream.ToArray

        Else
            Return Nothing
        End If
    End Function
    Public Function GetArray(ByVal nIcon As eMimeTypesIcons, ByVal Type As System.Drawing.Imaging.ImageFormat) As Byte()
        If nIcon > -1 And nIcon < imlMimeTypes16.Images.Count Then
            Dim imgPicture As Image = imlMimeTypes16.Images(nIcon)
            Dim MemStream As System.IO.MemoryStream

            MemStream = New System.IO.MemoryStream
            imgPicture.Save(MemStream, Type)
            MemStream.Flush()
            Return MemStream.ToArray

        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Uses the same pattern again for imlMultiBaseCSIcons. The bytes are encoded in whatever
    ''' format the caller passes.
    ''' </summary>
    Public Function GetArray(ByVal nIcon As eMultiBaseCSIcons, ByVal Type As System.Drawing.Imaging.ImageFormat) As Byte()
        If nIcon > -1 And nIcon < imlMultiBaseCSIcons.Images.Count Then
            Dim imgPicture As Image = imlMultiBaseCSIcons.Images(nIcon)
            Dim MemStream As System.IO.MemoryStream

            MemStream = New System.IO.MemoryStream
            imgPicture.Save(MemStream, Type)
            MemStream.Flush()

            Return MemStream.ToArray

        Else
            Return Nothing
        End If
    End Function
    Public Function GetArray(ByVal nIcon As eNavigationIcons, ByVal Type As System.Drawing.Imaging.ImageFormat) As Byte()
        If nIcon > -1 And nIcon < imlNavigation.Images.Count Then
            Dim imgPicture As Image = imlNavigation.Images(nIcon)
            Dim MemStream As System.IO.MemoryStream

            MemStream = New System.IO.MemoryStream
            imgPicture.Save(MemStream, Type)
            MemStream.Flush()

            Return MemStream.ToArray

        Else
            Return Nothing
        End If
    End Function

#End Region

#Region "Get mime/type Icons..."
    ''' <summary>
    ''' Removes every dot, not only a leading one, and lower-cases the result. ".DOCX" and "docx"
    ''' give the same result, while "tar.gz" becomes "targz" and falls to the default. Passing
    ''' Nothing throws on Replace.
    ''' </summary>
    Public Function GetMimeIndex(ByVal sExt As String) As eMimeTypesIcons
        sExt = sExt.Replace(".", "").ToLower

        ' Select Case takes the first matching label, so a label listed a second time further down
        ' never applies.
        Select Case sExt
            Case "doc" : Return eMimeTypesIcons.icoDoc
            Case "docx" : Return eMimeTypesIcons.icoDocx
            Case "pdf" : Return eMimeTypesIcons.icoPdf

            ' Server-side script pages and HTML files share one picture value.
            Case "php", "php3", "php4", "php5", "html", "htm" : Return eMimeTypesIcons.icoHtml_2

            Case "rm", "ram" : Return eMimeTypesIcons.icoReal
            Case "xls" : Return eMimeTypesIcons.icoXls
            Case "xlsx" : Return eMimeTypesIcons.icoXlsx
            Case "rar" : Return eMimeTypesIcons.icoRar
            Case "zip" : Return eMimeTypesIcons.icoZip
            Case "3gp" : Return eMimeTypesIcons.ico3gp
            Case "abr" : Return eMimeTypesIcons.icoAbr
            Case "gif" : Return eMimeTypesIcons.icoGif
            Case "ini" : Return eMimeTypesIcons.icoIni
            ' Both spellings of the extension map to one value. The same applies to mpg/mpeg and
            ' tif/tiff below.
            Case "jpg", "jpeg" : Return eMimeTypesIcons.icoJpg
            Case "kml" : Return eMimeTypesIcons.icoKml
            Case "mdb" : Return eMimeTypesIcons.icoMdb
            Case "mov" : Return eMimeTypesIcons.icoMov
            Case "mp3" : Return eMimeTypesIcons.icoMp3
            Case "mpg", "mpeg" : Return eMimeTypesIcons.icoMpg
            Case "msi" : Return eMimeTypesIcons.icoMsi
            ' shp is grouped with mwd, so shape files get the mwd picture value.
            Case "mwd", "shp" : Return eMimeTypesIcons.icoMwd
            Case "mxd" : Return eMimeTypesIcons.icoMxd
            Case "mxt" : Return eMimeTypesIcons.icoMxt
            Case "nef" : Return eMimeTypesIcons.icoNef
            ' png files get the same picture value as jpg.
            Case "png" : Return eMimeTypesIcons.icoJpg
            Case "pps" : Return eMimeTypesIcons.icoPps
            Case "ppt" : Return eMimeTypesIcons.icoPpt
            Case "psd" : Return eMimeTypesIcons.icoPsd
            Case "pst" : Return eMimeTypesIcons.icoPst
            Case "reg" : Return eMimeTypesIcons.icoReg
            Case "msi" : Return eMimeTypesIcons.icoMsi2
            Case "sql" : Return eMimeTypesIcons.icoSql
            Case "tif", "tiff" : Return eMimeTypesIcons.icoTif
            Case "txt" : Return eMimeTypesIcons.icoTxt
            Case "wmf" : Return eMimeTypesIcons.icoWmf
            Case "xml" : Return eMimeTypesIcons.icoXML
            Case "xsl" : Return eMimeTypesIcons.icoXsl

            Case "ade" : Return eMimeTypesIcons.icoAde
            Case "adp" : Return eMimeTypesIcons.icoAdp
            Case "apr" : Return eMimeTypesIcons.icoApr
            Case "avi" : Return eMimeTypesIcons.icoAvi
            Case "bat" : Return eMimeTypesIcons.icoBat
            Case "bmp" : Return eMimeTypesIcons.icobmp
            Case "eml" : Return eMimeTypesIcons.icoEml
            Case "chm" : Return eMimeTypesIcons.icoChm
            Case "cls" : Return eMimeTypesIcons.icoCls
            Case "dbf" : Return eMimeTypesIcons.icodbf
            Case "dll" : Return eMimeTypesIcons.icoDll
            Case "dsn" : Return eMimeTypesIcons.icoDsn
            Case "dwg" : Return eMimeTypesIcons.icoDwg
            Case "dxf" : Return eMimeTypesIcons.icoDxf
            Case "ttf" : Return eMimeTypesIcons.icoTtf
            Case "gif" : Return eMimeTypesIcons.icoGif
            Case "hlp" : Return eMimeTypesIcons.icoHlp
            Case "mde" : Return eMimeTypesIcons.icoMde
            Case "mdl" : Return eMimeTypesIcons.icoMdl
            Case "mht" : Return eMimeTypesIcons.icoMht
            Case "sid" : Return eMimeTypesIcons.icoSid

            ' "folder" is not a file extension but a fixed word that callers can pass to get
            ' icoFolder.
            Case "folder" : Return eMimeTypesIcons.icoFolder
            ' Any extension not listed, including an empty string, gets the default file picture.
            Case Else : Return eMimeTypesIcons.icoDefault
        End Select

    End Function
    ''' <summary>
    ''' Turns an extension into a picture in two steps. GetMimeIndex gives an enum value, which is
    ''' then used as a list position. Each eMimeTypesIcons value must therefore equal the position
    ''' of its picture in imlMimeTypes16.
    ''' </summary>
    Public Function GetMimeImage(ByVal sExt As String) As Image
        Dim imgPicture As Integer = GetMimeIndex(sExt)

        ' The enum value must still lie inside the list, so an enum entry with no picture behind
        ' it gives a blank picture of the list's size.
        If imgPicture > -1 And imgPicture < imlMimeTypes16.Images.Count Then
            Return imlMimeTypes16.Images(imgPicture)
        Else
            Return Blank(imlMimeTypes16)
        End If
    End Function
    ''' <summary>
    ''' The icon form of GetMimeImage. Both the real picture and the blank fallback go through
    ''' ImageToIcon, so a handle is created and freed either way.
    ''' </summary>
    Public Function GetMimeIcon(ByVal sExt As String) As Icon
        Dim lngPicture As Integer = GetMimeIndex(sExt)

        If lngPicture > -1 And lngPicture < imlMimeTypes16.Images.Count Then
            Dim imgPicture As Image = imlMimeTypes16.Images(lngPicture)

            Return ImageToIcon(imgPicture)
        Else
            Return ImageToIcon(Blank(imlMimeTypes16))
        End If
    End Function
    ''' <summary>
    ''' Returns Nothing, not a blank, for an enum value outside the list. An unlisted extension
    ''' still yields the icoDefault picture's bytes, as long as that value lies in range.
    ''' </summary>
    Public Function GetMimeImageArray(ByVal sExt As String) As Byte()
        Dim lngPicture As Integer = GetMimeIndex(sExt)
        If lngPicture > -1 And lngPicture < imlMimeTypes16.Images.Count Then
            Dim MemStream As New MemoryStream
            Dim imgPicture As Image = imlMimeTypes16.Images(lngPicture)
            ' Always encoded as PNG, unlike GetArray, which takes the format as a parameter.
            imgPicture.Save(MemStream, Imaging.ImageFormat.Png)
            MemStream.Flush()
            Return MemStream.ToArray
        Else
            Return Nothing
        End If
    End Function

#End Region

End Class
