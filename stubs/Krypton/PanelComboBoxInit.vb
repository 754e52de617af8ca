' Stand-in for ComponentFactory Krypton Toolkit (designer initialisation of panels), written from this repository's callers (part 010); not the vendor's code.
Imports System.ComponentModel

Namespace ComponentFactory.Krypton.Toolkit

    Partial Public Class KryptonPanel
        Implements ISupportInitialize

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            SuspendLayout()
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            ResumeLayout(True)
        End Sub
    End Class

    Partial Public Class KryptonComboBox
        Implements ISupportInitialize

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            BeginUpdate()
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            EndUpdate()
        End Sub
    End Class

End Namespace
