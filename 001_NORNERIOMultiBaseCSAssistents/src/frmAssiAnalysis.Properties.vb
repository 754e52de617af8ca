' Exposes the options picked on the analysis dialog as properties, so calling code can read the
' settings straight from the form's controls. Each getter reads its control at the moment it is
' called, so the value always matches the current screen state. Numeric text fields fall back to 0
' when clsGlobalFunctions.IsNumber rejects their text, and the shape-file path falls back to an
' empty string when no file exists there. Setting Type stores the analysis type and redraws the
' form through RefreshDesign. Hiding the chart-mode panel forces a fresh diagram, and the
' attribute-field list excludes the field named by Gebietsliste_ShapeElementsFieldName.
Imports System.IO
Imports NORNERIO.Standard
Imports NORNERIO.Standard.GIS
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses

Partial Public Class frmAssiAnalysis
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    ''' <summary>
    ''' WithEvents lets event handlers bind to these controls through Handles clauses; several Show
    ''' properties below read these checkboxes.
    ''' </summary>
    Private WithEvents chkQuartiertyp As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents chkPullus As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents chkEuring As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents chkJoinSynonymeRasterfrequenz As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents optAddSerieToChart As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Private WithEvents optNeuesDiagramm As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Private WithEvents optDataBase As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Private WithEvents optFilter As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Private WithEvents chkSystemCode As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents chkFamily As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents chkJoinSynonymeRasterliste As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents KryptonPanel9 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Private WithEvents KryptonHeaderGroup3 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Private WithEvents chkJoinSynonymeGroupList As ComponentFactory.Krypton.Toolkit.KryptonCheckBox


#Region "Deklaration"

    Public ReadOnly Property RasterTyp_Raster() As NORNERIO.Standard.GIS.clsFunctions.eRasterType
        Get
            ' The combo box is read on every access, so the result follows the current selection
            ' and is not a stored snapshot.
            Return cboRaster_Raster.Value
        End Get
    End Property
    Public ReadOnly Property RasterfrequenzIntersectsMode As clsEnums.eRasterfrequenzIntersectsMode
        Get
            Return cboRasterIntersectsMode.Value
        End Get
    End Property
    Public ReadOnly Property RasterGenauigkeit_Raster() As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eToleranz
        Get
            Return cboRasterGenauigkeit_Raster.Value
        End Get
    End Property


#End Region



