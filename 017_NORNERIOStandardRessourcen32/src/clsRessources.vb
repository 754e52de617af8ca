''' <summary>
''' Wraps three ImageLists as a COM-visible component; each list is loaded from this class's
''' embedded resource stream, and its entries are named, in InitializeComponent during construction.
''' GetImage and GetIcon each have three overloads, and the enum type of the argument picks which
''' list is read. The value is used as an index, and an index with no picture falls back to a
''' transparent picture from Blank. GetIcon turns the picture into an Icon through ImageToIcon,
''' while GetImageList returns a list itself. The lists belong to components, so every lookup
''' depends on construction having run and Dispose not yet having run.
''' </summary>
<ComClass()> _
Public Class clsRessources
    Inherits System.ComponentModel.Component

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        ' Runs InitializeComponent first, so the component is complete before the container holds
        ' it.
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        If (container IsNot Nothing) Then
            ' Once added, disposing the container also disposes this component and, through
            ' components, its three image lists.
            container.Add(Me)
        End If

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes sure the base class is disposed even if disposing the image lists throws.
        Try
            ' The three lists were created with components as owner, so this one call frees them
            ' all. On the finalizer path, where disposing is False, they are not touched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(clsRessources))
        Me.imlIcons32 = New System.Windows.Forms.ImageList(Me.components)
        Me.imlGMP32 = New System.Windows.Forms.ImageList(Me.components)
        Me.imlIcons32Shadow = New System.Windows.Forms.ImageList(Me.components)
        '
        'imlIcons32
        '
        Me.imlIcons32.ImageStream = CType(resources.GetObject("imlIcons32.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlIcons32.TransparentColor = System.Drawing.Color.Transparent
        Me.imlIcons32.Images.SetKeyName(0, "clipboard.png")
        Me.imlIcons32.Images.SetKeyName(1, "clipboard_empty.png")
        Me.imlIcons32.Images.SetKeyName(2, "contract.png")
        Me.imlIcons32.Images.SetKeyName(3, "copy.png")
        Me.imlIcons32.Images.SetKeyName(4, "cut.png")
        Me.imlIcons32.Images.SetKeyName(5, "delete.png")
        Me.imlIcons32.Images.SetKeyName(6, "delete2.png")
        Me.imlIcons32.Images.SetKeyName(7, "desktop.png")
        Me.imlIcons32.Images.SetKeyName(8, "disk_blue.png")
        Me.imlIcons32.Images.SetKeyName(9, "diskdrive.png")
        Me.imlIcons32.Images.SetKeyName(10, "edit.png")
        Me.imlIcons32.Images.SetKeyName(11, "exchange.png")
        Me.imlIcons32.Images.SetKeyName(12, "export1.png")
        Me.imlIcons32.Images.SetKeyName(13, "find.png")
        Me.imlIcons32.Images.SetKeyName(14, "find_next.png")
        Me.imlIcons32.Images.SetKeyName(15, "find_previous.png")
        Me.imlIcons32.Images.SetKeyName(16, "find_text.png")
        Me.imlIcons32.Images.SetKeyName(17, "flash.png")
        Me.imlIcons32.Images.SetKeyName(18, "folder.png")
        Me.imlIcons32.Images.SetKeyName(19, "folder_add.png")
        Me.imlIcons32.Images.SetKeyName(20, "folder_edit.png")
        Me.imlIcons32.Images.SetKeyName(21, "folder_into.png")
        Me.imlIcons32.Images.SetKeyName(22, "folder_lock.png")
        Me.imlIcons32.Images.SetKeyName(23, "folder_network.png")
        Me.imlIcons32.Images.SetKeyName(24, "folder_view.png")
        Me.imlIcons32.Images.SetKeyName(25, "font.png")
        Me.imlIcons32.Images.SetKeyName(26, "garbage.png")
        Me.imlIcons32.Images.SetKeyName(27, "import1.png")
        Me.imlIcons32.Images.SetKeyName(28, "zoom_in.png")
        Me.imlIcons32.Images.SetKeyName(29, "zoom_out.png")
        Me.imlIcons32.Images.SetKeyName(30, "workstation_network.png")
        Me.imlIcons32.Images.SetKeyName(31, "workstation1.png")
        Me.imlIcons32.Images.SetKeyName(32, "yinyang.png")
        Me.imlIcons32.Images.SetKeyName(33, "briefcase2_document.png")
        Me.imlIcons32.Images.SetKeyName(34, "calendar.png")
        Me.imlIcons32.Images.SetKeyName(35, "cashier.png")
        Me.imlIcons32.Images.SetKeyName(36, "chart.png")
        Me.imlIcons32.Images.SetKeyName(37, "creditcards.png")
        Me.imlIcons32.Images.SetKeyName(38, "currency_euro.png")
        Me.imlIcons32.Images.SetKeyName(39, "paragraph.png")
        Me.imlIcons32.Images.SetKeyName(40, "percent.png")
        Me.imlIcons32.Images.SetKeyName(41, "pie-chart.png")
        Me.imlIcons32.Images.SetKeyName(42, "earth.png")
        Me.imlIcons32.Images.SetKeyName(43, "environment.png")
        Me.imlIcons32.Images.SetKeyName(44, "id_card.png")
        Me.imlIcons32.Images.SetKeyName(45, "key1.png")
        Me.imlIcons32.Images.SetKeyName(46, "lock.png")
        Me.imlIcons32.Images.SetKeyName(47, "safe.png")
        Me.imlIcons32.Images.SetKeyName(48, "shield.png")
        Me.imlIcons32.Images.SetKeyName(49, "documentinfo.png")
        Me.imlIcons32.Images.SetKeyName(50, "edit_add.png")
        Me.imlIcons32.Images.SetKeyName(51, "edit_remove.png")
        Me.imlIcons32.Images.SetKeyName(52, "db.png")
        Me.imlIcons32.Images.SetKeyName(53, "data.png")
        Me.imlIcons32.Images.SetKeyName(54, "help.png")
        Me.imlIcons32.Images.SetKeyName(55, "help2.png")
        Me.imlIcons32.Images.SetKeyName(56, "preferences.png")
        Me.imlIcons32.Images.SetKeyName(57, "User.png")
        Me.imlIcons32.Images.SetKeyName(58, "Users.png")
        Me.imlIcons32.Images.SetKeyName(59, "office-building_Add.png")
        Me.imlIcons32.Images.SetKeyName(60, "office-building_Add_Private.png")
        Me.imlIcons32.Images.SetKeyName(61, "client_network.png")
        Me.imlIcons32.Images.SetKeyName(62, "bookmark_blue_up.png")
        Me.imlIcons32.Images.SetKeyName(63, "bookmark_blue_down.png")
        Me.imlIcons32.Images.SetKeyName(64, "bookmark_blue.png")
        Me.imlIcons32.Images.SetKeyName(65, "bookmark_blue_delete.png")
        Me.imlIcons32.Images.SetKeyName(66, "table_column_edit.png")
        Me.imlIcons32.Images.SetKeyName(67, "table_column_preferences.png")
        Me.imlIcons32.Images.SetKeyName(68, "Export_CSV_32.png")
        Me.imlIcons32.Images.SetKeyName(69, "Export_Visitenkarte_32.png")
        Me.imlIcons32.Images.SetKeyName(70, "Import_CSV_32.png")
        Me.imlIcons32.Images.SetKeyName(71, "Import_Visitenkarte_32.png")
        Me.imlIcons32.Images.SetKeyName(72, "Visitenkarte.png")
        Me.imlIcons32.Images.SetKeyName(73, "server_client_exchange.png")
        Me.imlIcons32.Images.SetKeyName(74, "server_client2.png")
        Me.imlIcons32.Images.SetKeyName(75, "TeamViewer32.png")
        Me.imlIcons32.Images.SetKeyName(76, "cloud.png")
        Me.imlIcons32.Images.SetKeyName(77, "cloud_dark.png")
        Me.imlIcons32.Images.SetKeyName(78, "cloud_rain.png")
        Me.imlIcons32.Images.SetKeyName(79, "cloud_snow.png")
        Me.imlIcons32.Images.SetKeyName(80, "cloud_sun.png")
        Me.imlIcons32.Images.SetKeyName(81, "pencil.png")
        Me.imlIcons32.Images.SetKeyName(82, "photo_landscape2.png")
        Me.imlIcons32.Images.SetKeyName(83, "import.png")
        Me.imlIcons32.Images.SetKeyName(84, "earth_edit.png")
        Me.imlIcons32.Images.SetKeyName(85, "printer.png")
        Me.imlIcons32.Images.SetKeyName(86, "chart_pie2.png")
        Me.imlIcons32.Images.SetKeyName(87, "desktop.png")
        Me.imlIcons32.Images.SetKeyName(88, "hand_paper.png")
        Me.imlIcons32.Images.SetKeyName(89, "notebook_edit.png")
        Me.imlIcons32.Images.SetKeyName(90, "hand_point_find.png")
        Me.imlIcons32.Images.SetKeyName(91, "earth_find.png")
        Me.imlIcons32.Images.SetKeyName(92, "document_information.png")
        Me.imlIcons32.Images.SetKeyName(93, "document_zoom_in.png")
        Me.imlIcons32.Images.SetKeyName(94, "document_zoom_out.png")
        Me.imlIcons32.Images.SetKeyName(95, "fit_to_size.png")
        Me.imlIcons32.Images.SetKeyName(96, "selection.png")
        Me.imlIcons32.Images.SetKeyName(97, "selection_view.png")
        Me.imlIcons32.Images.SetKeyName(98, "view.png")
        Me.imlIcons32.Images.SetKeyName(99, "window_information.png")
        Me.imlIcons32.Images.SetKeyName(100, "zoom_in.png")
        Me.imlIcons32.Images.SetKeyName(101, "zoom_out.png")
        Me.imlIcons32.Images.SetKeyName(102, "scroll.png")
        Me.imlIcons32.Images.SetKeyName(103, "scroll_add.png")
        Me.imlIcons32.Images.SetKeyName(104, "scroll_delete.png")
        Me.imlIcons32.Images.SetKeyName(105, "scroll_edit.png")
        Me.imlIcons32.Images.SetKeyName(106, "scroll_ok.png")
        Me.imlIcons32.Images.SetKeyName(107, "scroll_view.png")
        Me.imlIcons32.Images.SetKeyName(108, "navigate_beginning.png")
        Me.imlIcons32.Images.SetKeyName(109, "navigate_end.png")
        Me.imlIcons32.Images.SetKeyName(110, "navigate_left.png")
        Me.imlIcons32.Images.SetKeyName(111, "navigate_minus.png")
        Me.imlIcons32.Images.SetKeyName(112, "navigate_plus.png")
        Me.imlIcons32.Images.SetKeyName(113, "navigate_right.png")
        Me.imlIcons32.Images.SetKeyName(114, "funnel.png")
        Me.imlIcons32.Images.SetKeyName(115, "funnel_add.png")
        Me.imlIcons32.Images.SetKeyName(116, "funnel_delete.png")
        Me.imlIcons32.Images.SetKeyName(117, "funnel_edit.png")
        Me.imlIcons32.Images.SetKeyName(118, "funnel_new.png")
        Me.imlIcons32.Images.SetKeyName(119, "star_green.png")
        Me.imlIcons32.Images.SetKeyName(120, "star_red.png")
        Me.imlIcons32.Images.SetKeyName(121, "star_yellow.png")
        Me.imlIcons32.Images.SetKeyName(122, "text_sum.png")
        Me.imlIcons32.Images.SetKeyName(123, "dice_blue.png")
        Me.imlIcons32.Images.SetKeyName(124, "dice_red.png")
        Me.imlIcons32.Images.SetKeyName(125, "die_blue.png")
        Me.imlIcons32.Images.SetKeyName(126, "die_red.png")
        Me.imlIcons32.Images.SetKeyName(127, "user.png")
        Me.imlIcons32.Images.SetKeyName(128, "user_add.png")
        Me.imlIcons32.Images.SetKeyName(129, "user_delete.png")
        Me.imlIcons32.Images.SetKeyName(130, "user_edit.png")
        Me.imlIcons32.Images.SetKeyName(131, "user_find.png")
        Me.imlIcons32.Images.SetKeyName(132, "user_information.png")
        Me.imlIcons32.Images.SetKeyName(133, "user_time.png")
        Me.imlIcons32.Images.SetKeyName(134, "drawing_utensils.png")
        Me.imlIcons32.Images.SetKeyName(135, "Icon_1.png")
        Me.imlIcons32.Images.SetKeyName(136, "Icon_2.png")
        Me.imlIcons32.Images.SetKeyName(137, "Icon_3.png")
        Me.imlIcons32.Images.SetKeyName(138, "Icon_4.png")
        Me.imlIcons32.Images.SetKeyName(139, "Icon_5.png")
        Me.imlIcons32.Images.SetKeyName(140, "contract.png")
        Me.imlIcons32.Images.SetKeyName(141, "cabinet.png")
        Me.imlIcons32.Images.SetKeyName(142, "cabinet_open.png")
        Me.imlIcons32.Images.SetKeyName(143, "hand_offer.png")
        Me.imlIcons32.Images.SetKeyName(144, "handshake.png")
        Me.imlIcons32.Images.SetKeyName(145, "office_building.png")
        Me.imlIcons32.Images.SetKeyName(146, "worker.png")
        Me.imlIcons32.Images.SetKeyName(147, "worker2.png")
        Me.imlIcons32.Images.SetKeyName(148, "pdf.png")
        Me.imlIcons32.Images.SetKeyName(149, "blog_orange.png")
        Me.imlIcons32.Images.SetKeyName(150, "FileSave.png")
        Me.imlIcons32.Images.SetKeyName(151, "MailDelete.png")
        Me.imlIcons32.Images.SetKeyName(152, "Help.ico")
        Me.imlIcons32.Images.SetKeyName(153, "Copy.png")
        Me.imlIcons32.Images.SetKeyName(154, "ExchangeFolder.png")
        Me.imlIcons32.Images.SetKeyName(155, "MailDelete.png")
        Me.imlIcons32.Images.SetKeyName(156, "ZoomClassic.png")
        Me.imlIcons32.Images.SetKeyName(157, "FileNew.png")
        Me.imlIcons32.Images.SetKeyName(158, "FormFieldProperties.png")
        Me.imlIcons32.Images.SetKeyName(159, "SelectMenuExcel.png")
        Me.imlIcons32.Images.SetKeyName(160, "Adobe_32.ico")
        Me.imlIcons32.Images.SetKeyName(161, "Excel_32.ico")
        Me.imlIcons32.Images.SetKeyName(162, "Excel-Export_32.ico")
        Me.imlIcons32.Images.SetKeyName(163, "MultiBaseCS_32.ico")
        Me.imlIcons32.Images.SetKeyName(164, "Deutschland.ico")
        Me.imlIcons32.Images.SetKeyName(165, "Optionen.ico")
        Me.imlIcons32.Images.SetKeyName(166, "bug_yellow_information_32.png")
        Me.imlIcons32.Images.SetKeyName(167, "data_information_32.png")
        Me.imlIcons32.Images.SetKeyName(168, "data_replace_32.png")
        Me.imlIcons32.Images.SetKeyName(169, "data_ok_32.png")
        Me.imlIcons32.Images.SetKeyName(170, "gear_information_32.png")
        Me.imlIcons32.Images.SetKeyName(171, "XML-Icon.ico")
        Me.imlIcons32.Images.SetKeyName(172, "MultiBaseCS_Verlauf_32.ico")
        Me.imlIcons32.Images.SetKeyName(173, "Access_32.ico")
        Me.imlIcons32.Images.SetKeyName(174, "Access-Vorlage_32.ico")
        Me.imlIcons32.Images.SetKeyName(175, "BatBase-Excel-ImportEx_32.ico")
        Me.imlIcons32.Images.SetKeyName(176, "EURING_32.ico")
        '
        'imlGMP32
        '
        Me.imlGMP32.ImageStream = CType(resources.GetObject("imlGMP32.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlGMP32.TransparentColor = System.Drawing.Color.Transparent
        Me.imlGMP32.Images.SetKeyName(0, "atom.png")
        Me.imlGMP32.Images.SetKeyName(1, "atom_add.png")
        Me.imlGMP32.Images.SetKeyName(2, "atom_delete.png")
        Me.imlGMP32.Images.SetKeyName(3, "atom_find.png")
        Me.imlGMP32.Images.SetKeyName(4, "atom_preferences.png")
        Me.imlGMP32.Images.SetKeyName(5, "atom_view.png")
        Me.imlGMP32.Images.SetKeyName(6, "battery.png")
        Me.imlGMP32.Images.SetKeyName(7, "bell.png")
        Me.imlGMP32.Images.SetKeyName(8, "book_blue.png")
        Me.imlGMP32.Images.SetKeyName(9, "book_blue_add.png")
        Me.imlGMP32.Images.SetKeyName(10, "book_blue_delete.png")
        Me.imlGMP32.Images.SetKeyName(11, "book_blue_find.png")
        Me.imlGMP32.Images.SetKeyName(12, "book_blue_new.png")
        Me.imlGMP32.Images.SetKeyName(13, "book_blue_preferences.png")
        Me.imlGMP32.Images.SetKeyName(14, "book_blue_view.png")
        Me.imlGMP32.Images.SetKeyName(15, "books.png")
        Me.imlGMP32.Images.SetKeyName(16, "books_add.png")
        Me.imlGMP32.Images.SetKeyName(17, "books_delete.png")
        Me.imlGMP32.Images.SetKeyName(18, "books_find.png")
        Me.imlGMP32.Images.SetKeyName(19, "books_preferences.png")
        Me.imlGMP32.Images.SetKeyName(20, "books_view.png")
        Me.imlGMP32.Images.SetKeyName(21, "bottle.png")
        Me.imlGMP32.Images.SetKeyName(22, "box.png")
        Me.imlGMP32.Images.SetKeyName(23, "box_add.png")
        Me.imlGMP32.Images.SetKeyName(24, "box_closed.png")
        Me.imlGMP32.Images.SetKeyName(25, "box_delete.png")
        Me.imlGMP32.Images.SetKeyName(26, "box_into.png")
        Me.imlGMP32.Images.SetKeyName(27, "box_new.png")
        Me.imlGMP32.Images.SetKeyName(28, "box_tall.png")
        Me.imlGMP32.Images.SetKeyName(29, "box_view.png")
        Me.imlGMP32.Images.SetKeyName(30, "calculator.png")
        Me.imlGMP32.Images.SetKeyName(31, "colors.png")
        Me.imlGMP32.Images.SetKeyName(32, "cube_molecule.png")
        Me.imlGMP32.Images.SetKeyName(33, "cube_molecule_add.png")
        Me.imlGMP32.Images.SetKeyName(34, "cubes.png")
        Me.imlGMP32.Images.SetKeyName(35, "factory.png")
        Me.imlGMP32.Images.SetKeyName(36, "flashlight.png")
        Me.imlGMP32.Images.SetKeyName(37, "modem_earth.png")
        Me.imlGMP32.Images.SetKeyName(38, "nut_and_bolt.png")
        Me.imlGMP32.Images.SetKeyName(39, "nut_and_bolt_add.png")
        Me.imlGMP32.Images.SetKeyName(40, "nut_and_bolt_delete.png")
        Me.imlGMP32.Images.SetKeyName(41, "nut_and_bolt_find.png")
        Me.imlGMP32.Images.SetKeyName(42, "nut_and_bolt_preferences.png")
        Me.imlGMP32.Images.SetKeyName(43, "nut_and_bolt_view.png")
        Me.imlGMP32.Images.SetKeyName(44, "office-building.png")
        Me.imlGMP32.Images.SetKeyName(45, "package.png")
        Me.imlGMP32.Images.SetKeyName(46, "package_add.png")
        Me.imlGMP32.Images.SetKeyName(47, "package_delete.png")
        Me.imlGMP32.Images.SetKeyName(48, "package_error.png")
        Me.imlGMP32.Images.SetKeyName(49, "package_find.png")
        Me.imlGMP32.Images.SetKeyName(50, "package_new.png")
        Me.imlGMP32.Images.SetKeyName(51, "package_ok.png")
        Me.imlGMP32.Images.SetKeyName(52, "package_view.png")
        Me.imlGMP32.Images.SetKeyName(53, "pill_blue.png")
        Me.imlGMP32.Images.SetKeyName(54, "potion_blue.png")
        Me.imlGMP32.Images.SetKeyName(55, "potion_green.png")
        Me.imlGMP32.Images.SetKeyName(56, "potion_red.png")
        Me.imlGMP32.Images.SetKeyName(57, "potion_yellow.png")
        Me.imlGMP32.Images.SetKeyName(58, "printer2.png")
        Me.imlGMP32.Images.SetKeyName(59, "product.png")
        Me.imlGMP32.Images.SetKeyName(60, "product_add.png")
        Me.imlGMP32.Images.SetKeyName(61, "product_delete.png")
        Me.imlGMP32.Images.SetKeyName(62, "product_find.png")
        Me.imlGMP32.Images.SetKeyName(63, "product_preferences.png")
        Me.imlGMP32.Images.SetKeyName(64, "product_view.png")
        Me.imlGMP32.Images.SetKeyName(65, "product2.png")
        Me.imlGMP32.Images.SetKeyName(66, "target.png")
        Me.imlGMP32.Images.SetKeyName(67, "telescope.png")
        Me.imlGMP32.Images.SetKeyName(68, "tube.png")
        Me.imlGMP32.Images.SetKeyName(69, "user1_add.png")
        Me.imlGMP32.Images.SetKeyName(70, "user1_delete.png")
        Me.imlGMP32.Images.SetKeyName(71, "user1_find.png")
        Me.imlGMP32.Images.SetKeyName(72, "user1_new.png")
        Me.imlGMP32.Images.SetKeyName(73, "user1_preferences.png")
        Me.imlGMP32.Images.SetKeyName(74, "users4.png")
        Me.imlGMP32.Images.SetKeyName(75, "wrench.png")
        Me.imlGMP32.Images.SetKeyName(76, "GMP_Final_Logo_No_Shadow.ico")
        Me.imlGMP32.Images.SetKeyName(77, "GMP_Final_Logo_Shadow.ico")
        Me.imlGMP32.Images.SetKeyName(78, "GMP_Final_Logo_Rahmen.ico")
        Me.imlGMP32.Images.SetKeyName(79, "user1_view.png")
        Me.imlGMP32.Images.SetKeyName(80, "InterneGMP.png")
        Me.imlGMP32.Images.SetKeyName(81, "Konformitaetserklaerung.png")
        Me.imlGMP32.Images.SetKeyName(82, "document_delete.png")
        Me.imlGMP32.Images.SetKeyName(83, "document.png")
        Me.imlGMP32.Images.SetKeyName(84, "document_add.png")
        Me.imlGMP32.Images.SetKeyName(85, "document_save.png")
        Me.imlGMP32.Images.SetKeyName(86, "garbage.png")
        Me.imlGMP32.Images.SetKeyName(87, "garbage_delete.png")
        Me.imlGMP32.Images.SetKeyName(88, "garbage_full.png")
        Me.imlGMP32.Images.SetKeyName(89, "garbage_make_empty.png")
        Me.imlGMP32.Images.SetKeyName(90, "garbage_ok.png")
        Me.imlGMP32.Images.SetKeyName(91, "certificate.ico")
        Me.imlGMP32.Images.SetKeyName(92, "contract.ico")
        Me.imlGMP32.Images.SetKeyName(93, "form_yellow.ico")
        Me.imlGMP32.Images.SetKeyName(94, "form_yellow_add.ico")
        Me.imlGMP32.Images.SetKeyName(95, "form_yellow_delete.ico")
        Me.imlGMP32.Images.SetKeyName(96, "form_yellow_edit.ico")
        Me.imlGMP32.Images.SetKeyName(97, "id_card_ok.ico")
        Me.imlGMP32.Images.SetKeyName(98, "id_cards.ico")
        Me.imlGMP32.Images.SetKeyName(99, "lock.ico")
        Me.imlGMP32.Images.SetKeyName(100, "scroll2.ico")
        Me.imlGMP32.Images.SetKeyName(101, "scroll2_add.ico")
        Me.imlGMP32.Images.SetKeyName(102, "scroll2_delete.ico")
        Me.imlGMP32.Images.SetKeyName(103, "scroll2_edit.ico")
        Me.imlGMP32.Images.SetKeyName(104, "id_card_add.png")
        Me.imlGMP32.Images.SetKeyName(105, "id_card_delete.png")
        Me.imlGMP32.Images.SetKeyName(106, "id_card_edit.png")
        Me.imlGMP32.Images.SetKeyName(107, "id_card_preferences.png")
        Me.imlGMP32.Images.SetKeyName(108, "id_card.png")
        Me.imlGMP32.Images.SetKeyName(109, "clipboard.png")
        Me.imlGMP32.Images.SetKeyName(110, "notebook.png")
        Me.imlGMP32.Images.SetKeyName(111, "easymoblog.png")
        Me.imlGMP32.Images.SetKeyName(112, "date_time_32.png")
        Me.imlGMP32.Images.SetKeyName(113, "date_time_32_add.png")
        Me.imlGMP32.Images.SetKeyName(114, "factory.png")
        Me.imlGMP32.Images.SetKeyName(115, "books_blue.png")
        Me.imlGMP32.Images.SetKeyName(116, "books_blue_add.png")
        Me.imlGMP32.Images.SetKeyName(117, "books_blue_delete.png")
        Me.imlGMP32.Images.SetKeyName(118, "books_blue_edit.png")
        Me.imlGMP32.Images.SetKeyName(119, "books_blue_preferences.png")
        '
        'imlIcons32Shadow
        '
        Me.imlIcons32Shadow.ImageStream = CType(resources.GetObject("imlIcons32Shadow.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlIcons32Shadow.TransparentColor = System.Drawing.Color.Transparent
        Me.imlIcons32Shadow.Images.SetKeyName(0, "BatBaseNewTransparent.ico")
        Me.imlIcons32Shadow.Images.SetKeyName(1, "check.png")
        Me.imlIcons32Shadow.Images.SetKeyName(2, "checkbox.png")
        Me.imlIcons32Shadow.Images.SetKeyName(3, "Cloud 32 ohne Schatten.png")
        Me.imlIcons32Shadow.Images.SetKeyName(4, "Cloud 32.png")
        Me.imlIcons32Shadow.Images.SetKeyName(5, "CustomTablesGallery.png")
        Me.imlIcons32Shadow.Images.SetKeyName(6, "data_information.png")
        Me.imlIcons32Shadow.Images.SetKeyName(7, "data_ok.png")
        Me.imlIcons32Shadow.Images.SetKeyName(8, "data_scroll.png")
        Me.imlIcons32Shadow.Images.SetKeyName(9, "earth.png")
        Me.imlIcons32Shadow.Images.SetKeyName(10, "earth_location.png")
        Me.imlIcons32Shadow.Images.SetKeyName(11, "earth_preferences.png")
        Me.imlIcons32Shadow.Images.SetKeyName(12, "earth_view.png")
        Me.imlIcons32Shadow.Images.SetKeyName(13, "earth2.png")
        Me.imlIcons32Shadow.Images.SetKeyName(14, "flash_yellow.png")
        Me.imlIcons32Shadow.Images.SetKeyName(15, "form_blue.png")
        Me.imlIcons32Shadow.Images.SetKeyName(16, "form_blue_edit.png")
        Me.imlIcons32Shadow.Images.SetKeyName(17, "heart.png")
        Me.imlIcons32Shadow.Images.SetKeyName(18, "information2.png")
        Me.imlIcons32Shadow.Images.SetKeyName(19, "monitor.png")
        Me.imlIcons32Shadow.Images.SetKeyName(20, "note_information.png")
        Me.imlIcons32Shadow.Images.SetKeyName(21, "preferences.png")
        Me.imlIcons32Shadow.Images.SetKeyName(22, "scroll3.png")
        Me.imlIcons32Shadow.Images.SetKeyName(23, "star_yellow.png")
        Me.imlIcons32Shadow.Images.SetKeyName(24, "table_column_edit.png")
        Me.imlIcons32Shadow.Images.SetKeyName(25, "table_column_preferences.png")
        Me.imlIcons32Shadow.Images.SetKeyName(26, "TableDrawTable.png")
        Me.imlIcons32Shadow.Images.SetKeyName(27, "Teufel 32.png")
        Me.imlIcons32Shadow.Images.SetKeyName(28, "User48.ico")
        Me.imlIcons32Shadow.Images.SetKeyName(29, "users.png")
        Me.imlIcons32Shadow.Images.SetKeyName(30, "users2.png")
        Me.imlIcons32Shadow.Images.SetKeyName(31, "users3.png")
        Me.imlIcons32Shadow.Images.SetKeyName(32, "users3_preferences.png")
        Me.imlIcons32Shadow.Images.SetKeyName(33, "window_earth.png")
        Me.imlIcons32Shadow.Images.SetKeyName(34, "businesspeople2.png")
        Me.imlIcons32Shadow.Images.SetKeyName(35, "chart_pie2.png")
        Me.imlIcons32Shadow.Images.SetKeyName(36, "refresh32.png")
        Me.imlIcons32Shadow.Images.SetKeyName(37, "symbol_paragraph.png")
        Me.imlIcons32Shadow.Images.SetKeyName(38, "trafficlight_on.png")
        Me.imlIcons32Shadow.Images.SetKeyName(39, "undo_32.png")
        Me.imlIcons32Shadow.Images.SetKeyName(40, "cubes.png")
        Me.imlIcons32Shadow.Images.SetKeyName(41, "export_32.png")
        Me.imlIcons32Shadow.Images.SetKeyName(42, "BatBase-Auswertung.ico")
        Me.imlIcons32Shadow.Images.SetKeyName(43, "gear.png")
        Me.imlIcons32Shadow.Images.SetKeyName(44, "cabinet.png")
        Me.imlIcons32Shadow.Images.SetKeyName(45, "cabinet_open.png")
        Me.imlIcons32Shadow.Images.SetKeyName(46, "view.png")
        Me.imlIcons32Shadow.Images.SetKeyName(47, "cabinet_view.png")

    End Sub
    ''' <summary>
    ''' These fields are set only in InitializeComponent. The entry order there fixes the indexes
    ''' that every GetImage and GetIcon overload uses.
    ''' </summary>
    Friend WithEvents imlIcons32 As System.Windows.Forms.ImageList
    Friend WithEvents imlGMP32 As System.Windows.Forms.ImageList
    Friend WithEvents imlIcons32Shadow As System.Windows.Forms.ImageList

    ''' <summary>
    ''' Example: with the 177 named entries of imlIcons32, the value 176 gives the picture keyed
    ''' EURING_32.ico, while -1 gives a blank picture.
    ''' </summary>
    Public Function GetImage(ByVal nIcon As eIcons) As System.Drawing.Image

        ' The enum value is used directly as the index into imlIcons32, so enum members must keep
        ' the order set in InitializeComponent. Anything outside 0 to Count-1 (no picture) gives a
        ' blank picture of the list's size instead of an exception.
        If nIcon > -1 And nIcon < Me.imlIcons32.Images.Count Then
            GetImage = Me.imlIcons32.Images(nIcon)
            Exit Function
        End If

        GetImage = Blank(Me.imlIcons32.ImageSize.Width, Me.imlIcons32.ImageSize.Height)

    End Function

    ''' <summary>
    ''' The overload is picked by the compiler from the enum type, so an eGMP32 value is only ever
    ''' checked against the count of imlGMP32.
    ''' </summary>
    Public Function GetImage(ByVal nIcon As eGMP32) As System.Drawing.Image

        If nIcon > -1 And nIcon < Me.imlGMP32.Images.Count Then
            GetImage = Me.imlGMP32.Images(nIcon)
            Exit Function
        End If

        GetImage = Blank(Me.imlGMP32.ImageSize.Width, Me.imlGMP32.ImageSize.Height)

    End Function

    ''' <summary>
    ''' Same range rule, read against imlIcons32Shadow.
    ''' </summary>
    Public Function GetImage(ByVal nIcon As eIconsShadow) As System.Drawing.Image

        If nIcon > -1 And nIcon < Me.imlIcons32Shadow.Images.Count Then
            GetImage = Me.imlIcons32Shadow.Images(nIcon)
            Exit Function
        End If

        GetImage = Blank(Me.imlIcons32Shadow.ImageSize.Width, Me.imlIcons32Shadow.ImageSize.Height)

    End Function

    ''' <summary>
    ''' Returns the component's own ImageList, not a copy. It is disposed together with this
    ''' component through components.
    ''' </summary>
    Public Function GetImageList(ByVal imlListType As eImageListType) As System.Windows.Forms.ImageList

        Select Case imlListType
            Case eImageListType.imlIcons
                GetImageList = Me.imlIcons32
            Case eImageListType.imlGMP32
                GetImageList = Me.imlGMP32
            Case eImageListType.imlIconsShadow
                GetImageList = Me.imlIcons32Shadow
            ' Values outside the enum, for instance from COM clients, yield Nothing.
            Case Else
                GetImageList = Nothing
        End Select

    End Function

    Private Declare Function DestroyIcon Lib "user32.dll" (ByVal hIcon As IntPtr) As Boolean

    ''' <summary>
    ''' The bitmap copy is disposed before returning; the returned icon is its own copy, so the
    ''' handle from GetHicon is released and the icon stays usable afterwards.
    ''' </summary>
    Public Shared Function ImageToIcon(ByVal SourceImage As System.Drawing.Image) As System.Drawing.Icon

        ' GetHicon exists on Bitmap, not on Image, so the source is copied into a Bitmap first.
        Dim bm As New System.Drawing.Bitmap(SourceImage)
        Dim hIcon As IntPtr = bm.GetHicon()
        ' FromHandle does not take ownership of the handle, so disposing tmpIcon leaves hIcon to
        ' be freed by DestroyIcon.
        Using tmpIcon As System.Drawing.Icon = System.Drawing.Icon.FromHandle(hIcon)
            ImageToIcon = CType(tmpIcon.Clone(), System.Drawing.Icon)
        End Using
        ' This must come after the Clone, because the copy is made from this handle.
        DestroyIcon(hIcon)
        bm.Dispose()

    End Function

    ''' <summary>
    ''' Same range rule as GetImage; the check runs before any bitmap or icon handle is created.
    ''' </summary>
    Public Function GetIcon(ByVal nIcon As eIcons) As System.Drawing.Icon

        ' Each call builds a new Icon through ImageToIcon, so the caller gets a separate object on
        ' every call.
        If nIcon > -1 And nIcon < Me.imlIcons32.Images.Count Then
            Return ImageToIcon(Me.imlIcons32.Images(nIcon))
        End If

        ' The fallback icon takes the list's ImageSize, so a missing entry still fills its slot at
        ' the expected size.
        GetIcon = ImageToIcon(Blank(Me.imlIcons32.ImageSize.Width, Me.imlIcons32.ImageSize.Height))

    End Function

    Public Function GetIcon(ByVal nIcon As eGMP32) As System.Drawing.Icon

        If nIcon > -1 And nIcon < Me.imlGMP32.Images.Count Then
            Return ImageToIcon(Me.imlGMP32.Images(nIcon))
        End If

        GetIcon = ImageToIcon(Blank(Me.imlGMP32.ImageSize.Width, Me.imlGMP32.ImageSize.Height))

    End Function

    Public Function GetIcon(ByVal nIcon As eIconsShadow) As System.Drawing.Icon

        If nIcon > -1 And nIcon < Me.imlIcons32Shadow.Images.Count Then
            Return ImageToIcon(Me.imlIcons32Shadow.Images(nIcon))
        End If

        GetIcon = ImageToIcon(Blank(Me.imlIcons32Shadow.ImageSize.Width, Me.imlIcons32Shadow.ImageSize.Height))

    End Function

    ''' <summary>The blank picture of a size, for a lookup that has no picture (never Nothing). A new bitmap has no
    ''' resolution under Mono, so it takes the screen's, as a loaded picture has (callers copy it with SetResolution).</summary>
    Private Shared Function Blank(ByVal Width As Integer, ByVal Height As Integer) As System.Drawing.Image
        ' A new Bitmap defaults to 32-bit ARGB with all pixels zero, so the picture is fully
        ' transparent. For an ImageSize of 32 by 32, it is an empty 32 by 32 picture.
        Dim Picture As New System.Drawing.Bitmap(Width, Height)
        Picture.SetResolution(96, 96)
        Return Picture
    End Function

End Class
