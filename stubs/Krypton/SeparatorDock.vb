' Stand-in (own code) for the Krypton separator docked to fill its layout cell, as 003 BirdBase.frmRingausgabe docks it.
Imports System.Windows.Forms

Namespace ComponentFactory.Krypton.Toolkit
    Partial Public Class KryptonSeparator
        ''' <summary>The Splitter base takes only edge docking: a separator filling its cell stands vertical, docked left.</summary>
        Public Overrides Property Dock As DockStyle
            Get
                Return MyBase.Dock
            End Get
            Set(value As DockStyle)
                MyBase.Dock = If(value = DockStyle.Fill OrElse value = DockStyle.None, DockStyle.Left, value)
            End Set
        End Property
    End Class
End Namespace
