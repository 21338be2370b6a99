' Réassort des étagères de picking (frmReassortStock, zoom frmSelectEtagere), comme l'hôte l'ouvre.
Imports Xunit
Imports extEntrepot

Public Class ReassortTests
    Inherits DepotTest

    <Fact>
    Public Sub ReassortSousLeSeuil_ValidationAutomatique()
        ' The shelves created with True are the picking shelves the grid proposes to refill (A011,
        ' A014, A016), and the others are the storage shelves they take stock from.
        Dim a011 = Etagere("A011", True), a012 = Etagere("A012", False), a013 = Etagere("A013", False)
        Dim a014 = Etagere("A014", True), a015 = Etagere("A015", False), a016 = Etagere("A016", True)
        Articles(1001, 1002, 1003)
        Stock(a011, 1001, 2) : Stock(a012, 1001, 10) : Stock(a013, 1001, 4) : Stock(Etagere("A017", False), 1001, -2)
        Stock(a014, 1002, 1) : Stock(a015, 1002, 6)
        ' A016 holds 50 of article 1003, above the threshold of 5, so 1003 gets no row.
        Stock(a016, 1003, 50) : Stock(a015, 1003, 5) ' au-dessus du seuil
        Using f As New frmReassortStock()
            Modal.Run(Function() f.ShowDialog(),
                      Sub(x)
                          Dim g = Grille(x)
                          CType(Champ(x, "tbMinQtt"), TextBox).Text = "5"
                          Click("Rafraichir")(x)
                          ' Picking à remplir, la moins pleine d'abord, avec l'étagère de stockage la plus pleine
                          Assert.Equal(2, g.Rows.Count - 3)
                          Assert.Equal("1002 A014 1 6 A015 6", Cellules(g, 3, 0, 3, 4, 6, 8, 9))
                          ' 12 is the storage stock of 1001: A012 10 + A013 4 + A017 -2.
                          Assert.Equal("1001 A011 2 12 A012 10", Cellules(g, 4, 0, 3, 4, 6, 8, 9))
                          ' The invalid "x" is typed first, and only the following "4" must remain
                          ' as the quantity.
                          Saisir(g, 3, 11, "x")
                          Saisir(g, 3, 11, "4")
                          DoubleClic(g, 4, 2)
                          ' A017 (-2), cachée par le filtre des quantités positives, reste dans la liste
                          Assert.Contains(CType(g(4, frmReassortStock.colDef.data), List(Of EtagereES)), Function(e) e.codeEtag = "A017")
                          ' 11 is the sum of the 4 typed for 1002 and the 7 now on the 1001 row.
                          Assert.Equal("7 11", Cellules(g, 4, 11) & " " & Cellules(g, 2, 11))
                          CType(Champ(x, "chkAutoValidate"), CheckBox).Checked = True
                          Click("OK")(x)
                      End Sub,
                      Sub(z)
                          Dim g = Grille(z)
                          Assert.Equal("A012 10 A013 4", Cellules(g, 2, 0, 1) & " " & Cellules(g, 3, 0, 1))
                          Saisir(g, 2, 2, "3")
                          Saisir(g, 3, 2, "4")
                          Click("OK")(z)
                      End Sub)
        End Using
        ' The movement created by the validation is the one with the highest Id.
        Dim idMvt = CInt(Sql("SELECT MAX(Id) FROM MouvementEntrepot"))
        ' The two lines for 1001 (3 + 4) add up to the 7 shown in the grid, and the line for 1002
        ' carries the 4 typed earlier.
        Assert.Equal("1001 A012>A011 3|1001 A013>A011 4|1002 A015>A014 4", Lignes(idMvt))
        Assert.Equal(CLng(MvtType.Interne), CLng(Sql("SELECT TypeMouvement FROM MouvementEntrepot WHERE Id = @p0", idMvt)))
        Assert.True(CBool(Sql("SELECT Termine FROM MouvementEntrepot WHERE Id = @p0", idMvt)))
        ' 2+7=9 on A011, 10-3=7 on A012, 4-4=0 on A013, 1+4=5 on A014, 6-4=2 on A015.
        Assert.Equal({9D, 7D, 0D, 5D, 2D}, {StockDe(a011, 1001), StockDe(a012, 1001), StockDe(a013, 1001), StockDe(a014, 1002), StockDe(a015, 1002)})
    End Sub
End Class
