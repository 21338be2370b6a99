''' <summary>
''' Copies four exit settings from cfgEntrepot into the controls on Load, and ValidateValues writes
''' them back, so edits reach cfgEntrepot only when it is called.
''' </summary>
Public Class ucOptSorties

    Private Sub ucOptSorties_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        chkAutoFillEtag.Checked = cfgEntrepot.Sortie_AutoFill
        chkSortieOnlyPicking.Checked = cfgEntrepot.Sortie_OnlyPicking
        chkSortiePrioriteSecteur.Checked = cfgEntrepot.Sortie_PrioriteSecteur
        rbSortiePrioriteMoinsPleines.Checked = cfgEntrepot.Sortie_PrioriteMoinsPleine
        rbSortiePrioriteMoinsMouvement.Checked = Not cfgEntrepot.Sortie_PrioriteMoinsPleine
    End Sub

    Public Sub ValidateValues()
        cfgEntrepot.Sortie_AutoFill = chkAutoFillEtag.Checked
        cfgEntrepot.Sortie_OnlyPicking = chkSortieOnlyPicking.Checked
        cfgEntrepot.Sortie_PrioriteSecteur = chkSortiePrioriteSecteur.Checked
        ' Only the first radio button is read back, because Load sets the second to the opposite
        ' of this setting.
        cfgEntrepot.Sortie_PrioriteMoinsPleine = rbSortiePrioriteMoinsPleines.Checked
    End Sub

End Class
