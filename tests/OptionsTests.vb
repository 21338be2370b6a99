Imports System.IO
Imports System.Reflection
Imports Xunit
Imports extEntrepot

Public Class OptionsTests
    Inherits BaseTest

    ''' <summary>
    ''' Coche only casts what Champ returns for the name to a CheckBox, so a control of another type
    ''' makes the cast throw and fails the test there.
    ''' </summary>
    Private Shared Function Coche(f As Control, nom As String) As CheckBox
        Return CType(Champ(f, nom), CheckBox)
    End Function

    ' Les options de remplissage des entrées et des sorties, OK, sont écrites dans le fichier de config.
    <Fact>
    Public Sub OptionsDeRemplissageEnregistrees()
        ' The entry and exit option dialogs are opened and confirmed one after the other, and both
        ' write into the same config file, which is read back only once at the end.
        Using f As New frmOptEntrees()
            Modal.Run(Function() f.ShowDialog(),
                      Sub(x)
                          Coche(Champ(x, "UcOptEntrees1"), "chkAutoFillEtag").Checked = True
                          Click("OK")(x)
                      End Sub)
        End Using
        Using f As New frmOptSorties()
            Modal.Run(Function() f.ShowDialog(),
                      Sub(x)
                          Dim uc = Champ(x, "UcOptSorties1")
                          Coche(uc, "chkAutoFillEtag").Checked = True
                          Coche(uc, "chkSortieOnlyPicking").Checked = False
                          ' Only this radio button is checked here, and the two priority flags
                          ' asserted below must come out as false and true.
                          CType(Champ(uc, "rbSortiePrioriteMoinsMouvement"), RadioButton).Checked = True
                          Click("OK")(x)
                      End Sub)
        End Using
        ' The config is reloaded from the file on disk, not from the forms, so these asserts hold
        ' only if each OK actually wrote the file.
        Dim cfg = Syvoza.slTools.cXMLConfig.LoadConfig(Of CEntrepotConfig)(Defs.ConfigFile)
        Assert.True(cfg.Entree_AutoFill)
        Assert.True(cfg.Sortie_AutoFill)
        Assert.False(cfg.Sortie_OnlyPicking)
        Assert.False(cfg.Sortie_PrioriteMoinsPleine)
        Assert.True(cfg.Sortie_PrioriteSecteur)
    End Sub

    ' Nom du dépôt, options changées ; la question des colis fermés refusée laisse le dialogue
    ' ouvert sans rien écrire, acceptée tout est écrit ; un nouveau chargement de Defs relit les options.
    <Fact>
    Public Sub OptionsDuModuleEnregistreesEtRelues()
        ' ecritApresNon starts at True, so the assert False below can only pass if the handler
        ' after "Non" really ran and found no file.
        Dim depot As String = Nothing, ecritApresNon As Boolean = True
        Using f As New frmOptions()
            ' The handlers follow the windows in order: edit and press OK, refuse the
            ' closed-parcels question, check the file and press OK again, then accept the
            ' question.
            Modal.Run(Function() f.ShowDialog(),
                      Sub(x)
                          depot = CType(Champ(x, "lblDepot"), Label).Text
                          Coche(x, "chkCanEditUnfinishedMvt").Checked = True
                          Coche(x, "chkRangementColisFermes").Checked = True
                          CType(Champ(x, "tbLevelStockEdit"), NumericUpDown).Value = 2
                          CType(Champ(x, "tbLevelFinishedMvtEdit"), NumericUpDown).Value = 3
                          Coche(Champ(x, "UcOptEntrees1"), "chkAutoFillEtag").Checked = True
                          Click("OK")(x)
                      End Sub,
                      Click("Non"),
                      Sub(x)
                          ' Refusing the question leaves the dialog open, so this test proves
                          ' nothing was written only if no config file existed before the test.
                          ecritApresNon = File.Exists(Defs.ConfigFile)
                          Click("OK")(x)
                      End Sub,
                      Click("Oui"))
        End Using
        Assert.Equal("Dépôt associé: Dépôt central", depot)
        Assert.False(ecritApresNon)

        ' The private static _cfgEntrepot field of Defs is cleared so that the next frmOptions
        ' reads the options from the file, not from the object already in memory. If the field is
        ' renamed, GetField returns Nothing and SetValue throws.
        GetType(Defs).GetField("_cfgEntrepot", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, Nothing)
        Dim relu As New List(Of Object)
        Using f As New frmOptions()
            Modal.Run(Function() f.ShowDialog(),
                      Sub(x)
                          ' chkFusionLignesRangement is never touched above, so it must still read
                          ' False after reloading.
                          relu.AddRange({Coche(x, "chkCanEditUnfinishedMvt").Checked, Coche(x, "chkFusionLignesRangement").Checked,
                                         Coche(x, "chkRangementColisFermes").Checked, CType(Champ(x, "tbLevelStockEdit"), NumericUpDown).Value,
                                         CType(Champ(x, "tbLevelFinishedMvtEdit"), NumericUpDown).Value,
                                         Coche(Champ(x, "UcOptEntrees1"), "chkAutoFillEtag").Checked})
                          ' Annuler closes the dialog without writing the options again.
                          Click("Annuler")(x)
                      End Sub)
        End Using
        ' NumericUpDown.Value is a Decimal, so the expected values are 2D and 3D; a boxed Integer
        ' 2 would not equal a boxed Decimal 2.
        Assert.Equal(New Object() {True, False, True, 2D, 3D, True}, relu)
    End Sub
End Class
