Imports Xunit
Imports C1.Win.C1FlexGrid

Public Class AccesMobileTests
    Inherits BaseTest

    <Fact>
    Public Sub ListeLesAppareilsEtLeurStatut()
        Sql("INSERT INTO AccesMobile (NomDevice, IMEI, Status, DateOperation, isBeta) VALUES (@p0, @p1, @p2, @p3, @p4)",
            "Terminal quai", "358240051111110", 1, New Date(2024, 5, 2), False)
        Dim nom As Object = Nothing, statut As Object = Nothing
        Using f As New extEntrepot.frmAccesMobile()
            Modal.Run(Function() f.ShowDialog(),
                      Sub(x)
                          Dim g = CType(Champ(x, "fgResult"), C1FlexGrid)
                          nom = g(1, 1)
                          statut = g(1, 3)
                          x.Close()
                      End Sub)
        End Using
        Assert.Equal("Terminal quai", nom)
        Assert.Equal("Autorisé", statut)
    End Sub
End Class
