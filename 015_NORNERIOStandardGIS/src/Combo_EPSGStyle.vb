''' <summary>
''' Wraps a labelled combo box that lists coordinate systems from eKnownEPSGSystems, keyed by the
''' EPSG code as text and shown by name. The two filter strings decide through IsSystemValid which
''' codes FillSystems adds, and assigning either string rebuilds the list at once. The EPSG and
''' PROJ4 properties parse the selected key, build a clsCoordinateSystem from it and return its code
''' or PROJ.4 string. Each ValueChanged of the inner combo is passed on as EPSGChanged together with
''' the newly read code.
''' </summary>
Public Class Combo_EPSGStyle

    Public Event EPSGChanged(ByVal sender As Object, ByVal NewEPSG As Integer)

    Private Sub AdjustWidthComboBox_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim clsTools As New Components.clsControls
        clsTools.AdjustWidthComboBox(sender, e)
    End Sub

    Public Structure RefSystem
        Public Name As String
        Public EPSG As Integer
        Public PROJ4 As String
    End Structure

#Region "Properties"

    ''' <summary>
    ''' Text of permitted codes; while it is blank, every code that is not excluded counts as valid.
    ''' </summary>
    Private _ValidSystems As String = ""
    ''' <summary>
    ''' Liste mit allen nicht erlaubten Koordinatensystemen.
    ''' Beim setzen einer neuen Eigenschaft werden alle
    ''' Koordinatensystem initialisiert und neu befüllt.
    ''' </summary>
    Public Property NotAllowedSystems As String
        Get
            Return _InValidSystems
        End Get
        Set(ByVal value As String)
            ' Setting the exclusion text rebuilds the list right away, so the listed codes follow
            ' the new filter.
            _InValidSystems = value.Trim
            Me.FillSystems()
        End Set
    End Property
    ''' <summary>
    ''' Text searched for excluded codes; IsSystemValid checks it first, so a code found in both
    ''' strings is rejected.
    ''' </summary>
    Private _InValidSystems As String = ""

    Public Property AllowedSystems As String
        Get
            Return _ValidSystems
        End Get
        Set(ByVal value As String)
            _ValidSystems = value.Trim
            Me.FillSystems()
        End Set
    End Property

    ''' <summary>
    ''' Das Label also die Beschriftung des Textfields
    ''' </summary>
    Public Property Label() As String
        Get
            Return Me.cboEPSG.Label
        End Get
        Set(ByVal value As String)
            Me.cboEPSG.Label = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Soll das Label angezeigt werden
    ''' </summary>
    Public Property IsLabelVisible() As Boolean
        Get
            Return Me.cboEPSG.IsLabelVisible
        End Get
        Set(ByVal value As Boolean)
            Me.cboEPSG.IsLabelVisible = value
        End Set
    End Property

    ''' <summary>
    ''' Soll das Label fett formatiert werden
    ''' </summary>
    Public Property IsLabelBold() As Boolean
        Get
            Return Me.cboEPSG.IsLabelBold

        End Get
        Set(ByVal value As Boolean)
            Me.cboEPSG.IsLabelBold = value
        End Set
    End Property

    ''' <summary>
    ''' Die Breite des Labels, welche allerdings durch das Elternformular beschränkt wird
    ''' </summary>
    Public Property LabelWidth() As Integer
        Get
            Return Me.cboEPSG.LabelWidth
        End Get
        Set(ByVal value As Integer)
            Me.cboEPSG.LabelWidth = value
        End Set
    End Property

    ''' <summary>
    ''' Enthält das angegebene EPSG in "InvalidSystems" oder fehlt es in ValidSystems,
    ''' ist das EPSG nicht verfügbar
    ''' </summary>
    ''' <param name="EPSG">System welches gesucht wird</param>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property IsSystemValid(ByVal EPSG As Integer) As Boolean
        Get
            ' Both filters are plain substring searches on the decimal code text, with no
            ' separator format parsed. Example: NotAllowed "31467" and Allowed "" give False for
            ' 31467 and True for 4326; adding Allowed "4326;25832" gives True for 25832 and False
            ' for 3857.
            If _InValidSystems.Contains(EPSG.ToString) Then Return False
            If _ValidSystems.Trim = "" Then Return True
            If Not _ValidSystems.Contains(EPSG.ToString) Then Return False
            Return True
        End Get
    End Property

#End Region


    Private Sub FillSystems()
        Dim obj As clsCoordinateSystem
        Dim values() As Integer
        ' Any exception is swallowed, leaving whatever items were added before it in the list.
        Try
            Me.cboEPSG.Clear()
            Me.cboEPSG.IsSorted = True
            values = System.Enum.GetValues(GetType(clsCoordinateSystems.eKnownEPSGSystems))
            ' A single clsCoordinateSystem is reloaded with FromEPSG for each code instead of
            ' creating one per item.
            obj = New clsCoordinateSystem
            For Each item In values
                If IsSystemValid(item) Then
                    obj.FromEPSG(item)
                    ' The key is the EPSG number as text, which the EPSG and PROJ4 getters later
                    ' parse back with IsNumeric and CInt.
                    Me.cboEPSG.AddItem(obj.EPSG.ToString, obj.Name)

                End If
            Next
            Me.cboEPSG.IsSorted = True
        Catch ex As Exception
        End Try

    End Sub


    Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.FillSystems()
        ' Runs after FillSystems has cleared and refilled the list, so the default is chosen from
        ' the filtered items.
        Me.EPSG = clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84
    End Sub

    <System.ComponentModel.Browsable(False)>
    Public Property EPSG() As clsCoordinateSystems.eKnownEPSGSystems
        Get
            Try
                Dim obj As clsCoordinateSystem
                Dim val As String = Me.cboEPSG.Value

                If IsNumeric(val) Then
                    obj = New clsCoordinateSystem(CInt(val))
                    ' A nonzero code is returned; a zero code, a non-numeric key or an exception
                    ' all give Unbekannt.
                    If obj.EPSG Then Return obj.EPSG

                End If
                Return clsCoordinateSystems.eKnownEPSGSystems.Unbekannt
            Catch ex As Exception
                Return clsCoordinateSystems.eKnownEPSGSystems.Unbekannt

            End Try
        End Get
        Set(ByVal value As clsCoordinateSystems.eKnownEPSGSystems)
            ' Assigning Unbekannt leaves the current selection untouched; any other value is
            ' written as the list key, and exceptions are swallowed.
            If value = clsCoordinateSystems.eKnownEPSGSystems.Unbekannt Then Exit Property
            Try
                Me.cboEPSG.Value = value
            Catch ex As Exception

            End Try

        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property PROJ4() As String
        Get
            Try
                Dim sys As clsCoordinateSystem
                Dim val As String = Me.cboEPSG.Value

                If IsNumeric(val) Then
                    sys = New clsCoordinateSystem(CInt(val))
                    ' Returns the PROJ.4 string only for a nonzero code; no selection, a
                    ' non-numeric key or an exception give Nothing, so callers must check for
                    ' Nothing.
                    If sys.EPSG Then Return sys.PROJ4String
                End If
                Return Nothing
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property


#Region "Events"

    Private Sub cboEPSG_ValueChanged() Handles cboEPSG.ValueChanged
        ' The code sent with the event is read back through the EPSG getter, so it is Unbekannt
        ' when the new key cannot be parsed.
        RaiseEvent EPSGChanged(Me, Me.EPSG)
    End Sub

#End Region


End Class
