' Exposes the stored fields of a clsBeobachtung record as properties with change tracking, and
' builds the SELECT statement that reads one record back. Most setters follow one sequence:
' normalise the incoming value (trim, cut to a maximum length, map a placeholder to empty), return
' early if it equals the current value, set _HasChanges, write an old/new entry to DatenLog when
' the IsLogForDaten option is on, and only then store the value. The flag setters, GUID_User and
' sDBHerkunft skip the log step, and Biotop and Flag_Service refuse edits in certain states.
' Raster values are filled lazily on first read. SelectSQL caches its column list per database
' system and reads from tblDaten or tblTrash according to Flag_Trash.
Imports NORNERIO.MultiBaseCS.Tables
Imports System.Data.OleDb
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports System.Environment
Imports NORNERIO.Standard.Controls
Imports DotSpatial.Data
Imports Syncfusion.Drawing
Imports NetTopologySuite.Geometries

Partial Public Class clsBeobachtung

    ''' <summary>
    ''' Nullable count. Its setter compares and logs through clsGlobalFunctions.Is_Equal and
    ''' NullableToString, the same pair of helpers that every Int32? and Double? property below uses
    ''' for its equality test and its log text.
    ''' </summary>
    Public Property AnzahlMin() As Int32?
        Get
            Return Me._Anzahl_Min
        End Get
        Set(ByVal Value As Int32?)
            ' Assigning the value already held ends the setter here, so re-assigning the same
            ' number produces neither a dirty mark nor a log entry.
            If clsGlobalFunctions.Is_Equal(Me.AnzahlMin, Value) Then Exit Property
            ' _HasChanges is the record's dirty flag. Every setter that accepts a new value raises
            ' it, and no property here ever resets it to False.
            Me._HasChanges = True
            ' The option is read on each assignment rather than cached, so switching IsLogForDaten
            ' on or off affects the very next change.
            If Me._App.Optionen.Options.IsLogForDaten Then
                ' The old value is read through the property before the field is overwritten,
                ' which is why the assignment stays after this call; storing first would log the
                ' new value on both sides. Every AddLog call in this class passes two empty
                ' strings as its last arguments.
                Me._App.NetObjects.DatenLog.AddLog(Me._GUID_Daten, clsDatenLog.eLogTable.tblDaten, "AnzahlMin", _
                                                   clsGlobalFunctions.NullableToString(Me.AnzahlMin), clsGlobalFunctions.NullableToString(Value), "", "")
            End If
            Me._Anzahl_Min = Value
        End Set
    End Property
    ''' <summary>
    ''' Plain Boolean whose log entry uses the True/False text produced by ToString for the old and
    ''' the new value.
    ''' </summary>
    Public Property Allochthonie() As Boolean
        Get
            Return Me._Allochthonie
        End Get
        Set(ByVal Value As Boolean)
            If Me.Allochthonie = Value Then Exit Property
            Me._HasChanges = True
            If Me._App.Optionen.Options.IsLogForDaten Then
                Me._App.NetObjects.DatenLog.AddLog(Me._GUID_Daten, clsDatenLog.eLogTable.tblDaten, "Allochthonie", _
                                                   Me.Allochthonie.ToString, Value.ToString, "", "")
            End If
            Me._Allochthonie = Value
        End Set
    End Property
    ''' <summary>
    ''' The getter and the setter both trim, so surrounding spaces never count as a change:
    ''' assigning "  abc " while "abc" is stored exits without marking the record.
    ''' </summary>
    Public Property Bemerkung() As String
        Get
            Return Me._Bemerkung.Trim
        End Get
        Set(ByVal value As String)
            ' The stored remark is not length-limited here; only the two texts handed to the log
            ' are shortened to 255 characters through clsGlobalFunctions.Substring.
            If Me.Bemerkung.Trim = value.Trim Then Exit Property
            Me._HasChanges = True
            If Me._App.Optionen.Options.IsLogForDaten Then
                Me._App.NetObjects.DatenLog.AddLog(Me._GUID_Daten, clsDatenLog.eLogTable.tblDaten, "Bemerkung", _
                clsGlobalFunctions.Substring(Me.Bemerkung, 255), clsGlobalFunctions.Substring(value, 255), "", "")
            End If
            Me._Bemerkung = value.Trim
        End Set
    End Property
    Public Property Merkmal() As String
        Get
            Return Me._Merkmal.Trim
        End Get
        Set(ByVal value As String)
            ' Input is trimmed and then cut to its first 255 characters before the comparison, so
            ' a 300-character entry is stored as its first 255 trimmed characters.
            If value.Trim.Length > 255 Then value = value.Trim.Substring(0, 255)
            If Me.Merkmal.Trim = value.Trim Then Exit Property
            Me._HasChanges = True
            If Me._App.Optionen.Options.IsLogForDaten Then
                Me._App.NetObjects.DatenLog.AddLog(Me._GUID_Daten, clsDatenLog.eLogTable.tblDaten, "Merkmal", Me.Merkmal, _
                                                   value, "", "")
            End If
            Me._Merkmal = value.Trim
        End Set
    End Property
    Public Property Biotop() As String
        Get
            Return Me._Biotop.Trim
        End Get
        Set(ByVal value As String)
            ' Biotop is only editable when no location GUID is linked or the record is flagged as
            ' Basisort; otherwise any assignment is silently ignored and nothing is marked or
            ' logged.
            If Me._GUID_Ort.Trim <> "" And Not Me.Flag_Basisort Then Exit Property
            ' Same trim-then-cut to 255 characters as Merkmal, applied only after the location
            ' check has let the edit through.
            If value.Trim.Length > 255 Then value = value.Trim.Substring(0, 255)
            If Me.Biotop.Trim = value.Trim Then Exit Property
            Me._HasChanges = True
            If Me._App.Optionen.Options.IsLogForDaten Then
                Me._App.NetObjects.DatenLog.AddLog(Me._GUID_Daten, clsDatenLog.eLogTable.tblDaten, "Biotop", Me.Biotop, _
                                                   value, "", "")
            End If
            Me._Biotop = value.Trim
        End Set
    End Property

    Public ReadOnly Property xWGS84() As Double
        Get
            Return Me._xWGS84
        End Get
    End Property
    Public ReadOnly Property yWGS84() As Double
        Get
            Return Me._yWGS84
        End Get
    End Property
    ''' <summary>
    ''' Computed on demand: when _IsRasterValuesCalc is False, UpdateRasterValues runs before the
    ''' cached _Raster is returned.
    ''' </summary>
    Public ReadOnly Property Raster As String
        Get
            If Not Me._IsRasterValuesCalc Then Me.UpdateRasterValues()
            Return Me._Raster
        End Get
    End Property
    ''' <summary>
    ''' Relies on the same _IsRasterValuesCalc flag and UpdateRasterValues call as Raster, so
    ''' reading either property fills the cache both of them return.
    ''' </summary>
    Public ReadOnly Property LAEARaster As String
        Get
            If Not Me._IsRasterValuesCalc Then Me.UpdateRasterValues()
            Return Me._LAEARaster
        End Get
    End Property

    Public Property ReferenzNr() As String
        Get
            Return Me._ReferenzNr.Trim
        End Get
        Set(ByVal value As String)
            ' Trimmed and limited to 255 characters before comparing against the already-trimmed
            ' getter value.
            If value.Trim.Length > 255 Then value = value.Trim.Substring(0, 255)
            If Me.ReferenzNr = value.Trim Then Exit Property
            Me._HasChanges = True
            If Me._App.Optionen.Options.IsLogForDaten Then
                Me._App.NetObjects.DatenLog.AddLog(Me._GUID_Daten, clsDatenLog.eLogTable.tblDaten, "ReferenzNr", Me.ReferenzNr, _
                                                   value, "", "")
            End If
            Me._ReferenzNr = value.Trim
        End Set
    End Property
    ''' <summary>
    ''' Integer reference, logged as text through CStr for the old and the new value.
    ''' </summary>
    Public Property RefID() As Integer
        Get
            Return Me._RefID
        End Get
        Set(ByVal value As Integer)
            If Me.RefID = value Then Exit Property
            Me._HasChanges = True
            If Me._App.Optionen.Options.IsLogForDaten Then
                Me._App.NetObjects.DatenLog.AddLog(Me._GUID_Daten, clsDatenLog.eLogTable.tblDaten, "RefID", CStr(Me.RefID), _
                                                   CStr(value), "", "")
            End If
            Me._RefID = value
        End Set
    End Property
    ''' <summary>
    ''' The Flag setters only mark the record dirty; unlike the data fields, their changes are not
    ''' written to DatenLog.
    ''' </summary>
    Public Property Flag() As Boolean
        Get
            Return Me._Flag
        End Get
        Set(ByVal Value As Boolean)
            If Me.Flag = Value Then Exit Property
            Me._HasChanges = True
            Me._Flag = Value
        End Set
    End Property
    ''' <summary>
    ''' Setting the trash flag raises two dirty marks: the general _HasChanges and the separate
    ''' _HasChanges_Trash. The flag also decides which table SelectSQL reads the record from.
    ''' </summary>
    Public Property Flag_Trash() As Boolean
        Get
            Return Me._Flag_Trash
        End Get
        Set(ByVal Value As Boolean)
            If Me.Flag_Trash = Value Then Exit Property
            Me._HasChanges = True
            Me._HasChanges_Trash = True
            Me._Flag_Trash = Value
        End Set
    End Property
    ''' <summary>
    ''' Read-only; together with _GUID_Ort it decides whether the Biotop setter accepts changes.
    ''' </summary>
    Public ReadOnly Property Flag_Basisort() As Boolean
        Get
            Return Me._Flag_Basisort
        End Get
    End Property
    Public Property Flag_Export() As Boolean
        Get
            Return Me._Flag_Export
        End Get
        Set(ByVal Value As Boolean)
            If Me.Flag_Export = Value Then Exit Property
            Me._HasChanges = True
            Me._Flag_Export = Value
        End Set
    End Property
    Public Property Flag_Filter() As Boolean
        Get
            Return Me._Flag_Filter
        End Get
        Set(ByVal Value As Boolean)
            If Me.Flag_Filter = Value Then Exit Property
            Me._HasChanges = True
            Me._Flag_Filter = Value
        End Set
    End Property
    ''' <summary>
    ''' The getter always passes the stored GUID through FormatGUID_Std, so callers see the standard
    ''' layout whatever form was assigned.
    ''' </summary>
    Public Property GUID_User() As String
        Get
            Return clsGlobalFunctions.FormatGUID_Std(Me._GUID_User)
        End Get
        Set(ByVal value As String)
            ' An empty-GUID string is normalised to an empty string first, so both forms count as
            ' having no user.
            If clsGlobalFunctions.GUID_Equal(System.Guid.Empty.ToString, value) Then
                value = ""
            End If
            ' Compared with GUID_Equal instead of plain string equality, and stored in standard
            ' format; this setter writes no log entry.
            If Not clsGlobalFunctions.GUID_Equal(value, Me._GUID_User) Then
                Me._GUID_User = clsGlobalFunctions.FormatGUID_Std(value.Trim)
                Me._HasChanges = True
            End If
        End Set
    End Property
    ''' <summary>
    ''' Read-only creator GUID, returned in the same standard format as GUID_User.
    ''' </summary>
    Public ReadOnly Property GUID_Creator() As String
        Get
            Return clsGlobalFunctions.FormatGUID_Std(Me._GUID_Creator)
        End Get
    End Property
    Public ReadOnly Property Date_Create() As DateTime
        Get
            Return Me._Date_Create
        End Get
    End Property
    Public ReadOnly Property Date_Insert() As DateTime
        Get
            ' The backing field is converted with CType before being returned.
            Return CType(Me._Date_Insert, DateTime)
        End Get
    End Property
    Public Property Flag_LastImport() As Boolean
        Get
            Return Me._Flag_LastImport
        End Get
        Set(ByVal Value As Boolean)
            If Me.Flag_LastImport = Value Then Exit Property
            Me._HasChanges = True
            Me._Flag_LastImport = Value
        End Set
    End Property
    ''' <summary>
    ''' Besides the equality check, the setter also consults CanEditFlagService and ignores the
    ''' change when it returns False.
    ''' </summary>
    Public Property Flag_Service() As Boolean
        Get
            Return Me._Flag_Service
        End Get
        Set(ByVal Value As Boolean)
            If Me.Flag_Service = Value Then Exit Property
            ' Checked after the equality test, so assigning the current value returns early
            ' whether or not editing is allowed.
            If Not Me.CanEditFlagService Then Exit Property
            Me._HasChanges = True

            Me._Flag_Service = Value
        End Set
    End Property
    ''' <summary>
    ''' Locks the service flag once the record is both flagged and has an upload date after the year
    ''' 2000.
    ''' </summary>
    Public ReadOnly Property CanEditFlagService As Boolean
        Get
            ' Example: flag True with an upload date in 2015 gives False (locked); flag True with
            ' the default DateTime (year 1) gives True; flag False gives True for any date. The
            ' operator is And, not AndAlso, so both operands are always evaluated.
            If Me._Flag_Service And Me._Date_Service_Upload.Year > 2000 Then Return False Else Return True
        End Get
    End Property
    Public Property Flag_Aggregiert() As Boolean
        Get
            Return Me._Flag_Aggregiert
        End Get
        Set(ByVal Value As Boolean)
            If Me.Flag_Aggregiert = Value Then Exit Property
            Me._HasChanges = True

            Me._Flag_Aggregiert = Value
        End Set
    End Property
    ''' <summary>
    ''' Origin text; no log entry is written for it.
    ''' </summary>
    Public Property sDBHerkunft() As String
        Get
            Return Me._sDBHerkunft.Trim
        End Get
        Set(ByVal Value As String)
            ' Only values longer than 255 characters are trimmed and cut; shorter ones are
            ' compared and stored as given. For example, " X" is stored with its leading space and
            ' the getter returns "X".
            If Value.Trim.Length > 255 Then Value = Value.Trim.Substring(0, 255)
            If clsGlobalFunctions.Is_Equal(Me._sDBHerkunft, Value) Then Exit Property
            Me._HasChanges = True
            Me._sDBHerkunft = Value
        End Set
    End Property
    ''' <summary>
    ''' The getter returns the field untrimmed, unlike most text properties in this class.
    ''' </summary>
    Public Property Quelle() As String
        Get
            Return Me._Quelle
        End Get
        Set(ByVal Value As String)
            ' The selection placeholder text is matched case-insensitively and after trimming, and
            ' is stored as an empty string.
            If Value.Trim.ToLower = "- keine Auswahl -".ToLower Then Value = ""

            'nur 255 Zeichen übergeben
            If Value.Trim.Length > 255 Then Value = Value.Trim.Substring(0, 255)

            If clsGlobalFunctions.Is_Equal(Me._Quelle, Value) Then Exit Property
            Me._HasChanges = True
            ' A second dirty mark, _HasChangesUserRefData, is raised only by this setter in the
            ' code here, in addition to _HasChanges.
            Me._HasChangesUserRefData = True

            If Me._App.Optionen.Options.IsLogForDaten Then
                Me._App.NetObjects.DatenLog.AddLog(Me._GUID_Daten, clsDatenLog.eLogTable.tblDaten, "Quelle", _
                                                   Me.Quelle, Value, "", "")
            End If
            Me._Quelle = Value
        End Set
    End Property
    Public ReadOnly Property Date_Changed() As DateTime
        Get
            Return Me._Date_Changed
        End Get
    End Property
    Public ReadOnly Property Date_Service_Upload() As DateTime
        Get
            Return Me._Date_Service_Upload
        End Get
    End Property
    Public ReadOnly Property Date_Service_Download() As DateTime
        Get
            Return Me._Date_Service_Download
        End Get
    End Property
    ''' <summary>
    ''' LenUnterarm, Len5Finger, LenDaumen and Masse are nullable Double values that follow the same
    ''' compare, mark, log, store sequence as AnzahlMin.
    ''' </summary>
    Public Property LenUnterarm() As Double?
        Get
            Return Me._LenUnterarm
        End Get
        Set(ByVal Value As Double?)
            If clsGlobalFunctions.Is_Equal(Me.LenUnterarm, Value) Then Exit Property
            Me._HasChanges = True
            If Me._App.Optionen.Options.IsLogForDaten Then
                Me._App.NetObjects.DatenLog.AddLog(Me._GUID_Daten, clsDatenLog.eLogTable.tblDaten, "LenUnterarm", _
                clsGlobalFunctions.NullableToString(Me.LenUnterarm), clsGlobalFunctions.NullableToString(Value), "", "")
            End If
            Me._LenUnterarm = Value
        End Set
    End Property
    Public Property Len5Finger() As Double?
        Get
            Return Me._Len5Finger
        End Get
        Set(ByVal Value As Double?)
            If clsGlobalFunctions.Is_Equal(Me.Len5Finger, Value) Then Exit Property
            Me._HasChanges = True
            If Me._App.Optionen.Options.IsLogForDaten Then
                Me._App.NetObjects.DatenLog.AddLog(Me._GUID_Daten, clsDatenLog.eLogTable.tblDaten, "Len5Finger", _
                clsGlobalFunctions.NullableToString(Me.Len5Finger), clsGlobalFunctions.NullableToString(Value), "", "")
            End If
            Me._Len5Finger = Value
        End Set
    End Property
    Public Property LenDaumen() As Double?
        Get
            Return Me._LenDaumen
        End Get
        Set(ByVal Value As Double?)
            If clsGlobalFunctions.Is_Equal(Me.LenDaumen, Value) Then Exit Property
            Me._HasChanges = True
            If Me._App.Optionen.Options.IsLogForDaten Then
                Me._App.NetObjects.DatenLog.AddLog(Me._GUID_Daten, clsDatenLog.eLogTable.tblDaten, "LenDaumen", _
                clsGlobalFunctions.NullableToString(Me.LenDaumen), clsGlobalFunctions.NullableToString(Value), "", "")
            End If
            Me._LenDaumen = Value
        End Set
    End Property
    Public Property Masse() As Double?
        Get
            Return Me._Masse
        End Get
        Set(ByVal Value As Double?)
            If clsGlobalFunctions.Is_Equal(Me.Masse, Value) Then Exit Property
            Me._HasChanges = True
            If Me._App.Optionen.Options.IsLogForDaten Then
                Me._App.NetObjects.DatenLog.AddLog(Me._GUID_Daten, clsDatenLog.eLogTable.tblDaten, "Masse", _
                clsGlobalFunctions.NullableToString(Me.Masse), clsGlobalFunctions.NullableToString(Value), "", "")
            End If
            Me._Masse = Value
        End Set
    End Property
    ''' <summary>
    ''' The juvenile, adult and total counts below are nullable integers that follow the AnzahlMin
    ''' pattern; Nothing is compared and logged as a value of its own through the shared helpers.
    ''' </summary>
    Public Property AnzahlTFJuvenil() As Int32?
        Get
            Return Me._AnzahlTFJuvenil
        End Get
        Set(ByVal Value As Int32?)
            If clsGlobalFunctions.Is_Equal(Me.AnzahlTFJuvenil, Value) Then Exit Property
            Me._HasChanges = True
            If Me._App.Optionen.Options.IsLogForDaten Then
                Me._App.NetObjects.DatenLog.AddLog(Me._GUID_Daten, clsDatenLog.eLogTable.tblDaten, "AnzahlTFJuvenil", _
                clsGlobalFunctions.NullableToString(Me.AnzahlTFJuvenil), clsGlobalFunctions.NullableToString(Value), "", "")
            End If
            Me._AnzahlTFJuvenil = Value
        End Set
    End Property
    Public Property AnzahlTFAdult() As Int32?
        Get
            Return Me._AnzahlTFAdult
        End Get
        Set(ByVal Value As Int32?)
            If clsGlobalFunctions.Is_Equal(Me.AnzahlTFAdult, Value) Then Exit Property
            Me._HasChanges = True
            If Me._App.Optionen.Options.IsLogForDaten Then
                Me._App.NetObjects.DatenLog.AddLog(Me._GUID_Daten, clsDatenLog.eLogTable.tblDaten, "AnzahlTFAdult", _
                clsGlobalFunctions.NullableToString(Me.AnzahlTFAdult), clsGlobalFunctions.NullableToString(Value), "", "")
            End If
            Me._AnzahlTFAdult = Value
        End Set
    End Property
    Public Property AnzahlGeschJuvenil() As Int32?
        Get
            Return Me._AnzahlGeschJuvenil
        End Get
        Set(ByVal Value As Int32?)
            If clsGlobalFunctions.Is_Equal(Me.AnzahlGeschJuvenil, Value) Then Exit Property
            Me._HasChanges = True
            If Me._App.Optionen.Options.IsLogForDaten Then
                Me._App.NetObjects.DatenLog.AddLog(Me._GUID_Daten, clsDatenLog.eLogTable.tblDaten, "AnzahlGeschJuvenil", _
                clsGlobalFunctions.NullableToString(Me.AnzahlGeschJuvenil), clsGlobalFunctions.NullableToString(Value), "", "")
            End If
            Me._AnzahlGeschJuvenil = Value
        End Set
    End Property
    Public Property AnzahlGeschAdult() As Int32?
        Get
            Return Me._AnzahlGeschAdult
        End Get
        Set(ByVal Value As Int32?)
            If clsGlobalFunctions.Is_Equal(Me.AnzahlGeschAdult, Value) Then Exit Property
            Me._HasChanges = True
            If Me._App.Optionen.Options.IsLogForDaten Then
                Me._App.NetObjects.DatenLog.AddLog(Me._GUID_Daten, clsDatenLog.eLogTable.tblDaten, "AnzahlGeschAdult", _
                clsGlobalFunctions.NullableToString(Me.AnzahlGeschAdult), clsGlobalFunctions.NullableToString(Value), "", "")
            End If
            Me._AnzahlGeschAdult = Value
        End Set
    End Property
    Public Property AnzahlGeschGesamt() As Int32?
        Get
            Return Me._AnzahlGeschGesamt
        End Get
        Set(ByVal Value As Int32?)
            If clsGlobalFunctions.Is_Equal(Me.AnzahlGeschGesamt, Value) Then Exit Property
            Me._HasChanges = True
            If Me._App.Optionen.Options.IsLogForDaten Then
                Me._App.NetObjects.DatenLog.AddLog(Me._GUID_Daten, clsDatenLog.eLogTable.tblDaten, "AnzahlGeschGesamt", _
                clsGlobalFunctions.NullableToString(Me.AnzahlGeschGesamt), clsGlobalFunctions.NullableToString(Value), "", "")
            End If
            Me._AnzahlGeschGesamt = Value
        End Set
    End Property
    Public Property AnzahlWFWeibl() As Int32?
        Get
            Return Me._AnzahlWFWeibl
        End Get
        Set(ByVal Value As Int32?)
            If clsGlobalFunctions.Is_Equal(Me.AnzahlWFWeibl, Value) Then Exit Property
            Me._HasChanges = True
            If Me._App.Optionen.Options.IsLogForDaten Then
                Me._App.NetObjects.DatenLog.AddLog(Me._GUID_Daten, clsDatenLog.eLogTable.tblDaten, "AnzahlWFWeibl", _
                clsGlobalFunctions.NullableToString(Me.AnzahlWFWeibl), clsGlobalFunctions.NullableToString(Value), "", "")
            End If
            Me._AnzahlWFWeibl = Value
        End Set
    End Property
    Public Property AnzahlWFMaennl() As Int32?
        Get
            Return Me._AnzahlWFMaennl
        End Get
        Set(ByVal Value As Int32?)
            If clsGlobalFunctions.Is_Equal(Me.AnzahlWFMaennl, Value) Then Exit Property
            Me._HasChanges = True
            If Me._App.Optionen.Options.IsLogForDaten Then
                Me._App.NetObjects.DatenLog.AddLog(Me._GUID_Daten, clsDatenLog.eLogTable.tblDaten, "AnzahlWFMaennl", _
                clsGlobalFunctions.NullableToString(Me.AnzahlWFMaennl), clsGlobalFunctions.NullableToString(Value), "", "")
            End If
            Me._AnzahlWFMaennl = Value
        End Set
    End Property
    Public Property Ringnummer() As String
        Get
            Return Me._Ringnummer
        End Get
        Set(ByVal Value As String)
            ' The 255-character cut happens before trimming here, and the stored value is then
            ' trimmed.
            If Value.Length > 255 Then Value = Value.Substring(0, 255)
            If Me.Ringnummer.Trim = Value.Trim Then Exit Property
            Me._HasChanges = True
            If Me._App.Optionen.Options.IsLogForDaten Then
                Me._App.NetObjects.DatenLog.AddLog(Me._GUID_Daten, clsDatenLog.eLogTable.tblDaten, "Ringnummer", Me.Ringnummer, _
                                                   Value, "", "")
            End If
            Me._Ringnummer = Value.Trim
        End Set
    End Property
    Public Property Ringserie() As String
        Get
            Return Me._Ringserie
        End Get
        Set(ByVal Value As String)
            ' Cut to five characters before trimming: "  ABCDE" becomes "  ABC" and is stored as
            ' "ABC".
            If Value.Length > 5 Then Value = Value.Substring(0, 5)
            If Me.Ringserie.Trim = Value.Trim Then Exit Property
            Me._HasChanges = True
            If Me._App.Optionen.Options.IsLogForDaten Then
                Me._App.NetObjects.DatenLog.AddLog(Me._GUID_Daten, clsDatenLog.eLogTable.tblDaten, "Ringserie", Me.Ringserie, _
                                                   Value, "", "")
            End If
            Me._Ringserie = Value.Trim
        End Set
    End Property
    ''' <summary>
    ''' Anzahl_1 to Anzahl_12 are twelve numbered nullable counts, each with its own log field name
    ''' matching the property name.
    ''' </summary>
    Public Property Anzahl_1() As Int32?
        Get
            Return Me._Anzahl_1
        End Get
        Set(ByVal Value As Int32?)
            If clsGlobalFunctions.Is_Equal(Me.Anzahl_1, Value) Then Exit Property
            Me._HasChanges = True
            If Me._App.Optionen.Options.IsLogForDaten Then
                Me._App.NetObjects.DatenLog.AddLog(Me._GUID_Daten, clsDatenLog.eLogTable.tblDaten, "Anzahl_1", _
                clsGlobalFunctions.NullableToString(Me.Anzahl_1), clsGlobalFunctions.NullableToString(Value), "", "")
            End If
            Me._Anzahl_1 = Value
        End Set
    End Property
    Public Property Anzahl_2() As Int32?
        Get
            Return Me._Anzahl_2
        End Get
        Set(ByVal Value As Int32?)
            If clsGlobalFunctions.Is_Equal(Me.Anzahl_2, Value) Then Exit Property
            Me._HasChanges = True
            If Me._App.Optionen.Options.IsLogForDaten Then
                Me._App.NetObjects.DatenLog.AddLog(Me._GUID_Daten, clsDatenLog.eLogTable.tblDaten, "Anzahl_2", _
                clsGlobalFunctions.NullableToString(Me.Anzahl_2), clsGlobalFunctions.NullableToString(Value), "", "")
            End If
            Me._Anzahl_2 = Value
        End Set
    End Property
    Public Property Anzahl_3() As Int32?
        Get
            Return Me._Anzahl_3
        End Get
        Set(ByVal Value As Int32?)
            If clsGlobalFunctions.Is_Equal(Me.Anzahl_3, Value) Then Exit Property
            Me._HasChanges = True
            If Me._App.Optionen.Options.IsLogForDaten Then
                Me._App.NetObjects.DatenLog.AddLog(Me._GUID_Daten, clsDatenLog.eLogTable.tblDaten, "Anzahl_3", _
                clsGlobalFunctions.NullableToString(Me.Anzahl_3), clsGlobalFunctions.NullableToString(Value), "", "")
            End If
            Me._Anzahl_3 = Value
        End Set
    End Property
    Public Property Anzahl_4() As Int32?
        Get
            Return Me._Anzahl_4
        End Get
        Set(ByVal Value As Int32?)
            If clsGlobalFunctions.Is_Equal(Me.Anzahl_4, Value) Then Exit Property
            Me._HasChanges = True
            If Me._App.Optionen.Options.IsLogForDaten Then
                Me._App.NetObjects.DatenLog.AddLog(Me._GUID_Daten, clsDatenLog.eLogTable.tblDaten, "Anzahl_4", _
                clsGlobalFunctions.NullableToString(Me.Anzahl_4), clsGlobalFunctions.NullableToString(Value), "", "")
            End If
            Me._Anzahl_4 = Value
        End Set
    End Property
    Public Property Anzahl_5() As Int32?
        Get
            Return Me._Anzahl_5
        End Get
        Set(ByVal Value As Int32?)
            If clsGlobalFunctions.Is_Equal(Me.Anzahl_5, Value) Then Exit Property
            Me._HasChanges = True
            If Me._App.Optionen.Options.IsLogForDaten Then
                Me._App.NetObjects.DatenLog.AddLog(Me._GUID_Daten, clsDatenLog.eLogTable.tblDaten, "Anzahl_5", _
                clsGlobalFunctions.NullableToString(Me.Anzahl_5), clsGlobalFunctions.NullableToString(Value), "", "")
            End If
            Me._Anzahl_5 = Value
        End Set
    End Property
    Public Property Anzahl_6() As Int32?
        Get
            Return Me._Anzahl_6
        End Get
        Set(ByVal Value As Int32?)
            If clsGlobalFunctions.Is_Equal(Me.Anzahl_6, Value) Then Exit Property
            Me._HasChanges = True
            If Me._App.Optionen.Options.IsLogForDaten Then
                Me._App.NetObjects.DatenLog.AddLog(Me._GUID_Daten, clsDatenLog.eLogTable.tblDaten, "Anzahl_6", _
                clsGlobalFunctions.NullableToString(Me.Anzahl_6), clsGlobalFunctions.NullableToString(Value), "", "")
            End If
            Me._Anzahl_6 = Value
        End Set
    End Property
    Public Property Anzahl_7() As Int32?
        Get
            Return Me._Anzahl_7
        End Get
        Set(ByVal Value As Int32?)
            If clsGlobalFunctions.Is_Equal(Me.Anzahl_7, Value) Then Exit Property
            Me._HasChanges = True
            If Me._App.Optionen.Options.IsLogForDaten Then
                Me._App.NetObjects.DatenLog.AddLog(Me._GUID_Daten, clsDatenLog.eLogTable.tblDaten, "Anzahl_7", _
                clsGlobalFunctions.NullableToString(Me.Anzahl_7), clsGlobalFunctions.NullableToString(Value), "", "")
            End If
            Me._Anzahl_7 = Value
        End Set
    End Property
    Public Property Anzahl_8() As Int32?
        Get
            Return Me._Anzahl_8
        End Get
        Set(ByVal Value As Int32?)
            If clsGlobalFunctions.Is_Equal(Me.Anzahl_8, Value) Then Exit Property
            Me._HasChanges = True
            If Me._App.Optionen.Options.IsLogForDaten Then
                Me._App.NetObjects.DatenLog.AddLog(Me._GUID_Daten, clsDatenLog.eLogTable.tblDaten, "Anzahl_8", _
                clsGlobalFunctions.NullableToString(Me.Anzahl_8), clsGlobalFunctions.NullableToString(Value), "", "")
            End If
            Me._Anzahl_8 = Value
        End Set
    End Property
    Public Property Anzahl_9() As Int32?
        Get
            Return Me._Anzahl_9
        End Get
        Set(ByVal Value As Int32?)
            If clsGlobalFunctions.Is_Equal(Me.Anzahl_9, Value) Then Exit Property
            Me._HasChanges = True
            If Me._App.Optionen.Options.IsLogForDaten Then
                Me._App.NetObjects.DatenLog.AddLog(Me._GUID_Daten, clsDatenLog.eLogTable.tblDaten, "Anzahl_9", _
                clsGlobalFunctions.NullableToString(Me.Anzahl_9), clsGlobalFunctions.NullableToString(Value), "", "")
            End If
            Me._Anzahl_9 = Value
        End Set
    End Property
    Public Property Anzahl_10() As Int32?
        Get
            Return Me._Anzahl_10
        End Get
        Set(ByVal Value As Int32?)
            If clsGlobalFunctions.Is_Equal(Me.Anzahl_10, Value) Then Exit Property
            Me._HasChanges = True
            If Me._App.Optionen.Options.IsLogForDaten Then
                Me._App.NetObjects.DatenLog.AddLog(Me._GUID_Daten, clsDatenLog.eLogTable.tblDaten, "Anzahl_10", _
                clsGlobalFunctions.NullableToString(Me.Anzahl_10), clsGlobalFunctions.NullableToString(Value), "", "")
            End If
            Me._Anzahl_10 = Value
        End Set
    End Property
    Public Property Anzahl_11() As Int32?
        Get
            Return Me._Anzahl_11
        End Get
        Set(ByVal Value As Int32?)
            ' Compares against the backing field directly, which gives the same result as the
            ' getter because it returns the field unchanged.
            If clsGlobalFunctions.Is_Equal(Me._Anzahl_11, Value) Then Exit Property
            Me._HasChanges = True
            If Me._App.Optionen.Options.IsLogForDaten Then
                Me._App.NetObjects.DatenLog.AddLog(Me._GUID_Daten, clsDatenLog.eLogTable.tblDaten, "Anzahl_11", _
                clsGlobalFunctions.NullableToString(Me.Anzahl_11), clsGlobalFunctions.NullableToString(Value), "", "")
            End If
            Me._Anzahl_11 = Value
        End Set
    End Property
    Public Property Anzahl_12() As Int32?
        Get
            Return Me._Anzahl_12
        End Get
        Set(ByVal Value As Int32?)
            If clsGlobalFunctions.Is_Equal(Me.Anzahl_12, Value) Then Exit Property
            Me._HasChanges = True
            If Me._App.Optionen.Options.IsLogForDaten Then
                Me._App.NetObjects.DatenLog.AddLog(Me._GUID_Daten, clsDatenLog.eLogTable.tblDaten, "Anzahl_12", _
                clsGlobalFunctions.NullableToString(Me.Anzahl_12), clsGlobalFunctions.NullableToString(Value), "", "")
            End If
            Me._Anzahl_12 = Value
        End Set
    End Property
    ''' <summary>
    ''' Total mass as a nullable Double, handled exactly like Masse.
    ''' </summary>
    Public Property Masse_kg_gesamt() As Double?
        Get
            Return Me._Masse_kg_gesamt
        End Get
        Set(ByVal Value As Double?)
            If clsGlobalFunctions.Is_Equal(Me.Masse_kg_gesamt, Value) Then Exit Property
            Me._HasChanges = True
            If Me._App.Optionen.Options.IsLogForDaten Then
                Me._App.NetObjects.DatenLog.AddLog(Me._GUID_Daten, clsDatenLog.eLogTable.tblDaten, "Masse_kg_gesamt", _
                clsGlobalFunctions.NullableToString(Me.Masse_kg_gesamt), clsGlobalFunctions.NullableToString(Value), "", "")
            End If
            Me._Masse_kg_gesamt = Value
        End Set
    End Property

    ''' <summary>
    ''' Builds the query for this one record: the cached column list for tblDaten plus three
    ''' tblDatenZusatz columns, joined on GUID_Daten and filtered to _GUID_Daten.
    ''' </summary>
    Private ReadOnly Property SelectSQL As String
        Get
            ' The cached column list depends on the database system, so a change of DBMS clears it
            ' and forces a rebuild below.
            If Me._App.Database.DBMS <> Me._TableSQLDBMS Then Me._TableSQL = ""
            If Me._TableSQL.Trim = "" Then
                ' The column list comes from the tblDaten table definition with the current schema
                ' and DBMS, and ReplaceAsStatements then adjusts its AS aliases for the OLE DB
                ' connection.
                Dim swTable As New clsTable(clsTables.eTables.tblDaten)
                Me._TableSQL = "SELECT " & swTable.FieldsSQL(Me._App.Database.Schema, False, False, Me._App.Database.DBMS)
                clsGlobalFunctions.ReplaceAsStatements(Me._TableSQL, Me._App.Database.OLEDBConnection)
                ' Remembering the DBMS the cache was built for lets the next call reuse the cache
                ' without rebuilding it.
                Me._TableSQLDBMS = Me._App.Database.DBMS
            End If
            ' Trashed records are read from tblTrash, so the cached column list is re-pointed at
            ' that table for this call only; the cache itself keeps the tblDaten form.
            If Me.Flag_Trash Then
                ' Only references written as "tblDaten." change, for example "tblDaten.Art"
                ' becomes "tblTrash.Art"; "tblDatenZusatz." does not match because the next
                ' character is not a dot.
                Dim TableSQL As String = Me._TableSQL.Replace("tblDaten.", "tblTrash.")
                ' The schema text is concatenated directly in front of every table name with no
                ' separator added in between.
                If Me._App.Database.Schema.Trim <> "" Then
                    ' A LEFT OUTER JOIN keeps the main row even when tblDatenZusatz has no
                    ' matching entry; the three added columns are then NULL. The GUID literal is
                    ' produced by FormatGUID for the active OLE DB connection.
                    Return TableSQL & "," & Me._App.Database.Schema.Trim & "tblDatenZusatz.GUID_Daten_Copy AS GUID_Daten_Copy," & _
                           Me._App.Database.Schema.Trim & "tblDatenZusatz.GUID_Daten_Original AS GUID_Daten_Original," & _
                           Me._App.Database.Schema.Trim & "tblDatenZusatz.WeitereBeobachter AS WeitereBeobachter FROM " & _
                           Me._App.Database.Schema.Trim & "tblTrash LEFT OUTER JOIN " & Me._App.Database.Schema.Trim & _
                           "tblDatenZusatz ON " & Me._App.Database.Schema.Trim & "tblTrash.GUID_Daten=" & _
                           Me._App.Database.Schema.Trim & "tblDatenZusatz.GUID_Daten WHERE " & Me._App.Database.Schema.Trim & _
                           "tblTrash.GUID_Daten=" & clsGlobalFunctions.FormatGUID(Me._GUID_Daten, Me._App.Database.OLEDBConnection, _
                                                                                  ",", True)
                Else
                    Return TableSQL & ",tblDatenZusatz.GUID_Daten_Copy AS GUID_Daten_Copy,tblDatenZusatz.GUID_Daten_Original AS GUID_Daten_Original," & _
                           "tblDatenZusatz.WeitereBeobachter AS WeitereBeobachter FROM tblTrash LEFT OUTER JOIN tblDatenZusatz ON tblTrash.GUID_Daten=tblDatenZusatz.GUID_Daten WHERE tblTrash.GUID_Daten=" & _
                           clsGlobalFunctions.FormatGUID(Me._GUID_Daten, Me._App.Database.OLEDBConnection, ",", True)
                End If
            Else
                ' The same statement for live records, reading from tblDaten with the schema
                ' prefix.
                If Me._App.Database.Schema.Trim <> "" Then
                    Return Me._TableSQL & "," & Me._App.Database.Schema.Trim & "tblDatenZusatz.GUID_Daten_Copy AS GUID_Daten_Copy," & _
                           Me._App.Database.Schema.Trim & "tblDatenZusatz.GUID_Daten_Original AS GUID_Daten_Original," & _
                           Me._App.Database.Schema.Trim & "tblDatenZusatz.WeitereBeobachter AS WeitereBeobachter FROM " & _
                           Me._App.Database.Schema.Trim & "tblDaten LEFT OUTER JOIN " & Me._App.Database.Schema.Trim & _
                           "tblDatenZusatz ON " & Me._App.Database.Schema.Trim & "tblDaten.GUID_Daten=" & _
                           Me._App.Database.Schema.Trim & "tblDatenZusatz.GUID_Daten WHERE " & Me._App.Database.Schema.Trim & _
                           "tblDaten.GUID_Daten=" & clsGlobalFunctions.FormatGUID(Me._GUID_Daten, Me._App.Database.OLEDBConnection, _
                                                                                  ",", True)
                Else
                    ' Without a schema, table names are written unqualified.
                    Return Me._TableSQL & ",tblDatenZusatz.GUID_Daten_Copy AS GUID_Daten_Copy,tblDatenZusatz.GUID_Daten_Original AS GUID_Daten_Original," & _
                           "tblDatenZusatz.WeitereBeobachter AS WeitereBeobachter FROM tblDaten LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten=tblDatenZusatz.GUID_Daten WHERE tblDaten.GUID_Daten=" & _
                           clsGlobalFunctions.FormatGUID(Me._GUID_Daten, Me._App.Database.OLEDBConnection, ",", True)
                End If
            End If
        End Get
    End Property

End Class
