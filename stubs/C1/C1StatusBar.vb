' Stand-in : barre d'état C1StatusBar de ComponentOne (C1Ribbon), écrite d'après ses appelants dans src/.
Imports System.ComponentModel

Namespace C1.Win.C1Ribbon

    ''' <summary>Barre d'état en bas de fiche ; Text s'affiche dans son unique zone.</summary>
    Public Class C1StatusBar
        Inherits StatusStrip
        Implements ISupportInitialize

        Private ReadOnly _label As New ToolStripStatusLabel()

        Public Sub New()
            Items.Add(_label)
            Dock = DockStyle.Bottom
        End Sub

        Public Overrides Property Text As String
            Get
                Return If(_label Is Nothing, "", _label.Text)
            End Get
            Set(value As String)
                If _label IsNot Nothing Then _label.Text = value
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

    End Class

End Namespace
