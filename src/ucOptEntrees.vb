''' <summary>
''' Shows cfgEntrepot.Entree_AutoFill in the checkbox on load; ValidateValues writes the checkbox
''' back into cfgEntrepot.
''' </summary>
Public Class ucOptEntrees

    Private Sub ucOptEntrees_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        chkAutoFillEtag.Checked = cfgEntrepot.Entree_AutoFill
    End Sub

    Public Sub ValidateValues()
        cfgEntrepot.Entree_AutoFill = chkAutoFillEtag.Checked
    End Sub

End Class
