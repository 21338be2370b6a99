' Stand-in : panneau C1Sizer de ComponentOne (disposition des contrôles d'une fiche), écrit d'après ses appelants dans src/.
Imports System.ComponentModel

Namespace C1.Win.C1Sizer

    Public Enum AutoSizeEnum
        None = 0
        Grid = 1
    End Enum

    ''' <summary>
    ''' Panneau qui, en mode Grid, suit la taille de la fiche : le plus grand contrôle (la grille)
    ''' s'étire, les contrôles placés sous lui descendent (à droite pour ceux de la moitié droite),
    ''' ceux placés à sa droite glissent à droite, ceux au-dessus restent en place.
    ''' La disposition de référence est celle de la première apparition.
    ''' </summary>
    Public Class C1Sizer
        Inherits Panel
        Implements ISupportInitialize

        Private _ref As Dictionary(Of Control, Rectangle)
        Private _refSize As Size
        Private _main As Control

        Public Shadows Property AutoSizeMode As AutoSizeEnum = AutoSizeEnum.Grid
        ''' <summary>Définition de la grille de disposition (gardée, non interprétée).</summary>
        Public Property GridDefinition As String = ""
        Public Property SplitterWidth As Integer = 1

        Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
            MyBase.OnVisibleChanged(e)
            If Visible AndAlso _ref Is Nothing Then SaveLayout()
        End Sub

        Private Sub SaveLayout()
            _refSize = ClientSize
            _ref = New Dictionary(Of Control, Rectangle)
            _main = Nothing
            For Each ctl As Control In Controls
                _ref(ctl) = ctl.Bounds
                If ctl.Visible AndAlso (_main Is Nothing OrElse ctl.Width * ctl.Height > _main.Width * _main.Height) Then _main = ctl
            Next
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            If _ref Is Nothing OrElse AutoSizeMode = AutoSizeEnum.None Then Return
            Dim dx As Integer = ClientSize.Width - _refSize.Width
            Dim dy As Integer = ClientSize.Height - _refSize.Height
            Dim mainRef As Rectangle = If(_main Is Nothing, Rectangle.Empty, _ref(_main))
            For Each kv As KeyValuePair(Of Control, Rectangle) In _ref
                Dim ctl As Control = kv.Key
                Dim b As Rectangle = kv.Value
                If ctl.Parent IsNot Me Then Continue For
                If ctl Is _main Then
                    ctl.Bounds = New Rectangle(b.X, b.Y, Math.Max(50, b.Width + dx), Math.Max(50, b.Height + dy))
                Else
                    Dim below As Boolean = _main IsNot Nothing AndAlso b.Y >= mainRef.Bottom
                    Dim right As Boolean = _main IsNot Nothing AndAlso b.X >= mainRef.Right
                    Dim x As Integer = b.X + If(right OrElse (below AndAlso b.X + b.Width \ 2 > _refSize.Width \ 2), dx, 0)
                    Dim y As Integer = b.Y + If(below, dy, 0)
                    ctl.Location = New Point(x, y)
                End If
            Next
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

    End Class

End Namespace
