' Bons de livraison qui entrent et sortent du dépôt (cEntrepotStockMgr, frmEntreeStock, frmSortieStock,
' frmSelectEtagere), pilotés comme l'hôte le fait, et les règles de cComputeMvt dessous.
Imports System.IO
Imports Xunit
Imports C1.Win.C1FlexGrid
Imports extEntrepot

''' <summary>Base des tests du dépôt : étagères, stock, bons, saisies dans les grilles, mouvements lus.</summary>
Public MustInherit Class DepotTest
    Inherits BaseTest

    ''' <summary>Une étagère (dans une allée et une rangée neuves du secteur) ; rend son id.</summary>
    Protected Function Etagere(code As String, picking As Boolean, Optional secteur As Integer = 1) As Integer
        Sql("INSERT INTO AlleeEntrepot (Code, IdSecteur) VALUES (@p0, @p1)", code.Substring(0, 1), secteur)
        Sql("INSERT INTO RangeeEntrepot (Code, IdAllee) SELECT '01', MAX(Id) FROM AlleeEntrepot")
        Sql("INSERT INTO EtagereEntrepot (Code, Picking, IdRangee) SELECT @p0, @p1, MAX(Id) FROM RangeeEntrepot", code, picking)
        Return CInt(Sql("SELECT MAX(Id) FROM EtagereEntrepot"))
    End Function

    Protected Sub Stock(idEtag As Integer, idArt As Long, qtt As Decimal)
        Sql("INSERT INTO RangementEntrepot (idEtag, idArt, qtt, lastChange) VALUES (@p0, @p1, @p2, @p3)", idEtag, idArt, qtt, Now)
    End Sub

    Protected Function StockDe(idEtag As Integer, idArt As Long) As Decimal
        Return CDec(Sql("SELECT qtt FROM RangementEntrepot WHERE idEtag = @p0 AND idArt = @p1", idEtag, idArt))
    End Function

    Protected Sub Articles(ParamArray ids As Long())
        For Each id In ids
            Sql("INSERT INTO Articles (id, code, designation) VALUES (@p0, @p1, @p2)", id, "ART" & id, "Article " & id)
        Next
    End Sub

    ''' <summary>Un bon du dépôt (idMag 1) avec ses lignes (article, quantité, article, quantité...).</summary>
    Protected Sub Bon(type As Integer, ParamArray lignes As Decimal())
        Sql("INSERT INTO LivraisonRetour (numero, type, idMag, idFourn, pointe) VALUES (5001, @p0, 1, 2, 1)", type)
        For i = 0 To lignes.Length - 1 Step 2
            Sql("INSERT INTO LigneLivr (idBon, idArt, quantite) VALUES (1, @p0, @p1)", CLng(lignes(i)), lignes(i + 1))
        Next
    End Sub

    ''' <summary>Lignes du mouvement, triées : « article [stockage&gt;]étagère qtt » séparées par « | ».</summary>
    Protected Function Lignes(idMvt As Integer) As String
        Using dc As New dcEntrepotDataContext(Syvoza.slConnect.defs.gDBConfigMgr.cxString())
            Dim codes = dc.EtagereEntrepots.ToDictionary(Function(e) e.Id, Function(e) e.Code)
            Return String.Join("|", dc.MouvementEntrepotItems.Where(Function(i) i.idMouvement = idMvt).ToList().
                Select(Function(i) String.Format("{0} {1}{2} {3:0.##}", i.idArt, If(i.idStockage.HasValue, codes(i.idStockage.Value) & ">", ""), codes(i.idEtagere), i.qtt)).OrderBy(Function(s) s))
        End Using
    End Function

    Protected Shared Function Grille(f As Form) As C1FlexGrid
        Return CType(Champ(f, "fgResult"), C1FlexGrid)
    End Function

    ''' <summary>Valeurs des cellules d'une ligne (nombres sans zéros inutiles), séparées par des espaces.</summary>
    Protected Shared Function Cellules(g As C1FlexGrid, r As Integer, ParamArray cols As Integer()) As String
        Return String.Join(" ", cols.Select(Function(c) String.Format(Globalization.CultureInfo.InvariantCulture, "{0:0.##}", g(r, c))))
    End Function

    ''' <summary>Saisie d'une valeur dans une cellule par l'éditeur de la grille, validée comme par Entrée.</summary>
    Protected Shared Sub Saisir(g As C1FlexGrid, r As Integer, c As Integer, texte As String)
        Assert.True(g.StartEditing(r, c, texte))
        g.FinishEditing(False)
    End Sub

    ''' <summary>Double-clic de la souris sur une cellule.</summary>
    Protected Shared Sub DoubleClic(g As C1FlexGrid, r As Integer, c As Integer)
        g.Select(r, c)
        Dim rc = CType(Appeler(g, "CellRect", r, c), Rectangle)
        Appeler(g, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, rc.X + 2, rc.Y + 2, 0))
        Appeler(g, "OnDoubleClick", EventArgs.Empty)
    End Sub

    ''' <summary>ProcessEntrepotUpdate de l'hôte, les étapes jouant sur les fiches qu'il ouvre.</summary>
    Protected Shared Sub Traiter(mgr As cEntrepotStockMgr, ParamArray etapes As Action(Of Form)())
        Modal.Run(Function()
                      mgr.ProcessEntrepotUpdate()
                      Return DialogResult.OK
                  End Function, etapes)
    End Sub
