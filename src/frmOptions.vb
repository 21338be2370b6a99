' Edits the shared Defs.cfgEntrepot warehouse settings: loading copies them into the controls, and
' OK copies the controls back and saves them to the configuration file.
Imports Syvoza.slCommun
Imports Syvoza.slTools
Imports Syvoza.slConnect

Public Class frmOptions
    Private Sub frmOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' First throws when no FournMags row matches the current depot id, so the form fails to
        ' load without a matching depot.
        Using dc As New dcEntrepotDataContext(Syvoza.slConnect.defs.gDBConfigMgr.cxString)
            lblDepot.Text = "Dépôt associé: " & dc.FournMags.First(Function(x) x.id = Syvoza.slCommun.defs.gIdDepot).raison_sociale
        End Using

        chkCanEditUnfinishedMvt.Checked = Defs.cfgEntrepot.CanEditUnfinishedMvt
        chkFusionLignesRangement.Checked = Defs.cfgEntrepot.FusionLignesRangement
        chkRangementColisFermes.Checked = Defs.cfgEntrepot.RangementColisFermes
        tbLevelStockEdit.Value = Defs.cfgEntrepot.LevelStockEdit
        tbLevelFinishedMvtEdit.Value = Defs.cfgEntrepot.LevelFinishedMvtEdit
    End Sub

    Private Sub btOK_Click(sender As Object, e As EventArgs) Handles btOK.Click
        If chkRangementColisFermes.Checked AndAlso
           SyvozaMessage.Show("Vous avez choisi de ranger les colis fermés lors des entrées de stock de colis",
                               "Cela impose que si vos bons contiennent des colis, ils ne peuvent pas aussi contenir d'articles",
                               "Confirmez-vous l'opération ?",
                               "Gestion des colis") = Windows.Forms.DialogResult.No Then

            ' Answering No to the closed-parcel warning resets the result to None, which keeps the
            ' dialog open, and Exit Sub skips every assignment and the save below.
            DialogResult = Windows.Forms.DialogResult.None
            Exit Sub
        End If
        ' These assignments change the shared configuration in memory at once; only SaveConfig
        ' writes them to disk.
        Defs.cfgEntrepot.CanEditUnfinishedMvt = chkCanEditUnfinishedMvt.Checked
        Defs.cfgEntrepot.FusionLignesRangement = chkFusionLignesRangement.Checked
        Defs.cfgEntrepot.RangementColisFermes = chkRangementColisFermes.Checked

        Defs.cfgEntrepot.LevelStockEdit = CInt(tbLevelStockEdit.Value)
        Defs.cfgEntrepot.LevelFinishedMvtEdit = CInt(tbLevelFinishedMvtEdit.Value)

        ' Both panels run before SaveConfig, so the file is written only after their validation.
        UcOptSorties1.ValidateValues()
        UcOptEntrees1.ValidateValues()

        cXMLConfig.SaveConfig(Defs.ConfigFile, Defs.cfgEntrepot)
    End Sub
End Class
