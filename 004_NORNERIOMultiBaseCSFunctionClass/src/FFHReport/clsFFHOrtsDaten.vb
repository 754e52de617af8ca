' Gathers one site's data for an FFH report. The constructor runs ReadFromDatabase, and so does
' setting Application, GUID_Ort or Jahr. It reads the site through BaseClasses.clsOrt, hands its
' WGS84 point to ProjectPoint with the codes 4326 and _EPSG, and fills the scalar fields. Species,
' visits and details are built from the current fields on first access and cached until the next
' reload drops them. Child sites come from repeated tblGeometrie queries over a growing GUID list,
' and each ChildOrt access builds a new instance that copies this object's settings.
Imports NORNERIO.Standard.Components

Namespace FFHReport

    Friend Class clsFFHOrtsDaten

        ''' <summary>
        ''' ReadFromDatabase copies these only when the clsOrt value is numeric; otherwise they keep
        ''' their earlier value, which is 0 on a new object.
        ''' </summary>
        Private _MTB As Integer
        Private _MTBQ As Integer

        ''' <summary>
        ''' Text fields start as a single space, the same value the getters return in place of an
        ''' empty string.
        ''' </summary>
        Private _Ortstyp As String = " "
        Private _Hoehe As String = " "
        Private _Region As String = " "
        Private _Ortsbezeichnung As String = " "
        Private _KastenNummer As String = " "

        Private _Rechtswert As Double
        Private _Hochwert As Double

        Private _Biotoptyp As String = " "
        Private _EPSGName As String = " "
        ''' <summary>
        ''' _Gewaesser starts as Nothing, but its getter still returns a single space, because VB's
        ''' = treats Nothing as equal to an empty string.
        ''' </summary>
        Private _Gewaesser As String

        Private _GUID_Ort As String = " "
        Private _Jahr As Integer

        ''' <summary>
        ''' Only stored here; it is passed unchanged to clsFFHArten and to every child site.
        ''' </summary>
        Private _SummaryIDs As clsFFHSummaryIDs
        Private _OrtsDetails As clsFFHOrtsDetails = Nothing
        Private _Arten As clsFFHArten = Nothing
        Private _Begehungen As clsFFHBegehungen = Nothing

        ''' <summary>
        ''' These filter strings go to the species and visit lists and to child sites. Setting them
        ''' later does not rebuild a list already cached, since only ReadFromDatabase clears the
        ''' caches.
        ''' </summary>
        Private _NeverVisibleArtIDs As String = ""
        ''' <summary>
        ''' Besides being passed on, this decides whether SetChilds descends at all. When it is
        ''' False, the child list ends up empty and ChildOrte is 0.
        ''' </summary>
        Private _IsSearchInSubAreas As Boolean = True
        Private _EPSG As Integer
        Private _AllwaysVisibleArtIDs As String

        Private _OnlyVisibleArtIDs As String

        Private _Nummer_Name As String = " "
        Private _Nummer_Wert As String = " "
        Private _Lagebeschreibung As String = " "
        Private _Projektleitung As String = " "
        Private _FFHName As String = " "

        Private _MapHeadline As String = " "

        Private _RegionName As String = " "
        Private _IDArt_SDB As String = " "
        Private _IDArt_Altnachweis As String = " "

        Private _IsForPeriod As Boolean = False

