' Shows details of a location and of its linked record in a set of text fields. The host sets
' Application first, then Ort or GUID_Ort, and calls RefreshData to fill the fields. The record's
' GUID is looked up in tblAufnahme and cached in _GUID_Aufnahme. Each change of application or
' location clears that cache. The Aufnahme getter rebuilds its object when the GUID or the
' database path no longer matches.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses

Public Class Zusatzmodule_Daten_Fische
  Private Const cRegistryName As String = "UserControls.Zusatzmodule_Daten_Fische"
  Private _IsInit As Boolean = False
  Private _App As clsApplication = Nothing
  Private _Ort As clsOrt = Nothing
  Private _Aufnahme As clsAufnahme = Nothing
  ''' <summary>
  ''' An empty string means the record GUID has not been looked up yet; GUID_Aufnahme fills it on
  ''' first read.
  ''' </summary>
  Private _GUID_Aufnahme As String = ""
#Region "Construction and initialization"
  Public Sub New()
    InitializeComponent()
  End Sub
#End Region '- Construction and initialization -
#Region "Properties"
  Public Property Application As clsApplication
    Get
      Application = _App
    End Get
    Set(value As clsApplication)
      ' A Nothing value is ignored, so the previous application, location and cache stay in place.
      If value Is Nothing Then Exit Property
      _App = value
      _Ort = Nothing
      _GUID_Aufnahme = ""
      Me.KryptonManager = _App.System.KryptonManager
    End Set
  End Property
  Public Property Ort As clsOrt
    Get
      Ort = _Ort
    End Get
    Set(value As clsOrt)
      _Ort = value
      _GUID_Aufnahme = ""

    End Set
  End Property
  Private ReadOnly Property Aufnahme As clsAufnahme
    Get
      ' No location or no matching record gives an empty GUID, so no record object is built.
      If GUID_Aufnahme.Trim = "" Then Return Nothing
      If _Aufnahme Is Nothing Then
        _Aufnahme = New clsAufnahme(_App, GUID_Aufnahme)
      Else
        ' The object is rebuilt when the location's record changed or the application now uses
        ' another database path; otherwise the cached object is reused.
        If Not BaseClasses.clsGlobalFunctions.GUID_Equal(_Aufnahme.GUID_Aufnahme, GUID_Aufnahme) _
         Or _App.Database.DataBasePath <> _Aufnahme.Application.Database.DataBasePath Then
          _Aufnahme = New clsAufnahme(_App, GUID_Aufnahme)
        End If
      End If
      Return _Aufnahme
    End Get
  End Property
  Private ReadOnly Property GUID_Aufnahme As String
    Get
      If _Ort Is Nothing Then Return ""
      ' NZ turns a missing row into "", which leaves the cache empty, so the lookup runs again on
      ' the next read.
      If _GUID_Aufnahme.Trim = "" Then _GUID_Aufnahme = BaseClasses.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Aufnahme", "tblAufnahme", "GUID_Ort=" & BaseClasses.clsGlobalFunctions.FormatGUID(_Ort.GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND ID_Aufnahmetyp=" & 4, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), "").ToString
      Return CStr(_GUID_Aufnahme)
    End Get
  End Property
  Public Property GUID_Ort As String
    Get
      If _Ort Is Nothing Then
        Return ""
      Else
        Return _Ort.GUID_Ort
      End If
    End Get
    Set(ByVal value As String)
      ' Without an application no location object can be built, so the value is dropped.
      If _App Is Nothing Then Exit Property
      If _Ort Is Nothing Then
        _Ort = New clsOrt(_App, value, False)
        _GUID_Aufnahme = ""
      Else
        ' Setting the same GUID again keeps the cached record GUID and avoids a new lookup.
        If Not BaseClasses.clsGlobalFunctions.GUID_Equal(_Ort.GUID_Ort, value) Then
          _Ort.GUID_Ort = value
          _GUID_Aufnahme = ""
        End If
      End If
    End Set
  End Property
#End Region '- Properties -
#Region "Methoden"
  Private Sub ClearForm()
    Try
      txtAnlass.Value = ""
      txtBewirtschaftungsart.Value = ""
      txtDatum.Value = ""
      txtDurchfuehrender.Value = ""
      txtErfassungskategorie.Value = ""
      txtGewaesser.Value = ""
      txtHierarchie.Value = ""
      txtNummer.Value = ""
      txtProbestrecke.Value = ""
    Catch ex As Exception
    End Try
  End Sub
  Public Sub RefreshData()
    Try
      ' Fields are cleared first so that a location without a record does not keep the previous
      ' record's values.
      ClearForm()
      If _Ort Is Nothing Then Exit Sub
      Me.SuspendLayout()
      txtProbestrecke.Value = Ort.Ortsbezeichnung
      txtGewaesser.Value = Ort.Gewaesser
      txtHierarchie.Value = Ort.Parents_Path
      txtNummer.Value = Ort.Nummer

      If Aufnahme IsNot Nothing Then
        txtAnlass.Value = Aufnahme.Details.Item_Wert(eViewFields.Anlass)
        txtBewirtschaftungsart.Value = Aufnahme.Details.Item_Wert(eViewFields.Bewirtschaftungsart)
        txtDatum.Value = CStr(Aufnahme.Datum)
        ' The observer GUID is turned into a display value through the in-memory actor table.
        txtDurchfuehrender.Value = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.tblAkteur, Aufnahme.GUID_Beobachter)
        txtErfassungskategorie.Value = Aufnahme.Details.Item_Wert(eViewFields.Bemerkung3)
      End If
    Catch ex As Exception
      System.Windows.Forms.MessageBox.Show(ex.Message, cRegistryName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
    Finally
      Me.ResumeLayout()
    End Try
  End Sub
#End Region '- Methoden -
End Class