#Region "Variablen"

    ''' <summary>
    ''' The analysis type lives in _AnalysisType; the form layout is changed only through this
    ''' setter, not by writing the field.
    ''' </summary>
    Public Property Type() As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAnalysisType
        Get
            Return _AnalysisType
        End Get
        Set(ByVal value As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAnalysisType)
            ' The field is assigned before RefreshDesign runs, so any use of Type inside that
            ' refresh already sees the new value; assigning the same value again still triggers a
            ' refresh.
            _AnalysisType = value
            Me.RefreshDesign()
        End Set
    End Property

    Public Property IsVisibleChartDrawMode() As Boolean
        Get
            Return panChartDrawMode.Visible
        End Get
        Set(ByVal value As Boolean)
            panChartDrawMode.Visible = value
            ' When the panel is hidden the user cannot choose, so the new-diagram option is
            ' forced; if it shares a radio group with optAddSerieToChart, IsAddSerieToChart then
            ' returns False. Showing the panel leaves the earlier choice as it was.
            If Not value Then optNeuesDiagramm.Checked = True
        End Set
    End Property

    Public ReadOnly Property IsAddSerieToChart As Boolean
        Get
            If optAddSerieToChart.Checked Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' optFilter is never consulted: any state other than optDataBase being checked, including
    ''' neither option checked, yields ActiveFilter.
    ''' </summary>
    Public ReadOnly Property DataSourceModus As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eDataSourceMode
        Get
            If optDataBase.Checked Then
                Return BaseClasses.clsEnums.eDataSourceMode.DataBase
            Else
                Return BaseClasses.clsEnums.eDataSourceMode.ActiveFilter
            End If
        End Get
    End Property

    Public ReadOnly Property Bundesland() As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender
        Get
            Return cboBundesland.Bundesland
        End Get
    End Property
    Public ReadOnly Property Bundesland_Raster() As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender
        Get
            Return cboBundesland_Raster.Bundesland
        End Get
    End Property

    Public ReadOnly Property JoinSynonymeRasterfrequenz() As Boolean
        Get
            Return chkJoinSynonymeRasterfrequenz.Checked
        End Get
    End Property
    Public ReadOnly Property JoinSynonymeRasterliste() As Boolean
        Get
            Return chkJoinSynonymeRasterliste.Checked
        End Get
    End Property
    Public ReadOnly Property JoinSynonymeGroupList() As Boolean
        Get
            Return chkJoinSynonymeGroupList.Checked
        End Get
    End Property

    Public ReadOnly Property ID_ArtenTyp() As Integer
        Get
            Return cboArtenTyp.Value
        End Get
    End Property

    Public ReadOnly Property Gebietsliste_ShapeFilePath() As String
        Get
            ' File.Exists also returns False for an empty or null path and for a directory, so
            ' every one of these cases returns "", and callers should test for "" rather than
            ' expect a missing-file error.
            If Not File.Exists(txtShapeFile.Value) Then
                Return ""
            Else
                Return txtShapeFile.Value
            End If
        End Get
    End Property

    Public ReadOnly Property Gebietsliste_ShapeElementsFieldName() As String
        Get
            Return txtShapeField.Value
        End Get
    End Property
    Public ReadOnly Property Gebietsliste_ShapeFile_EPSG() As NORNERIO.Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems
        Get
            Return cboEPSGShape.EPSG
        End Get
    End Property
    ''' <summary>
    ''' A new list is built on each call from the ShortText of the checked items, in CheckedItems
    ''' order; it is empty when nothing is checked.
    ''' </summary>
    Public ReadOnly Property Gebietsliste_ShapeElementsFieldValues() As List(Of String)
        Get
            Dim iLi As New List(Of String)
            For Each iItem As ComponentFactory.Krypton.Toolkit.KryptonListItem In lstGebietsliste_ShapeElements.CheckedItems
                iLi.Add(iItem.ShortText)
            Next
            Return iLi
        End Get
    End Property
    Public ReadOnly Property Gebietsliste_ShapeAttributeFields() As List(Of String)
        Get
            Dim iLi As New List(Of String)
            For Each iItem As ComponentFactory.Krypton.Toolkit.KryptonListItem In lstGebietsliste_ShapeFields.CheckedItems
                ' Both sides are trimmed and lowercased, so a checked " Name " is treated as the
                ' element field "name" and skipped; checking the element field as an attribute
                ' field therefore has no effect on the result.
                If iItem.ShortText.Trim.ToLower = Gebietsliste_ShapeElementsFieldName.Trim.ToLower Then
                    'Der ElementField-Wert ist nicht zulässig
                Else
                    iLi.Add(iItem.ShortText)
                End If
            Next
            Return iLi
        End Get
    End Property

    Public ReadOnly Property StartZeitraum1() As Integer
        Get
            ' Text that passes IsNumber is converted implicitly to Integer on return; empty or
            ' non-numeric text returns 0, so a typed 0 and a blank field look the same to callers.
            If clsGlobalFunctions.IsNumber(txtStartZeitraum1.Value) Then
                Return txtStartZeitraum1.Value
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same rule as StartZeitraum1: numeric text is converted, anything else becomes 0.
    ''' </summary>
    Public ReadOnly Property StartZeitraum3() As Integer
        Get
            If clsGlobalFunctions.IsNumber(txtStartZeitraum3.Value) Then
                Return txtStartZeitraum3.Value
            Else
                Return 0
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same fallback to 0 for empty or non-numeric text.
    ''' </summary>
    Public ReadOnly Property StartZeitraum4() As Integer
        Get
            If clsGlobalFunctions.IsNumber(txtStartZeitraum4.Value) Then
                Return txtStartZeitraum4.Value
            Else
                Return 0
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same fallback to 0 for empty or non-numeric text.
    ''' </summary>
    Public ReadOnly Property StartZeitraum2() As Integer
        Get
            If clsGlobalFunctions.IsNumber(txtStartZeitraum2.Value) Then
                Return txtStartZeitraum2.Value
            Else
                Return 0
            End If
        End Get
    End Property
    ''' <summary>
    ''' No ordering between MinHeight and MaxHeight and no positive StepHeight is enforced here;
    ''' callers receive the typed values, or 0 for any field whose text fails IsNumber.
    ''' </summary>
    Public ReadOnly Property MaxHeight() As Integer
        Get
            If clsGlobalFunctions.IsNumber(txtMaxHeight.Value) Then
                Return txtMaxHeight.Value
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same fallback: a blank minimum reads as 0.
    ''' </summary>
    Public ReadOnly Property MinHeight() As Integer
        Get
            If clsGlobalFunctions.IsNumber(txtMinHeight.Value) Then
                Return txtMinHeight.Value
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same fallback: a blank step reads as 0, and that 0 is passed on unchanged.
    ''' </summary>
    Public ReadOnly Property StepHeight() As Integer
        Get
            If clsGlobalFunctions.IsNumber(txtStepHeight.Value) Then
                Return txtStepHeight.Value
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' The three height flags pass their checkboxes straight through and are independent of the
    ''' MinHeight, MaxHeight and StepHeight values.
    ''' </summary>
    Public ReadOnly Property HeightShowNoValue() As Boolean
        Get
            Return chkHeightShowNoValue.Checked
        End Get
    End Property

    Public ReadOnly Property HeightShowLower() As Boolean
        Get
            Return chkHeightShowLower.Checked
        End Get
    End Property

    Public ReadOnly Property HeightShowHeigher() As Boolean
        Get
            Return chkHeightShowHeigher.Checked
        End Get
    End Property

    ''' <summary>
    ''' Each Show property mirrors exactly one checkbox and has no side effects, so reading them in
    ''' any order gives the same result.
    ''' </summary>
    Public ReadOnly Property ShowAutor() As Boolean
        Get
            Return chkAutor.Checked
        End Get
    End Property
    Public ReadOnly Property ShowArtengruppe() As Boolean
        Get
            Return chkArtengruppe.Checked
        End Get
    End Property
    ''' <summary>
    ''' ShowSystemCode reads chkSystemCode, while ShowSysCode further down reads the separate
    ''' chkSysCode, so the two flags can differ.
    ''' </summary>
    Public ReadOnly Property ShowSystemCode() As Boolean
        Get
            Return chkSystemCode.Checked
        End Get
    End Property
    Public ReadOnly Property ShowFamily() As Boolean
        Get
            Return chkFamily.Checked
        End Get
    End Property
    Public ReadOnly Property ShowBeobachter() As Boolean
        Get
            Return chkBeobachter.Checked
        End Get
    End Property
    Public ReadOnly Property ShowHerkunft() As Boolean
        Get
            Return chkHerkunft.Checked
        End Get
    End Property
    Public ReadOnly Property ShowLetzterFund() As Boolean
        Get
            Return chkLetzterFund.Checked
        End Get
    End Property
    Public ReadOnly Property ShowNachweisjahre() As Boolean
        Get
            Return chkNachweisjahre.Checked
        End Get
    End Property
    Public ReadOnly Property ShowNachweisdaten() As Boolean
        Get
            Return chkNachweisdaten.Checked
        End Get
    End Property
    Public ReadOnly Property ShowReproduktion() As Boolean
        Get
            Return chkReproduktion.Checked
        End Get
    End Property
    ''' <summary>
    ''' chkQuartiertyp, chkEuring and chkPullus are the WithEvents fields declared at the top of
    ''' this class.
    ''' </summary>
    Public ReadOnly Property ShowQuartiertyp() As Boolean
        Get
            Return chkQuartiertyp.Checked
        End Get
    End Property
    Public ReadOnly Property ShowSchutzstatus() As Boolean
        Get
            Return chkSchutzstatus.Checked
        End Get
    End Property
    ''' <summary>
    ''' Reads chkSysCode, which is a different checkbox from the chkSystemCode behind
    ''' ShowSystemCode.
    ''' </summary>
    Public ReadOnly Property ShowSysCode() As Boolean
        Get
            Return chkSysCode.Checked
        End Get
    End Property
    Public ReadOnly Property ShowEuring() As Boolean
        Get
            Return chkEuring.Checked
        End Get
    End Property
    Public ReadOnly Property ShowPullus() As Boolean
        Get
            Return chkPullus.Checked
        End Get
    End Property

#End Region


End Class
