' Rewrites foreign-key GUID columns of one imported DataRow so that they point at remapped GUIDs
' held in a dictionary. The caller passes the table kind, the row (changed in place), the
' old-to-new map and a flag. A Select Case on the table kind picks which columns to inspect. Each
' column runs the same steps: skip it if blank, normalise its text with FormatGUID_Std to use as
' the key, and overwrite it only when the key is found. Columns whose value is missing from the
' map, and tables with no Case, are left as they were.
Imports NORNERIO.MultiBaseCS.Tables
Imports System.Runtime.InteropServices
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing
Imports NORNERIO.Standard
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports DotSpatial.Data
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.RessourcenFiles
Imports System.Security.AccessControl


Partial Public Class clsFunctions

#Region "    --- Import --- "

    ''' <summary>
    ''' Keys of GUIDs_Replace must be in the form FormatGUID_Std produces, because every lookup goes
    ''' through that call and a key in any other form never matches. oRow is edited in place.
    ''' NoChangedGUIDHerkunft only affects GUID_Herkunft in tblDaten. The Boolean result does not
    ''' report whether anything was replaced.
    ''' </summary>
    Public Function ReplaceImportGUIDs(ByVal oTable As clsTables.eTables, ByRef oRow As DataRow, ByVal GUIDs_Replace As Dictionary(Of String, String), ByVal NoChangedGUIDHerkunft As Boolean) As Boolean
        ' Only the table kinds listed here are touched. Any other eTables value falls through with
        ' the row unchanged, so a new table with GUID references needs its own Case.
        Select Case oTable

            ' Region rows remap only their parent reference, so a region hierarchy keeps pointing
            ' at the renumbered parent.
            Case clsTables.eTables.tblRegionen
                ' NZ with an empty-string fallback, then Trim, means a null or blank column is
                ' skipped before any lookup.
                If NZ(oRow("GUID_Parent"), "").ToString.Trim <> "" Then
                    ' The trimmed text is normalised by FormatGUID_Std so that differences in
                    ' formatting between the stored value and the dictionary key do not stop a
                    ' match.
                    If GUIDs_Replace.ContainsKey(FormatGUID_Std(NZ(oRow("GUID_Parent"), "").ToString.Trim)) Then
                        ' Braces are stripped from the mapped value, so a map entry of "{B}" is
                        ' stored as "B". The column therefore receives text, not a Guid object.
                        oRow.Item("GUID_Parent") = GUIDs_Replace.Item(FormatGUID_Std(NZ(oRow("GUID_Parent"), "").ToString.Trim)).Replace("{", "").Replace("}", "")
                    End If
                End If

            ' The three geometry detail tables (this one, ShapeData and TimeLine) each hold only a
            ' GUID_Ort reference, and each is remapped the same way.
            Case clsTables.eTables.tblGeometrieDetails
                If NZ(oRow("GUID_Ort"), "").ToString.Trim <> "" Then
                    If GUIDs_Replace.ContainsKey(FormatGUID_Std(NZ(oRow("GUID_Ort"), "").ToString.Trim)) Then
                        oRow.Item("GUID_Ort") = GUIDs_Replace.Item(FormatGUID_Std(NZ(oRow("GUID_Ort"), "").ToString.Trim)).Replace("{", "").Replace("}", "")
                    End If
                End If

            ' Same GUID_Ort handling as tblGeometrieDetails.
            Case clsTables.eTables.tblGeometrieShapeData
                If NZ(oRow("GUID_Ort"), "").ToString.Trim <> "" Then
                    If GUIDs_Replace.ContainsKey(FormatGUID_Std(NZ(oRow("GUID_Ort"), "").ToString.Trim)) Then
                        oRow.Item("GUID_Ort") = GUIDs_Replace.Item(FormatGUID_Std(NZ(oRow("GUID_Ort"), "").ToString.Trim)).Replace("{", "").Replace("}", "")
                    End If
                End If

            ' Same GUID_Ort handling as tblGeometrieDetails.
            Case clsTables.eTables.tblGeometrieTimeLine
                If NZ(oRow("GUID_Ort"), "").ToString.Trim <> "" Then
                    If GUIDs_Replace.ContainsKey(FormatGUID_Std(NZ(oRow("GUID_Ort"), "").ToString.Trim)) Then
                        oRow.Item("GUID_Ort") = GUIDs_Replace.Item(FormatGUID_Std(NZ(oRow("GUID_Ort"), "").ToString.Trim)).Replace("{", "").Replace("}", "")
                    End If
                End If

            ' Observer rows carry three independent references. Each is checked and replaced
            ' separately, so one column can change while the others stay as they are.
            Case clsTables.eTables.tblBeobachter
                If NZ(oRow("GUID_VerweisBeobachter"), "").ToString.Trim <> "" Then
                    If GUIDs_Replace.ContainsKey(FormatGUID_Std(NZ(oRow("GUID_VerweisBeobachter"), "").ToString.Trim)) Then
                        oRow.Item("GUID_VerweisBeobachter") = GUIDs_Replace.Item(FormatGUID_Std(NZ(oRow("GUID_VerweisBeobachter"), "").ToString.Trim)).Replace("{", "").Replace("}", "")
                    End If
                End If

                ' The column name is used exactly as the table defines it. Changing the spelling
                ' here would make the row indexer fail for this column.
                If NZ(oRow("GUID_Ansprechberinger"), "").ToString.Trim <> "" Then
                    If GUIDs_Replace.ContainsKey(FormatGUID_Std(NZ(oRow("GUID_Ansprechberinger"), "").ToString.Trim)) Then
                        oRow.Item("GUID_Ansprechberinger") = GUIDs_Replace.Item(FormatGUID_Std(NZ(oRow("GUID_Ansprechberinger"), "").ToString.Trim)).Replace("{", "").Replace("}", "")
                    End If
                End If

                ' The region reference of an observer uses the same map as the other columns, so
                ' region GUIDs must also be in GUIDs_Replace to be followed.
                If NZ(oRow("GUID_Region"), "").ToString.Trim <> "" Then
                    If GUIDs_Replace.ContainsKey(FormatGUID_Std(NZ(oRow("GUID_Region"), "").ToString.Trim)) Then
                        oRow.Item("GUID_Region") = GUIDs_Replace.Item(FormatGUID_Std(NZ(oRow("GUID_Region"), "").ToString.Trim)).Replace("{", "").Replace("}", "")
                    End If
                End If

            ' Ring issue rows remap only their observer reference.
            Case clsTables.eTables.tblRingausgabe
                If NZ(oRow("GUID_Beobachter"), "").ToString.Trim <> "" Then
                    If GUIDs_Replace.ContainsKey(FormatGUID_Std(NZ(oRow("GUID_Beobachter"), "").ToString.Trim)) Then
                        oRow.Item("GUID_Beobachter") = GUIDs_Replace.Item(FormatGUID_Std(NZ(oRow("GUID_Beobachter"), "").ToString.Trim)).Replace("{", "").Replace("}", "")
                    End If
                End If

            ' Ring rows remap the current observer, the previous observer and the ring series,
            ' each on its own.
            Case clsTables.eTables.tblRinge
                If NZ(oRow("GUID_Beobachter"), "").ToString.Trim <> "" Then
                    If GUIDs_Replace.ContainsKey(FormatGUID_Std(NZ(oRow("GUID_Beobachter"), "").ToString.Trim)) Then
                        oRow.Item("GUID_Beobachter") = GUIDs_Replace.Item(FormatGUID_Std(NZ(oRow("GUID_Beobachter"), "").ToString.Trim)).Replace("{", "").Replace("}", "")
                    End If
                End If

                ' The previous-observer column is remapped independently of GUID_Beobachter, so
                ' both can point at new GUIDs after the import.
                If NZ(oRow("GUID_Beobachter_Alt"), "").ToString.Trim <> "" Then
                    If GUIDs_Replace.ContainsKey(FormatGUID_Std(NZ(oRow("GUID_Beobachter_Alt"), "").ToString.Trim)) Then
                        oRow.Item("GUID_Beobachter_Alt") = GUIDs_Replace.Item(FormatGUID_Std(NZ(oRow("GUID_Beobachter_Alt"), "").ToString.Trim)).Replace("{", "").Replace("}", "")
                    End If
                End If

                ' The ring series reference is remapped only if the series GUID appears in the
                ' map.
                If NZ(oRow("GUID_Ringserie"), "").ToString.Trim <> "" Then
                    If GUIDs_Replace.ContainsKey(FormatGUID_Std(NZ(oRow("GUID_Ringserie"), "").ToString.Trim)) Then
                        oRow.Item("GUID_Ringserie") = GUIDs_Replace.Item(FormatGUID_Std(NZ(oRow("GUID_Ringserie"), "").ToString.Trim)).Replace("{", "").Replace("}", "")
                    End If
                End If

            ' Mapping rows between geometry and region remap only the region side here.
            Case clsTables.eTables.tblGeometrieRegionMapping
                If NZ(oRow("GUID_Region"), "").ToString.Trim <> "" Then
                    If GUIDs_Replace.ContainsKey(FormatGUID_Std(NZ(oRow("GUID_Region"), "").ToString.Trim)) Then
                        oRow.Item("GUID_Region") = GUIDs_Replace.Item(FormatGUID_Std(NZ(oRow("GUID_Region"), "").ToString.Trim)).Replace("{", "").Replace("}", "")
                    End If
                End If

            ' Recording rows remap both the observer and the location reference.
            Case clsTables.eTables.tblAufnahme
                If NZ(oRow("GUID_Beobachter"), "").ToString.Trim <> "" Then
                    If GUIDs_Replace.ContainsKey(FormatGUID_Std(NZ(oRow("GUID_Beobachter"), "").ToString.Trim)) Then
                        oRow.Item("GUID_Beobachter") = GUIDs_Replace.Item(FormatGUID_Std(NZ(oRow("GUID_Beobachter"), "").ToString.Trim)).Replace("{", "").Replace("}", "")
                    End If
                End If

                If NZ(oRow("GUID_Ort"), "").ToString.Trim <> "" Then
                    If GUIDs_Replace.ContainsKey(FormatGUID_Std(NZ(oRow("GUID_Ort"), "").ToString.Trim)) Then
                        oRow.Item("GUID_Ort") = GUIDs_Replace.Item(FormatGUID_Std(NZ(oRow("GUID_Ort"), "").ToString.Trim)).Replace("{", "").Replace("}", "")
                    End If
                End If

            ' Data rows have the most references. GUID_Herkunft is conditional, and the last two
            ' columns are written as Guid values rather than text.
            Case clsTables.eTables.tblDaten
                ' When NoChangedGUIDHerkunft is True, GUID_Herkunft keeps its imported value even
                ' if the map holds a replacement for it.
                If NoChangedGUIDHerkunft = False Then
                    If NZ(oRow("GUID_Herkunft"), "").ToString.Trim <> "" Then
                        If GUIDs_Replace.ContainsKey(FormatGUID_Std(NZ(oRow("GUID_Herkunft"), "").ToString.Trim)) Then
                            oRow.Item("GUID_Herkunft") = GUIDs_Replace.Item(FormatGUID_Std(NZ(oRow("GUID_Herkunft"), "").ToString.Trim)).Replace("{", "").Replace("}", "")
                        End If
                    End If
                End If

                ' From here on, every data-row column is remapped regardless of
                ' NoChangedGUIDHerkunft.
                If NZ(oRow("GUID_Beobachter"), "").ToString.Trim <> "" Then
                    If GUIDs_Replace.ContainsKey(FormatGUID_Std(NZ(oRow("GUID_Beobachter"), "").ToString.Trim)) Then
                        oRow.Item("GUID_Beobachter") = GUIDs_Replace.Item(FormatGUID_Std(NZ(oRow("GUID_Beobachter"), "").ToString.Trim)).Replace("{", "").Replace("}", "")
                    End If
                End If

                If NZ(oRow("GUID_Bestimmer"), "").ToString.Trim <> "" Then
                    If GUIDs_Replace.ContainsKey(FormatGUID_Std(NZ(oRow("GUID_Bestimmer"), "").ToString.Trim)) Then
                        oRow.Item("GUID_Bestimmer") = GUIDs_Replace.Item(FormatGUID_Std(NZ(oRow("GUID_Bestimmer"), "").ToString.Trim)).Replace("{", "").Replace("}", "")
                    End If
                End If

                If NZ(oRow("GUID_Atlas"), "").ToString.Trim <> "" Then
                    If GUIDs_Replace.ContainsKey(FormatGUID_Std(NZ(oRow("GUID_Atlas"), "").ToString.Trim)) Then
                        oRow.Item("GUID_Atlas") = GUIDs_Replace.Item(FormatGUID_Std(NZ(oRow("GUID_Atlas"), "").ToString.Trim)).Replace("{", "").Replace("}", "")
                    End If
                End If

                If NZ(oRow("GUID_Sammlung"), "").ToString.Trim <> "" Then
                    If GUIDs_Replace.ContainsKey(FormatGUID_Std(NZ(oRow("GUID_Sammlung"), "").ToString.Trim)) Then
                        oRow.Item("GUID_Sammlung") = GUIDs_Replace.Item(FormatGUID_Std(NZ(oRow("GUID_Sammlung"), "").ToString.Trim)).Replace("{", "").Replace("}", "")
                    End If
                End If

                ' GUID_GeprueftVon and GUID_Ort are handled differently from the other columns.
                ' The mapped value is parsed with New Guid instead of having its braces stripped.
                If NZ(oRow("GUID_GeprueftVon"), "").ToString.Trim <> "" Then
                    If GUIDs_Replace.ContainsKey(FormatGUID_Std(NZ(oRow("GUID_GeprueftVon"), "").ToString.Trim)) Then
                        ' New Guid accepts the mapped text with or without braces, but it throws
                        ' FormatException if the map holds text that is not a valid GUID. That
                        ' exception escapes this method.
                        oRow.Item("GUID_GeprueftVon") = New Guid(GUIDs_Replace.Item(FormatGUID_Std(NZ(oRow("GUID_GeprueftVon"), "").ToString.Trim)))
                    End If
                End If

                ' Unlike GUID_Ort in the geometry and recording tables, this column receives a
                ' Guid object, not brace-free text.
                If NZ(oRow("GUID_Ort"), "").ToString.Trim <> "" Then
                    If GUIDs_Replace.ContainsKey(FormatGUID_Std(NZ(oRow("GUID_Ort"), "").ToString.Trim)) Then
                        oRow.Item("GUID_Ort") = New Guid(GUIDs_Replace.Item(FormatGUID_Std(NZ(oRow("GUID_Ort"), "").ToString.Trim)))
                    End If
                End If

            ' Geometry rows remap four person-type references and their own parent, each only when
            ' the map contains it.
            Case clsTables.eTables.tblGeometrie
                If NZ(oRow("GUID_Betreuer"), "").ToString.Trim <> "" Then
                    If GUIDs_Replace.ContainsKey(FormatGUID_Std(NZ(oRow("GUID_Betreuer"), "").ToString.Trim)) Then
                        oRow.Item("GUID_Betreuer") = GUIDs_Replace.Item(FormatGUID_Std(NZ(oRow("GUID_Betreuer"), "").ToString.Trim)).Replace("{", "").Replace("}", "")
                    End If
                End If

                If NZ(oRow("GUID_Paechter"), "").ToString.Trim <> "" Then
                    If GUIDs_Replace.ContainsKey(FormatGUID_Std(NZ(oRow("GUID_Paechter"), "").ToString.Trim)) Then
                        oRow.Item("GUID_Paechter") = GUIDs_Replace.Item(FormatGUID_Std(NZ(oRow("GUID_Paechter"), "").ToString.Trim)).Replace("{", "").Replace("}", "")
                    End If
                End If

                If NZ(oRow("GUID_Eigentuemer"), "").ToString.Trim <> "" Then
                    If GUIDs_Replace.ContainsKey(FormatGUID_Std(NZ(oRow("GUID_Eigentuemer"), "").ToString.Trim)) Then
                        oRow.Item("GUID_Eigentuemer") = GUIDs_Replace.Item(FormatGUID_Std(NZ(oRow("GUID_Eigentuemer"), "").ToString.Trim)).Replace("{", "").Replace("}", "")
                    End If
                End If

                If NZ(oRow("GUID_Bearbeiter"), "").ToString.Trim <> "" Then
                    If GUIDs_Replace.ContainsKey(FormatGUID_Std(NZ(oRow("GUID_Bearbeiter"), "").ToString.Trim)) Then
                        oRow.Item("GUID_Bearbeiter") = GUIDs_Replace.Item(FormatGUID_Std(NZ(oRow("GUID_Bearbeiter"), "").ToString.Trim)).Replace("{", "").Replace("}", "")
                    End If
                End If

                ' The parent reference lets nested geometries follow a renumbered parent within
                ' the same import.
                If NZ(oRow("GUID_Parent"), "").ToString.Trim <> "" Then
                    If GUIDs_Replace.ContainsKey(FormatGUID_Std(NZ(oRow("GUID_Parent"), "").ToString.Trim)) Then
                        oRow.Item("GUID_Parent") = GUIDs_Replace.Item(FormatGUID_Std(NZ(oRow("GUID_Parent"), "").ToString.Trim)).Replace("{", "").Replace("}", "")
                    End If
                End If


            ' File rows remap only their parent reference, so an attached file stays linked to its
            ' remapped owner record.
            Case clsTables.eTables.tblFiles
                If NZ(oRow("GUID_Parent"), "").ToString.Trim <> "" Then
                    If GUIDs_Replace.ContainsKey(FormatGUID_Std(NZ(oRow("GUID_Parent"), "").ToString.Trim)) Then
                        oRow.Item("GUID_Parent") = GUIDs_Replace.Item(FormatGUID_Std(NZ(oRow("GUID_Parent"), "").ToString.Trim)).Replace("{", "").Replace("}", "")
                    End If
                End If

        End Select

        ' True is returned on every path that completes. Failures such as a missing column or an
        ' unparsable Guid surface as exceptions instead.
        Return True
    End Function

#End Region


End Class
