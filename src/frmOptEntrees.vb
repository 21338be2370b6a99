Imports Syvoza.slTools

Public Class frmOptEntrees

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        ' Pushes the control's edited values into the configuration first, so the save below
        ' writes them.
        UcOptEntrees1.ValidateValues()
        cXMLConfig.SaveConfig(Defs.ConfigFile, Defs.cfgEntrepot)
    End Sub

End Class
