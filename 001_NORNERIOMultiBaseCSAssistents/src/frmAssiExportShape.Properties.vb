' Exposes the settings chosen on the shape export assistant form as typed values, read from its
' check boxes, option buttons, combo boxes and text fields. Setting Type, ValidJahrStart or
' ValidJahrEnd calls RefreshDesign at once, so the form's layout follows each assignment. Several
' getters use the current Type to decide which combo box to read. ShapeFieldList works in both
' directions: the setter stores the field list and calls FillList, and the getter copies the
' tree's check marks back into that list before returning it. Numeric text fields fall back to 0
' when their text is not a number.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses

Partial Public Class frmAssiExportShape
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    Private WithEvents chkExportBehoerdenintern As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents chkAddWorkerItems As ComponentFactory.Krypton.Toolkit.KryptonCheckBox


    Private WithEvents _TimerCheckChanged As System.Windows.Forms.Timer

#Region "   Eigenschaften"

    ReadOnly Property IsAppendDatabase() As Boolean
        Get
            Return _AppendDatabase
        End Get
    End Property

    ReadOnly Property AddWorkerItems() As Boolean
        Get
            Return chkAddWorkerItems.Checked
        End Get
    End Property

    ReadOnly Property DataSourceModus() As BaseClasses.clsEnums.eDataSourceMode
        Get
            If optDataBase.Checked = True Then Return BaseClasses.clsEnums.eDataSourceMode.Database
            Return BaseClasses.clsEnums.eDataSourceMode.DataBase
        End Get
    End Property

    ''' <summary>
    ''' Each set of a year bound runs RefreshDesign, so assigning both the start and the end year
    ''' refreshes the form twice.
    ''' </summary>
    Property ValidJahrStart() As Integer
        Get
            Return _ValidJahrStart
        End Get
        Set(ByVal value As Integer)
            _ValidJahrStart = value

            RefreshDesign()
        End Set
    End Property

    Property ValidJahrEnd() As Integer
        Get
            Return _ValidJahrEnd
        End Get
        Set(ByVal value As Integer)
            _ValidJahrEnd = value

            RefreshDesign()
        End Set
    End Property


    ReadOnly Property EPSG() As GIS.clsCoordinateSystems.eKnownEPSGSystems
        Get
            Return cboEPSG.EPSG
        End Get
    End Property

    ''' <summary>
    ''' Only the Shape_Raster type reads the raster combo box; every other export type gets
    ''' Undefined.
    ''' </summary>
    ReadOnly Property Raster() As GIS.clsFunctions.eRasterType
        Get
            Select Case Type
                Case eExportAssiType.Shape_Raster
                    Return CType(cboRaster_Raster.Value, GIS.clsFunctions.eRasterType)
                Case Else
                    Return GIS.clsFunctions.eRasterType.Undefined
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Shape_Beobachtungen and GeoPackage_Beobachtungen share one accuracy combo box, Shape_Raster
    ''' has its own, and any other type gets Undefiniert.
    ''' </summary>
    ReadOnly Property RasterGenauigkeit() As BaseClasses.clsEnums.eToleranz
        Get
            Select Case Type
                Case eExportAssiType.Shape_Raster
                    Return CType(cboRasterGenauigkeit_Raster.Value, BaseClasses.clsEnums.eToleranz)

                Case eExportAssiType.Shape_Beobachtungen
                    Return CType(cboRasterGenauigkeit_Beobachtungen.Value, BaseClasses.clsEnums.eToleranz)

                Case eExportAssiType.GeoPackage_Beobachtungen
                    Return CType(cboRasterGenauigkeit_Beobachtungen.Value, BaseClasses.clsEnums.eToleranz)

                Case Else
                    Return BaseClasses.clsEnums.eToleranz.Undefiniert
            End Select
        End Get
    End Property

    ReadOnly Property RasterModus() As eRasterModus
        Get
            Return CType(cboRasterModus_Raster.Value, eRasterModus)
        End Get
    End Property

    ''' <summary>
    ''' The three option buttons are checked in order and the first checked one wins; if none is
    ''' checked, no Return runs and Visual Basic yields the enum's default zero value.
    ''' </summary>
    ReadOnly Property RasterFehlendeGenauigkeit() As eRasterFehlendeGenauigkeit
        Get
            If opt_LowToleranz_NoExport.Checked = True Then
                Return eRasterFehlendeGenauigkeit.NoExport
            ElseIf opt_LowToleranz_UseBeobachtung.Checked = True Then
                Return eRasterFehlendeGenauigkeit.UseToleranzFromBeobachtung
            ElseIf opt_LowToleranz_UseRasterGenauigkeit.Checked = True Then
                Return eRasterFehlendeGenauigkeit.UseGenauigkeitFromExport
            End If
        End Get
    End Property

    ReadOnly Property ShapeFile() As String
        Get
            Return txtShapeFile.Value.Trim
        End Get
    End Property

    ReadOnly Property Layername() As String
        Get
            Return txtLayerName.Value.Trim
        End Get
    End Property

    ReadOnly Property IsUseVerwendung() As String
        Get
            Return chkUseVerwendung.Checked
        End Get
    End Property

    ReadOnly Property IsUseHerausgabe() As String
        Get
            Return chkUseHerausgabe.Checked
        End Get
    End Property

    ReadOnly Property IsExportBehoerdenintern() As Boolean
        Get
            Return chkExportBehoerdenintern.Checked
        End Get
    End Property

    ReadOnly Property IsSamsonUseBeobachtungen() As String
        Get
            Return chkSamsonUseBeobachtungen.Checked
        End Get
    End Property

    ReadOnly Property IsSamsonUseBewertungen() As String
        Get
            Return chkSamsonUseBewertungen.Checked
        End Get
    End Property


    ''' <summary>
    ''' The getter changes the field objects as a side effect, setting IsVisible on each one, and
    ''' then returns the same _Fields instance that was assigned.
    ''' </summary>
    Property ShapeFieldList() As BaseClasses.clsShapeFieldList
        Get
            ' Only the second tree level is mapped to fields; the top-level nodes serve as groups
            ' and are not looked up themselves.
            For Each tmpParent As WinControls.ListView.TreeListNode In TreeListView.Nodes
                For Each tmpNode As WinControls.ListView.TreeListNode In tmpParent.Nodes

                    ' The node's Tag is the key into _Fields, and nodes whose lookup gives Nothing
                    ' are passed over.
                    Dim tmpField As BaseClasses.clsShapeField = CType(_Fields(tmpNode.Tag), BaseClasses.clsShapeField)
                    If tmpField IsNot Nothing Then
                        With tmpField
                            ' Standard fields stay visible whatever their check box shows; only
                            ' the other fields follow the user's check mark.
                            If .IsStandardField = True Then
                                .IsVisible = True
                            Else
                                If tmpNode.Checked = True Then
                                    .IsVisible = True
                                Else
                                    .IsVisible = False
                                End If
                            End If


                        End With
                    End If
                Next
            Next

            Return _Fields
        End Get
        Set(ByVal value As BaseClasses.clsShapeFieldList)
            ' The list is stored before FillList runs, so FillList works with the new list.
            _Fields = value
            FillList()
        End Set
    End Property

    ''' <summary>
    ''' Setting the export type redraws the form through RefreshDesign, and the Type-dependent
    ''' getters such as Raster and RasterGenauigkeit then read other controls.
    ''' </summary>
    Property Type() As eExportAssiType
        Get
            Return _ExportAssi
        End Get
        Set(ByVal value As eExportAssiType)
            _ExportAssi = value
            RefreshDesign()
        End Set
    End Property

    ReadOnly Property BatBase_UseArtensteckbrief As Boolean
        Get
            ' True only when the period mode combo box holds 2; any other value gives False.
            If cboZeitraumModus.Value = 2 Then Return True Else Return False
        End Get
    End Property

    ReadOnly Property BatBase_WinterEnde As Date?
        Get
            ' The winter dates only count in period mode 3; in any other mode the result is
            ' Nothing, even if the text box holds a date.
            If cboZeitraumModus.Value <> 3 Then Return Nothing
            If IsDate(txtWinterEnde.Value) = True Then Return CDate(txtWinterEnde.Value)
            ' Text without a year is tried again with 2000 appended, so an entry like 15.03. is
            ' read as 15.03.2000; text that parses neither way gives Nothing.
            If IsDate(txtWinterEnde.Value & "2000") = True Then Return CDate(txtWinterEnde.Value & "2000")

            Return Nothing
        End Get
    End Property

    ReadOnly Property BatBase_WinterStart As Date?
        Get
            ' Same rules as BatBase_WinterEnde: mode 3 only, a direct parse first, then the text
            ' with 2000 appended.
            If cboZeitraumModus.Value <> 3 Then Return Nothing
            If IsDate(txtWinterStart.Value) = True Then Return CDate(txtWinterStart.Value)
            If IsDate(txtWinterStart.Value & "2000") = True Then Return CDate(txtWinterStart.Value & "2000")

            Return Nothing
        End Get
    End Property

    ReadOnly Property BatBase_Zeitraum_Wiederfund As BaseClasses.clsEnums.eBatBaseZeitraum
        Get
            Return CType(cboWiederfund.Value, BaseClasses.clsEnums.eBatBaseZeitraum)
        End Get
    End Property

    ReadOnly Property BatBase_Zeitraum_Beringung As BaseClasses.clsEnums.eBatBaseZeitraum
        Get
            Return CType(cboBeringung.Value, BaseClasses.clsEnums.eBatBaseZeitraum)
        End Get
    End Property

    ReadOnly Property BatBase_UseAllDataFromRingnummer As Boolean
        Get
            Return chkBatBase_UseAllDataFromRingnummer.Checked
        End Get
    End Property

    ReadOnly Property BatBase_ExportModus As eExportModus_Shape_BatBase
        Get
            Return CType(txtBatBase_Exportmodus.Value, eExportModus_Shape_BatBase)
        End Get
    End Property

    ReadOnly Property BatBase_ID_OrtstypAggregieren As Integer
        Get
            Return txtBatBase_OrtstypAggregieren.Value
        End Get
    End Property

    ReadOnly Property BatBase_Zentralpunkt_X() As Double
        Get
            ' A cleared Zentralpunkt check box and a non-numeric entry both give 0, so a caller
            ' cannot tell these apart from a real coordinate of 0.
            If chkBatBase_Zentralpunkt.Checked = False Then Return 0.0#
            ' Periods are turned into commas before both the check and the conversion, so an entry
            ' of 12.5 is passed on as 12,5.
            If clsGlobalFunctions.IsNumber(txtBatBase_ZentralX.Value.Replace(".", ",")) = False Then Return 0.0#
            Return clsGlobalFunctions.CDbl_DE(txtBatBase_ZentralX.Value.Replace(".", ","))
        End Get
    End Property

    ReadOnly Property BatBase_Zentralpunkt_Y() As Double
        Get
            If chkBatBase_Zentralpunkt.Checked = False Then Return 0.0#
            If clsGlobalFunctions.IsNumber(txtBatBase_ZentralY.Value.Replace(".", ",")) = False Then Return 0.0#
            Return clsGlobalFunctions.CDbl_DE(txtBatBase_ZentralY.Value.Replace(".", ","))
        End Get
    End Property

    ''' <summary>
    ''' The text is only converted to Integer after IsNumber accepts it; empty or non-numeric text
    ''' gives 0.
    ''' </summary>
    ReadOnly Property Transponiert_Jahr_Start() As Integer
        Get
            If clsGlobalFunctions.IsNumber(txtJahrVon.Value) = True Then Return txtJahrVon.Value
            Return 0
        End Get
    End Property

    ReadOnly Property Transponiert_Jahr_Ende() As Integer
        Get
            If clsGlobalFunctions.IsNumber(txtJahrBis.Value) = True Then Return txtJahrBis.Value
            Return 0
        End Get
    End Property


    ''' <summary>
    ''' A buffer value that is not numeric gives 0 rather than an error, and SamsonJahr below
    ''' follows the same rule.
    ''' </summary>
    ReadOnly Property Puffer() As Integer
        Get
            If clsGlobalFunctions.IsNumber(cboBuffer.Value) Then
                Return cboBuffer.Value
            Else
                Return 0
            End If
        End Get
    End Property

    ReadOnly Property SamsonJahr() As Integer
        Get
            If clsGlobalFunctions.IsNumber(txtJahrSamson.Value) Then
                Return txtJahrSamson.Value
            Else
                Return 0
            End If
        End Get
    End Property


#End Region


End Class
