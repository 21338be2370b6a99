Imports Xunit
Imports C1.Win.C1FlexGrid

Public Class StockTests
    Inherits BaseTest

    ' Allée A (rangées R1 : E1, R2 : E2), allée B (R1 : E3) ; articles 1 (PO-01) et 2 (JE-02).
    Private Sub Agencement()
        ' The filters below match on this data: "ol" is found only in the model Polo, "Mart" only
        ' in Martin, "Haut" and "Droit" each in one article.
        Sql("INSERT INTO Articles (id, code, ean, designation, modele, fournisseur, categorie, sous_categorie) VALUES (1, 'PO-01', '3000000000011', 'Polo bleu', 'Polo', 'Dupont', 'Haut', 'Manches courtes')")
        Sql("INSERT INTO Articles (id, code, designation, modele, fournisseur, categorie, sous_categorie) VALUES (2, 'JE-02', 'Jean brut', 'Jean', 'Martin', 'Bas', 'Droit')")
        Sql("INSERT INTO AlleeEntrepot (Code, IdSecteur) VALUES ('A', 1), ('B', 1)")
        Sql("INSERT INTO RangeeEntrepot (Code, IdAllee) VALUES ('R1', 1), ('R2', 1), ('R1', 2)")
        ' Range refers to the shelves as 1, 2 and 3, which are E1, E2 and E3 in insertion order.
        Sql("INSERT INTO EtagereEntrepot (Code, EAN, Picking, IdRangee) VALUES ('E1', '', 0, 1), ('E2', '', 0, 2), ('E3', '', 0, 3)")
    End Sub

    Private Sub Range(idEtag As Integer, idArt As Long, qtt As Decimal)
        ' The fixed lastChange date lets the last assert of MetEnPlaceLeStock tell which rows were
        ' rewritten.
        Sql("INSERT INTO RangementEntrepot (idEtag, idArt, qtt, lastChange) VALUES (@p0, @p1, @p2, @p3)", idEtag, idArt, qtt, New Date(2024, 1, 15))
    End Sub

    ' Lignes de données : code d'allée, de rangée, d'étagère ou id d'article, puis la quantité ; « T » le total général.
    Private Shared Function Lignes(x As Form) As String
        ' Row 1, column 9 holds the grand total. Each following row is named by the first
        ' non-empty cell among columns 0, 1, 3 and 6, and its quantity is taken from column 9.
        Dim g = CType(Champ(x, "fgResult"), C1FlexGrid)
        Dim s = "T=" & CStr(g(1, 9))
        For r = 2 To g.Rows.Count - 1
            ' First throws if all four cells are empty, so every row from 2 on must carry a code.
            s &= "|" & {g(r, 0), g(r, 1), g(r, 3), g(r, 6)}.First(Function(v) v IsNot Nothing AndAlso CStr(v) <> "") & "=" & CStr(g(r, 9))
        Next
        Return s
    End Function

    ' Consultation : totaux par étagère, rangée, allée, total général, et chacun des filtres.
    <Fact>
    Public Sub ConsulteLeStockAvecTotauxEtFiltres()
        Agencement()
        ' E1 holds article 1 ×5 and article 2 ×3, E2 holds article 2 ×0 and E3 holds article 1 ×4,
        ' so A=8, B=4 and T=12.
        Range(1, 1, 5) : Range(1, 2, 3) : Range(2, 2, 0) : Range(3, 1, 4)
        ' For example, "ol" keeps only article 1, so T=5+4=9. chkStockDiffZero drops the E2 line
        ' at 0, and chkStockEqualZero keeps only that line.
        Dim attendu As New Dictionary(Of String, String) From {
            {"", "T=12|A=8|R1=8|E1=8|1=5|2=3|R2=0|E2=0|2=0|B=4|R1=4|E3=4|1=4"},
            {"tbAllee=B", "T=4|B=4|R1=4|E3=4|1=4"},
            {"tbCodeFilter=JE", "T=3|A=3|R1=3|E1=3|2=3|R2=0|E2=0|2=0"},
            {"tbModelFilter=ol", "T=9|A=5|R1=5|E1=5|1=5|B=4|R1=4|E3=4|1=4"},
            {"tbFournFilter=Mart", "T=3|A=3|R1=3|E1=3|2=3|R2=0|E2=0|2=0"},
            {"tbCategFilter=Haut", "T=9|A=5|R1=5|E1=5|1=5|B=4|R1=4|E3=4|1=4"},
            {"tbSCatFilter=Droit", "T=3|A=3|R1=3|E1=3|2=3|R2=0|E2=0|2=0"},
            {"chkStockDiffZero", "T=12|A=8|R1=8|E1=8|1=5|2=3|B=4|R1=4|E3=4|1=4"},
            {"chkStockEqualZero", "T=0|A=0|R2=0|E2=0|2=0"}}
        Dim vu As New Dictionary(Of String, String)
        Using f As New extEntrepot.frmStockEntrepot()
            Modal.Run(Function() f.ShowDialog(),
                      Sub(x)
                          ' The same dialog is reused for every filter. Each pass resets all text
                          ' boxes and both check boxes, so only one filter applies to each search.
                          For Each filtre In attendu.Keys
                              For Each nom In {"tbAllee", "tbCodeFilter", "tbModelFilter", "tbFournFilter", "tbCategFilter", "tbSCatFilter"}
                                  ' For the key "tbAllee=B" the box gets "B", the text after "=".
                                  ' Every box that the key does not name is cleared.
                                  CType(Champ(x, nom), TextBox).Text = If(filtre.StartsWith(nom & "="), filtre.Substring(nom.Length + 1), "")
                              Next
                              CType(Champ(x, "chkStockDiffZero"), CheckBox).Checked = (filtre = "chkStockDiffZero")
                              CType(Champ(x, "chkStockEqualZero"), CheckBox).Checked = (filtre = "chkStockEqualZero")
                              Click("Rechercher")(x)
                              vu(filtre) = Lignes(x)
                          Next
                          ' No OK button is used here, so the dialog is closed directly.
                          x.Close()
                      End Sub)
        End Using
        Assert.Equal(attendu, vu)
    End Sub

    ' Mise en place ; étagère vide listée, ajout (F2) avec totaux, second ajout refusé,
    ' quantités saisies dans la grille et validées par Entrée, qui descend d'une ligne (totaux par la
    ' différence, date enregistrée) : Suppr sur l'article passé de 0 à 3 ne supprime rien, sur celui
    ' passé à 0 le supprime, puis Suppr sur la ligne remontée (article à 3) : rien n'est supprimé.
    <Fact>
    Public Sub MetEnPlaceLeStock()
        Agencement()
        ' E1 starts with article 1 at 5 and article 2 at 0.
        Range(1, 1, 5) : Range(1, 2, 0)
        Dim etapes As New List(Of String)
        ' touche sets the current grid row, then sends the key to the form's OnKeyDown, not to the
        ' grid.
        Dim touche = Sub(x As Form, ligne As Integer, k As Keys)
                         CType(Champ(x, "fgResult"), C1FlexGrid).Row = ligne
                         Appeler(x, "OnKeyDown", New KeyEventArgs(k))
                     End Sub
        ' saisie types one character into the quantity column, column 9, commits it with Tab
        ' through ProcessCmdKey, and records the grid.
        Dim saisie = Sub(x As Form, ligne As Integer, texte As Char)
                         Dim g = CType(Champ(x, "fgResult"), C1FlexGrid)
                         g.Row = ligne : g.Col = 9
                         Appeler(g, "OnKeyPress", New KeyPressEventArgs(texte))
                         Appeler(g, "ProcessCmdKey", New Message(), Keys.Tab)
                         etapes.Add(Lignes(x))
                     End Sub
        ' In InitMode the first search lists every shelf, E2 and E3 included, even though they
        ' hold nothing.
        Using f As New extEntrepot.frmStockEntrepot() With {.InitMode = True}
            Modal.Run(Function() f.ShowDialog(),
                      Sub(x)
                          Click("Rechercher")(x)
                          etapes.Add(Lignes(x))
                          ' Rows 2 to 11 are A, R1, E1, 1, 2, R2, E2, B, R1, E3, so row 8 is E2;
                          ' PO-01 is added to it with 7.
                          touche(x, 8, Keys.F2)
                      End Sub,
                      Repondre("PO-01"), Repondre("7"),
                      Sub(x)
                          etapes.Add(Lignes(x))
                          ' Row 9 is now PO-01 on E2. Adding PO-01 again is refused, and the OK
                          ' click dismisses that message.
                          touche(x, 9, Keys.F2)
                      End Sub,
                      Repondre("PO-01"), Click("OK"),
                      Sub(x)
                          ' Article 2 on E1 goes from 0 to 3, and the totals move by +3: E1
                          ' becomes 8 and T becomes 15.
                          saisie(x, 6, "3"c)
                          touche(x, 6, Keys.Delete)
                          etapes.Add(Lignes(x))
                          ' Article 1 on E1 goes from 5 to 0, so T=15-5=10.
                          saisie(x, 5, "0"c)
                          touche(x, 5, Keys.Delete)
                          etapes.Add(Lignes(x))
                          ' Once article 1 is removed, article 2 (at 3) has moved up to row 5.
                          touche(x, 5, Keys.Delete)
                          etapes.Add(Lignes(x))
                          ' A non-digit changes nothing, so the last step equals the previous one.
                          saisie(x, 5, "x"c)
                          x.Close()
                      End Sub)
        End Using
        Assert.Equal({"T=5|A=5|R1=5|E1=5|1=5|2=0|R2=0|E2=0|B=0|R1=0|E3=0",
                      "T=12|A=12|R1=5|E1=5|1=5|2=0|R2=7|E2=7|1=7|B=0|R1=0|E3=0",
                      "T=15|A=15|R1=8|E1=8|1=5|2=3|R2=7|E2=7|1=7|B=0|R1=0|E3=0",
                      "T=15|A=15|R1=8|E1=8|1=5|2=3|R2=7|E2=7|1=7|B=0|R1=0|E3=0",
                      "T=10|A=10|R1=3|E1=3|1=0|2=3|R2=7|E2=7|1=7|B=0|R1=0|E3=0",
                      "T=10|A=10|R1=3|E1=3|2=3|R2=7|E2=7|1=7|B=0|R1=0|E3=0",
                      "T=10|A=10|R1=3|E1=3|2=3|R2=7|E2=7|1=7|B=0|R1=0|E3=0",
                      "T=10|A=10|R1=3|E1=3|2=3|R2=7|E2=7|1=7|B=0|R1=0|E3=0"}, etapes)
        ' The rows left are E1/article 2 at 3 and E2/article 1 at 7, which gives 2 rows and a sum
        ' of 10.
        Assert.Equal(2L, CLng(Sql("SELECT COUNT(*) FROM RangementEntrepot")))
        Assert.Equal(10D, CDec(Sql("SELECT SUM(qtt) FROM RangementEntrepot")))
        ' Only the E1/article 2 row was rewritten by an entry, so only its lastChange is later
        ' than the date set by Range.
        Assert.Equal(1L, CLng(Sql("SELECT COUNT(*) FROM RangementEntrepot WHERE idEtag = 1 AND idArt = 2 AND lastChange > @p0", New Date(2024, 1, 15))))
    End Sub
End Class
