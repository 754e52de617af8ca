' Loads a chosen import file into the wizard and prepares value-mapping lists for it. For Access,
' Excel, ODS and GeoPackage files, it fills cboDataTable with table, sheet or layer names, selects
' the first one, and then runs SetDataTable and RefreshFields. A point shapefile has no choice, so
' its attribute data and features go straight into _Import_DataTable and _Import_Features. Access,
' GeoPackage and shapefile sources on a network drive are first copied to a temp location, read
' from the copy, and the copy is deleted afterwards. The methods below that build per-target-field
' distinct value lists, cached in _DistinctValues with their source-column signature in
' _DistinctValuesFields, and count and report rows that have no species value.
#Region "Imports"
#End Region

Namespace DevEx
Partial Public Class frmAssiImportFileBeobachtungen
  Inherits NORNERIO.Standard.Controls.DevEx.frmBase

#Region "Class Variables"

#End Region

#Region "Form Events"
#End Region

#Region "Dialog Events"
  ''' <summary>
  ''' The combo is cleared before the existence check, so a missing file empties the list but
  ''' returns before the current file name and connections are touched.
  ''' </summary>
  Private Sub RefreshTables(NewFileName As String)
    Dim xConn As OleDb.OleDbConnection
    Dim xlTables As Collection

    Dim TempName As String = ""
    Dim TempFileName As String = ""
    Dim TempFileName2 As String = ""
    Dim NewFileNameOri As String = ""

    cboDataTable.Clear()
    If Not IO.File.Exists(NewFileName) Then Exit Sub

    ' DoEvents lets the wait cursor appear before the slow file work starts; every early exit
    ' below resets the cursor itself, because the reset at the end is skipped.
    Cursor = Cursors.WaitCursor
    Me.UseWaitCursor = True
    System.Windows.Forms.Application.DoEvents()

    ' Connections are closed and the file name field is emptied before the type is known, so an
    ' unsupported extension also ends with an empty field.
    CloseConnections(True)
    txtFileName.Value = ""

    ' The extension is compared trimmed and lower-cased, e.g. "Daten.XLSX" takes the ".xlsx"
    ' branch.
    Select Case IO.Path.GetExtension(NewFileName).Trim.ToLower
      Case ".mdb", ".accdb"
        ' NewFileNameOri keeps the user's path, so txtFileName shows it rather than the temp copy
        ' that NewFileName may be switched to.
        NewFileNameOri = NewFileName
        If Standard.Components.clsGlobalFunctions.IsOnNetworkDrive(NewFileName.Trim) Then
          Dim FFunc As New Standard.BaseClasses.clsFileFunctions
          ' The extension is checked again so the temp copy keeps the same extension as the
          ' source.
          Select Case IO.Path.GetExtension(NewFileName).Trim.ToLower
            Case ".mdb"
              TempFileName2 = FFunc.GetTempFileName(".mdb", TempName, False)
            Case ".accdb"
              TempFileName2 = FFunc.GetTempFileName(".accdb", TempName, False)
          End Select

          ' TempName is used as the folder: a trailing backslash is added before the returned name
          ' is appended, e.g. "C:\Temp" and "a.mdb" give "C:\Temp\a.mdb".
          If Not TempName.EndsWith("\") Then TempName &= "\"
          TempFileName2 = TempName & TempFileName2
          IO.File.Copy(NewFileName.Trim, TempFileName2, True)
          ' TempFileName is set only when the copy exists, so the later deletions only remove a
          ' copy made by this method.
          If IO.File.Exists(TempFileName2) Then
            NewFileName = TempFileName2
            TempFileName = TempFileName2
          End If
        End If

        ' If no copy was made, the path is still on the network drive; the user is told, and
        ' nothing is loaded.
        If Standard.Components.clsGlobalFunctions.IsOnNetworkDrive(NewFileName.Trim) Then
          Cursor = Cursors.Default
          Me.UseWaitCursor = False
          System.Windows.Forms.Application.DoEvents()

          Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Access-Datenbank auf Netzlaufwerk",
                                                             "Microsoft Access-Datenbanken können nicht von Netzlaufwerken verwendet werden. Bitte wählen Sie " &
                                             "eine andere Datei aus.", Application.Version.AppTitle,
                                                             MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
          Exit Sub
        End If

        ' This only creates the connection; it is opened explicitly before reading. If it is
        ' Nothing, the temp copy is removed and the method exits.
        xConn = Application.NetObjects.Access.ConnectDataBase_File(NewFileName, "", False, False)
        If xConn Is Nothing Then
          Cursor = Cursors.Default
          Me.UseWaitCursor = False
          System.Windows.Forms.Application.DoEvents()

          Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Datenbank nicht geöffnet",
                                                      "Die angegebene Datenbank konnte nicht geöffnet werden.", Application.Version.AppTitle,
                                                      MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)

          CloseConnections(True)
          xConn?.Dispose()
          If IO.File.Exists(TempFileName) Then IO.File.Delete(TempFileName)

          Exit Sub
        End If

        ' Table names are read between an explicit open and close, and the temp copy is deleted
        ' only after the connection is closed.
        Application.NetObjects.Access.OpenConnection(xConn)
        xlTables = Application.NetObjects.Access.GetAllTables(xConn, Nothing, False)
        Application.NetObjects.Access.CloseConnection(xConn, True)

        If IO.File.Exists(TempFileName) Then IO.File.Delete(TempFileName)

        ' Each table name serves as both the value and the display text.
        For Each strTable As String In xlTables
          cboDataTable.AddItem(strTable, strTable, "", Nothing)
        Next
        ' SetFirstValue selects the first entry before SetDataTable and RefreshFields run, so both
        ' see a selection; every list branch keeps this order.
        cboDataTable.SetFirstValue()
        cboDataTable.Enabled = True
        cboDataTable.Visible = True

        txtFileName.Value = NewFileNameOri
        ' The label changes with the source kind: Tabelle, Tabellenblatt or Layer.
        itemDataTable.Text = "&Tabelle"
        SetDataTable()
        RefreshFields()

      ' Excel and ODS files are read in place, with no network copy or check.
      Case ".xlsx"
        Dim FFunc As New Standard.Controls.clsXLSX
        Dim xlSheets As List(Of String) = FFunc.GetExcelSheetNames(NewFileName)

        For Each strSheet As String In xlSheets
          cboDataTable.AddItem(strSheet, strSheet, "", Nothing)
        Next
        cboDataTable.SetFirstValue()
        cboDataTable.Enabled = True
        cboDataTable.Visible = True

        txtFileName.Value = NewFileName
        itemDataTable.Text = "&Tabellenblatt"
        SetDataTable()
        RefreshFields()

      Case ".ods"
        Dim FFunc As New Standard.Controls.clsODS
        Dim xlSheets As List(Of String) = FFunc.GetTableNames(NewFileName)

        For Each strSheet As String In xlSheets
          cboDataTable.AddItem(strSheet, strSheet, "", Nothing)
        Next
        cboDataTable.SetFirstValue()
        cboDataTable.Enabled = True
        cboDataTable.Visible = True

        txtFileName.Value = NewFileName
        itemDataTable.Text = "&Tabellenblatt"
        SetDataTable()
        RefreshFields()

      Case ".gpkg"
        Dim GeoPackage As Standard.GIS.clsGeoPackage

        ' While the layers are read, the combo stays visible but disabled.
        cboDataTable.Clear()
        cboDataTable.Enabled = False
        cboDataTable.Visible = True

        NewFileNameOri = NewFileName
        If Standard.Components.clsGlobalFunctions.IsOnNetworkDrive(NewFileName.Trim) Then
          Dim FFunc As New Standard.BaseClasses.clsFileFunctions
          TempFileName2 = FFunc.GetTempFileName(".gpkg", TempName, False)

          If Not TempName.EndsWith("\") Then TempName &= "\"
          TempFileName2 = TempName & TempFileName2
          IO.File.Copy(NewFileName.Trim, TempFileName2, True)
          If IO.File.Exists(TempFileName2) Then
            NewFileName = TempFileName2
            TempFileName = TempFileName2
          End If
        End If

        If Standard.Components.clsGlobalFunctions.IsOnNetworkDrive(NewFileName.Trim) Then
          Cursor = Cursors.Default
          Me.UseWaitCursor = False
          System.Windows.Forms.Application.DoEvents()

          Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Geo-Package auf Netzlaufwerk",
                                                             "Geo-Package Dateien können nicht von Netzlaufwerken verwendet werden. Bitte wählen Sie eine andere Datei aus.", Application.Version.AppTitle,
                                                             MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
          Exit Sub
        End If

        GeoPackage = New Standard.GIS.clsGeoPackage(NewFileName)

        For Each strLayer As String In GeoPackage.GetFeatureSets()
          cboDataTable.AddItem(strLayer, strLayer, "", Nothing)
        Next
        ' The temp copy is deleted right after the layer names are read, before the user picks a
        ' layer.
        If IO.File.Exists(TempFileName) Then IO.File.Delete(TempFileName)

        cboDataTable.SetFirstValue()
        cboDataTable.Enabled = True
        cboDataTable.Visible = True

        txtFileName.Value = NewFileNameOri
        itemDataTable.Text = "&Layer"
        SetDataTable()
        RefreshFields()

      Case ".shp"
        ' A shapefile holds a single table, so the combo is hidden and SetDataTable is not called
        ' in this branch.
        Dim Shape As Standard.GIS.Vektorsatz

        cboDataTable.Clear()
        cboDataTable.Enabled = False
        cboDataTable.Visible = False

        NewFileNameOri = NewFileName
        If Standard.Components.clsGlobalFunctions.IsOnNetworkDrive(NewFileName.Trim) Then
          Dim FFunc As New Standard.BaseClasses.clsFileFunctions
          TempFileName2 = FFunc.GetTempFileName(".shp", TempName, False)

          If Not TempName.EndsWith("\") Then TempName &= "\"
          TempFileName2 = TempName & TempFileName2
          ' Success here is judged by CopyShapeFile's return value rather than File.Exists, and
          ' cleanup uses DeleteShapeFile instead of File.Delete.
          If Standard.Components.clsGlobalFunctions.CopyShapeFile(NewFileName.Trim, TempFileName2) = True Then
            NewFileName = TempFileName2
            TempFileName = TempFileName2
          End If
        End If

        If Standard.Components.clsGlobalFunctions.IsOnNetworkDrive(NewFileName.Trim) Then
          Cursor = Cursors.Default
          Me.UseWaitCursor = False
          System.Windows.Forms.Application.DoEvents()

          Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Shape-Datei auf Netzlaufwerk",
                                                             "ESRI Shape-Dateien können nicht von Netzlaufwerken verwendet werden. Bitte wählen Sie " &
                                                             "eine andere Datei aus.", Application.Version.AppTitle,
                                                             MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
          Exit Sub
        End If

        Shape = Standard.GIS.clsFunctions.OpenShapeFile(NewFileName)
        If Shape Is Nothing Then
          Cursor = Cursors.Default
          Me.UseWaitCursor = False
          System.Windows.Forms.Application.DoEvents()

          Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Shape-Datei nicht geöffnet",
                                               "Die angegebene Shape-Datei konnte nicht geöffnet werden.", Application.Version.AppTitle,
                                               MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)

          CloseConnections(True)
          If IO.File.Exists(TempFileName) Then
            Call Standard.Components.clsGlobalFunctions.DeleteShapeFile(TempFileName)
          End If
          Exit Sub
        End If

        ' Only point geometry is accepted; any other type closes and disposes the shape and
        ' removes the temp copy before exiting.
        If Shape.Geometrieart <> Standard.GIS.Geometrieart.Punkt Then
          Cursor = Cursors.Default
          Me.UseWaitCursor = False
          System.Windows.Forms.Application.DoEvents()
          Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Keine Punkt-Shape-Datei",
                   "Sie können für diesen Import nur Shape-Dateien vom Typ »Punkt« verwenden.",
                   Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
          CloseConnections(True)
          Shape?.Schliessen()
          Shape?.Dispose()
          If IO.File.Exists(TempFileName) Then
            Call Standard.Components.clsGlobalFunctions.DeleteShapeFile(TempFileName)
          End If
          Exit Sub
        End If

        txtFileName.Value = NewFileNameOri
        ' Attribute data must be loaded before Sachdaten is read; both fields are taken from the
        ' shape before it is closed and disposed.
        Call Shape.SachdatenLaden()

        _Import_DataTable = Shape.Sachdaten
        _Import_Features = Shape.Objekte

        Shape?.Schliessen()
        Shape?.Dispose()

        If IO.File.Exists(TempFileName) Then
          Call Standard.Components.clsGlobalFunctions.DeleteShapeFile(TempFileName)
        End If

        RefreshFields()

      ' For an unsupported extension the combo is hidden, and txtFileName stays empty from the
      ' reset above.
      Case Else
        cboDataTable.Clear()
        cboDataTable.Enabled = False
        cboDataTable.Visible = False
    End Select

    Cursor = Cursors.Default
    Me.UseWaitCursor = False
    System.Windows.Forms.Application.DoEvents()
  End Sub
#End Region

#Region "Methoden"
  ''' <summary>
  ''' Returns the result of RefreshDefault_ValueMapping; RefreshTable_ValueMapping runs only when
  ''' that result is True.
  ''' </summary>
  Private Function RefreshDistinctValues_ValueMapping() As Boolean
    Dim Tempdt As DataTable
    Dim SL As SortedList(Of String, String)
    Dim xFields As New List(Of String)
    Dim dvImportDaten As DataView
    Dim TempString As String
    Dim IsMapped As Boolean = False
    Dim TempFields As New Text.StringBuilder
    Dim Mapping As KeyValuePair(Of String, MultiBaseCS.BaseClasses.clsImportTargetField)

    System.Windows.Forms.Application.DoEvents()

    ' The DataView lets ToTable(True, column) return the distinct values of one source column.
    dvImportDaten = New DataView(_Import_DataTable)

    ' Value lists are built only for the target fields that get a value mapping: yes/no, list,
    ' user-field list and species fields.
    For Each Field As KeyValuePair(Of String, MultiBaseCS.BaseClasses.clsImportTargetField) In ImportTargetFields.List
      ' Only yes/no, reference-ID, species and user-field reference-ID targets get value lists;
      ' every other type is skipped.
      Select Case Field.Value.FieldType
        Case MultiBaseCS.BaseClasses.clsEnums.eImportTargetFieldType.Data_Boolean
        Case MultiBaseCS.BaseClasses.clsEnums.eImportTargetFieldType.Data_With_Reference_ID
        Case MultiBaseCS.BaseClasses.clsEnums.eImportTargetFieldType.Extended_Art
        Case MultiBaseCS.BaseClasses.clsEnums.eImportTargetFieldType.Zusatz_StandardField_With_Reference_ID
        Case Else
          Continue For
      End Select

      ' FieldMapping keys are source columns and Value.Key is the target; both are compared
      ' trimmed and upper-cased. E.g. ART→"Art" and ART2→"art" give ["ART","ART2"].
      xFields.Clear()
      For Each Mapping In FieldMapping
        If Mapping.Value.Key.Trim.ToUpper = Field.Key.Trim.ToUpper Then
          xFields.Add(Mapping.Key.Trim.ToUpper)
        End If
      Next
      IsMapped = (xFields.Count > 0)

      ' An unmapped field loses its cached list; if nothing was cached, the count check below
      ' skips it.
      If Not IsMapped Then
        If _DistinctValues.ContainsKey(Field.Key) Then
          _DistinctValues.Remove(Field.Key)
          Continue For
        End If
      End If

      If xFields.Count = 0 Then Continue For
      ' The joined column list, e.g. "ART,ART2", is the signature that decides whether a cached
      ' list is still valid.
      TempFields.Clear()
      For Each strField As String In xFields
        If TempFields.Length > 0 Then TempFields.Append(",")
        TempFields.Append(strField)
      Next

      ' A signature differing (ignoring case) from the cached one drops the list so it is rebuilt
      ' below; an unchanged signature keeps the cache.
      If _DistinctValuesFields.ContainsKey(Field.Key) Then
        If _DistinctValuesFields(Field.Key).Trim.ToLower <> TempFields.ToString.Trim.ToLower Then
          _DistinctValues.Remove(Field.Key)
        End If
      End If
      If _DistinctValues.ContainsKey(Field.Key) Then Continue For

      ' Keys are upper-cased values, so spellings differing only in case or surrounding spaces
      ' collapse to the first one seen. E.g. "Amsel" then "AMSEL " give one entry,
      ' "AMSEL"→"Amsel". Values that are empty after NZ and Trim are skipped, and values from all
      ' mapped columns merge into one sorted list.
      SL = New SortedList(Of String, String)
      For Each strField As String In xFields
        Tempdt = dvImportDaten.ToTable(True, strField)
        For Each R As DataRow In Tempdt.Rows
          TempString = Standard.Components.clsGlobalFunctions.NZ(R.Item(strField), "").ToString.Trim
          If TempString = "" Then Continue For

          If SL.ContainsKey(TempString.ToUpper) Then Continue For
          SL.Add(TempString.ToUpper, TempString)
        Next
      Next

      _DistinctValues.Add(Field.Key, SL)
      ' The old signature is removed first, so Add does not meet an existing key.
      If _DistinctValuesFields.ContainsKey(Field.Key) Then
        _DistinctValuesFields.Remove(Field.Key)
      End If
      _DistinctValuesFields.Add(Field.Key, TempFields.ToString)
    Next

    RefreshDistinctValues_ValueMapping = RefreshDefault_ValueMapping()
    If Not RefreshDistinctValues_ValueMapping Then Exit Function
    Call RefreshTable_ValueMapping()

    System.Windows.Forms.Application.DoEvents()
  End Function

  ''' <summary>
  ''' Returns the upper-cased source columns mapped to a species (Extended_Art) target field. The list is
  ''' empty when none is mapped.
  ''' </summary>
  Private Function ArtQuellfelder() As List(Of String)
    Dim xList As New List(Of String)
    Dim Mapping As KeyValuePair(Of String, MultiBaseCS.BaseClasses.clsImportTargetField)

    For Each Field As KeyValuePair(Of String, MultiBaseCS.BaseClasses.clsImportTargetField) In ImportTargetFields.List
      If Field.Value.FieldType <> MultiBaseCS.BaseClasses.clsEnums.eImportTargetFieldType.Extended_Art Then Continue For

      For Each Mapping In FieldMapping
        If Mapping.Value.Key.Trim.ToUpper = Field.Key.Trim.ToUpper Then xList.Add(Mapping.Key.Trim.ToUpper)
      Next
    Next

    Return xList
  End Function

  ''' <summary>
  ''' Counts rows where every mapped species column present in the table is empty. It returns 0 when
  ''' there is no data or no species mapping. E.g. with ART and ART2, a row with ART="" and
  ''' ART2="Amsel" is not counted, while a row with both empty is counted.
  ''' </summary>
  Private Function AnzahlOhneArtangabe() As Integer
    Dim Quellfelder As List(Of String)
    Dim IsEmpty As Boolean

    If _Import_DataTable Is Nothing Then Return 0
    Quellfelder = ArtQuellfelder()
    If Quellfelder.Count = 0 Then Return 0

    AnzahlOhneArtangabe = 0
    For Each R As DataRow In _Import_DataTable.Rows
      IsEmpty = True

      For Each Quellfeld As String In Quellfelder
        ' Mapped columns missing from the table are skipped; if none of them exists, every row
        ' counts as empty. DataColumnCollection lookups ignore case, so the upper-cased names
        ' still match mixed-case columns.
        If Not _Import_DataTable.Columns.Contains(Quellfeld) Then Continue For

        If Standard.Components.clsGlobalFunctions.NZ(R.Item(Quellfeld), "").ToString.Trim <> "" Then
          IsEmpty = False
          Exit For
        End If
      Next

      If IsEmpty Then AnzahlOhneArtangabe += 1
    Next
  End Function

  ''' <summary>
  ''' Shows nothing when the count is 0; otherwise a singular or plural message, with the count
  ''' formatted using the current culture's group separators.
  ''' </summary>
  Private Sub WarneVorDatensaetzenOhneArtangabe()
    Dim AnzahlEmpty As Integer = AnzahlOhneArtangabe()
    If AnzahlEmpty = 0 Then Exit Sub

    If AnzahlEmpty = 1 Then
      Application.ShowMsgBox_Error("Datensatz ohne Artangabe",
                                   "Der zu importierende Datenbestand enthält einen Datensatz ohne Artangabe." & vbNewLine & vbNewLine &
                                   "Dieser Datensatz wird beim Import übersprungen.")
    Else
      Application.ShowMsgBox_Error("Datensätze ohne Artangabe",
                                   "Der zu importierende Datenbestand enthält " & AnzahlEmpty.ToString("N0") & " Datensätze ohne Artangabe." & vbNewLine & vbNewLine &
                                   "Diese Datensätze werden beim Import übersprungen.")
    End If
  End Sub

#End Region

End Class
End Namespace
