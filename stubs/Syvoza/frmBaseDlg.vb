' Stand-in : fiche de dialogue de base de l'hôte (Syvoza.slBase.frmBaseDlg), écrite d'après ses appelants dans src/.
Namespace Syvoza.slBase

    ''' <summary>Dialogue modal simple, avec une bulle d'aide tTip pour ses contrôles.</summary>
    Public Class frmBaseDlg
        Inherits Form

        Private ReadOnly baseComponents As New System.ComponentModel.Container()
        Protected Friend tTip As ToolTip

        Public Sub New()
            tTip = New ToolTip(baseComponents)
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False
            MinimizeBox = False
            ShowInTaskbar = False
            StartPosition = FormStartPosition.CenterParent
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then baseComponents.Dispose()
            MyBase.Dispose(disposing)
        End Sub

    End Class

End Namespace
