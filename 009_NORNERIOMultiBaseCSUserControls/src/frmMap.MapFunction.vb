' Switches the map form between interaction modes: panning, zooming, setting a point, drawing
' lines, points, polygons or rectangles, and editing features. SetNewMapFunction records the new
' mode in _MapFunction, then sets the DotSpatial map's FunctionMode, the cursor and the checked
' state of two ribbon buttons. When AllowUserDrawOnlyOne is set, the drawing modes keep the user's
' geometries to one type. Before switching, they ask whether the feature sets of the other types
' may be cleared. The modes share _User_Drawing, _User_Points and _User_Edit_LastMode with the
' rest of the form.
Imports NetTopologySuite.Geometries
Imports DotSpatial.Data
Imports DotSpatial.NTSExtension
Imports DotSpatial.Symbology
Imports System.Drawing.Drawing2D
Imports DotSpatial.Controls
Imports DotSpatial.Projections
Imports DotSpatial.Extensions

Partial Public Class frmMap
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Variablen für Editieren einer Geomtrie



#Region "Public Properties"

    ''' <summary>
    ''' _MapFunction is stored and _User_Drawing is reset before any branch runs. Only EditFeatures,
    ''' DrawLine and DrawPolygon turn drawing back on. If the user declines a clearing prompt, the
    ''' method leaves with the new _MapFunction already stored and _User_Drawing False, while
    ''' FunctionMode and the cursor keep their earlier values.
    ''' </summary>
    Public Sub SetNewMapFunction(ByVal MapFunction As clsMap.eMapFunction)
        _MapFunction = MapFunction
        _User_Drawing = False
        Select Case _MapFunction
            Case clsMap.eMapFunction.EditFeatures
                ' FunctionMode.None stops the map's built-in tools from acting on the mouse. The
                ' vertex index is set to -1 (no vertex chosen) before SetUserEditPoints runs, and
                ' Invalidate forces a repaint afterwards.
                Map.FunctionMode = FunctionMode.None
                Map.Cursor = System.Windows.Forms.Cursors.Cross
                _User_Edit_Point_Index = -1
                SetUserEditPoints()
                _User_Drawing = True
                Map.Invalidate()

            Case clsMap.eMapFunction.DrawLine
                ' The prompt appears when points plus polygons is above zero. For example, 1 point
                ' and 0 polygons gives 1, so the user is asked. Existing lines are always kept,
                ' and answering anything but Yes exits before any mode change.
                If Me.AllowUserDrawOnlyOne Then
                    If _FeatureSet_User_Points.Features.Count + _FeatureSet_Polygons.Features.Count > 0 Then
                        If MessageBox.Show("Es können nur Geometrien vom gleichen Geometrietyp hinzugefügt werden. Um eine neue Linie hinzuzufügen, müssen die bestehenden Geometrien anderer Geometrietypen gelöscht werden." & vbNewLine & vbNewLine & "Möchten Sie die bestehenden Geometrien anderer Geometrietypen löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                            Exit Sub
                        End If
                        _FeatureSet_User_Points.Features.Clear()
                        _FeatureSet_Polygons.Features.Clear()
                    End If
                End If
                ' FunctionMode is assigned twice, so only the last value, Select, stays in effect.
                Map.FunctionMode = FunctionMode.Pan
                Map.FunctionMode = FunctionMode.Select
                Map.Cursor = System.Windows.Forms.Cursors.Cross
                _User_Edit_LastMode = clsMap.eMapFunction.DrawLine
                ' The vertex buffer is emptied so a new line starts with no points.
                _User_Points.Clear()
                _User_Drawing = True

            Case clsMap.eMapFunction.DrawPoint
                If Me.AllowUserDrawOnlyOne Then
                    ' For points, the conflicting types are lines and polygons. In this mode
                    ' _User_Drawing stays False and _User_Points is not cleared.
                    If _FeatureSet_User_Lines.Features.Count + _FeatureSet_Polygons.Features.Count > 0 Then
                        If MessageBox.Show("Es können nur Geometrien vom gleichen Geometrietyp hinzugefügt werden. Um einen neuen Punkt hinzuzufügen, müssen die bestehenden Geometrien anderer Geometrietypen gelöscht werden." & vbNewLine & vbNewLine & "Möchten Sie die bestehenden Geometrien anderer Geometrietypen löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                            Exit Sub
                        End If
                        _FeatureSet_User_Lines.Features.Clear()
                        _FeatureSet_Polygons.Features.Clear()
                    End If
                End If
                Map.FunctionMode = FunctionMode.None
                Map.Cursor = System.Windows.Forms.Cursors.Cross
                _User_Edit_LastMode = clsMap.eMapFunction.DrawPoint

            Case clsMap.eMapFunction.DrawPolygon
                If Me.AllowUserDrawOnlyOne Then
                    ' For polygons, the conflicting types are lines and points, so existing
                    ' polygons are kept.
                    If _FeatureSet_User_Lines.Features.Count + _FeatureSet_User_Points.Features.Count > 0 Then
                        If MessageBox.Show("Es können nur Geometrien vom gleichen Geometrietyp hinzugefügt werden. Um ein neues Polygon hinzuzufügen, müssen die bestehenden Geometrien anderer Geometrietypen gelöscht werden." & vbNewLine & vbNewLine & "Möchten Sie die bestehenden Geometrien anderer Geometrietypen löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                            Exit Sub
                        End If
                        _FeatureSet_User_Lines.Features.Clear()
                        _FeatureSet_User_Points.Features.Clear()
                    End If
                End If
                Map.FunctionMode = FunctionMode.Pan
                Map.FunctionMode = FunctionMode.Select
                Map.Cursor = System.Windows.Forms.Cursors.Cross
                _User_Edit_LastMode = clsMap.eMapFunction.DrawPolygon
                _User_Points.Clear()
                _User_Drawing = True

            Case clsMap.eMapFunction.DrawRect
                If Me.AllowUserDrawOnlyOne Then
                    ' A rectangle counts as a polygon: it uses the same check and prompt as
                    ' DrawPolygon and keeps the polygon feature set. Like DrawPoint, it leaves
                    ' _User_Drawing False.
                    If _FeatureSet_User_Lines.Features.Count + _FeatureSet_User_Points.Features.Count > 0 Then
                        If MessageBox.Show("Es können nur Geometrien vom gleichen Geometrietyp hinzugefügt werden. Um ein neues Polygon hinzuzufügen, müssen die bestehenden Geometrien anderer Geometrietypen gelöscht werden." & vbNewLine & vbNewLine & "Möchten Sie die bestehenden Geometrien anderer Geometrietypen löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                            Exit Sub
                        End If
                        _FeatureSet_User_Lines.Features.Clear()
                        _FeatureSet_User_Points.Features.Clear()
                    End If
                End If
                Map.FunctionMode = FunctionMode.None
                Map.Cursor = System.Windows.Forms.Cursors.Cross
                _User_Edit_LastMode = clsMap.eMapFunction.DrawRect

            Case clsMap.eMapFunction.SetPoint
                ' Without AllowEdit, nothing changes except the earlier _MapFunction and
                ' _User_Drawing updates. With it, the ribbon buttons found by their tag are
                ' checked for set-point and unchecked for pan.
                If Me.AllowEdit Then
                    _Ribbon.GetRibbonGroupButtonFromTag(KryptonRibbon, CType(cCMenu_Fundpunkt_setzen, Object)).Checked = True
                    _Ribbon.GetRibbonGroupButtonFromTag(KryptonRibbon, CType(cCMenu_Karte_verschieben, Object)).Checked = False
                    Map.FunctionMode = FunctionMode.None
                    Map.Cursor = System.Windows.Forms.Cursors.Cross
                End If

            Case clsMap.eMapFunction.Pan
                ' The two ribbon buttons act as a pair: the pan button is checked and the
                ' set-point button unchecked. The cursor is left as it was.
                _Ribbon.GetRibbonGroupButtonFromTag(KryptonRibbon, CType(cCMenu_Fundpunkt_setzen, Object)).Checked = False
                _Ribbon.GetRibbonGroupButtonFromTag(KryptonRibbon, CType(cCMenu_Karte_verschieben, Object)).Checked = True

                Map.FunctionMode = FunctionMode.Pan

            Case clsMap.eMapFunction.ZoomIn
                ' Both zoom modes uncheck both ribbon buttons, because neither of them stands for
                ' zooming.
                Map.Cursor = System.Windows.Forms.Cursors.Hand
                _Ribbon.GetRibbonGroupButtonFromTag(KryptonRibbon, CType(cCMenu_Fundpunkt_setzen, Object)).Checked = False
                _Ribbon.GetRibbonGroupButtonFromTag(KryptonRibbon, CType(cCMenu_Karte_verschieben, Object)).Checked = False
                Map.FunctionMode = FunctionMode.ZoomIn

            Case clsMap.eMapFunction.ZoomOut
                Map.Cursor = System.Windows.Forms.Cursors.Hand
                _Ribbon.GetRibbonGroupButtonFromTag(KryptonRibbon, CType(cCMenu_Fundpunkt_setzen, Object)).Checked = False
                _Ribbon.GetRibbonGroupButtonFromTag(KryptonRibbon, CType(cCMenu_Karte_verschieben, Object)).Checked = False
                Map.FunctionMode = FunctionMode.ZoomOut
        End Select


    End Sub



#End Region

End Class
