Imports Xunit
Imports C1.Win.C1FlexGrid

Public Class AccesMobileTests
    Inherits BaseTest

    ' La liste montre l'appareil et son statut ; le zoom ouvre frmMobile, OK enregistre et la liste se recharge.
    <Fact>
    Public Sub ListeLesAppareilsEtChangeLeurStatut()
        ' The seeded device starts with Status 1 and isBeta False. The assertions below expect
        ' status 1 to show as Autorisé and, after the edit, status 2 to show as Bloqué.
        Sql("INSERT INTO AccesMobile (NomDevice, IMEI, Status, DateOperation, isBeta) VALUES (@p0, @p1, @p2, @p3, @p4)",
            "Terminal quai", "358240051111110", 1, New Date(2024, 5, 2), False)
        Dim nom As Object = Nothing, statut As Object = Nothing, statutApres As Object = Nothing
        Using f As New extEntrepot.frmAccesMobile()
            ' The steps act in turn on the list, then on the frmMobile dialog that ZoomGrid opens,
            ' then on the list once it has reloaded.
            Modal.Run(Function() f.ShowDialog(),
                      Sub(x)
                          Dim g = CType(Champ(x, "fgResult"), C1FlexGrid)
                          ' Row 1 is the first data row below the header, with the name in column
                          ' 1 and the status text in column 3.
                          nom = g(1, 1)
                          statut = g(1, 3)
                          Appeler(x, "ZoomGrid", g.Rows(1))
                      End Sub,
                      Sub(m)
                          CType(Champ(m, "cbStatus"), ComboBox).SelectedIndex = 2
                          CType(Champ(m, "chkBeta"), CheckBox).Checked = True
                          Click("OK")(m)
                      End Sub,
                      Sub(x)
                          statutApres = CType(Champ(x, "fgResult"), C1FlexGrid)(1, 3)
                          x.Close()
                      End Sub)
        End Using
        Assert.Equal("Terminal quai", nom)
        Assert.Equal("Autorisé", statut)
        Assert.Equal("Bloqué", statutApres)
        ' Only the edited row can match isBeta = 1, because the seed set it False. So this checks
        ' that both the checkbox and combo index 2 reached the database.
        Assert.Equal(2L, CLng(Sql("SELECT Status FROM AccesMobile WHERE isBeta = 1")))
    End Sub
End Class
