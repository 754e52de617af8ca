' Stand-in for DevExpress WinForms (layout group header buttons and extras), written from this repository's callers (part 010); not the vendor's code.
Imports System.ComponentModel

Namespace DevExpress.XtraBars.Docking2010

    Public Enum ButtonStyle
        PushButton
        CheckButton
    End Enum

    Public Class BaseButtonEventArgs
        Inherits EventArgs
        Public Sub New(button As DevExpress.XtraEditors.ButtonPanel.IBaseButton)
            Me.Button = button
        End Sub
        Public ReadOnly Property Button As DevExpress.XtraEditors.ButtonPanel.IBaseButton
    End Class

    Public Delegate Sub BaseButtonEventHandler(sender As Object, e As BaseButtonEventArgs)

End Namespace

Namespace DevExpress.XtraEditors.ButtonPanel

    ''' <summary>A button in a group header.</summary>
    Public Interface IBaseButton
        Property Caption As String
        Property Visible As Boolean
        Property Enabled As Boolean
        Property Checked As Boolean
        Property Tag As Object
        Property ToolTip As String
    End Interface

End Namespace

Namespace DevExpress.XtraEditors.ButtonsPanelControl

    Partial Public Class ButtonImageOptions
        Inherits DevExpress.Utils.ImageOptions
    End Class

    ''' <summary>Header button of a layout group; a click arrives as the group's CustomButtonClick.</summary>
    Partial Public Class GroupBoxButton
        Implements DevExpress.XtraEditors.ButtonPanel.IBaseButton

        Public Sub New()
        End Sub

        ''' <summary>Caption, use caption, image (Image or image options), style, tooltip, width, enabled, super tip, use image, checked, visible, tag, group index.</summary>
        Public Sub New(caption As String, useCaption As Boolean, image As Object, style As DevExpress.XtraBars.Docking2010.ButtonStyle, toolTip As String, width As Integer,
                       enabled As Boolean, superTip As DevExpress.Utils.SuperToolTip, useImage As Boolean, checked As Boolean, visible As Boolean, tag As Object, groupIndex As Integer)
            Me.Caption = caption
            Me.UseCaption = useCaption
            Dim opts = TryCast(image, DevExpress.Utils.ImageOptions)
            If opts IsNot Nothing Then
                ImageOptions.Image = opts.Image
            Else
                ImageOptions.Image = TryCast(image, Image)
            End If
            Me.Style = style
            Me.ToolTip = toolTip
            Me.Width = width
            Me.Enabled = enabled
            Me.SuperTip = superTip
            Me.UseImage = useImage
            Me.Checked = checked
            Me.Visible = visible
            Me.Tag = tag
            Me.GroupIndex = groupIndex
        End Sub

        Public ReadOnly Property ImageOptions As New ButtonImageOptions
        Public Property Caption As String = "" Implements DevExpress.XtraEditors.ButtonPanel.IBaseButton.Caption
        Public Property UseCaption As Boolean = True
        Public Property UseImage As Boolean = True
        Public Property Style As DevExpress.XtraBars.Docking2010.ButtonStyle
        Public Property ToolTip As String = "" Implements DevExpress.XtraEditors.ButtonPanel.IBaseButton.ToolTip
        Public Property SuperTip As DevExpress.Utils.SuperToolTip
        Public Property Width As Integer = -1
        Public Property Enabled As Boolean = True Implements DevExpress.XtraEditors.ButtonPanel.IBaseButton.Enabled
        Public Property Checked As Boolean Implements DevExpress.XtraEditors.ButtonPanel.IBaseButton.Checked
        Public Property Visible As Boolean = True Implements DevExpress.XtraEditors.ButtonPanel.IBaseButton.Visible
        Public Property Tag As Object Implements DevExpress.XtraEditors.ButtonPanel.IBaseButton.Tag
        Public Property GroupIndex As Integer = -1
    End Class

End Namespace

Namespace DevExpress.XtraLayout

    Partial Public Class LayoutGroupCaptionImageOptions
        Inherits DevExpress.Utils.ImageOptions
        Public Property Padding As DevExpress.XtraLayout.Utils.Padding
    End Class

    Partial Public Class HeaderButtonCollection
        Inherits System.Collections.ObjectModel.Collection(Of DevExpress.XtraEditors.ButtonPanel.IBaseButton)

        Public Sub AddRange(buttons As DevExpress.XtraEditors.ButtonPanel.IBaseButton())
            For Each b In buttons
                Add(b)
            Next
        End Sub
    End Class

    Partial Public Class LayoutControlGroup
        Public ReadOnly Property CustomHeaderButtons As New HeaderButtonCollection
        Public Property HeaderButtonsLocation As DevExpress.Utils.GroupElementLocation = DevExpress.Utils.GroupElementLocation.Default
        Public Property ParentTabbedGroup As TabbedControlGroup

        Public Event CustomButtonClick As DevExpress.XtraBars.Docking2010.BaseButtonEventHandler
        Public Event CustomButtonChecked As DevExpress.XtraBars.Docking2010.BaseButtonEventHandler
        Public Event CustomButtonUnchecked As DevExpress.XtraBars.Docking2010.BaseButtonEventHandler

        ''' <summary>Clicks a header button as the user does: a check button toggles, then CustomButtonClick is raised.</summary>
        Public Sub PerformButtonClick(button As DevExpress.XtraEditors.ButtonPanel.IBaseButton)
            If button Is Nothing OrElse Not button.Enabled OrElse Not button.Visible Then Return
            Dim gb = TryCast(button, DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton)
            If gb IsNot Nothing AndAlso gb.Style = DevExpress.XtraBars.Docking2010.ButtonStyle.CheckButton Then
                gb.Checked = Not gb.Checked
                If gb.Checked Then
                    RaiseEvent CustomButtonChecked(Me, New DevExpress.XtraBars.Docking2010.BaseButtonEventArgs(button))
                Else
                    RaiseEvent CustomButtonUnchecked(Me, New DevExpress.XtraBars.Docking2010.BaseButtonEventArgs(button))
                End If
            End If
            RaiseEvent CustomButtonClick(Me, New DevExpress.XtraBars.Docking2010.BaseButtonEventArgs(button))
        End Sub
    End Class

    Partial Public Class BaseLayoutItem
        ''' <summary>Brings a hidden item back next to another item.</summary>
        Public Sub RestoreFromCustomization(baseItem As BaseLayoutItem, insertType As DevExpress.XtraLayout.Utils.InsertType)
            Dim target = If(baseItem IsNot Nothing, baseItem.Parent, Nothing)
            ' Unlike DevExpress, which fits the restored item into the layout and moves
            ' neighbouring items to make room, this stub only places it at a point computed beside
            ' baseItem and adds it, so items can overlap; when baseItem is null, or the item
            ' already has a parent, only its visibility is set.
            If target IsNot Nothing AndAlso Parent Is Nothing Then
                Select Case insertType
                    Case DevExpress.XtraLayout.Utils.InsertType.Top : Location = New Point(baseItem.Location.X, Math.Max(0, baseItem.Location.Y - Size.Height))
                    Case DevExpress.XtraLayout.Utils.InsertType.Bottom : Location = New Point(baseItem.Location.X, baseItem.Location.Y + baseItem.Size.Height)
                    Case DevExpress.XtraLayout.Utils.InsertType.Left : Location = New Point(Math.Max(0, baseItem.Location.X - Size.Width), baseItem.Location.Y)
                    Case Else : Location = New Point(baseItem.Location.X + baseItem.Size.Width, baseItem.Location.Y)
                End Select
                target.Items.Add(Me)
            End If
            Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        End Sub
    End Class

End Namespace

Namespace DevExpress.Utils

    Partial Public Class AppearanceObject
        ''' <summary>Takes over the settings of another appearance.</summary>
        Public Sub Assign(source As AppearanceObject)
            ' Only the font, the colors and the font style delta are copied here; DevExpress's
            ' Assign also takes over the Options flags, TextOptions and the other appearance
            ' settings.
            If source Is Nothing Then Return
            Font = source.Font
            ForeColor = source.ForeColor
            BackColor = source.BackColor
            BackColor2 = source.BackColor2
            BorderColor = source.BorderColor
            FontStyleDelta = source.FontStyleDelta
        End Sub
    End Class

End Namespace
