' Adapts the analysis grid's context menu to the current analysis type, turns a grid double-click
' into a search event, and fits column widths to content. The menu handler and the double-click
' handler both read the shared GUIDs_Daten and GUIDs_Ort lists, and whether each list is empty
' decides which actions are enabled or raised. The file also declares delegates for the control's
' events, the work-state enum and private structures that group per-species, per-area, per-raster
' and per-category counts.
Imports System.Transactions
Imports NORNERIO.Standard.Extensions
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports System.Drawing.Imaging
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Utils
Imports NORNERIO.MultiBaseCS.BaseClasses.EinstellungenManagerGlobals
Imports DevExpress.Utils.Menu
Imports System.Runtime.Serialization.Formatters
Imports DotSpatial.Data
Imports NetTopologySuite.Geometries
Imports GMap.NET.Entity
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Krypton.Ribbon
Imports DevExpress.XtraBars
Imports System.Security.Cryptography

Partial Public Class ctlAnalysis
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Handlers receive only the text to show in the status bar.
    ''' </summary>
    Public Delegate Sub RefreshStatusBarEventHandler(ByVal sStatusText As String)

    ''' <summary>
    ''' Handlers receive the list of observation GUIDs that the grid double-click passes on.
    ''' </summary>
    Public Delegate Sub SearchBeobachtungenEventHandler(ByVal GUIDs_Daten As List(Of String))

    Public Delegate Sub SearchOrteEventHandler(ByVal GUIDs_Ort As List(Of String))

    ''' <summary>
    ''' All optional items are hidden first, so items shown for one analysis type do not stay
    ''' visible when the menu opens under another type. Items are found by the key string that each
    ''' cCMenu_ member's ToString gives.
    ''' </summary>
    Private Sub _ContextMenu_Opening(sender As Object, e As ComponentModel.CancelEventArgs) Handles _ContextMenu.Opening

        ' Copying is enabled only when the grid has a value stored from the last context-menu
        ' click.
        Me._ContextMenu.Items(Me.cCMenu_CopyValue.ToString()).Enabled = Me.GridGroupingControl.LastContextMenuValue IsNot Nothing

        Me._ContextMenu.Items(Me.cCMenu_ShowBeobachtungen_Seperator.ToString()).Visible = False
        Me._ContextMenu.Items(Me.cCMenu_ShowBeobachtungen.ToString()).Visible = False
        Me._ContextMenu.Items(Me.cCMenu_ShowOrte.ToString()).Visible = False
        Me._ContextMenu.Items(Me.cCMenu_SetKorrekturElemente_Seperator.ToString()).Visible = False
        Me._ContextMenu.Items(Me.cCMenu_SetKorrekturElemente.ToString()).Visible = False
        Me._ContextMenu.Items(Me.cCMenu_Filtermarkierung_Seperator.ToString()).Visible = False
        Me._ContextMenu.Items(Me.cCMenu_Filtermarkierung_Clear.ToString()).Visible = False
        Me._ContextMenu.Items(Me.cCMenu_Filtermarkierung_Set.ToString()).Visible = False

        ' Only Anzahlliste shows the extra items. Any other analysis type keeps them all hidden.
        Select Case Me.AnalysisType
            Case clsEnums.eAnalysisType.Anzahlliste
                Me._ContextMenu.Items(Me.cCMenu_ShowBeobachtungen_Seperator.ToString()).Visible = True
                Me._ContextMenu.Items(Me.cCMenu_ShowBeobachtungen.ToString()).Visible = True
                Me._ContextMenu.Items(Me.cCMenu_ShowOrte.ToString()).Visible = True

                ' These items stay visible but disabled when their list is empty.
                Me._ContextMenu.Items(Me.cCMenu_ShowBeobachtungen.ToString()).Enabled = Me.GUIDs_Daten.Count > 0
                Me._ContextMenu.Items(Me.cCMenu_ShowOrte.ToString()).Enabled = Me.GUIDs_Ort.Count > 0

                Me._ContextMenu.Items(Me.cCMenu_SetKorrekturElemente_Seperator.ToString()).Visible = True
                Me._ContextMenu.Items(Me.cCMenu_SetKorrekturElemente.ToString()).Visible = True

                Me._ContextMenu.Items(Me.cCMenu_Filtermarkierung_Seperator.ToString()).Visible = True
                Me._ContextMenu.Items(Me.cCMenu_Filtermarkierung_Clear.ToString()).Visible = True
                Me._ContextMenu.Items(Me.cCMenu_Filtermarkierung_Set.ToString()).Visible = True

                ' Correction elements are enabled when either list is non-empty, while setting a
                ' filter mark needs at least one observation GUID.
                Me._ContextMenu.Items(Me.cCMenu_SetKorrekturElemente.ToString()).Enabled = Me.GUIDs_Daten.Count > 0 OrElse Me.GUIDs_Ort.Count > 0
                Me._ContextMenu.Items(Me.cCMenu_Filtermarkierung_Set.ToString()).Enabled = Me.GUIDs_Daten.Count > 0

        End Select

    End Sub

    ''' <summary>
    ''' Observation GUIDs take precedence over location GUIDs. For example, with 3 observation GUIDs
    ''' and 2 location GUIDs only SearchBeobachtungen is raised, and with both lists empty nothing
    ''' is raised. The clicked button, cell position and value are not used.
    ''' </summary>
    Private Sub GridGroupingControl_CellDoubleClick(Button As System.Windows.Forms.MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles GridGroupingControl.CellDoubleClick

        If Me.GUIDs_Daten.Count > 0 Then
            RaiseEvent SearchBeobachtungen(Me.GUIDs_Daten)
        ElseIf Me.GUIDs_Ort.Count > 0 Then
            RaiseEvent SearchOrte(Me.GUIDs_Ort)
        Else
        End If

    End Sub

    ''' <summary>
    ''' With OnlyVisibleRows, only rows from TopRowIndex to TopRowIndex plus VisibleRows are
    ''' measured. For example, a top row of 40 with 25 visible rows gives the range 40 to 65.
    ''' </summary>
    Public Sub SetColumnWidthsResizeToFit(MaxColumnWidth As Integer, OnlyVisibleRows As Boolean)
        If OnlyVisibleRows Then
            Me.GridGroupingControl.SetColumnWidthsResizeToFit(MaxColumnWidth, Me.GridGroupingControl.TableControl.TopRowIndex, Me.GridGroupingControl.TableControl.TopRowIndex + Me.GridGroupingControl.TableControl.ViewLayout.VisibleRows)
        Else
            Me.GridGroupingControl.SetColumnWidthsResizeToFit(MaxColumnWidth, True)
        End If
    End Sub

    Private Enum eAusrichtung
        Hoch = 1
        Quer = 2
    End Enum

    ''' <summary>
    ''' The members have no explicit values, so NoWork is 0 and is the value an uninitialized field
    ''' of this type holds.
    ''' </summary>
    Public Enum eWorkState
        NoWork
        InProgress
        CancelQuestioned
        ErrorOccured
    End Enum


    ''' <summary>
    ''' Data_Einheiten is a reference field, so a new value of this structure has Nothing there
    ''' until a dictionary is assigned. Copying the structure shares that same dictionary.
    ''' </summary>
    Private Structure udtAnzahllisteData
        Dim Ortsbezeichnung As String
        Dim Art As String
        Dim ID_Art As Integer
        Dim Datum As DateTime
        Dim Beobachtungen As Integer

        Dim SummeAnzahlMin As Integer
        Dim SummeAnzahlMax As Integer

        Dim AnzahlMaennlich As Integer
        Dim AnzahlWeiblich As Integer

        Dim AnzahlBluehend As Integer
        Dim AnzahlNichtBluehend As Integer

        Dim SummeBluehendNichtBluehend As Integer
        Dim SummeMaennlichWeiblich As Integer

        Dim Data_Einheiten As Dictionary(Of Integer, Integer)
    End Structure

    ''' <summary>
    ''' Enthält die Altersverteilung der Nachweise
    ''' </summary>
    Private Structure udtBirdBaseArtAlterData

        ''' <summary>
        ''' Anzahl Nestlinge (Pulli)
        ''' </summary>
        Dim Anzahl_Pulli As Integer

        ''' <summary>
        ''' Anzahl Nestflüchter (Older)
        ''' </summary>
        Dim Anzahl_Older As Integer
    End Structure


    Private Structure udtGebietslisteData
        Dim ID_Art As Integer
        Dim Art_Deutsch As String
        Dim Art_Wissenschaftlich As String
        Dim Autor As String
        Dim BfN_Code As String
        Dim ShapeFieldValue As String
        Dim Anzahl As Integer
        ''' <summary>
        ''' Letzter_Fund can be empty, while Letzter_Fund_Jahr as an Integer falls back to 0 when it
        ''' is not set.
        ''' </summary>
        Dim Letzter_Fund As Nullable(Of Date)
        Dim Letzter_Fund_Jahr As Integer
        Dim Nachweisjahre As SortedList(Of Integer, Integer) 'Jahr -> Anzahl
        Dim ID_Wertigkeit_Max As Integer
        Dim Max_Reproduktion As String
    End Structure


    ''' <summary>
    ''' Filled rasters are kept as plain extents, while cut rasters keep the full geometry of each
    ''' cut.
    ''' </summary>
    Private Structure udtGebietslisteGeometries
        Dim Rasters_Filled As List(Of Extent)
        Dim Rasters_Cutted As List(Of Geometry)
    End Structure


    Private Structure udtRasterData
        Dim MTB As Integer
        Dim MTBQ As Integer
    End Structure


    ''' <summary>
    ''' C1_AddIns, C2_AddIns and C3_AddIns are lists, so they are Nothing until assigned, and copies
    ''' of the structure share them.
    ''' </summary>
    Private Structure udtWolfData
        Dim C1 As Integer
        Dim C2 As Integer
        Dim C3 As Integer
        Dim NichtBewertet As Integer
        Dim Falsch As Integer
        Dim C1_AddIns As List(Of clsEnums.eAddInType)
        Dim C2_AddIns As List(Of clsEnums.eAddInType)
        Dim C3_AddIns As List(Of clsEnums.eAddInType)
    End Structure

End Class
