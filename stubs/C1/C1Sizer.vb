' Stand-in : panneau C1Sizer de ComponentOne (disposition des contrôles d'une fiche), écrit d'après ses appelants dans src/.
Imports System.ComponentModel

Namespace C1.Win.C1Sizer

    Public Enum AutoSizeEnum
        None = 0
        Grid = 1
    End Enum

    ''' <summary>
    ''' Panneau qui, en mode Grid, dispose ses contrôles dans sa taille : le plus grand contrôle (la
    ''' grille) prend la place qui reste ; les contrôles placés sous lui restent sous lui, en bas du
    ''' panneau ; ceux placés à sa droite restent à sa droite ; ceux qui atteignent la moitié droite
    ''' de la grille suivent son bord droit (ceux qui vont d'une moitié à l'autre s'étirent, sauf les
    ''' boutons) ; les autres restent en place. La disposition de référence est celle de la première
    ''' apparition, la disposition est refaite à chaque changement de taille.
    ''' </summary>
    Public Class C1Sizer
        Inherits Panel
        Implements ISupportInitialize

        ' Écart entre la grille et les contrôles placés sous elle quand la référence les fait se chevaucher.
        Private Const Ecart As Integer = 4

        Private _ref As Dictionary(Of Control, Rectangle)
        Private _main As Control

        Public Shadows Property AutoSizeMode As AutoSizeEnum = AutoSizeEnum.Grid
        ''' <summary>Définition de la grille de disposition (gardée, non interprétée).</summary>
        Public Property GridDefinition As String = ""
        Public Property SplitterWidth As Integer = 1

        Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
            MyBase.OnVisibleChanged(e)
            If Visible AndAlso _ref Is Nothing Then
                SaveLayout()
                Disposer()
            End If
        End Sub

        Private Sub SaveLayout()
            _ref = New Dictionary(Of Control, Rectangle)
            _main = Nothing
            For Each ctl As Control In Controls
                _ref(ctl) = ctl.Bounds
                If ctl.Visible AndAlso (_main Is Nothing OrElse ctl.Width * ctl.Height > _main.Width * _main.Height) Then _main = ctl
            Next
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            Disposer()
        End Sub

        Private Sub Disposer()
            If _ref Is Nothing OrElse _main Is Nothing OrElse AutoSizeMode = AutoSizeEnum.None Then Return
            Dim m As Rectangle = _ref(_main)
            Dim milieu As Integer = m.X + m.Width \ 2
            ' Place des contrôles visibles à droite de la grille et sous elle.
            Dim aDroite, dessous As Integer
            For Each kv As KeyValuePair(Of Control, Rectangle) In _ref
                Dim b As Rectangle = kv.Value
                If kv.Key Is _main OrElse Not kv.Key.Visible Then Continue For
                If b.X >= m.Right Then
                    aDroite = Math.Max(aDroite, b.Right - m.Right)
                ElseIf b.Bottom > m.Bottom AndAlso b.Y > m.Y Then
                    dessous = Math.Max(dessous, Math.Max(Ecart, b.Y - m.Bottom) + b.Height)
                End If
            Next
            ' La grille garde sa place en haut à gauche et sa marge de gauche à droite et en bas.
            Dim g As New Rectangle(m.X, m.Y,
                                   Math.Max(50, ClientSize.Width - m.X - aDroite - m.X),
                                   Math.Max(50, ClientSize.Height - m.X - dessous - m.Y))
            _main.Bounds = g
            For Each kv As KeyValuePair(Of Control, Rectangle) In _ref
                Dim ctl As Control = kv.Key
                Dim b As Rectangle = kv.Value
                If ctl Is _main OrElse ctl.Parent IsNot Me Then Continue For
                Dim x As Integer = b.X
                Dim w As Integer = b.Width
                If b.X >= m.Right Then
                    x = g.Right + b.X - m.Right
                ElseIf b.Right > milieu Then
                    ' Son bord droit garde son écart au bord droit de la grille, dans le panneau.
                    Dim droite As Integer = Math.Min(ClientSize.Width, g.Right - (m.Right - b.Right))
                    If b.X < milieu AndAlso Not TypeOf ctl Is Button Then
                        w = Math.Max(20, droite - b.X)
                    Else
                        x = droite - b.Width
                    End If
                End If
                Dim y As Integer = b.Y
                If b.X < m.Right AndAlso b.Bottom > m.Bottom AndAlso b.Y > m.Y Then y = g.Bottom + Math.Max(Ecart, b.Y - m.Bottom)
                ctl.Bounds = New Rectangle(x, y, w, b.Height)
            Next
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

    End Class

End Namespace
