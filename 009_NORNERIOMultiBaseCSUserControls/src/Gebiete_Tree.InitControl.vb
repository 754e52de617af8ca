' Prepares the control for use once the application object exists. It wires up the context menu,
' applies the application's selection colour and list item size and font to the grid, and styles
' the navigation view. It then hides bookkeeping columns from the filter bar and restores the
' splitter position from the registry. Finally it subscribes to column width changes and builds
' the named image list of 19x16 icons.
Imports NORNERIO.MultiBaseCS.Symbologie.clsCoordinateTransform
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Constants
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.Extensions
Imports NORNERIO.Standard.Controls.Grid
Imports NORNERIO.Standard.Extensions.Screen
Imports NORNERIO.Standard.Extensions.String
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.XtraEditors
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ComboBox
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ProgressBar
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.TextBox

Partial Public Class Gebiete_Tree
    Inherits System.Windows.Forms.UserControl


#Region "Biotoptypen - Global"
#End Region


#Region "Image Konstanten"
#End Region


    Public Sub InitControl()
        ' Every later step goes through _App, so calling this before _App is assigned simply does
        ' nothing instead of throwing a NullReferenceException.
        If _App Is Nothing Then Exit Sub

        ContextMenu_Init()

        With GridGroupingControl
            .SelectionBackColor = _App.System.SelectionColor
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
        End With


        With NavigationView
            .ForeColor = Color.Black
            .VisualStyle = Syncfusion.Windows.Forms.Tools.Navigation.VisualStyles.Excel2003
            .BorderColor = Color.Black
        End With

        GridGroupingControl.Visible = True
        GridGroupingControl.AllowOptimizeLoadTime = True

        ' The grid accepts dropped data in general, but the separate DBF-file drop option stays
        ' off.
        GridGroupingControl.AllowDrop = True
        GridGroupingControl.AllowDropDBFFiles = False

        ' Clearing first keeps the exclusion list at exactly these six column names, even if
        ' InitControl runs more than once.
        SimpleFilterBar.ExcludeColumns.Clear()
        SimpleFilterBar.ExcludeColumns.Add("GUID_Ort")
        SimpleFilterBar.ExcludeColumns.Add("Flag_Group")
        SimpleFilterBar.ExcludeColumns.Add("Flag_Group_Sort")
        SimpleFilterBar.ExcludeColumns.Add("Geometrietyp")
        SimpleFilterBar.ExcludeColumns.Add("ID_Verwendung")
        SimpleFilterBar.ExcludeColumns.Add("LockedItems")

        SimpleFilterBar.HeaderIcon = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Filter)
        SimpleFilterBar.HeaderTitle = "In Liste suchen"

        ' The value is read per application title under cRegistryName and the key
        ' "SplitterDistance", with 250 passed as the last argument.
        SplitterMain.SplitterDistance = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "SplitterDistance", 250)


        ' AddHandler adds a new subscription on each call, so a second run of InitControl would
        ' make TableModel_ColumnWidthsChanged fire twice per change.
        AddHandler GridGroupingControl.TableModel.ColWidthsChanged, AddressOf TableModel_ColumnWidthsChanged


        ' A fresh ImageList replaces any earlier one, so images are always looked up by string key
        ' rather than by index.
        _ImageListOrte = New ImageList

        With _ImageListOrte
            .ColorDepth = ColorDepth.Depth32Bit
            ' ImageList stretches every added image to this size, which matches the 19-pixel icon
            ' set used below.
            .ImageSize = New Size(19, 16)

            .Images.Add(cFolderYellow, _App.NetObjects.RessourcenFiles.GetImage(eIcons19.Folder_Yellow_Closed_19))

            .Images.Add("Shape_Line", _App.NetObjects.RessourcenFiles.GetImage(eIcons19.Shape_Line_19))
            .Images.Add("Shape_Polygon", _App.NetObjects.RessourcenFiles.GetImage(eIcons19.Shape_Polygon_19))
            .Images.Add("Shape_Point", _App.NetObjects.RessourcenFiles.GetImage(eIcons19.Shape_Point_19))
            .Images.Add("Shape_Unknown", _App.NetObjects.RessourcenFiles.GetImage(eIcons19.Shape_Unknown_19))

            .Images.Add(cFolderGreen, _App.NetObjects.RessourcenFiles.GetImage(eIcons19.Folder_Green_Closed_19))
            .Images.Add(cFolderGray, _App.NetObjects.RessourcenFiles.GetImage(eIcons19.Folder_Gray_Closed_19))

            ' The gray keys differ from the coloured shape keys only by the "_Gray" suffix, e.g.
            ' "Shape_Point" and "Shape_Point_Gray".
            .Images.Add("Shape_Line_Gray", _App.NetObjects.RessourcenFiles.GetImage(eIcons19.Shape_Line_Gray_19))
            .Images.Add("Shape_Polygon_Gray", _App.NetObjects.RessourcenFiles.GetImage(eIcons19.Shape_Polygon_Gray_19))
            .Images.Add("Shape_Point_Gray", _App.NetObjects.RessourcenFiles.GetImage(eIcons19.Shape_Point_Gray_19))
            .Images.Add("Shape_Unknown_Gray", _App.NetObjects.RessourcenFiles.GetImage(eIcons19.Shape_Unknown_Gray_19))

            .Images.Add("Data_Out", _App.NetObjects.RessourcenFiles.GetImage(eIcons19.Data_Out_19))
            .Images.Add("Certificate", _App.NetObjects.RessourcenFiles.GetImage(eIcons19.Certificate_19))



        End With

    End Sub

End Class