#Region "Child Orte"
        ''' <summary>
        ''' Nothing means not yet computed. ClearObjects resets it on every reload and SetChilds
        ''' resets it after a failure, so the next access queries again.
        ''' </summary>
        Private _GUID_Ort_Childs As List(Of String) = Nothing
        Public ReadOnly Property ChildOrte() As Integer
            Get
                If _GUID_Ort_Childs Is Nothing Then
                    SetChilds()
                End If
                Return _GUID_Ort_Childs.Count
            End Get
        End Property

        ''' <summary>
        ''' Returns Nothing for an index outside 0..ChildOrte-1 or a blank GUID. Every call builds a
        ''' fresh object and so reruns that child's database read, so loops should keep the result.
        ''' </summary>
        Default Public ReadOnly Property ChildOrt(ByVal Index As Integer) As clsFFHOrtsDaten
            Get
                If Index < 0 Then
                    Return Nothing
                End If

                If _GUID_Ort_Childs Is Nothing Then
                    SetChilds()
                End If

                If Index >= ChildOrte Then
                    Return Nothing
                End If

                Dim GUID_ChildOrt As String = _GUID_Ort_Childs(Index)

                If Not GUID_ChildOrt.Trim = "" Then
                    Dim objChild As clsFFHOrtsDaten

                    ' The child copies year, filters, EPSG code and report texts; only the GUID
                    ' differs. Because IsSearchInSubAreas is copied too, the child's own ChildOrte
                    ' lists its descendants.
                    objChild = New clsFFHOrtsDaten(_App, _SummaryIDs, GUID_ChildOrt, _Jahr, _NeverVisibleArtIDs, _
                                                   _IsSearchInSubAreas, _EPSG, _AllwaysVisibleArtIDs, _Nummer_Name, _
                                                   _Nummer_Wert, _Lagebeschreibung, _Projektleitung, _FFHName, _
                                                   _MapHeadline, _
                                                   _RegionName, _IDArt_SDB, _IDArt_Altnachweis, _OnlyVisibleArtIDs, _
                                                   _IsForPeriod)


                    Return objChild
                End If

                Return Nothing
            End Get
        End Property
