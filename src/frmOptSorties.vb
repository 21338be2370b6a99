Imports Syvoza.slTools

Public Class frmOptSorties

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        ' Les valeurs sont validées avant l'écriture du fichier de configuration.
        UcOptSorties1.ValidateValues()
        cXMLConfig.SaveConfig(Defs.ConfigFile, Defs.cfgEntrepot)
    End Sub

End Class