End Class

Public Class BonsTests
    Inherits DepotTest

    <Fact>
    Public Sub EntreeDUnBonRepartieEtLieeAuMouvement()
        Dim a011 = Etagere("A011", True), a013 = Etagere("A013", False)
        Etagere("A012", False)
        Articles(1001)
        Stock(a011, 1001, 2) : Stock(a013, 1001, 0)
        Bon(0, 1001, 10)
        Dim mgr As New cEntrepotStockMgr()
        mgr.PrepareEntrepotUpdateFromBL(1)
        Dim dossier = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "impressions")
        Directory.CreateDirectory(dossier)
        Dim avant = Directory.GetFiles(dossier)
        Traiter(mgr,
                Sub(f)
                    Dim g = Grille(f)
                    Assert.IsType(Of frmEntreeStock)(f)
                    Assert.Equal("1001 10", Cellules(g, 3, 0, 3))
                    Click("Remplir les étagères")(f)
                    Assert.Equal("A011 2 10 A013 0 0", Cellules(g, 3, 5, 6, 7, 9, 10, 4))
                    Saisir(g, 3, 7, "6")
                    ' Nouvelle étagère choisie dans le combo de la colonne
                    Assert.True(g.StartEditing(3, 13))
                    Dim cb = CType(g.Editor, ComboBox)
                    cb.SelectedIndex = cb.FindStringExact("A012")
                    g.FinishEditing(False)
                    Saisir(g, 3, 15, "2")
                    Assert.Equal("2", Cellules(g, 3, 4))
                    DoubleClic(g, 3, 2)
                    ' Après le zoom : plus rien à répartir, la nouvelle étagère toujours affichée
                    Assert.Equal("6 2 A012 2 0", Cellules(g, 3, 7, 11, 13, 15, 4))
                    CType(Champ(f, "chkPrint"), CheckBox).Checked = True
                    Click("OK")(f)
                End Sub,
                Sub(z)
                    ' A011, A013 (vide) et la nouvelle A012 ; 6 + 5 + 2 dépasse les 10 du bon
                    Assert.Equal("A013 0", Cellules(Grille(z), 3, 0, 1))
                    Saisir(Grille(z), 3, 2, "5")
                    Click("OK")(z)
                    Assert.True(z.Visible)
                    Saisir(Grille(z), 3, 2, "2")
                    Click("OK")(z)
                End Sub,
                Click("OK"))
        Dim idMvt = CInt(Sql("SELECT idMouvementEntrepot FROM LivraisonRetour WHERE id = 1"))
        Assert.Equal(CInt(Sql("SELECT MAX(Id) FROM MouvementEntrepot")), idMvt)
        Assert.Equal("1001 A011 6|1001 A012 2|1001 A013 2", Lignes(idMvt))
        Assert.Equal(CLng(MvtType.Entree), CLng(Sql("SELECT TypeMouvement FROM MouvementEntrepot WHERE Id = @p0", idMvt)))
        Dim imprime = Directory.GetFiles(dossier).Except(avant).Single()
        Assert.Contains("Bon de livraison N° 5001", File.ReadAllText(imprime))
    End Sub

    <Fact>
    Public Sub ChangementsDeLignes_VariationNetteParArticle()
        Articles(1001, 1002)
        Bon(0)
        Dim mgr As New cEntrepotStockMgr()
        mgr.PrepareEntrepotUpdate(1, 1001, 1, 10, 7)
        mgr.PrepareEntrepotUpdate(1, 1001, 1, 7, 9)
        mgr.PrepareEntrepotUpdate(1, 1002, 1, 0, 5)
        mgr.PrepareEntrepotUpdate(1, 1002, 3, 0, 8) ' autre magasin : ignoré
        Dim vus As New List(Of String)
        Dim lire = Sub(f As Form)
                       Dim g = Grille(f)
                       vus.Add(f.GetType().Name & " " & Champ(f, "tbDescription").Text & " " & Cellules(g, 3, 0, 3) & " " & g.Rows.Count)
                       Click("Annuler")(f)
                   End Sub
        Traiter(mgr, lire, lire)
        ' Un bon entier (dont une ligne change ensuite) avec un autre bon ligne par ligne, qui seul
        ' donne l'autre sens : chaque fiche a sa description.
        Sql("INSERT INTO LivraisonRetour (numero, type, idMag, idFourn, pointe) VALUES (5002, 0, 1, 2, 1), (5003, 1, 1, 2, 1)")
        Sql("INSERT INTO LigneLivr (idBon, idArt, quantite) VALUES (2, 1001, 10), (3, 1002, 3)")
        mgr.PrepareEntrepotUpdateFromBL(2)
        mgr.PrepareEntrepotUpdate(2, 1001, 1, 10, 12)
        mgr.PrepareEntrepotUpdate(1, 1002, 1, 5, 3)
        Traiter(mgr, lire, lire)
        mgr.PrepareEntrepotUpdateFromBL(3)
        mgr.PrepareEntrepotUpdate(1, 1001, 1, 9, 13)
        Traiter(mgr, lire, lire)
        Assert.Equal({"frmEntreeStock Bon de livraison N° 5001 1002 5 4", "frmSortieStock Bon de livraison N° 5001 1001 1 4",
                      "frmEntreeStock Bon de livraison N° 5002 1001 10 4", "frmSortieStock Bon de livraison N° 5001 1002 2 4",
                      "frmEntreeStock Bon de livraison N° 5001 1001 4 4", "frmSortieStock Bon de sortie N° 5003 1002 3 4"}, vus)
    End Sub

    <Fact>
    Public Sub SortieDUnBonDansLeSecteurQuiSuffit()
        Sql("INSERT INTO SecteurEntrepot (Code, Nom, IdDepot) VALUES ('2', 'Réserve', 1)")
        Dim a011 = Etagere("A011", True), b011 = Etagere("B011", True, 2), b012 = Etagere("B012", True, 2)
        Articles(1001)
        Stock(a011, 1001, 5) : Stock(b011, 1001, 6) : Stock(b012, 1001, 3)
        Bon(1, 1001, 8)
        Dim mgr As New cEntrepotStockMgr()
        mgr.PrepareEntrepotUpdateFromBL(1)
        Traiter(mgr,
                Sub(f)
                    Dim g = Grille(f)
                    Assert.IsType(Of frmSortieStock)(f)
                    Click("Remplir les étagères")(f)
                    ' Secteur 2 seul (le 1 n'a que 5), la moins pleine d'abord
                    Assert.Equal("B012 3 3 B011 6 5 0", Cellules(g, 3, 5, 6, 7, 9, 10, 11, 4))
                    ' Double-clic sur une étagère déjà saisie : sa quantité est annulée
                    DoubleClic(g, 3, 5)
                    Assert.Equal("0 3", Cellules(g, 3, 7, 4))
                    Saisir(g, 3, 7, "0")
                    Saisir(g, 3, 11, "7")
                    Assert.Equal("5", Cellules(g, 3, 11))
                    Assert.Contains("quantité restante sur l'étagère", CType(Champ(f, "lblError"), Label).Text)
                    Saisir(g, 3, 11, "6")
                    ' 2 non réparties : la question refusée garde la fiche ouverte
                    Click("OK")(f)
                    Assert.True(f.Visible)
                    Saisir(g, 3, 7, "2")
                    Click("OK")(f)
                End Sub,
                Click("Non"))
        Dim idMvt = CInt(Sql("SELECT idMouvementEntrepot FROM LivraisonRetour WHERE id = 1"))
        Assert.Equal("1001 B011 6|1001 B012 2", Lignes(idMvt))
        Assert.Equal(CLng(MvtType.Sortie), CLng(Sql("SELECT TypeMouvement FROM MouvementEntrepot WHERE Id = @p0", idMvt)))
    End Sub

    <Fact>
    Public Sub SortieRepartieSurLesEtageres_ManqueAuJournal()
        Dim a011 = Etagere("A011", True), a012 = Etagere("A012", True), a013 = Etagere("A013", False)
        Stock(a011, 1001, 5) : Stock(a012, 1001, 2) : Stock(a013, 1001, 10)
        Dim repartition = Function(l As List(Of EtagereES)) String.Join(" ", l.Select(Function(e) String.Format("{0} {1:0}/{2:0}", e.codeEtag, e.qttSto, e.qttBon)))
        Dim log = ""
        ' Par défaut : picking seulement, la moins pleine d'abord ; il manque 1.
        Assert.Equal("A012 2/2 A011 5/5", repartition(cComputeMvt.GetEtagListSortie(Nothing, 1001, 8, log)))
        Assert.Contains("il manque 1", log)
        ' Tout le dépôt, la plus pleine d'abord : A013 suffit.
        Defs.cfgEntrepot.Sortie_OnlyPicking = False
        Defs.cfgEntrepot.Sortie_PrioriteMoinsPleine = False
        log = ""
        Assert.Equal("A013 10/8 A011 5/0 A012 2/0", repartition(cComputeMvt.GetEtagListSortie(Nothing, 1001, 8, log)))
        Assert.Equal("", log)
    End Sub

    ''' <summary>
    ''' Requêtes du module par le stand-in SQL Server : filtre par navigation (dépôt, picking),
    ''' Contains sur des listes locales, Group By … Sum (IsEnough) ; l'insertion avec identité est
    ''' vérifiée par les tests d'entrée et de sortie (le bon reçoit l'id du mouvement).
    ''' </summary>
    <Fact>
    Public Sub ChoixDesSecteurs_AucunNeSuffitSeul()
        Sql("INSERT INTO SecteurEntrepot (Code, Nom, IdDepot) VALUES ('2', 'Réserve', 1)")
        Sql("INSERT INTO SecteurEntrepot (Code, Nom, IdDepot) VALUES ('3', 'Autre dépôt', 2)")
        Stock(Etagere("A011", True), 1001, 10)
        Stock(Etagere("A012", False), 1002, 40) ' stockage : pas compté (picking seulement)
        Stock(Etagere("B011", True, 2), 1002, 1)
        Stock(Etagere("C011", True, 3), 1002, 50) ' autre dépôt
        Dim log = ""
        Dim secteurs = cComputeMvt.GetSecteurListSortie(New Dictionary(Of Long, Decimal) From {{1001, 5}, {1002, 3}}, log)
        Assert.Equal({1, 2}, secteurs)
        Assert.Contains("il manque 2", log)
        ' Un stock égal à la quantité demandée suffit (les deux secteurs ensemble).
        log = ""
        Assert.Equal({1, 2}, cComputeMvt.GetSecteurListSortie(New Dictionary(Of Long, Decimal) From {{1001, 10}, {1002, 1}}, log))
        Assert.Equal("", log)
    End Sub
End Class