#End Region


        ''' <summary>
        ''' The constructor replaces this instance with its argument before any database access, so
        ''' ReadFromDatabase never uses the object created here.
        ''' </summary>
        Private _App As New BaseClasses.clsApplication

        ''' <summary>
        ''' All arguments are stored before ReadFromDatabase runs, because the read needs _App,
        ''' _GUID_Ort, _Jahr and _EPSG.
        ''' </summary>
        Public Sub New(ByVal Application As BaseClasses.clsApplication, ByVal SummaryIDs As clsFFHSummaryIDs, ByVal GUID_Ort As String, ByVal Jahr As Integer, _
                       ByVal NeverVisibleArtIDs As String, ByVal IsSearchInSubAreas As Boolean, ByVal EPSG As Integer, _
                       ByVal AllwaysVisibleArtIDs As String, ByVal Nummer_Name As String, _
                       ByVal Nummer_Wert As String, ByVal Lagebeschreibung As String, ByVal Projektleitung As String, _
                       ByVal FFHName As String, ByVal MapHeadline As String, _
                       ByVal RegionName As String, ByVal IDArt_SDB As String, ByVal IDArt_Altnachweis As String, ByVal OnlyVisibleArtIDs As String, ByVal IsForPeriod As Boolean)


            _App = Application
            _SummaryIDs = SummaryIDs
            _GUID_Ort = GUID_Ort
            _Jahr = Jahr
            _NeverVisibleArtIDs = NeverVisibleArtIDs
            _IsSearchInSubAreas = IsSearchInSubAreas
            _EPSG = EPSG
            _AllwaysVisibleArtIDs = AllwaysVisibleArtIDs
            _Nummer_Name = Nummer_Name
            _Nummer_Wert = Nummer_Wert
            _Lagebeschreibung = Lagebeschreibung
            _Projektleitung = Projektleitung
            _FFHName = FFHName
            _MapHeadline = MapHeadline
            _RegionName = RegionName
            _IDArt_SDB = IDArt_SDB
            _IDArt_Altnachweis = IDArt_Altnachweis
            _OnlyVisibleArtIDs = OnlyVisibleArtIDs
            _IsForPeriod = IsForPeriod

            ReadFromDatabase()
        End Sub

        Public Property Application() As BaseClasses.clsApplication
            Get
                Return _App
            End Get
            Set(ByVal Value As BaseClasses.clsApplication)
                ' Setting Application, GUID_Ort or Jahr reloads the site and drops the cached
                ' lists and child GUIDs.
                _App = Value
                ReadFromDatabase()
            End Set
        End Property

        Public Property IsForPeriod As Boolean
            Get
                Return _IsForPeriod
            End Get
            Set(value As Boolean)
                ' Unlike Jahr, this setter neither reloads nor clears caches. Only Begehungen and
                ' child sites created afterwards see the new value.
                _IsForPeriod = value
            End Set
        End Property

        Public Property IDArt_SDB() As String
            Get
                ' Text getters store a single space in place of "" or Nothing before returning it.
                ' Setters trim, so setting "   " stores "" and the next read gives " ".
                If _IDArt_SDB = "" Then
                    _IDArt_SDB = " "
                End If
                Return _IDArt_SDB
            End Get
            Set(ByVal Value As String)
                _IDArt_SDB = Value.Trim()
            End Set
        End Property

        Public Property IDArt_Altnachweis() As String
            Get
                If _IDArt_Altnachweis = "" Then
                    _IDArt_Altnachweis = " "
                End If
                Return _IDArt_Altnachweis
            End Get
            Set(ByVal Value As String)
                _IDArt_Altnachweis = Value.Trim()
            End Set
        End Property

        Public Property RegionName() As String
            Get
                If _RegionName = "" Then
                    _RegionName = " "
                End If
                Return _RegionName
            End Get
            Set(ByVal Value As String)
                _RegionName = Value.Trim()
            End Set
        End Property

        Public Property MapHeadline() As String
            Get
                If _MapHeadline = "" Then
                    _MapHeadline = " "
                End If
                Return _MapHeadline
            End Get
            Set(ByVal Value As String)
                _MapHeadline = Value.Trim()
            End Set
        End Property

        Public Property FFHName() As String
            Get
                If _FFHName = "" Then
                    _FFHName = " "
                End If
                Return _FFHName
            End Get
            Set(ByVal Value As String)
                _FFHName = Value.Trim()
            End Set
        End Property

        Public Property Projektleitung() As String
            Get
                If _Projektleitung = "" Then
                    _Projektleitung = " "
                End If
                Return _Projektleitung
            End Get
            Set(ByVal Value As String)
                _Projektleitung = Value.Trim()
            End Set
        End Property

        Public Property Lagebeschreibung() As String
            Get
                If _Lagebeschreibung = "" Then
                    _Lagebeschreibung = " "
                End If
                Return _Lagebeschreibung
            End Get
            Set(ByVal Value As String)
                _Lagebeschreibung = Value.Trim()
            End Set
        End Property

        Public Property Nummer_Bezeichnung() As String
            Get
                If _Nummer_Name = "" Then
                    _Nummer_Name = " "
                End If
                Return _Nummer_Name
            End Get
            Set(ByVal Value As String)
                _Nummer_Name = Value.Trim()
            End Set
        End Property

        Public Property Nummer_Wert() As String
            Get
                If _Nummer_Wert = "" Then
                    _Nummer_Wert = " "
                End If
                Return _Nummer_Wert
            End Get
            Set(ByVal Value As String)
                _Nummer_Wert = Value.Trim()
            End Set
        End Property

        Public Property EPSGName() As String
            Get
                If _EPSGName = "" Then
                    _EPSGName = " "
                End If
                Return _EPSGName
            End Get
            Set(ByVal Value As String)
                _EPSGName = Value.Trim()
            End Set
        End Property

        Public Property OnlyVisibleArtIDs As String
            Get
                ' The visibility lists are returned exactly as stored, possibly Nothing; the
                ' single-space substitution does not apply to them.
                Return _OnlyVisibleArtIDs
            End Get
            Set(value As String)
                _OnlyVisibleArtIDs = value.Trim()
            End Set
        End Property


        Public Property AllwaysVisibleArtIDs As String
            Get
                Return _AllwaysVisibleArtIDs
            End Get
            Set(value As String)
                _AllwaysVisibleArtIDs = value.Trim()
            End Set
        End Property


        Public Property EPSG As Integer
            Get
                Return _EPSG
            End Get
            Set(value As Integer)
                ' Setting EPSG does not reload. Rechtswert, Hochwert and EPSGName keep the system
                ' of the last load until GUID_Ort, Jahr or Application is set.
                _EPSG = value
            End Set
        End Property


        Public Property NeverVisibleArtIDs() As String
            Get
                Return _NeverVisibleArtIDs
            End Get
            Set(ByVal Value As String)
                _NeverVisibleArtIDs = Value.Trim()
            End Set
        End Property

        Public Property IsSearchInSubAreas() As Boolean
            Get
                Return _IsSearchInSubAreas
            End Get
            Set(ByVal Value As Boolean)
                _IsSearchInSubAreas = Value
            End Set
        End Property
        Public Property SummaryIDs() As clsFFHSummaryIDs
            Get
                Return _SummaryIDs
            End Get
            Set(ByVal Value As clsFFHSummaryIDs)
                _SummaryIDs = Value
            End Set
        End Property

        Public ReadOnly Property Begehungen() As clsFFHBegehungen
            Get
                ' Created once from the current fields and then cached; ClearObjects discards it
                ' on reload.
                If _Begehungen Is Nothing Then
                    _Begehungen = New clsFFHBegehungen(_App, _GUID_Ort, _Jahr, _NeverVisibleArtIDs, _IsSearchInSubAreas, _IsForPeriod)
                End If
                Return _Begehungen
            End Get
        End Property

        Public ReadOnly Property Arten() As clsFFHArten
            Get
                If _Arten Is Nothing Then
                    _Arten = New clsFFHArten(_App, _SummaryIDs, _GUID_Ort, _Jahr, _NeverVisibleArtIDs, _
                                             _IsSearchInSubAreas, _AllwaysVisibleArtIDs, _
                                             _IDArt_SDB, _IDArt_Altnachweis, _OnlyVisibleArtIDs)
                End If
                Return _Arten
            End Get
        End Property

        Public ReadOnly Property OrtsDetails() As clsFFHOrtsDetails
            Get
                If _OrtsDetails Is Nothing Then
                    _OrtsDetails = New clsFFHOrtsDetails(_App, _GUID_Ort)
                End If
                Return _OrtsDetails
            End Get
        End Property

        Public Property GUID_Ort() As String
            Get
                Return _GUID_Ort
            End Get
            Set(ByVal Value As String)
                _GUID_Ort = Value
                ReadFromDatabase()
            End Set
        End Property

        Public Property Jahr() As Integer
            Get
                Return _Jahr
            End Get
            Set(ByVal Value As Integer)
                _Jahr = Value
                ReadFromDatabase()
            End Set
        End Property

        Public Property Gewaesser() As String
            Get
                If _Gewaesser = "" Then
                    _Gewaesser = " "
                End If
                Return _Gewaesser
            End Get
            Set(ByVal Value As String)
                _Gewaesser = Value.Trim()
            End Set
        End Property

        Public Property Biotop() As String
            Get
                If _Biotoptyp = "" Then
                    _Biotoptyp = " "
                End If
                Return _Biotoptyp
            End Get
            Set(ByVal Value As String)
                _Biotoptyp = Value.Trim()
            End Set
        End Property

        Public Property Ortstyp() As String
            Get
                ' ReadFromDatabase fills this with all mapped site types joined by ", ". With no
                ' mappings it is "", which this getter turns into " ".
                If _Ortstyp = "" Then
                    _Ortstyp = " "
                End If
                Return _Ortstyp
            End Get
            Set(ByVal Value As String)
                _Ortstyp = Value.Trim()
            End Set
        End Property

        Public Property Ortsbezeichnung() As String
            Get
                If _Ortsbezeichnung = "" Then
                    _Ortsbezeichnung = " "
                End If
                Return _Ortsbezeichnung
            End Get
            Set(ByVal Value As String)
                _Ortsbezeichnung = Value.Trim()
            End Set
        End Property

        Public Property KastenNummer() As String
            Get
                If _KastenNummer = "" Then
                    _KastenNummer = " "
                End If
                Return _KastenNummer
            End Get
            Set(ByVal Value As String)
                _KastenNummer = Value.Trim()
            End Set
        End Property

        Public Property Hoehe() As String
            Get
                If _Hoehe = "" Then
                    _Hoehe = " "
                End If
                Return _Hoehe
            End Get
            Set(ByVal Value As String)
                _Hoehe = Value.Trim()
            End Set
        End Property

        Public Property Region() As String
            Get
                If _Region = "" Then
                    _Region = " "
                End If
                Return _Region
            End Get
            Set(ByVal Value As String)
                _Region = Value.Trim()
            End Set
        End Property

        Public Property MTB() As Integer
            Get
                ' Numeric properties have no substitution; 0 stands for a value that was not
                ' loaded.
                Return _MTB
            End Get
            Set(ByVal Value As Integer)
                _MTB = Value
            End Set
        End Property

        Public Property MTBQ() As Integer
            Get
                Return _MTBQ
            End Get
            Set(ByVal Value As Integer)
                _MTBQ = Value
            End Set
        End Property

        Public Property Rechtswert() As Double
            Get
                Return _Rechtswert
            End Get
            Set(ByVal Value As Double)
                _Rechtswert = Value
            End Set
        End Property

        Public Property Hochwert() As Double
            Get
                Return _Hochwert
            End Get
            Set(ByVal Value As Double)
                _Hochwert = Value
            End Set
        End Property

        Private Sub ReadFromDatabase()
            Dim ProjectionWGS As New Standard.GIS.clsProjection
            Dim objOrt As BaseClasses.clsOrt
            Dim cs As Standard.GIS.clsCoordinateSystem
            Dim i As Integer

            Try

                ' Clearing comes first so that cached objects never outlive a change of GUID or
                ' year, even when a check below exits early. Those early exits leave the scalar
                ' fields as they were.
                ClearObjects()

                If _App.Database.OLEDBConnection Is Nothing Then
                    Exit Sub
                End If

                If _GUID_Ort.Trim = "" Then
                    Exit Sub
                End If

                ' An Integer compared with Nothing is compared with 0, so year 0 stops the load.
                If _Jahr = Nothing Then
                    Exit Sub
                End If

                If _App.System.Bundesland = Standard.BaseClasses.Enums.eBundeslaender.Uninitialized Then
                    Exit Sub
                End If

                objOrt = New BaseClasses.clsOrt(_App, _GUID_Ort, False)

                ' A non-numeric MTB or MTBQ leaves the field unchanged.
                If IsNumeric(objOrt.MTB) Then
                    _MTB = objOrt.MTB
                End If

                If IsNumeric(objOrt.MTBQ) Then
                    _MTBQ = objOrt.MTBQ
                End If

                _Ortsbezeichnung = objOrt.Ortsbezeichnung

                ' For a Double, Nothing is 0, so the point is treated as missing only when both
                ' values are 0. For example, x = 0 and y = 51.2 pass, and both are sent to
                ' ProjectPoint.
                If objOrt.xWGS84 <> Nothing Or _
                   objOrt.yWGS84 <> Nothing Then
                    _Rechtswert = objOrt.xWGS84
                    _Hochwert = objOrt.yWGS84
                    ProjectionWGS.ProjectPoint(_Rechtswert, _Hochwert, 4326, _EPSG)
                Else
                    ' Assigning Nothing to a Double stores 0.
                    _Rechtswert = Nothing
                    _Hochwert = Nothing
                End If


                ' The name is looked up for _EPSG whether or not the site had a point.
                cs = New Standard.GIS.clsCoordinateSystem(_EPSG)
                _EPSGName = cs.Name


                _Biotoptyp = objOrt.Biotop
                _Gewaesser = objOrt.Gewaesser

                ' The height is copied as text only when it is numeric; otherwise the earlier
                ' value, initially a single space, remains.
                If IsNumeric(objOrt.Hoehe) Then
                    _Hoehe = objOrt.Hoehe.ToString
                End If

                _KastenNummer = objOrt.KastenNummer.ToString

                _Region = objOrt.Region
                ' Reset to empty so that the loop can tell the first type from later ones.
                _Ortstyp = ""

                ' Types are trimmed and joined with ", ". With the mappings "Wald" and "Hecke",
                ' the first pass gives "Wald" and the second gives "Wald, Hecke".
                For i = 0 To (objOrt.Mapping_Ortstypen_Count - 1)
                    If _Ortstyp = "" Then
                        _Ortstyp = objOrt.Mapping_Ortstypen_Item_Ortstyp(i).Trim()
                    Else
                        _Ortstyp = _Ortstyp & ", " & objOrt.Mapping_Ortstypen_Item_Ortstyp(i).Trim()
                    End If
                Next

            Catch ex As Exception
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' Each dropped object is rebuilt from the current fields on its next access.
        ''' </summary>
        Private Sub ClearObjects()
            _Arten = Nothing
            _OrtsDetails = Nothing
            _Begehungen = Nothing
            _GUID_Ort_Childs = Nothing
        End Sub

        ''' <summary>
        ''' Fills _GUID_Ort_Childs with the GUIDs below this site, without the site itself. Returns
        ''' True; an error stops the search, clears the list and is passed on to the caller.
        ''' </summary>
        Private Function SetChilds() As Boolean
            Dim GUIDs() As String
            Dim found As Boolean
            Dim GUIDs2 As String
            Dim GUID As String

            _GUID_Ort_Childs = New List(Of String)
            Try
                ' The site's own formatted GUID seeds the comma-separated list that AddChilds
                ' extends and places in its SQL IN clause.
                GUIDs2 = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True)
                If _IsSearchInSubAreas = True Then
                    ' Each round queries the children of every GUID collected so far, so each
                    ' round adds one more generation. Example: for site P with children C1 and C2
                    ' and grandchild G under C1, round 1 adds C1 and C2, round 2 adds G, and round
                    ' 3 finds nothing new and ends the loop.
                    Do
                        found = AddChilds(GUIDs2)
                    Loop While found = True
                End If
                GUIDs = GUIDs2.Split(","c)

                ' GUIDs2 is reused here to hold only the site's own formatted GUID, for the
                ' comparison below.
                GUIDs2 = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True)
                For Each GUID In GUIDs
                    ' The entry equal to the site itself is left out. The comparison uses trimmed
                    ' text, but entries are added untrimmed.
                    If Not GUID.Trim() = GUIDs2 Then
                        _GUID_Ort_Childs.Add(GUID)
                    End If
                Next

                Return True
            Catch ex As Exception
                ' Resetting to Nothing makes the next ChildOrte or ChildOrt call retry instead of
                ' using a partial list.
                _GUID_Ort_Childs = Nothing
                Throw
            End Try
        End Function

        ''' <summary>
        ''' Appends to the ByRef list every child GUID not yet in it. Returns True only if something
        ''' was appended. A failed query is passed on to the caller.
        ''' </summary>
        Private Function AddChilds(ByRef GUIDs As String) As Boolean
            Dim ds As Data.DataSet
            Dim sql As String
            Dim i As Integer

            Try
                ' The list goes into the IN clause as it stands, so each entry must be in the form
                ' FormatGUID returns for this connection. Children already known are returned
                ' again in each round and filtered out below.
                sql = "SELECT GUID_Ort FROM tblGeometrie WHERE GUID_Parent IN (" & GUIDs & ")"
                ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sql, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)

                AddChilds = False
                If ds.Tables(0).Rows.Count > 0 Then
                    For i = 0 To ds.Tables(0).Rows.Count - 1
                        ' Contains searches the whole comma-joined string, not single entries. A
                        ' GUID returned twice in one result is appended once, because the first
                        ' append makes this check fail for the second.
                        If GUIDs.Contains(NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.FormatGUID(ds.Tables(0).Rows(i)("GUID_Ort").ToString(), _App.Database.OLEDBConnection, ",", True)) = False Then
                            GUIDs = GUIDs & "," & NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.FormatGUID(ds.Tables(0).Rows(i)("GUID_Ort").ToString(), _App.Database.OLEDBConnection, ",", True)
                            AddChilds = True
                        End If
                    Next
                    Return AddChilds
                Else
                    ' No rows means no collected GUID has children, which ends the loop in
                    ' SetChilds.
                    Return False
                End If
            Catch ex As Exception
                ' Query errors reach SetChilds, which clears the child list and passes the error
                ' on.
                Throw
            End Try
        End Function

    End Class


End Namespace
