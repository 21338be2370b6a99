' Stand-in : fiche de dialogue de base de l'hôte (Syvoza.slBase.frmBaseDlg), écrite d'après ses appelants dans src/.
Namespace Syvoza.slBase

    ''' <summary>
    ''' Dialogue modal simple, avec une bulle d'aide tTip pour ses contrôles.
    ''' Sous Mono, un bouton à DialogResult ferme la fiche avant que ses gestionnaires Click ne
    ''' tournent : à l'ouverture, la fiche reprend le DialogResult de ses boutons et ne le donne
    ''' qu'après eux, sauf si l'un d'eux a écrit DialogResult (None garde la fiche ouverte).
    ''' </summary>
    Public Class frmBaseDlg
        Inherits Form

        Private ReadOnly baseComponents As New System.ComponentModel.Container()
        Protected Friend tTip As ToolTip
        Private ReadOnly _resBoutons As New Dictionary(Of Button, DialogResult)
        ' DialogResult écrit depuis l'ouverture ou depuis le dernier clic d'un bouton repris.
        Private _ecrit As Boolean

        Public Sub New()
            tTip = New ToolTip(baseComponents)
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False
            MinimizeBox = False
            ShowInTaskbar = False
            StartPosition = FormStartPosition.CenterParent
        End Sub

        Public Shadows Property DialogResult As DialogResult
            Get
                Return MyBase.DialogResult
            End Get
            Set(ByVal value As DialogResult)
                _ecrit = True
                MyBase.DialogResult = value
            End Set
        End Property

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            MyBase.OnLoad(e)
            If Type.GetType("Mono.Runtime") IsNot Nothing Then ReprendreBoutons(Me)
            _ecrit = False
        End Sub

        ''' <summary>Ôte aux boutons leur DialogResult et le garde ; BoutonClic, ajouté après les gestionnaires de la fiche, le donne.</summary>
        Private Sub ReprendreBoutons(ByVal parent As Control)
            For Each c As Control In parent.Controls
                Dim bt As Button = TryCast(c, Button)
                If bt IsNot Nothing AndAlso bt.DialogResult <> DialogResult.None Then
                    _resBoutons(bt) = bt.DialogResult
                    bt.DialogResult = DialogResult.None
                    AddHandler bt.Click, AddressOf BoutonClic
                End If
                ReprendreBoutons(c)
            Next
        End Sub

        Private Sub BoutonClic(ByVal sender As Object, ByVal e As EventArgs)
            If Not _ecrit Then MyBase.DialogResult = _resBoutons(DirectCast(sender, Button))
            _ecrit = False
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then baseComponents.Dispose()
            MyBase.Dispose(disposing)
        End Sub

    End Class

End Namespace
